''' <summary>
''' Form for editing the b, h and c values of the shared Rett1 section, shown at one tenth of their
''' stored size and saved back multiplied by 10 through Assegna.
''' </summary>
Public Class SezioneRettFrm

    Private Sub SezioneRettFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bTxt.Text = Val_Null(Rett1.b / 10)
        hTxt.Text = Val_Null(Rett1.h / 10)
        cTxt.Text = Val_Null(Rett1.c / 10)
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Text that Val cannot read becomes 0, so the check below rejects it.
        Dim b As Single = Val(VirgPunt(bTxt.Text))
        Dim h As Single = Val(VirgPunt(hTxt.Text))
        Dim c As Single = Val(VirgPunt(cTxt.Text))

        If b <= 0 Or h <= 0 Or c <= 0 Then
            MsgBox("Attenzione: indicare un valore maggiore di 0")
            Exit Sub
        End If
        ' c must stay below half the smaller side; for b=30 and h=20 it must be under 10.
        If c >= Math.Min(b, h) / 2 Then
            MsgBox("Attenzione: c è troppo grande")
            Exit Sub
        End If
        Assegna(Rett1.b, b * 10, DatiDaSalvare)
        Assegna(Rett1.h, h * 10, DatiDaSalvare)
        Assegna(Rett1.c, c * 10, DatiDaSalvare)
        Assegnato.Sezione = True
        ' The domain flag is cleared only when DatiDaSalvare is true after the assignments.
        If DatiDaSalvare Then Assegnato.Dominio = False 'se modifico la geometria azzero il dominio chiesto in precedenza
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        ' Closes without writing anything, so Rett1 keeps its values.
        Me.Close()
    End Sub
End Class
