''' <summary>
''' Dialog that shows and edits damping, ductility and hysteresis-model settings held in shared
''' state (smorzPerc, smorzFisso, dutt and the Legame fields). On load it copies those values into
''' the controls and hides everything but damping when the model is Elastico. The two option buttons
''' share Controlla_compBtn, which shows alfa and beta only for the second option. OK validates the
''' fields, writes them back and sets Start.Prosegui to True before closing. Esc closes with
''' Prosegui False and saves nothing.
''' </summary>
Public Class DatiSpettro

    Private Sub DatiSpettro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' VISUALIZZAZIONE OPZIONI
        smorzTxt.Text = Val_Null(smorzPerc)
        If Legame.TipoLegame = Elastico Then
            smorzChk.Visible = False
            DuttLbl.Visible = False
            DuttTxt.Visible = False
            compLbl.Visible = False
            ParamLbl.Visible = False
            compBtn1.Visible = False
            compBtn2.Visible = False
            rLbl.Visible = False
            rTxt.Visible = False
            alfaLbl.Visible = False
            alfaTxt.Visible = False
            betaLbl.Visible = False
            betaTxt.Visible = False
            ' Leaving here also skips filling the ductility fields and the final Controlla_compBtn
            ' call, which is harmless because those controls are hidden.
            Exit Sub
        Else
            smorzChk.Visible = True
            DuttLbl.Visible = True
            DuttTxt.Visible = True
            compLbl.Visible = True
            ParamLbl.Visible = True
            compBtn1.Visible = True
            compBtn2.Visible = True
            rLbl.Visible = True
            ' Alfa and beta visibility is not set here; Controlla_compBtn sets it at the end of
            ' the load.
            rTxt.Visible = True
        End If

            smorzChk.Checked = smorzFisso
            DuttTxt.Text = Val_Null(dutt)
            rTxt.Text = Val_Null(Legame.r)
            ' TipoLegame is ElastoPlastico or Takeda. Alfa and beta are loaded only
            ' for Takeda.
            If Legame.TipoLegame = ElastoPlastico Then
                compBtn1.Checked = True
                compBtn2.Checked = False
            Else
                compBtn1.Checked = False
                compBtn2.Checked = True
                alfaTxt.Text = Val_Null(Legame.alfa)
                betaTxt.Text = Val_Null(Legame.beta)
            End If
            ' Syncs alfa and beta visibility with the option just selected, whichever model was
            ' loaded.
            Controlla_compBtn()
    End Sub

    Private Sub compBtn1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles compBtn1.CheckedChanged
        Call Controlla_compBtn()
    End Sub
    Private Sub compBtn2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles compBtn2.CheckedChanged
        Call Controlla_compBtn()
    End Sub

    ''' <summary>
    ''' Setting Checked here can raise CheckedChanged again and re-enter this method. The nested
    ''' call finds the same selection and applies the same settings, so the state stays stable.
    ''' </summary>
    Private Sub Controlla_compBtn()

        If compBtn1.Checked Then
            compBtn1.Checked = True
            compBtn2.Checked = False
            alfaLbl.Visible = False
            alfaTxt.Visible = False
            betaLbl.Visible = False
            betaTxt.Visible = False
            Exit Sub
        Else
            compBtn1.Checked = False
            compBtn2.Checked = True
            alfaLbl.Visible = True
            alfaTxt.Visible = True
            betaLbl.Visible = True
            betaTxt.Visible = True
        End If

    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Applies to every model. For example, 100 is accepted and 100.5 or -1 is rejected, and
        ' the form stays open.
        If Val(VirgPunt(smorzTxt.Text)) < 0 Or Val(VirgPunt(smorzTxt.Text)) > 100 Then
            MsgBox("lo smorzamento percentuale deve essere compreso tra 0 e 100")
            Exit Sub
        End If

        ' When TipoLegame is Elastico, only the damping is checked and saved. The ductility and model
        ' parameters are left untouched.
        If Legame.TipoLegame = Elastico Then GoTo no_legame
        ' Ductility is range-checked for both nonlinear models. Val gives 0 for empty or
        ' non-numeric text, so a blank field fails this check.
        If Val(VirgPunt(DuttTxt.Text)) < 1 Then
            MsgBox("il valore della duttilità deve essere maggiore o uguale a 1")
            Exit Sub
        End If
        If Val(VirgPunt(rTxt.Text)) < 0 Or Val(VirgPunt(rTxt.Text)) > 1 Then
            MsgBox("il valore di Kincr/Kel deve essere compreso tra zero e uno")
            Exit Sub
        End If
        ' Alfa and beta are validated only when the second option is selected, since only that
        ' branch stores them.
        If compBtn2.Checked Then
            If Val(VirgPunt(alfaTxt.Text)) < 0 Or Val(VirgPunt(alfaTxt.Text)) > 1 Then
                MsgBox("il valore di alfa deve essere compreso tra zero e uno")
                Exit Sub
            End If
            If Val(VirgPunt(betaTxt.Text)) < 0 Or Val(VirgPunt(betaTxt.Text)) > 1 Then
                MsgBox("il valore di beta deve essere compreso tra zero e uno")
                Exit Sub
            End If
        End If
no_legame:
        ' Reached by falling through the checks or by the jump for Elastico, so damping is stored
        ' in both cases.
        smorzPerc = Val(VirgPunt(smorzTxt.Text))
        If Legame.TipoLegame <> Elastico Then
            smorzFisso = smorzChk.Checked
            dutt = Val(VirgPunt(DuttTxt.Text))
            Legame.r = Val(VirgPunt(rTxt.Text))
            ' Choosing compBtn1 leaves any earlier Legame.alfa and Legame.beta values in place.
            If compBtn1.Checked Then
                Legame.TipoLegame = ElastoPlastico
            ElseIf compBtn2.Checked Then
                Legame.TipoLegame = Takeda
                Legame.alfa = Val(VirgPunt(alfaTxt.Text))
                Legame.beta = Val(VirgPunt(betaTxt.Text))
            End If
        End If
        ' A failed check exits before this line, so the form stays open and Prosegui is left
        ' unchanged.
        Start.Prosegui = True
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub
End Class
