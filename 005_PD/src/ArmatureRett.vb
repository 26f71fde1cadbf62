''' <summary>
''' Shows eight Armatura values as editable text and writes them back only when OK is pressed. Load
''' passes each value through Val_Null into its box, and OK parses every box and hands each result
''' to Assegna with DatiDaSalvare. OK then sets Assegnato.Armature and may clear Assegnato.Dominio,
''' while Esc closes without touching Armatura or the flags.
''' </summary>
Public Class ArmatureRett

    Private Sub ArmatureRettFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DbSpiSupTxt.Text = Val_Null(Armatura.DbSpiSup)
        NbSupTxt.Text = Val_Null(Armatura.NbSup)
        DbSupTxt.Text = Val_Null(Armatura.DbSup)
        NbParTxt.Text = Val_Null(Armatura.NbPar)
        DbParTxt.Text = Val_Null(Armatura.DbPar)
        DbSpiInfTxt.Text = Val_Null(Armatura.DbSpiInf)
        NbInfTxt.Text = Val_Null(Armatura.NbInf)
        DbInfTxt.Text = Val_Null(Armatura.DbInf)
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click

        ' Val reads only the leading numeric part and returns 0 for an empty box, so blank or
        ' malformed input becomes 0 instead of raising an error.
        Dim DbSpiSup As Single = Val(VirgPunt(DbSpiSupTxt.Text))
        ' Int rounds toward negative infinity, so 3.7 becomes 3 and -2.5 becomes -3.
        Dim NbSup As Single = Int(Val(VirgPunt(NbSupTxt.Text)))            'intero
        Dim DbSup As Single = Val(VirgPunt(DbSupTxt.Text))
        Dim NbPar As Single = Int(Val(VirgPunt(NbParTxt.Text)))            'intero
        Dim DbPar As Single = Val(VirgPunt(DbParTxt.Text))
        Dim DbSpiInf As Single = Val(VirgPunt(DbSpiInfTxt.Text))
        Dim NbInf As Single = Int(Val(VirgPunt(NbInfTxt.Text)))            'intero
        Dim DbInf As Single = Val(VirgPunt(DbInfTxt.Text))

        Assegna(Armatura.DbSpiSup, DbSpiSup, DatiDaSalvare)
        Assegna(Armatura.NbSup, NbSup, DatiDaSalvare)
        Assegna(Armatura.DbSup, DbSup, DatiDaSalvare)
        Assegna(Armatura.NbPar, NbPar, DatiDaSalvare)
        Assegna(Armatura.DbPar, DbPar, DatiDaSalvare)
        Assegna(Armatura.DbSpiInf, DbSpiInf, DatiDaSalvare)
        Assegna(Armatura.NbInf, NbInf, DatiDaSalvare)
        Assegna(Armatura.DbInf, DbInf, DatiDaSalvare)

        ' This flag is set even when no value changed.
        Assegnato.Armature = True

        If DatiDaSalvare Then Assegnato.Dominio = False '1° variazione del modello verificato

        Close()

    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click

        Close()

    End Sub

End Class
