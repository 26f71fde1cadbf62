''' <summary>
''' A dialog for choosing between the ElastoPlastico and Takeda types held in Legame and editing the
''' ratio r and, for Takeda only, alfa and beta. On load the current Legame values are copied into
''' tmpR, tmpAlfa and tmpBeta. Controlla_compBtn redraws the text boxes from those copies whenever
''' either option button changes. OK checks the typed values and writes them back to Legame. Both OK
''' and Esc set Start.Prosegui to report the outcome, then close the form.
''' </summary>
Public Class DatiNonLin
    ' questa routine carica i dati nella maschera
    Dim tmpR, tmpAlfa, tmpBeta As Double
    Private Sub DatiNonLin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmpR = Legame.r
        tmpAlfa = Legame.alfa
        tmpBeta = Legame.beta
        ' TipoNL is ElastoPlastico or Takeda; any other value leaves the designer
        ' default, compBtn1.
        If Legame.TipoNL = ElastoPlastico Then
            compBtn1.Checked = True
            compBtn2.Checked = False
        ElseIf Legame.TipoNL = Takeda Then
            compBtn1.Checked = False
            compBtn2.Checked = True
        End If
        ' Setting Checked to a value it already holds raises no CheckedChanged, so this call fills
        ' the boxes even then.
        Controlla_compBtn()
    End Sub
    Private Sub compBtn1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles compBtn1.CheckedChanged
        Controlla_compBtn()
    End Sub
    Private Sub compBtn2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles compBtn2.CheckedChanged
        Controlla_compBtn()
    End Sub
    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Val returns 0 for text with no leading number, so text like "abc" becomes 0 and passes
        ' the range check.
        tmpR = Val(VirgPunt(rTxt.Text))
        ' The bounds are inclusive: 0 and 1 are accepted, 1.2 or -0.1 shows the message and keeps
        ' the form open.
        If tmpR < 0 Or tmpR > 1 Then
            MsgBox("il valore di Kincr/Kel deve essere compreso tra zero e uno")
            Exit Sub
        End If
        If compBtn2.Checked Then
            tmpAlfa = Val(VirgPunt(alfaTxt.Text))
            tmpBeta = Val(VirgPunt(betaTxt.Text))
            If tmpAlfa < 0 Or tmpAlfa > 1 Then
                MsgBox("il valore di alfa deve essere compreso tra zero e uno")
                Exit Sub
            End If
            If tmpBeta < 0 Or tmpBeta > 1 Then
                MsgBox("il valore di beta deve essere compreso tra zero e uno")
                Exit Sub
            End If
        End If
        ' i dati sono corretti, si può proseguire
        Legame.r = tmpR
        If compBtn1.Checked Then
            Legame.TipoNL = ElastoPlastico
        ElseIf compBtn2.Checked Then
            Legame.TipoNL = Takeda
            Legame.alfa = tmpAlfa
            Legame.beta = tmpBeta
        End If
        Start.Prosegui = True
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub
    Private Sub Controlla_compBtn()
        rLbl.Visible = True
        rTxt.Visible = True
        ' Because the boxes are refilled from the copies, unconfirmed edits are replaced whenever
        ' an option button changes.
        rTxt.Text = Val_Null(tmpR)
        If rTxt.Text = "" Then rTxt.Text = "0"
        If compBtn2.Checked = True Then
            alfaLbl.Visible = True
            alfaTxt.Visible = True
            betaLbl.Visible = True
            betaTxt.Visible = True
            alfaTxt.Text = Val_Null(tmpAlfa)
            betaTxt.Text = Val_Null(tmpBeta)
            If alfaTxt.Text = "" Then alfaTxt.Text = "0"
            If betaTxt.Text = "" Then betaTxt.Text = "0"
        Else
            alfaLbl.Visible = False
            alfaTxt.Visible = False
            betaLbl.Visible = False
            betaTxt.Visible = False
        End If
    End Sub

End Class
