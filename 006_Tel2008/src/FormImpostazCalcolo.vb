''' <summary>
''' Edits the run settings held in Info. The load handler copies them into the check boxes and the
''' text box, and only OK writes them back, so Esc leaves Info unchanged. Nothing is saved to the
''' settings file here.
''' </summary>
Public Class FormImpostazCalcolo

    Private Sub FormImpostazCalcolo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChkDefEst.Checked = Info.DefEst
        ChkDefTag.Checked = Info.DefTag
        ChkSistInt.Checked = Info.SistInt
        ChkCalcRig.Checked = Info.CalcRig
        ChkSovrCQC.Checked = Info.SovrCQC
        TxtOutMod.Text = Info.OutMod
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Info.DefEst = ChkDefEst.Checked
        Info.DefTag = ChkDefTag.Checked
        Info.SistInt = ChkSistInt.Checked
        Info.CalcRig = ChkCalcRig.Checked
        Info.SovrCQC = ChkSovrCQC.Checked
        Info.OutMod = MyVal(TxtOutMod.Text)
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Me.Close()
    End Sub

End Class
