''' <summary>
''' Edits RispStat.SpoLim in a dialog. Load shows the stored value, or a blank box when it is zero.
''' OK accepts only a positive number written with a comma or a point, stores it, recomputes
''' RispStat.Frag through CurvaFragilità and sets Start.Prosegui to True. Esc sets it to False.
''' </summary>
Public Class DatiSpoLim

   Private Sub DatiSpoLim_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      SpoTxt.Text = Val_Null(RispStat.SpoLim)
   End Sub

   Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
      If Val(VirgPunt(SpoTxt.Text)) <= 0 Then
         MsgBox("il valore della spostamento deve essere maggiore di 0")
         Exit Sub
      End If
      RispStat.SpoLim = Val(VirgPunt(SpoTxt.Text))
      CurvaFragilità(RispStat.SpoLim, RispStat, RispStat.Frag)
      My.Forms.Start.Prosegui = True
      Me.Close()
   End Sub

   Private Sub EscBtn_Click(sender As Object, e As EventArgs) Handles EscBtn.Click
      My.Forms.Start.Prosegui = False
      Me.Close()
   End Sub
End Class
