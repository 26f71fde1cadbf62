''' <summary>
''' Dialog for the drawing scales Info.ScalaPx and Info.ScalaPy. On opening it shows the current
''' values. On OK it rejects any value not above zero, stores both values, and redraws through
''' FormBase only when SceltaVis is between 1 and 4.
''' </summary>
Public Class ImpostaSchermo

    Private Sub ImpostaSchermo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtScalaPx.Text = Info.ScalaPx
        TxtScalaPy.Text = Info.ScalaPy
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' ScalaPx e ScalaPy dividono le coordinate nel disegno: non possono essere nulle
        If MyVal(TxtScalaPx.Text) <= 0 Or MyVal(TxtScalaPy.Text) <= 0 Then
            MsgBox("la scala deve essere maggiore di zero")
            Exit Sub
        End If
        Info.ScalaPx = MyVal(TxtScalaPx.Text)
        Info.ScalaPy = MyVal(TxtScalaPy.Text)
        If SceltaVis >= 1 And SceltaVis <= 4 Then FormBase.AggiornaImmagine()
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Me.Close()
    End Sub

End Class
