''' <summary>
''' Dialog that edits three shared global values in place, in one of two modes chosen by
''' RichiestaValori before it opens: the three axial loads in Nass(1..3), or the check triple ChkMx,
''' ChkMy, ChkN. Load fills the boxes and labels from the chosen globals, OK parses the boxes and
''' writes them back, and Esc closes without writing.
''' </summary>
Public Class ChiediValoriFrm

    ''' <summary>
    ''' Any RichiestaValori other than 1 or 2 closes the form during Load, before it is shown.
    ''' </summary>
    Private Sub ChiediValoriFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RichiestaValori = 1 Then
            Val1Txt.Text = Format(Nass(1), "")
            Val2Txt.Text = Format(Nass(2), "")
            Val3Txt.Text = Format(Nass(3), "")

            Label1.Text = "Valori di N per i quali creare il dominio Mx, My" & Chr(13) & "indicare N positivo se di compressione"
            Label2.Text = "N 1"
            Label3.Text = "N 2"
            Label4.Text = "N 3"
            Label8.Text = "kN"
            Label9.Text = "kN"
        ElseIf RichiestaValori = 2 Then
            Val1Txt.Text = Format(ChkMx, "")
            Val2Txt.Text = Format(ChkMy, "")
            Val3Txt.Text = Format(ChkN, "")

            Label1.Text = "Valori di Mx, My, N" & Chr(13) & "indicare N positivo se di compressione"
            Label2.Text = "Mx"
            Label3.Text = "My"
            Label4.Text = "N"
            Label8.Text = "kNm"
            Label9.Text = "kNm"
        Else
            Me.Close()
        End If
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Dim Valore1, Valore2, Valore3 As Single

        ' Val reads only a leading number and returns 0 when there is none, so a non-numeric box
        ' stores 0.
        Valore1 = Val(VirgPunt(Val1Txt.Text))
        Valore2 = Val(VirgPunt(Val2Txt.Text))
        Valore3 = Val(VirgPunt(Val3Txt.Text))

        If RichiestaValori = 1 Then
            Nass(1) = Valore1
            Nass(2) = Valore2
            Nass(3) = Valore3
        ElseIf RichiestaValori = 2 Then
            ChkMx = Valore1
            ChkMy = Valore2
            ChkN = Valore3
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The globals keep whatever values they had before the dialog opened.
    ''' </summary>
    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Me.Close()
    End Sub
End Class
