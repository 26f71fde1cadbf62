''' <summary>
''' Dialog for editing the oscillator settings held in Definizioni: period, mass, damping percentage
''' and whether damping is fixed. On load it fills the fields from Definizioni and, depending on
''' Start.ChiChiama, shows the period input or hides it and locks the mass. OK validates the input,
''' writes it back and recomputes the elastic stiffness from T and m when ChiChiama is 0. OK sets
''' Start.Prosegui to True and Esc sets it to False before closing.
''' </summary>
Public Class DatiOscill

    Dim tmpFy As Double
    Dim tmpR As Double
    Dim tmpAlfa As Double
    Dim tmpBeta As Double

    Private Sub DatiOscill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ChiChiama 0 is the only case where T and m are editable, so both the OK checks and the
        ' stiffness update are tied to it.
        If Start.ChiChiama = 0 Then
            TLbl1.Text = "periodo proprio dell'oscillatore"
            Tlbl2.Visible = True
            TLbl3.Visible = True
            TTxt.Visible = True
            TTxt.Text = Val_Null(Definizioni.periodo)
            mTxt.Enabled = True
            kLbl.Text = "Nota: la rigidezza è calcolata autoamaticamente da T ed m"

        Else
            TLbl1.Text = "periodo proprio variabile, come indicato in Impostazioni"
            Tlbl2.Visible = False
            TLbl3.Visible = False
            TTxt.Visible = False
            mTxt.Enabled = False
            kLbl.Text = "Nota: il valore della massa non influisce sullo spettro"
        End If
        mTxt.Text = Val_Null(Definizioni.m)
        smorzTxt.Text = Val_Null(Definizioni.smorzPerc)
        If Definizioni.smorzFisso = True Then
            smorzChk.Checked = True
        Else
            smorzChk.Checked = False
        End If
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Dim periodo As Short
        ' T and m must be strictly positive only when ChiChiama is 0, while damping is checked in
        ' every case and accepts 0 and 100 inclusive.
        If Val(VirgPunt(TTxt.Text)) <= 0 And Start.ChiChiama = 0 Then
            MsgBox("T deve essere maggiore di zero")
            Exit Sub
        End If
        If Val(VirgPunt(mTxt.Text)) <= 0 And Start.ChiChiama = 0 Then
            MsgBox("m deve essere maggiore di zero")
            Exit Sub
        End If
        If Val(VirgPunt(smorzTxt.Text)) < 0 Or Val(VirgPunt(smorzTxt.Text)) > 100 Then
            MsgBox("lo smorzamento percentuale deve essere compreso tra 0 e 100")
            Exit Sub
        End If
        periodo = Val(VirgPunt(TTxt.Text))
        If Start.ChiChiama = 0 Then
            Definizioni.periodo = CSng(Val(VirgPunt(TTxt.Text)))
            Definizioni.m = CSng(Val(VirgPunt(mTxt.Text)))
            ' k = (2π/T)²·m, so T = 1 and m = 1 give about 39.48.
            Definizioni.Legame.kEl = (2 * Math.PI / Definizioni.periodo) ^ 2 * Definizioni.m
            If Definizioni.Legame.TipoLegame <> Elastico Then
                ' The incremental stiffness stays the ratio r times the new elastic stiffness,
                ' except for TipoLegame Elastico.
                Definizioni.Legame.kIncr = Definizioni.Legame.r * Definizioni.Legame.kEl
            End If
        End If
        ' Damping is written back whichever branch the form loaded in.
        Definizioni.smorzPerc = Val(VirgPunt(smorzTxt.Text))
        If smorzChk.Checked = True Then
            Definizioni.smorzFisso = True
        Else
            Definizioni.smorzFisso = False
        End If
        Start.Prosegui = True
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub

End Class
