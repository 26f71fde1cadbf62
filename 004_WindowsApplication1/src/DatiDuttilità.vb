''' <summary>
''' Fills a dialog from the shared dutt value and the Legame settings when it loads. On OK, it
''' checks the ductility and stores it back into dutt, then sets Start.Prosegui to True. Cancelling
''' sets Start.Prosegui to False, so the caller can read it after the form closes to decide whether
''' to go on.
''' </summary>
Public Class DatiDuttilità

    Private Sub DatiDuttilità_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        DuttTxt.Text = Val_Null(dutt)

        rTxt.Text = Val_Null(Legame.r)

        ' Any TipoNL other than ElastoPlastico selects the Takeda-Otani model, and only that model shows alfa
        ' and beta.
        If Legame.TipoNL = ElastoPlastico Then
            compBtn1.Checked = True
            compBtn2.Checked = False
            alfaLbl.Visible = False
            alfaTxt.Visible = False
            betaLbl.Visible = False
            betaTxt.Visible = False
        Else
            compBtn1.Checked = False
            compBtn2.Checked = True
            alfaLbl.Visible = True
            alfaTxt.Visible = True
            betaLbl.Visible = True
            betaTxt.Visible = True
            alfaTxt.Text = Val_Null(Legame.alfa)
            betaTxt.Text = Val_Null(Legame.beta)
        End If

    End Sub

    Private Sub OkBtn_Click(sender As System.Object, e As System.EventArgs) Handles OkBtn.Click

        ' Val returns 0 for text that does not begin with a number, so blank or non-numeric input
        ' is rejected here, the same as 0.5.
        If Val(VirgPunt(DuttTxt.Text)) < 1 Then
            MsgBox("il valore della duttilità deve essere maggiore o uguale a 1")
        Else
            ' Only dutt is written back here; the r, alfa and beta values are shown but not saved.
            dutt = CSng(Val(VirgPunt(DuttTxt.Text)))
            Start.Prosegui = True
            Me.Close()
        End If

    End Sub

    Private Sub EscBtn_Click(sender As System.Object, e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub

End Class
