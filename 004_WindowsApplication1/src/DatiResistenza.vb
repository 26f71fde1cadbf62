Public Class DatiResistenza
    Dim tmpFy As Double
    Dim tmpq As Double

    Private Sub DatiResistenza_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If DatiRes.UsaFy = True Or Start.ChiChiama = 1 Then
            resBtn1.Checked = True
            resBtn2.Checked = False
        Else
            resBtn1.Checked = False
            resBtn2.Checked = True
        End If

        If Start.ChiChiama = 0 Then
            resBtn2.Enabled = True
        Else
            resBtn2.Enabled = False
        End If

        ' Working copies: DatiRes is written only by OkBtn_Click, so closing with EscBtn leaves
        ' the stored Fy and q unchanged.
        tmpFy = DatiRes.Fy
        tmpq = DatiRes.q
        rTxt.Text = Val_Null(Legame.r)
        ' Only TipoNL = ElastoPlastico hides alfa and beta; any other value shows them.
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

        Controlla_Res()
    End Sub

    ''' <summary>
    ''' Toggling reruns Controlla_Res, which overwrites the shown box from tmpFy or tmpq, so text
    ''' typed but not confirmed with OK is discarded.
    ''' </summary>
    Private Sub resBtn1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles resBtn1.CheckedChanged
        Controlla_Res()
    End Sub

    Private Sub resBtn2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles resBtn2.CheckedChanged
        Controlla_Res()
    End Sub


    Private Sub OkBtn_Click(sender As System.Object, e As System.EventArgs) Handles OkBtn.Click
        If resBtn1.Checked Then
            ' Val returns 0 when the text has no leading number, so empty or non-numeric input
            ' fails this check and the form stays open.
            tmpFy = Val(VirgPunt(fyTxt.Text))
            If tmpFy <= 0 Then
                MsgBox("il valore di Fy deve essere maggiore di zero")
                Exit Sub
            End If
        Else
            tmpq = Val(VirgPunt(qTxt.Text))
            If tmpq <= 0 Then
                MsgBox("il valore di q deve essere maggiore di zero")
                Exit Sub
            End If
        End If

        ' Only the selected quantity is stored, and the other keeps its previous value in DatiRes.
        If resBtn1.Checked Then
            DatiRes.UsaFy = True
            DatiRes.Fy = tmpFy
        Else
            DatiRes.UsaFy = False
            DatiRes.q = tmpq
        End If

        ' The caller reads Prosegui to decide whether to continue: it is True after a validated OK
        ' and False after EscBtn.
        Start.Prosegui = True
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(sender As System.Object, e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the label and box of the selected option, hides the other, and refills the visible box
    ''' from its working copy.
    ''' </summary>
    Public Sub Controlla_Res()
        If resBtn1.Checked = True Then
            FyLbl1.Visible = True
            FyLbl2.Visible = True
            fyTxt.Visible = True
            qLbl.Visible = False
            qTxt.Visible = False

            fyTxt.Text = Val_Null(tmpFy)
        Else
            FyLbl1.Visible = False
            FyLbl2.Visible = False
            fyTxt.Visible = False
            qLbl.Visible = True
            qTxt.Visible = True

            qTxt.Text = Val_Null(tmpq)
        End If
    End Sub

End Class
