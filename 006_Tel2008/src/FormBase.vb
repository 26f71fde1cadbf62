''' <summary>
''' Main window of a plane and spatial frame analysis program. On load it reads the settings and the
''' input file. With Info.EseguiEChiudi set, it runs the calculation, writes the text report and the
''' column files beside the input, and closes. Otherwise the menus drive the session: open data, run
''' EseguiCalcoloGen or EseguiCalcoloSpa according to Info.Prog, save results, and choose a view.
''' The shared SceltaVis code selects the view: 1 schema, 2–4 M, V and N diagrams (painted by
''' PicGrafico_Paint after AggiornaImmagine), 5–7 text shown in BoxOutput. RisultDaSalvare marks
''' unsaved results and is checked before exiting or opening another file.
''' </summary>
Public Class FormBase

    ''' <summary>
    ''' Load condition drawn in the diagram views. It stays 0 until a calculation succeeds, and
    ''' while it is 0 PicGrafico_Paint draws only the outline. After a calculation it is set to 1,
    ''' and the step buttons keep it between 1 and TelG.nCar.
    ''' </summary>
    Dim CurrCondCar As Integer = 0
    ''' <summary>
    ''' 1-based index into TelS.TelG of the frame shown when Info.Prog is TELSPA. ApriFileDati
    ''' resets it to 1, since a new file may have fewer frames than CurrTelaio.
    ''' </summary>
    Dim CurrTelaio As Integer = 1
    ''' <summary>
    ''' Set True when a calculation has produced results and False when a new data file is opened.
    ''' </summary>
    Dim ExistRisult As Boolean = False
    ''' <summary>
    ''' True while the report in TxtOut has not been written to a file. The exit, close and open
    ''' handlers loop on it, asking to save until it is cleared.
    ''' </summary>
    Dim RisultDaSalvare As Boolean = False

    ' ----------------------------------------------------------------------------------------------

    Private Sub FormBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both are output flags filled ByRef: NoDati by ApriFileDati, NoCalc by the calculation
        ' routines. True means the step failed.
        Dim NoDati As Boolean, NoCalc As Boolean

        Me.Text = NomeProgramma & " - versione " & VersioneProgramma

        ' Hides every view and clears SceltaVis before any data exist, so a resize or paint before
        ' a file is loaded draws nothing.
        ResetSceltaVis()

        ' Calculation and save stay disabled until ApriFileDati reads valid data and a calculation
        ' succeeds. ApriFileDati and MnuEseguiCalcolo_Click enable them later.
        MnuEseguiCalcolo.Enabled = False
        MnuSalvaRis.Enabled = False
        MnuSalvaExcel.Enabled = False

        ' Fills Info before ApriFileDati runs, because ApriFileDati reads Info.FI, Info.Prog and
        ' Info.EseguiEChiudi.
        ImpostazioniGenerali(Info)

        ' In batch mode ApriFileDati returns right after reading the data, before touching any
        ' control, so this call only parses the file and sets NoDati.
        ApriFileDati(NoDati)

        ' Mantenere questa porzione di codice a scopo di debugging
        If Not NoDati Then MnuVisSchema.Enabled = True

        ' Batch path: the form does its whole job from the load event and then closes, so the user
        ' never interacts with it.
        If Info.EseguiEChiudi And Not NoDati Then
            ' Without a FileOut or /OUT= the report goes next to the input file, with extension .out.
            If Info.FO = "" Then Info.FO = IO.Path.Combine(PercorsoFile(Info.FI), NomeFileSenzaEst(Info.FI) & ".out")
            ' The data are read again after Info.FO is settled. If the read fails, no report or
            ' column file is written.
            ApriFileDati(NoDati)
            If NoDati Then Exit Sub
            ' Empties the report buffer, so the output holds only this run.
            ResetTesto(TxtOut)

            ' TELGEN and TELRET share the general solver on TelG. TELSPA uses its own solver on
            ' TelS. Any other value of Info.Prog runs no calculation and leaves NoCalc as
            ' declared.
            If Info.Prog = "TELGEN" Or Info.Prog = "TELRET" Then
                EseguiCalcoloGen(TelG, NoCalc)
            ElseIf Info.Prog = "TELSPA" Then
                EseguiCalcoloSpa(TelS, NoCalc)
            End If
            ' A failed solve stops the batch run before any output file is written.
            If NoCalc Then Exit Sub

            If Info.Prog = "TELGEN" Then
                StampaGen(TxtOut, TelG)
            ElseIf Info.Prog = "TELRET" Then
                ' TELRET results are computed on the general model TelG, so they are converted
                ' into TelR before StampaRet can print them by frame row.
                ConvRisultatiRet(TelG, TelR)
                StampaRet(TxtOut, TelG, TelR)
            ElseIf Info.Prog = "TELSPA" Then
                StampaSpa(TxtOut, TelS)
            End If
            ' Starts from the first load condition. SceltaVis is still 0 here, so MostraCC only
            ' hides the condition controls.
            CurrCondCar = 1
            MostraCC()

            ' The flag is raised and cleared around SalvaOutput, so the batch run ends with
            ' nothing pending and FormBase_FormClosing asks no question.
            ExistRisult = True
            RisultDaSalvare = True
            SalvaOutput(TxtOut, Info.FO)
            RisultDaSalvare = False

            ' Clears every column buffer, so a file is written below only if this run added rows
            ' to it. TxtRIG is neither cleared nor written on this path.
            ResetTesto(TxtAST)
            ResetTesto(TxtPIL)
            ResetTesto(TxtSPI)
            ResetTesto(TxtSPN)
            ResetTesto(TxtSPO)
            ResetTesto(TxtTRA)
            If Info.Prog = "TELGEN" Then
                ' The Boolean tells each writer whether this is the first block in its buffer. The
                ' integer is the frame index: 0 for the single-frame programs, z for TELSPA
                ' frames.
                OutputExcel_Aste(TxtAST, True, 0, TelG, SezCorr)
                OutputExcel_SpoNod(TxtSPN, True, 0, TelG)
                OutputExcel_SpoTrav(TxtSPO, True, 0, TelG)
            ElseIf Info.Prog = "TELRET" Then
                OutputExcel_Travi(TxtTRA, True, 0, TelR, SezCorr)
                ' Foundation beam rows go into the same TxtTRA buffer after the beams, always with
                ' False, since the beams block has already opened it.
                If TelR.Wnkl Then OutputExcel_TraviFon(TxtTRA, False, 0, TelR, SezCorr)
                OutputExcel_Pilastri(TxtPIL, True, 0, TelR, SezCorr)
                ' Floor displacements for TELRET are written from TelG, the model the solver
                ' actually ran on, not from TelR.
                OutputExcel_SpoTrav(TxtSPO, True, 0, TelG)
            ElseIf Info.Prog = "TELSPA" Then
                ' Each output buffer has its own first-block flag. In a TELSPA model the first
                ' frame of a given type may not be frame 1.
                Dim FirstAst As Boolean = True, FirstPil As Boolean = True
                Dim FirstNodFin As Boolean = True, FirstSpoNod As Boolean = True
                Dim FirstSpoTrav As Boolean = True
                ' Written once for the whole spatial structure, before the per-frame loop.
                OutputExcel_SpoImp(TxtSPI, TelS)
                Dim z As Short
                ' Every frame adds floor displacements to TxtSPO. "G" frames fill the member and
                ' node buffers, "R" frames the beam and column buffers. Example with TZ = 3 and
                ' types G, R, G: TxtAST gets frames 1 and 3 with First True only for frame 1, and
                ' TxtTRA and TxtPIL get frame 2 with First True.
                For z = 1 To TelS.TZ
                    OutputExcel_SpoTrav(TxtSPO, FirstSpoTrav, z, TelS.TelG(z))
                    FirstSpoTrav = False
                    If TelS.TipoTel(z) = "G" Then
                        OutputExcel_Aste(TxtAST, FirstAst, z, TelS.TelG(z), SezCorr)
                        OutputExcel_SpoNod(TxtSPN, FirstSpoNod, z, TelS.TelG(z))
                        FirstAst = False
                        FirstSpoNod = False
                    ElseIf TelS.TipoTel(z) = "R" Then
                        ' FirstNodFin is the first-block flag of the TxtTRA buffer. It is cleared
                        ' after the first "R" frame, together with FirstPil.
                        OutputExcel_Travi(TxtTRA, FirstNodFin, z, TelS.TelR(z), SezCorr)
                        If TelS.TelR(z).Wnkl Then OutputExcel_TraviFon(TxtTRA, False, z, TelS.TelR(z), SezCorr)
                        OutputExcel_Pilastri(TxtPIL, FirstPil, z, TelS.TelR(z), SezCorr)
                        FirstNodFin = False
                        FirstPil = False
                    End If
                Next z
            End If

            Dim Percorso As String
            ' Column files go in the folder given by PercorsoFile for the full input path. Each is
            ' named after the input without its extension, plus a fixed extension per buffer.
            ' Buffers with no rows produce no file.
            Percorso = PercorsoFile(IO.Path.GetFullPath(Info.FI)) & IO.Path.DirectorySeparatorChar
            If TxtAST.NumRighe > 0 Then SalvaOutput(TxtAST, Percorso & NomeFileSenzaEst(Info.FI) & ".AST")
            If TxtPIL.NumRighe > 0 Then SalvaOutput(TxtPIL, Percorso & NomeFileSenzaEst(Info.FI) & ".PIL")
            If TxtSPI.NumRighe > 0 Then SalvaOutput(TxtSPI, Percorso & NomeFileSenzaEst(Info.FI) & ".SPI")
            If TxtSPN.NumRighe > 0 Then SalvaOutput(TxtSPN, Percorso & NomeFileSenzaEst(Info.FI) & ".SPN")
            If TxtSPO.NumRighe > 0 Then SalvaOutput(TxtSPO, Percorso & NomeFileSenzaEst(Info.FI) & ".SPO")
            If TxtTRA.NumRighe > 0 Then SalvaOutput(TxtTRA, Percorso & NomeFileSenzaEst(Info.FI) & ".TRA")

            ' Closing the form here ends the batch run. FormBase_FormClosing finds RisultDaSalvare
            ' False, so no prompt appears.
            Me.Close()
            Exit Sub

        End If
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub FormBase_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' PicGrafico_Paint sizes the drawing from the form's Width and Height, so the graphic
        ' views must be repainted after each resize. Text views fill BoxOutput by docking and need
        ' nothing.
        If SceltaVis >= 1 And SceltaVis <= 4 Then AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub FormBase_FormClosing(ByVal sender As Object, _
     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only Yes and No are offered here, so Esci never becomes False and the loop ends only
        ' when RisultDaSalvare is cleared.
        Dim MsgVal As Short, Esci As Boolean
        Esci = True
        Do While RisultDaSalvare And Esci
            MsgVal = CShort(MsgBox("ATTENZIONE: i risultati non sono stati salvati. " & _
             "Vuoi farlo?", MsgBoxStyle.YesNo))
            If MsgVal = MsgBoxResult.Yes Then
                ' If the user cancels the save dialog, SalvaRisultati leaves RisultDaSalvare True,
                ' and the question is asked again.
                SalvaRisultati()
            ElseIf MsgVal = MsgBoxResult.No Then
                RisultDaSalvare = False
            End If
        Loop
        ' End stops the whole application at once, not only this form.
        If Esci Then End
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub ApriDatiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApriDatiToolStripMenuItem.Click
        ' Same unsaved-results loop as MnuEsci_Click. Cancel here abandons the open and keeps the
        ' current data and results.
        Dim Dati As OpenFileDialog, NoDati As Boolean
        Dim MsgVal As Short, OpenFlag As Boolean = True
        Do While RisultDaSalvare And OpenFlag
            MsgVal = CShort(MsgBox("ATTENZIONE: i risultati non sono stati salvati. " & _
             "Vuoi farlo?", MsgBoxStyle.YesNoCancel))
            If MsgVal = MsgBoxResult.Yes Then
                SalvaRisultati()
            ElseIf MsgVal = MsgBoxResult.Cancel Then
                OpenFlag = False
            ElseIf MsgVal = MsgBoxResult.No Then
                RisultDaSalvare = False
            End If
        Loop
        If Not OpenFlag Then Exit Sub

        ' If the dialog is cancelled, FileName stays empty and nothing changes.
        Dati = New OpenFileDialog
        Dati.Filter = "File di input per Tel2008 (*.*)|*.*"
        Dati.ShowDialog()
        If Dati.FileName <> "" Then
            ' Info.FI must be updated before ApriFileDati, which reads it. The result menus are
            ' disabled because the old results no longer match the new data.
            Info.FI = Dati.FileName
            MnuDiagrM.Enabled = False
            MnuDiagrV.Enabled = False
            MnuDiagrN.Enabled = False
            MnuEcoDati.Enabled = False
            MnuRisultati.Enabled = False
            ' ApriFileDati re-enables the schema and calculation menus on success, and clears
            ' CurrTelaio and the result flags.
            ApriFileDati(NoDati)
            MnuSalvaRis.Enabled = False
            MnuSalvaExcel.Enabled = False
        End If
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuEseguiCalcolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEseguiCalcolo.Click

        ' Here NoDati receives the solver's failure flag, not a data-reading result.
        Dim NoDati As Boolean

        ' The report is rebuilt from scratch on every calculation, so a repeated run does not
        ' append to the previous one.
        ResetTesto(TxtOut)
        If Info.Prog = "TELGEN" Or Info.Prog = "TELRET" Then
            EseguiCalcoloGen(TelG, NoDati)
        ElseIf Info.Prog = "TELSPA" Then
            EseguiCalcoloSpa(TelS, NoDati)
        End If
        If NoDati Then Exit Sub

        ' The diagrams and the result text become available only after a successful solve, since
        ' they read TelCorr.Ris and TxtOut.
        MnuDiagrM.Enabled = True
        MnuDiagrV.Enabled = True
        MnuDiagrN.Enabled = True
        MnuRisultati.Enabled = True

        If Info.Prog = "TELGEN" Then
            StampaGen(TxtOut, TelG)
        ElseIf Info.Prog = "TELRET" Then
            ' As in the batch path, TELRET results are converted from TelG to TelR before
            ' printing.
            ConvRisultatiRet(TelG, TelR)
            StampaRet(TxtOut, TelG, TelR)
        ElseIf Info.Prog = "TELSPA" Then
            StampaSpa(TxtOut, TelS)
        End If
        MnuSalvaRis.Enabled = True
        MnuSalvaExcel.Enabled = True

        ' Each calculation restarts from condition 1. MostraCC then makes the final call on
        ' visibility: outside the diagram views it hides LblCondCar again.
        CurrCondCar = 1
        LblCondCar.Visible = True
        MostraCC()

        ExistRisult = True
        ' The new report has not been saved yet, so exiting, closing or opening another file will
        ' now ask first.
        RisultDaSalvare = True
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuSalvaRis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalvaRis.Click
        ' Same routine the unsaved-results prompts use. It clears RisultDaSalvare unless the
        ' dialog is cancelled.
        SalvaRisultati()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuSalvaExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalvaExcel.Click
        ' Rebuilds every column buffer from the current results and writes the non-empty ones next
        ' to the input file. Saving here does not clear RisultDaSalvare, which tracks only the
        ' text report.
        Dim Percorso As String
        ResetTesto(TxtAST)
        ResetTesto(TxtPIL)
        ' TxtRIG is reset and written only on this interactive path, and only when Info.CalcRig
        ' adds rows to it.
        ResetTesto(TxtRIG)
        ResetTesto(TxtSPI)
        ResetTesto(TxtSPN)
        ResetTesto(TxtSPO)
        ResetTesto(TxtTRA)
        If Info.Prog = "TELGEN" Then
            OutputExcel_Aste(TxtAST, True, 0, TelG, SezCorr)
            OutputExcel_SpoNod(TxtSPN, True, 0, TelG)
            OutputExcel_SpoTrav(TxtSPO, True, 0, TelG)
        ElseIf Info.Prog = "TELRET" Then
            OutputExcel_Travi(TxtTRA, True, 0, TelR, SezCorr)
            If TelR.Wnkl Then OutputExcel_TraviFon(TxtTRA, False, 0, TelR, SezCorr)
            OutputExcel_Pilastri(TxtPIL, True, 0, TelR, SezCorr)
            ' Lateral stiffness rows exist only when Info.CalcRig is set. Otherwise TxtRIG stays
            ' empty and no .RIG file is written.
            If Info.CalcRig Then OutputExcel_Rigidezze(TxtRIG, True, 0, TelR, SezCorr)
            OutputExcel_SpoTrav(TxtSPO, True, 0, TelG)
        ElseIf Info.Prog = "TELSPA" Then
            Dim FirstAst As Boolean = True, FirstPil As Boolean = True
            Dim FirstNodFin As Boolean = True, FirstSpoNod As Boolean = True
            Dim FirstSpoTrav As Boolean = True
            ' For TELSPA the order and first-block flags match the batch path in FormBase_Load,
            ' plus the optional stiffness rows.
            OutputExcel_SpoImp(TxtSPI, TelS)
            Dim z As Short
            For z = 1 To TelS.TZ
                OutputExcel_SpoTrav(TxtSPO, FirstSpoTrav, z, TelS.TelG(z))
                FirstSpoTrav = False
                If TelS.TipoTel(z) = "G" Then
                    OutputExcel_Aste(TxtAST, FirstAst, z, TelS.TelG(z), SezCorr)
                    OutputExcel_SpoNod(TxtSPN, FirstSpoNod, z, TelS.TelG(z))
                    FirstAst = False
                    FirstSpoNod = False
                ElseIf TelS.TipoTel(z) = "R" Then
                    OutputExcel_Travi(TxtTRA, FirstNodFin, z, TelS.TelR(z), SezCorr)
                    If TelS.TelR(z).Wnkl Then OutputExcel_TraviFon(TxtTRA, False, z, TelS.TelR(z), SezCorr)
                    OutputExcel_Pilastri(TxtPIL, FirstPil, z, TelS.TelR(z), SezCorr)
                    ' The stiffness buffer reuses FirstPil, which is True only for the first "R"
                    ' frame, so its first block starts on the same frame as the column buffer.
                    If Info.CalcRig Then OutputExcel_Rigidezze(TxtRIG, FirstPil, z, TelS.TelR(z), SezCorr)
                    FirstNodFin = False
                    FirstPil = False
                End If
            Next z
        End If

        ' Files go beside the input, named after it without its extension, plus the per-buffer
        ' extension. Empty buffers are skipped.
        Percorso = PercorsoFile(IO.Path.GetFullPath(Info.FI)) & IO.Path.DirectorySeparatorChar
        If TxtAST.NumRighe > 0 Then SalvaOutput(TxtAST, Percorso & NomeFileSenzaEst(Info.FI) & ".AST")
        If TxtPIL.NumRighe > 0 Then SalvaOutput(TxtPIL, Percorso & NomeFileSenzaEst(Info.FI) & ".PIL")
        If TxtRIG.NumRighe > 0 Then SalvaOutput(TxtRIG, Percorso & NomeFileSenzaEst(Info.FI) & ".RIG")
        If TxtSPI.NumRighe > 0 Then SalvaOutput(TxtSPI, Percorso & NomeFileSenzaEst(Info.FI) & ".SPI")
        If TxtSPN.NumRighe > 0 Then SalvaOutput(TxtSPN, Percorso & NomeFileSenzaEst(Info.FI) & ".SPN")
        If TxtSPO.NumRighe > 0 Then SalvaOutput(TxtSPO, Percorso & NomeFileSenzaEst(Info.FI) & ".SPO")
        If TxtTRA.NumRighe > 0 Then SalvaOutput(TxtTRA, Percorso & NomeFileSenzaEst(Info.FI) & ".TRA")
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuSalvaImpost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSalvaImpost.Click
        ' SalvaImpostazioni receives only these eight Info values. File names and the other Info
        ' members are not passed to it.
        SalvaImpostazioni(Info.DefEst, Info.DefTag, Info.SistInt, _
         Info.CalcRig, Info.SovrCQC, Info.OutMod, Info.ScalaPx, Info.ScalaPy)
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEsci.Click
        ' Yes saves and asks again if the dialog was cancelled. No discards the results. Cancel
        ' keeps the program open.
        Dim MsgVal As Short, Esci As Boolean = True
        Do While RisultDaSalvare And Esci
            MsgVal = CShort(MsgBox("ATTENZIONE: i risultati non sono stati salvati. Vuoi farlo?", _
             MsgBoxStyle.YesNoCancel))
            If MsgVal = MsgBoxResult.Yes Then
                SalvaRisultati()
            ElseIf MsgVal = MsgBoxResult.Cancel Then
                Esci = False
            ElseIf MsgVal = MsgBoxResult.No Then
                RisultDaSalvare = False
            End If
        Loop
        ' End terminates the application directly, without going through the form's closing
        ' handler.
        If Esci Then End
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuImpostazioniCalcolo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuImpostazioniCalcolo.Click
        ' Show is non-modal, so this handler returns at once and the main window stays usable.
        FormImpostazCalcolo.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub SchermoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchermoToolStripMenuItem.Click
        ' Non-modal, like the calculation settings window.
        ImpostaSchermo.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub ConNodiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConNodiToolStripMenuItem.Click
        ' The check state is toggled here by hand. AggiornaImmagine then triggers a repaint, and
        ' PicGrafico_Paint reads that state to decide whether to draw and pick nodes.
        If ConNodiToolStripMenuItem.CheckState = CheckState.Checked Then
            ConNodiToolStripMenuItem.CheckState = CheckState.Unchecked
        Else
            ConNodiToolStripMenuItem.CheckState = CheckState.Checked
        End If
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub ConVincoliToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConVincoliToolStripMenuItem.Click
        ' Same manual toggle. PicGrafico_Paint draws supports and floor links only when this item
        ' is checked.
        If ConVincoliToolStripMenuItem.CheckState = CheckState.Checked Then
            ConVincoliToolStripMenuItem.CheckState = CheckState.Unchecked
        Else
            ConVincoliToolStripMenuItem.CheckState = CheckState.Checked
        End If
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuScalaL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScalaL.Click
        ' The one FormScale window serves all four scales; these handlers change only its captions
        ' and starting value. The combo shows "Auto" when the scale is automatic, otherwise Str of
        ' the current value, which puts a leading space before positive numbers.
        FormScale.Text = "Scala lunghezze"
        FormScale.LblScala.Text = "1 :"
        FormScale.LblUnit.Text = ""
        If Scala.AutoLs Then
            FormScale.ComboBoxScala.Text = "Auto"
        Else
            FormScale.ComboBoxScala.Text = Str(Scala.Ls)
        End If
        FormScale.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuScalaM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScalaM.Click
        ' Moment scale is given in kN·m per drawing millimetre. The caption stays kNm even when
        ' Info.SistInt is False, while the paint label switches to t·m.
        FormScale.Text = "Scala momento"
        FormScale.LblScala.Text = "1 mm ="
        FormScale.LblUnit.Text = "kNm"
        If Scala.AutoM Then
            FormScale.ComboBoxScala.Text = "Auto"
        Else
            FormScale.ComboBoxScala.Text = Str(Scala.M)
        End If
        FormScale.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuScalaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScalaV.Click
        ' Shear scale, in force per drawing millimetre. Same pattern as the length scale handler.
        FormScale.Text = "Scala taglio"
        FormScale.LblScala.Text = "1 mm ="
        FormScale.LblUnit.Text = "kN"
        If Scala.AutoV Then
            FormScale.ComboBoxScala.Text = "Auto"
        Else
            FormScale.ComboBoxScala.Text = Str(Scala.V)
        End If
        FormScale.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuScalaN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScalaN.Click
        ' Normal force scale, in force per drawing millimetre. Same pattern as the other scale
        ' handlers.
        FormScale.Text = "Scala sforzo normale"
        FormScale.LblScala.Text = "1 mm ="
        FormScale.LblUnit.Text = "kN"
        If Scala.AutoN Then
            FormScale.ComboBoxScala.Text = "Auto"
        Else
            FormScale.ComboBoxScala.Text = Str(Scala.N)
        End If
        FormScale.Show()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuVisSchema_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuVisSchema.Click
        ' Sets SceltaVis to 1 and checks the menu item. The repaint then draws the schema with
        ' picking.
        SelezionaSchema()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuDiagrM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDiagrM.Click
        ' SceltaVis becomes 2. PicGrafico_Paint passes SceltaVis - 1 to the diagram routine, so
        ' this draws diagram kind 1 of the current load condition.
        SelezionaDiagM()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuDiagrV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDiagrV.Click
        ' SceltaVis 3 maps to diagram kind 2 in PicGrafico_Paint.
        SelezionaDiagV()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuDiagrN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDiagrN.Click
        ' SceltaVis 4 maps to diagram kind 3 in PicGrafico_Paint.
        SelezionaDiagN()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuEcoDati_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEcoDati.Click
        ' Text view 5: the echo of the input built by InterpretaDati. Text views bypass painting:
        ' CaricaBoxOutput hides the picture and shows BoxOutput.
        ResetSceltaVis()
        SceltaVis = 5
        MnuEcoDati.Checked = True
        MnuEcoDati.CheckState = CheckState.Checked
        CaricaBoxOutput(TxtEco.a)
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuRisultati_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRisultati.Click
        ' Text view 6 shows the report in TxtOut, which MnuEseguiCalcolo_Click rebuilds on every
        ' run.
        ResetSceltaVis()
        SceltaVis = 6
        MnuRisultati.Checked = True
        MnuRisultati.CheckState = CheckState.Checked
        CaricaBoxOutput(TxtOut.a)
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub BtnCCincr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCCincr.Click
        ' Steps to the next load condition, capped at TelG.nCar (the bound for every program
        ' mode). The buttons are disabled at the ends. Example with nCar = 3: from 2 it moves to
        ' 3, the increase button is disabled and the decrease button enabled.
        CurrCondCar = Math.Min(TelG.nCar, CurrCondCar + 1)
        If CurrCondCar = TelG.nCar Then
            BtnCCincr.Enabled = False
        Else
            BtnCCincr.Enabled = True
        End If
        If CurrCondCar = 1 Then
            BtnCCdecr.Enabled = False
        Else
            BtnCCdecr.Enabled = True
        End If
        MostraCC()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub BtnCCdecr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCCdecr.Click
        ' Steps back, never below 1. Example with nCar = 3: from 2 it moves to 1, the decrease
        ' button is disabled and the increase button enabled.
        CurrCondCar = Math.Max(1, CurrCondCar - 1)
        If CurrCondCar = TelG.nCar Then
            BtnCCincr.Enabled = False
        Else
            BtnCCincr.Enabled = True
        End If
        If CurrCondCar = 1 Then
            BtnCCdecr.Enabled = False
        Else
            BtnCCdecr.Enabled = True
        End If
        MostraCC()
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub BtnTincr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTincr.Click
        ' Moves to the next TELSPA frame, capped at TelS.TZ. The frame buttons' enabled states are
        ' recomputed in PicGrafico_Paint, which the repaint triggers.
        CurrTelaio = Math.Min(TelS.TZ, CurrTelaio + 1)
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub BtnTdecr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTdecr.Click
        ' Moves to the previous frame, never below 1. Button states again come from
        ' PicGrafico_Paint.
        CurrTelaio = Math.Max(1, CurrTelaio - 1)
        AggiornaImmagine()
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub PicGrafico_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicGrafico.MouseClick
        ' In the schema view a click only forces a repaint. PicGrafico_Paint reads Cursor.Position
        ' to find and label the node or member under the pointer.
        If SceltaVis = 1 Then
            AggiornaImmagine()
        End If
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub PicGrafico_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicGrafico.Paint

        ' a, b, c and d first hold the model's bounding box in metres. In the schema view they are
        ' reused as pixel distances once the origin NC has been computed.
        Dim a As Double, b As Double, c As Double, d As Double
        Dim dx As Double, dy As Double
        Dim NodoSel As Short, NodoVic As Short, AstaSel As Short, AstaVic As Short
        Dim ima As Double, imaMin As Double, inum As Short
        Dim NC As Point, NM1 As Point, NM2 As Point, NT As Point
        Dim NI1 As Point, NI2 As Point
        Dim j As Short
        Dim TestoScale As String, UnitaForza As String

        ' Only the graphic views 1–4 are painted. Text views leave the picture hidden.
        If SceltaVis < 1 Or SceltaVis > 4 Then Exit Sub

        ' For TELSPA the frame controls are shown and TelCorr is pointed at the current frame on
        ' each paint. For other programs TelCorr is used as already set.
        If Info.Prog = "TELSPA" Then
            LblTelaio.Visible = True
            BtnTincr.Visible = True
            BtnTdecr.Visible = True
            If CurrTelaio = TelS.TZ Then
                BtnTincr.Enabled = False
            Else
                BtnTincr.Enabled = True
            End If
            If CurrTelaio = 1 Then
                BtnTdecr.Enabled = False
            Else
                BtnTdecr.Enabled = True
            End If
            LblTelaio.Text = "Telaio " & Str(CurrTelaio)
            TelCorr = TelS.TelG(CurrTelaio)

        Else
            LblTelaio.Visible = False
            BtnTincr.Visible = False
            BtnTdecr.Visible = False
        End If

        ' Drawing area in pixels, derived from the form size minus fixed margins. This is why
        ' FormBase_SizeChanged repaints.
        PixW = Me.Width - 10
        PixH = Me.Height - 60

        ' Bounding box of the node coordinates (metres). Its centre becomes dx and dy, converted
        ' to millimetres. Example: X from 0 to 6 gives dx = 3000.
        a = Min1D(1, TelCorr.Nodi, TelCorr.X)
        b = Max1D(1, TelCorr.Nodi, TelCorr.X)
        c = Min1D(1, TelCorr.Nodi, TelCorr.Y)
        d = Max1D(1, TelCorr.Nodi, TelCorr.Y)
        dx = (b + a) / 2 * 1000
        dy = (d + c) / 2 * 1000

        ' A zero length scale is treated like automatic, so the divisions below never use Ls = 0.
        If Scala.AutoLs Or Scala.Ls = 0 Then Scala.Ls = AutoScaleL()

        ' NC is the pixel position of the model origin, chosen so the bounding box centre lands
        ' mid-picture. Millimetres are divided by Ls for drawing size, then by ScalaPx or ScalaPy
        ' for pixels. Y uses a plus sign because screen Y grows downward. Example: dx = 3000, Ls =
        ' 50, ScalaPx = 0.2, PixW = 800 gives NC.X = 400 − 300 = 100.
        NC.X = CInt(-dx / Scala.Ls / Info.ScalaPx + PixW / 2)
        NC.Y = CInt(dy / Scala.Ls / Info.ScalaPy + PixH / 2)

        LblScale.Visible = True
        LblToolTip.Visible = False

        Select Case SceltaVis

            Case 1
                ' Schema
                NodoSel = 0 : AstaSel = 0
                NodoVic = 0 : AstaVic = 0
                ' Screen coordinates of the pointer turned into picture coordinates by subtracting
                ' the form position and fixed border offsets.
                NT = Cursor.Position
                NT.X = NT.X - Me.Location.X - 4
                NT.Y = NT.Y - Me.Location.Y - 54  ' 54 = menu+riga_dettoli+bordi
                ' Nearest-node search runs only when nodes are shown. imaMin starts at 10000
                ' pixels, and a node is selected only if it lies within 10 pixels of the pointer.
                ' When nodes are hidden, NodoSel stays 0, so the member search always runs.
                If ConNodiToolStripMenuItem.CheckState = CheckState.Checked Then
                    NodoSel = 0
                    imaMin = 10000
                    For inum = 1 To TelCorr.Nodi
                        NM1 = Punto(NC, TelCorr.X(inum), TelCorr.Y(inum))
                        ima = Distanza(NM1, NT)
                        If ima < imaMin Then
                            NodoVic = inum
                            imaMin = ima
                            NM2 = NM1
                        End If
                    Next inum
                    If imaMin < 10 Then NodoSel = NodoVic
                    ' The chosen node, or 0 for none, is passed so DisegnaNodi can mark it.
                    Grafica.DisegnaNodi(NodoSel, e, TelCorr.Nodi, TelCorr.X, TelCorr.Y, NC)
                    If NodoSel > 0 Then
                        ' The tooltip is placed just below and right of the node's pixel position
                        ' kept in NM2.
                        NM2.X = NM2.X + 3 : NM2.Y = NM2.Y + 6
                        LblToolTip.Location = NM2
                        LblToolTip.Text = "nodo" & Str(NodoSel)
                        LblToolTip.Text = LblToolTip.Text & ", " & _
                         NumFormat("x =###.##", TelCorr.X(NodoSel))
                        LblToolTip.Text = LblToolTip.Text & ", " & _
                         NumFormat("y =###.##", TelCorr.Y(NodoSel))
                        LblToolTip.Visible = True
                    End If
                End If
                ' A member is considered only if the pointer is closer to both ends than the
                ' member is long, a rough test that it lies beside the segment rather than beyond
                ' an end.
                If NodoSel = 0 Then
                    imaMin = 10000
                    For inum = 1 To TelCorr.Aste
                        NI1 = Punto(NC, TelCorr.X(TelCorr.Estr(inum, 1)), TelCorr.Y(TelCorr.Estr(inum, 1)))
                        NI2 = Punto(NC, TelCorr.X(TelCorr.Estr(inum, 2)), TelCorr.Y(TelCorr.Estr(inum, 2)))
                        a = Distanza(NI1, NT) : b = Distanza(NI2, NT) : c = Distanza(NI1, NI2)
                        If a < c And b < c Then
                            ' Piede della perpendicolare dentro l'asta
                            ima = Math.Sqrt((c ^ 2 + a ^ 2 + b ^ 2) ^ 2 - 2 * (c ^ 4 + a ^ 4 + b ^ 4)) / 2 / c
                            If ima < imaMin Then
                                AstaVic = inum : imaMin = ima
                                ' Tooltip anchor one third of the way from the first end toward
                                ' the second.
                                NM2.X = CInt((2 * NI1.X + NI2.X) / 3)
                                NM2.Y = CInt((2 * NI1.Y + NI2.Y) / 3)
                            End If
                        End If
                    Next inum
                    ' As with nodes, a member counts as selected only within 10 pixels.
                    If imaMin < 10 Then AstaSel = AstaVic
                End If
                ' The schema is drawn with the picked member, or 0, highlighted. The nodes were
                ' drawn above only if that option is on.
                Grafica.DisegnaSchema(AstaSel, e, TelCorr.Nodi, TelCorr.X, TelCorr.Y, TelCorr.Aste, TelCorr.Estr, NC)
                If AstaSel > 0 Then
                    NM2.X = NM2.X + 3 : NM2.Y = NM2.Y + 6
                    LblToolTip.Location = NM2
                    LblToolTip.Text = "asta" & Str(AstaSel)
                    ' Tooltip shows the member type and the sigla of its section, found through
                    ' TelCorr.NT in SezCorr.
                    LblToolTip.Text = LblToolTip.Text & ", " & TelCorr.TipoAsta(AstaSel)
                    LblToolTip.Text = LblToolTip.Text & ", " & SezCorr.Sigla(TelCorr.NT(AstaSel))
                    LblToolTip.Visible = True
                End If
                ' Supports and floor links are drawn last, over the members.
                If ConVincoliToolStripMenuItem.CheckState = CheckState.Checked Then
                    Grafica.DisegnaVincoli(e, TelCorr.Nodi, TelCorr.X, TelCorr.Y, TelCorr.V, NC)
                    Grafica.DisegnaVincoliTraversi(e, TelCorr.Nodi, TelCorr.X, TelCorr.Y, TelCorr.Traversi, TelCorr.NI, NC)
                End If

                LblScale.Text = "Scala lunghezze 1 :" & Str(Scala.Ls)

            ' Views 2–4 draw the unhighlighted outline, then the diagram. SceltaVis − 1 turns 2,
            ' 3, 4 into diagram kinds 1, 2, 3.
            Case 2, 3, 4
                ' Diagramma
                Grafica.DisegnaSchema(0, e, TelCorr.Nodi, TelCorr.X, TelCorr.Y, TelCorr.Aste, TelCorr.Estr, NC)
                ' The unit label follows Info.SistInt: kN for the international system, t
                ' otherwise.
                If Info.SistInt Then UnitaForza = " kN" Else UnitaForza = " t"
                TestoScale = "Scala lunghezze 1 :" & Str(Scala.Ls)
                j = CShort(CurrCondCar)
                ' With j = 0, before any calculation, there are no loads or results to plot, so
                ' only the outline is shown.
                If j > 0 Then
                    ' Diagrammi effettivi
                    Grafica.DisegnaDiagramma(e, SceltaVis - 1, TelCorr.Nodi, TelCorr.X, TelCorr.Y, TelCorr.Aste, TelCorr.Estr, TelCorr.Car(j).P, TelCorr.Ris(j), NC)
                End If
                If SceltaVis = 2 Then
                    ' The moment label adds "m" to the force unit, giving kNm or tm. Shear and
                    ' normal force use the force unit alone.
                    TestoScale = TestoScale & vbLf & "Scala momento 1 mm =" & Str(Scala.M)
                    TestoScale = TestoScale & UnitaForza & "m"
                    LblScale.Text = TestoScale
                ElseIf SceltaVis = 3 Then
                    TestoScale = TestoScale & vbLf & "Scala taglio 1 mm =" & Str(Scala.V)
                    TestoScale = TestoScale + UnitaForza
                    LblScale.Text = TestoScale
                ElseIf SceltaVis = 4 Then
                    TestoScale = TestoScale & vbLf & "Scala sforzo normale 1 mm =" & Str(Scala.N)
                    TestoScale = TestoScale + UnitaForza
                    LblScale.Text = TestoScale
                End If

        End Select

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub AggiornaImmagine()

        ' Hiding and re-showing the picture makes it repaint through PicGrafico_Paint. The text
        ' controls are hidden so the graphic is what shows.
        PicGrafico.Visible = False
        PicGrafico.Visible = True
        LblOutput.Visible = False
        BoxOutput.Visible = False

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub ApriFileDati(ByRef NoDati As Boolean)

        ' An empty Info.FI means no data. Otherwise VerificaFileInput decides whether the file is
        ' usable; Info.Prog and Info.Vers are passed along to it.
        If Info.FI = "" Then
            Info.FileDati = False
        Else
            Info.FileDati = VerificaFileInput(Info.FI, Info.Prog, Info.Vers)
        End If
        ' con Info.FI="" posso far eseguire automaticamente il programma alla
        '  partenza grazie al riferimento del file .ini alle impostazioni
        '  preferite dall'utente

        If Info.FileDati Then
            ' Buffers and the per-condition arrays of TelG are emptied before reading, so nothing
            ' from a previous file survives. LeggiDati fills TxtInp with the file's lines, and
            ' InterpretaDati parses them, writes the echo and messages, and sets NoDati.
            ResetTesto(TxtInp)
            ReDim TelG.Car(0) : ReDim TelG.Ris(0) : ReDim TelG.FMod(0)
            LeggiDati(Info.FI, TxtInp.a, TxtInp.NumRighe)
            InterpretaDati(Info, TxtInp, TxtEco, TxtOut, NoDati)
        Else
            NoDati = True
        End If

        If Info.EseguiEChiudi Then
            ' non crea la finestra
            Exit Sub
        End If

        ' From here on the window is updated. In batch mode none of this runs, and FormBase_Load
        ' handles the flags itself.
        ResetSceltaVis()
        ' The echo menu is enabled whenever the echo has lines, even when NoDati is True, so the
        ' echo of a faulty file can still be inspected.
        If TxtEco.NumRighe > 0 Then
            MnuEcoDati.Enabled = True
        End If

        If NoDati Then
            LblOutput.Visible = True
            LblOutput.Text = "Dati non definiti"
            LblOutput.TextAlign = ContentAlignment.MiddleCenter
        Else
            ' On success the schema view is opened, and all four scales return to automatic so
            ' they fit the new geometry.
            MnuVisSchema.Enabled = True
            MnuEseguiCalcolo.Enabled = True
            SelezionaSchema()
            AggiornaImmagine()
            Scala.AutoLs = True : Scala.AutoM = True
            Scala.AutoV = True : Scala.AutoN = True
        End If

        ' Frame index and result flags are reset for the new data. Results from a previous file
        ' count as discarded, not unsaved.
        CurrTelaio = 1

        ExistRisult = False
        RisultDaSalvare = False

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub SalvaRisultati()
        ' Proposes the file name from Info.FO if one is set, otherwise the input's name without
        ' extension plus ".out", the same default FormBase_Load builds.
        Dim Risult As SaveFileDialog, NomeProposto As String
        Risult = New SaveFileDialog
        If Info.FO <> "" Then
            NomeProposto = NomeFileConEst(Info.FO)
        Else
            NomeProposto = NomeFileSenzaEst(Info.FI) & ".out"
        End If
        Risult.FileName = NomeProposto
        Risult.Filter = "File di output per Tel2008 (*.*)|*.*"
        ' Cancelling returns with RisultDaSalvare unchanged, which is what makes the
        ' unsaved-results prompts ask again.
        If Risult.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If Risult.FileName <> "" Then
            ' The chosen name is kept in Info.FO, so the next save proposes it.
            Info.FO = Risult.FileName
            SalvaOutput(TxtOut, Info.FO)
        End If
        ' Reached on OK with any file name, including an empty one.
        RisultDaSalvare = False
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub ResetSceltaVis()
        ' SceltaVis 0 means no view. Every view menu item is unchecked and every view control
        ' hidden, so each caller can then turn on exactly one view. Enabled states are not
        ' touched.
        SceltaVis = 0

        MnuVisSchema.Checked = False
        MnuVisSchema.CheckState = CheckState.Unchecked
        MnuDiagrM.Checked = False
        MnuDiagrM.CheckState = CheckState.Unchecked
        MnuDiagrV.Checked = False
        MnuDiagrV.CheckState = CheckState.Unchecked
        MnuDiagrN.Checked = False
        MnuDiagrN.CheckState = CheckState.Unchecked
        MnuEcoDati.Checked = False
        MnuEcoDati.CheckState = CheckState.Unchecked
        MnuRisultati.Checked = False
        MnuRisultati.CheckState = CheckState.Unchecked

        LblCondCar.Visible = False
        LblOutput.Visible = False
        LblScale.Visible = False
        LblTelaio.Visible = False
        LblToolTip.Visible = False
        BoxOutput.Visible = False
        PicGrafico.Visible = False
        BtnCCincr.Visible = False
        BtnCCdecr.Visible = False
        BtnTincr.Visible = False
        BtnTdecr.Visible = False

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub SelezionaSchema()
        ' All view selectors follow this order: reset, set SceltaVis, then check their own menu
        ' item.
        ResetSceltaVis()
        SceltaVis = 1

        MnuVisSchema.Checked = True
        MnuVisSchema.CheckState = CheckState.Checked

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub SelezionaDiagM()
        ' MostraCC must run after SceltaVis is set, because it shows the load condition label and
        ' buttons only for values 2–4.
        ResetSceltaVis()
        SceltaVis = 2
        MostraCC()

        MnuDiagrM.Checked = True
        MnuDiagrM.CheckState = CheckState.Checked

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub SelezionaDiagV()
        ' Same sequence as SelezionaDiagM, for view 3.
        ResetSceltaVis()
        SceltaVis = 3
        MostraCC()

        MnuDiagrV.Checked = True
        MnuDiagrV.CheckState = CheckState.Checked

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub SelezionaDiagN()
        ' Same sequence as SelezionaDiagM, for view 4.
        ResetSceltaVis()
        SceltaVis = 4
        MostraCC()

        MnuDiagrN.Checked = True
        MnuDiagrN.CheckState = CheckState.Checked

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub CaricaBoxOutput(ByVal Txt() As String)

        ' The whole array is shown, including element 0. The info handlers ReDim the array and
        ' fill only from index 1, so element 0 is never filled by them.
        BoxOutput.Lines = Txt
        BoxOutput.Visible = True
        LblScale.Visible = False
        PicGrafico.Visible = False

        ' Docking fills the client area, so resizing needs no repaint in text views.
        BoxOutput.Dock = DockStyle.Fill
        LblToolTip.Visible = False

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub MostraCC()

        ' Condition controls appear only in the diagram views. The step buttons appear only when
        ' there is more than one load condition, and are enabled according to the bounds. Example
        ' with nCar = 1: the label is shown, the buttons are not.
        If SceltaVis = 2 Or SceltaVis = 3 Or SceltaVis = 4 Then
            LblCondCar.Visible = True
            LblCondCar.Text = "Condizione di carico " & Str(CurrCondCar)
            If TelG.nCar > 1 Then
                BtnCCincr.Visible = True
                BtnCCdecr.Visible = True
                If CurrCondCar = TelG.nCar Then
                    BtnCCincr.Enabled = False
                Else
                    BtnCCincr.Enabled = True
                End If
                If CurrCondCar = 1 Then
                    BtnCCdecr.Enabled = False
                Else
                    BtnCCdecr.Enabled = True
                End If
            Else
                BtnCCincr.Visible = False : BtnCCdecr.Visible = False
            End If
        Else
            NascondiCC()
        End If
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Sub NascondiCC()
        ' Hides the condition label and both step buttons, for views that are not diagrams.
        LblCondCar.Visible = False
        BtnCCincr.Visible = False : BtnCCdecr.Visible = False
    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuInfoTel2008_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInfoTel2008.Click

        ' About text: the array is sized 0..20 and filled from 1. NumRighe must match the last
        ' filled index if lines are added or removed.
        ReDim TxtInfo.a(20)
        TxtInfo.a(1) = NomeProgramma & " - versione " & VersioneProgramma & " del " & DataProgramma
        TxtInfo.a(2) = ""
        TxtInfo.a(3) = "Il programma Tel2008 è una evoluzione dei programmi " & _
         "TELGEN, TELRET e TELSPA, descritti nel libro: " & _
         "M. Bianchi, L. Neri. Analisi matriciale di strutture intelaiate. CUEN, Napoli, 1990."
        TxtInfo.a(4) = ""
        TxtInfo.a(5) = "Evoluzione del programma"
        TxtInfo.a(6) = ""
        TxtInfo.a(7) = "Fin dalla versione 1.1, scritta in Quick Basic 4.5 da Marco Bianchi e Luca Neri e descritta nel libro, il programma consente di esprimere i valori forniti sia in riferimento al Sistema Internazionale (scelta di default) che al Sistema Tecnico (selezionato nel momento in cui il programma viene mandato in esecuzione, avviandolo con l’opzione /ST)."
        TxtInfo.a(8) = "A partire dalla versione 2.0, modificata da Marco Bianchi, il programma consente di analizzare la struttura anche mediante una analisi modale."
        TxtInfo.a(9) = "La versione 2.2 ha recepito tutte le modifiche apportate nella versione 1998 ai programmi TELRET e TELGEN e, in particolare, la possibilità di avere tratti rigidi agli estremi delle aste dei telai a maglie rettangolari e la possibilità di avere più tipi di aste (pendoli, con cerniera a un’estremità, con tratti rigidi) nei telai generici. Inoltre:"
        TxtInfo.a(10) = "- per i telai a maglie rettangolari è possibile definire un piano di posa non orizzontale;"
        TxtInfo.a(11) = "- per tutti i telai (a maglie rettangolari o generici) vengono espressamente indicati sia gli spostamenti assoluti che quelli relativi dei traversi (si tenga però presente che come spostamento relativo si è considerata la differenza tra gli spostamenti di traversi con numeri consecutivi; in alcuni schemi – come nell’esempio riportato nel capitolo 6, parte seconda, del libro – questi traversi possono essere non adiacenti e in tal caso il valore fornito non ha alcun senso);"
        TxtInfo.a(12) = "- è possibile effettuare la sovrapposizione modale anche col metodo CQC."
        TxtInfo.a(13) = "La versione 2.3 aggiunge la possibilità di effettuare il calcolo bloccando la " & _
         "rotazione degli impalcati (vedi opzione /NOROT)."
        TxtInfo.a(14) = "La versione 3.0, sviluppata in Visual Basic 5 da Paolo " & _
         "Verdi e denominata Tel2001, nasce dalla necessità di unificare e rendere più " & _
         "agevole l’interfaccia utente dei tre programmi TELGEN, TELRET e TELSPA. Essa " & _
         "però introduce anche rilevanti modifiche, quali:"
        TxtInfo.a(15) = "- la possibilità di personalizzare le impostazioni di default tramite un file di inizializzazione;"
        TxtInfo.a(16) = "- la possibilità di inserire commenti nel file di input;"
        TxtInfo.a(17) = "- la possibilità di analizzare telai spaziali insistenti su un graticcio di travi di fondazione."
        TxtInfo.a(18) = "Questa versione ha subito piccoli ritocchi successivi, " & _
         "principalmente per eliminare alcuni errori riscontrati dagli utenti."
        TxtInfo.a(19) = "La versione 4.0, ripresa da Marco Bianchi e denominata " & _
         "Tel2006, rappresenta una fase di passaggio verso il Visual Basic 2005, Express " & _
         "Edition, ed ha avuto una diffusione solo locale. Essa è stata infatti rimpiazzata dopo " & _
         "poco tempo dalla versione 4.2, scritta ancora da Marco Bianchi e denominata " & _
         "Tel2007, e successivamente dalla versione 4.4."
        TxtInfo.a(20) = "Nell’agosto 2008 è stata avviata una revisione generale del programma, " & _
         "finalizzata all’aggiunta di un’interfaccia grafica (versione 5.0, denominata Tel2008)."
        TxtInfo.NumRighe = 20

        ResetSceltaVis()
        ' View code 7 marks the info texts. It is outside 1–4, so resizing does not repaint the
        ' picture.
        SceltaVis = 7
        CaricaBoxOutput(TxtInfo.a)

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuInfoGenerali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInfoGenerali.Click

        ' Help on general use, settings, the ini file and command-line options: 91 lines, filled
        ' from index 1. NumRighe must be kept equal to the last index.
        ReDim TxtInfo.a(91)
        TxtInfo.a(1) = "Modalità di utilizzazione del programma"
        TxtInfo.a(2) = ""
        TxtInfo.a(3) = "L’esecuzione del programma richiede che vengano fornite preliminarmente " & _
         "alcune informazioni generali, secondo quanto indicato più avanti."
        TxtInfo.a(4) = "Ciascuna esecuzione del programma consente la risoluzione di uno schema " & _
         "geometrico soggetto a più condizioni di carico, col seguente ordine:"
        TxtInfo.a(5) = "- gruppo di dati che descrivono la geometria dello schema"
        TxtInfo.a(6) = "- gruppo di dati che descrivono la prima condizione di carico"
        TxtInfo.a(7) = "- gruppo di dati che descrivono la seconda condizione di carico"
        TxtInfo.a(8) = "....."
        TxtInfo.a(9) = "- gruppo di dati che descrivono l’ultima condizione di carico"
        TxtInfo.a(10) = "I dati necessari per descrivere lo schema geometrico e di carico vengono letti " & _
         "dal programma in un file preparato preliminarmente dall’utente; il file dati può essere " & _
         "scritto mediante il programma Blocco note (Notepad) di Windows o un qualsiasi " & _
         "programma di gestione testi tra quelli esistenti in commercio, purché memorizzato come " & _
         "puro testo, senza informazioni di formattazione. I dati sono elencati in dettaglio nel seguito, " & _
         "separatamente per telaio piano generico, telaio piano a maglie rettangolari o trapezie e " & _
         "telaio spaziale."
        TxtInfo.a(11) = "I dati devono essere riportati nel file in maniera sequenziale, separati da virgole " & _
         "o da andate a capo. Possono essere inseriti commenti, preceduti da un apice (tutto quanto " & _
         "segue l’apice in una riga del file dati viene considerato commento ed ignorato dal " & _
         "programma)."
        TxtInfo.a(12) = "Se il programma riscontra un errore nel file dati, verrà inviata al file di output " & _
         "una segnalazione per ciascun valore letto, nella quale il programma indica come " & _
         "questo valore è stato interpretato; in questo modo è possibile risalire al dato errato e dopo " & _
         "aver effettuato le opportune correzioni, riavviare il calcolo."
        TxtInfo.a(13) = "I risultati vengono scritti in un file, indicato dall’utente."
        TxtInfo.a(14) = ""
        TxtInfo.a(15) = ""
        TxtInfo.a(16) = "Informazioni generali"
        TxtInfo.a(17) = ""
        TxtInfo.a(18) = "L’esecuzione del programma richiede che vengano fornite " & _
         "le seguenti informazioni:"
        TxtInfo.a(19) = "- FileInp" & vbTab & "nome del file che contiene i dati;"
        TxtInfo.a(20) = "- FileOut" & vbTab & "nome del file al quale inviare l’output;"
        TxtInfo.a(21) = "- FileTmp" & vbTab & "nome (e percorso) della cartella nella quale memorizzare " & _
         "i file temporanei creati dal programma per conservare informazioni relative " & _
         "alla geometria, ai carichi ed alle matrici di rigidezza dei singoli telai, ai risultati " & _
         "delle diverse condizioni di carico; si sconsiglia di utilizzare una cartella su " & _
         "dischetto flessibile, sia per il rallentamento dovuto ai tempi di accesso sia per il " & _
         "rischio di esaurire lo spazio in esso disponibile;"
        TxtInfo.a(22) = "- DefEst" & vbTab & "indicazione se tener conto della deformabilità estensionale dei pilastri " & _
         "appartenenti a telai a maglie rettangolari o trapezie; in questo tipo di telai la " & _
         "presenza di ritti inestensibili è simulata bloccando i nodi allo spostamento verticale; " & _
         "gli schemi in cui la continuità verticale dei pilastri è interrotta per la mancanza di " & _
         "ritti devono essere risolti tenendo conto della deformabilità estensionale;"
        TxtInfo.a(23) = "- DefTag" & vbTab & "indicazione se tenere conto della deformabilità a taglio delle aste;"
        TxtInfo.a(24) = "- NoRotImp" & vbTab & "solo per telaio spaziale: indicazione se bloccare la rotazione " & _
         "degli impalcati;"
        TxtInfo.a(25) = "- SistInt" & vbTab & "indicazione se utilizzare il sistema di misura internazionale;"
        TxtInfo.a(26) = "- CalcRig" & vbTab & "indicazione se calcolare e stampare le rigidezze laterali " & _
         "dei telai;"
        TxtInfo.a(27) = "- SovrCQC" & vbTab & "solo in caso di analisi modale: indicazione se effettuare la " & _
         "sovrapposizione dei risultati dell’analisi modale come combinazione quadratica " & _
         "completa (CQC);"
        TxtInfo.a(28) = "- OutMod" & vbTab & "solo in caso di analisi modale: indicazione se effettuare una " & _
         "stampa ridotta dei risultati; fino alla versione 4.0 la scelta era se stampare " & _
         "solo l’inviluppo o anche i risultati di tutti i modi; dalla versione 4.1 si deve " & _
         "indicare il valore minimo (in percentuale) della massa partecipante dei modi " & _
         "di cui si vogliono stampare i risultati; se si indica un valore maggiore o uguale a " & _
         "100 verrà stampato solo l’inviluppo:"
        ' PicGrafico_Paint divides drawing millimetres by Info.ScalaPx and Info.ScalaPy to get
        ' pixels, matching the meaning described in these two lines.
        TxtInfo.a(29) = "- ScalaPx" & vbTab & "scala schermo in orizzontale: 1 pixel = ScalaPx mm;"
        TxtInfo.a(30) = "- ScalaPy" & vbTab & "scala schermo in verticale: 1 pixel = ScalaPy mm."
        TxtInfo.a(31) = ""
        TxtInfo.a(32) = "Nell’assegnare le informazioni anzidette il programma segue la gerarchia qui " & _
         "indicata (nel senso che valori assegnati con gerarchia più elevata sostituiscono " & _
         "valori assegnati con gerarchia minore)."
        TxtInfo.a(33) = ""
        TxtInfo.a(34) = "Valori di default"
        TxtInfo.a(35) = "- FileInp" & vbTab & "nessun valore (deve essere assegnato esplicitamente);"
        ' Same default that FormBase_Load and SalvaRisultati build when Info.FO is empty.
        TxtInfo.a(36) = "- FileOut" & vbTab & "stesso nome del file dati ma con l’estensione .OUT;"
        TxtInfo.a(37) = "- FileTmp" & vbTab & "cartella " & "C:\WINDOWS\TEMP" & ";"
        TxtInfo.a(38) = "- DefEst" & vbTab & "attivato (tenere conto della deformabilità estensionale);"
        TxtInfo.a(39) = "- DefTag" & vbTab & "non attivato (non tenere conto della deformabilità a taglio);"
        TxtInfo.a(40) = "- NoRotImp" & vbTab & "non attivato (la rotazione degli impalcati del telaio spaziale " & _
         "è consentita)"
        TxtInfo.a(41) = "- SistInt" & vbTab & "attivato (utilizzare il sistema di misura internazionale);"
        TxtInfo.a(42) = "- CalcRig" & vbTab & "non attivato (non calcolare e stampare le rigidezze laterali " & _
         "dei telai);"
        TxtInfo.a(43) = "- SovrCQC" & vbTab & "non attivato (non utilizzare la combinazione quadratica " & _
         "completa CQC; usare invece la SRSS);"
        TxtInfo.a(44) = "- OutMod" & vbTab & "0.05 (stampare i risultati dei modi con massa partecipante " & _
         "superiore al 5%)."
        TxtInfo.a(45) = "- ScalaPx" & vbTab & "1 pixel = 0.2 mm;"
        TxtInfo.a(46) = "- ScalaPy" & vbTab & "1 pixel = 0.2 mm."
        TxtInfo.a(47) = ""
        TxtInfo.a(48) = "Valori letti dal file Tel2007.ini"
        TxtInfo.a(49) = "Il file Tel2007.ini è un normale file di testo che deve essere messo nella stessa " & _
         "cartella dove si trova il file Tel2001.exe. Esso contiene le informazioni sulla configurazione " & _
         "preferita dall’utente. Queste informazioni devono essere inserite nella seguente forma " & _
         "(indicare uno solo dei due valori indicati tra parentesi graffa, senza scrivere la parentesi):"
        TxtInfo.a(50) = "FileInp = Unità:\Percorso\NomeFile.Est"
        TxtInfo.a(51) = "FileOut = Unità:\Percorso\NomeFile.Est"
        TxtInfo.a(52) = "FileTmp = Unità:\Percorso\NomeCartella"
        TxtInfo.a(53) = "DefEst = {Vero | Falso}"
        TxtInfo.a(54) = "DefTag = {Vero | Falso}"
        TxtInfo.a(55) = "SistInt = {Vero | Falso}"
        TxtInfo.a(56) = "CalcRig = {Vero | Falso}"
        TxtInfo.a(57) = "SovrCQC = {Vero | Falso}"
        TxtInfo.a(58) = "OutMod = valore, come numero decimale (esempio: scrivere " & _
         "0.05 per indicare 5%)"
        TxtInfo.a(59) = "ScalaPx = valore, come numero decimale (esempio: 0.2)"
        TxtInfo.a(60) = "ScalaPy = valore, come numero decimale (esempio: 0.2)"
        TxtInfo.a(61) = "Ogni indicazione deve essere scritta in una riga. É irrilevante se i caratteri " & _
         "sono maiuscoli o minuscoli. Se non si scrive correttamente il termine a sinistra " & _
         "dell’uguale la riga in questione sarà ignorata. Se non si scrive correttamente " & _
         "l’attributo Vero il programma assegnerà il valore dello stesso come Falso. La " & _
         "presenza di righe vuote e di scritte aggiuntive non compromette la funzionalità di " & _
         "questo file purché queste non diano luogo ad ambiguità. L’ordine secondo il quale " & _
         "vengono inserite le varie righe è a discrezione dell’utente."
        TxtInfo.a(62) = "Nota: non è possibile assegnare qui un valore a NoRotImp."
        TxtInfo.a(63) = ""
        TxtInfo.a(64) = "Valori letti dalla riga di comando"
        TxtInfo.a(65) = "Il programma compilato (file .exe) può essere eseguito dal " & _
         "prompt del DOS o con un comando shell all’interno di altri programmi. In questo " & _
         "caso è possibile fornire indicazioni, ponendole nella riga di comando (o nel " & _
         "comando shell) dopo il nome del programma. Le informazioni possono essere " & _
         "fornite nel modo seguente:"
        TxtInfo.a(66) = "/INP=nome-file-dati" & vbTab & "per indicare il nome del file dati"
        TxtInfo.a(67) = "/OUT=unità-di-uscita" & vbTab & "per indicare il nome dell’unità di uscita"
        TxtInfo.a(68) = "/TMP=directory-temp" & vbTab & "per indicare il nome della directory per file " & _
         "temporanei"
        TxtInfo.a(69) = "/DE" & vbTab & "per tenere conto della deformabilità estensionale dei pilastri " & _
         "appartenenti a telai a maglie rettangolari o trapezie"
        TxtInfo.a(70) = "/NDE" & vbTab & "per non tenere conto della deformabilità estensionale dei " & _
         "pilastri appartenenti a telai a maglie rettangolari o trapezie"
        TxtInfo.a(71) = "/DT" & vbTab & "per tenere conto della deformabilità a taglio"
        TxtInfo.a(72) = "/NDT" & vbTab & "per non tenere conto della deformabilità a taglio"
        TxtInfo.a(73) = "/NOROT" & vbTab & "per effettuare il calcolo con rotazione degli impalcati " & _
         "impedita;"
        TxtInfo.a(74) = "se si richiede l’analisi modale, si tenga presente che il programma considera " & _
         "disaccoppiati i moti traslazionali e rotazionali ma non annulla del tutto la " & _
         "possibilità di moti rotazionali (questi però avranno periodo molto basso e verranno " & _
         "segnalati solo se si richiedono tutti i 3 n possibili modi propri dello schema)"
        TxtInfo.a(75) = "/SI" & vbTab & "per avere dati e risultati nel sistema internazionale"
        TxtInfo.a(76) = "/ST" & vbTab & "per avere dati e risultati nel sistema tecnico"
        TxtInfo.a(77) = "/RIG" & vbTab & "per calcolare la rigidezza di ciascun telaio ad ogni piano"
        TxtInfo.a(78) = "/NRIG" & vbTab & "per non calcolare la rigidezza di ciascun telaio ad ogni " & _
         "piano"
        TxtInfo.a(79) = "/S=CQC" & vbTab & "per effettuare la sovrapposizione modale col metodo CQC"
        TxtInfo.a(80) = "/S=SRSS" & vbTab & "per effettuare la sovrapposizione modale col metodo SRSS"
        TxtInfo.a(81) = "/OM=massa minima" & vbTab & "per indicare il valore minimo della massa " & _
         "partecipante dei modi di cui si vogliono stampare i risultati (esempio: scrivere " & _
         "/OM=0.05 per indicare 5%)"
        TxtInfo.a(82) = "/E" & vbTab & "per selezionare la modalità ""esegui e chiudi"", ovvero se si " & _
         "desidera che il programma venga eseguito in background senza aprire la " & _
         "finestra interattiva; questa modalità è consigliata in caso di calcoli ripetitivi " & _
         "condotti con procedure automatizzate"
        TxtInfo.a(83) = ""
        TxtInfo.a(84) = "Valori assegnati in maniera interattiva"
        TxtInfo.a(85) = "Tutte le informazioni possono essere assegnate interattivamente, dalla " & _
         "maschera principale del programma."
        TxtInfo.a(86) = ""
        TxtInfo.a(87) = ""
        TxtInfo.a(88) = "Considerazioni generali valide per tutti gli schemi: " & _
         "tipi di materiali e di sezioni"
        TxtInfo.a(89) = ""
        TxtInfo.a(90) = "Nelle applicazioni pratiche numerose aste di uno schema " & _
         "presentano la stessa sezione. Si è pertanto ritenuto più comodo per la immissione dei " & _
         "dati che l’utente individui preliminarmente i differenti tipi di sezione, e definisca poi " & _
         "per ogni asta il numero d’ordine della sezione corrispondente. Per ciascun tipo di " & _
         "sezione deve essere definita la forma (rettangolare o generica) e le relative " & _
         "caratteristiche geometriche."
        TxtInfo.a(91) = "A partire dalla versione 4.1 il programma consente di utilizzare aste di " & _
         "materiale differente. L’utente dovrà quindi individuare anche i tipi di materiali e " & _
         "definire poi per ogni tipo di sezione il numero d’ordine del materiale corrispondente."
        ' Must equal the highest index filled above.
        TxtInfo.NumRighe = 91

        ' Like the other help handlers: reset the views, mark view 7, show the text.
        ResetSceltaVis()
        SceltaVis = 7
        CaricaBoxOutput(TxtInfo.a)

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuInfoTelGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInfoTelGen.Click

        ' Help on the input format and output of the general plane frame program: 116 lines, sized
        ' and counted the same way.
        ReDim TxtInfo.a(116)
        TxtInfo.a(1) = "Telaio piano generico (TELGEN) - file dati"
        TxtInfo.a(2) = ""
        TxtInfo.a(3) = "Preparazione dei dati"
        TxtInfo.a(4) = ""
        TxtInfo.a(5) = "Nel preparare lo schema geometrico, sia i nodi (liberi o vincolati) che le aste " & _
         "devono essere numerati progressivamente a partire dal valore 1. Si ricorda che il " & _
         "criterio adoperato nella numerazione automatica delle incognite è legato alla " & _
         "numerazione dei nodi; di conseguenza, questa condiziona l’ampiezza della banda " & _
         "della matrice di rigidezza della struttura e quindi il tempo di esecuzione e l’ingombro di " & _
         "memoria. È pertanto opportuno che l’utente eviti di assegnare numeri molto distanti tra " & _
         "loro a nodi direttamente collegati da aste. L’ordine di numerazione delle aste può " & _
         "invece essere arbitrario, perché non ha alcuna influenza sull’ampiezza della banda."
        TxtInfo.a(6) = "Per ciascuno schema di carico occorre rispettare la convenzione dei segni " & _
         "definita nella prima parte del testo. Le forze nodali Fx e Fy sono positive se concordi col " & _
         "verso positivo degli assi x ed y; il momento nodale Mz è positivo se antiorario, cioè nel " & _
         "verso che porta l’asse x sull’asse y. Il carico uniformemente distribuito sull’asta è " & _
         "descritto mediante le componenti rispetto al riferimento globale px e py , positive se " & _
         "concordi col verso positivo degli assi x ed y. Si noti che usualmente l’asse y è " & _
         "considerato positivo se orientato verso l’alto; in tal caso i carichi verticali che agiscono " & _
         "verso il basso devono essere indicati col segno meno."
        TxtInfo.a(7) = "Poiché in genere solo alcuni nodi ed aste sono soggetti a carichi, si è ritenuto " & _
         "preferibile che l’utente indichi preliminarmente quanti nodi e quante aste sono caricati e " & _
         "specifichi poi solo per questi il numero d’ordine del nodo ed i relativi valori di Fx , Fy e " & _
         "Mz e il numero d’ordine dell’asta ed i relativi valori di px e py ."
        TxtInfo.a(8) = ""
        TxtInfo.a(9) = "Gruppo di dati che descrive la geometria dello schema"
        TxtInfo.a(10) = ""
        TxtInfo.a(11) = "Il gruppo di dati che descrive la geometria dello schema deve rispettare " & _
         "l’ordine di seguito riportato. I valori forniti devono essere conformi al sistema di misura " & _
         "adottato ed in particolare alle unità indicate tra parentesi:"
        TxtInfo.a(12) = "- nome e versione del programma: questa indicazione è richiesta " & _
         "facoltativamente a partire dalla versione 3.0 ed è obbligatoria dalla versione 4.1. " & _
         "Con riferimento all’ultima versione, qui descritta, la prima riga sarà quindi ""TELGEN " & _
         "5.0"". In questo modo il programma è in grado di riconoscere il tipo di schema " & _
         "(telaio piano generico) e le eventuali particolarità del file dati relativo alla versione " & _
         "di programma utilizzata."
        TxtInfo.a(13) = "- intestazione"
        TxtInfo.a(14) = "- numero totale di nodi dello schema"
        TxtInfo.a(15) = "- numero di aste presenti nello schema"
        TxtInfo.a(16) = "- numero di traversi orizzontali indeformabili (ovvero di gruppi di nodi " & _
         "aventi lo stesso spostamento orizzontale)"
        TxtInfo.a(17) = "- numero di materiali utilizzati (questa indicazione è stata introdotta " & _
         "con la versione 4.1)"
        TxtInfo.a(18) = "- numero di tipi di sezioni"
        TxtInfo.a(19) = "- per ogni nodo:"
        TxtInfo.a(20) = "  - ascissa del nodo nel riferimento globale (m)"
        TxtInfo.a(21) = "  - ordinata del nodo nel riferimento globale (m)"
        TxtInfo.a(22) = "  - codice di vincolo. È costituito da una stringa con tre caratteri, che " & _
         "si riferiscono alle tre componenti di movimento del nodo (nell’ordine: traslazione " & _
         "in direzione x ed y e rotazione). Si indica con 0 una componente di movimento " & _
         "consentita, con 1 una impedita, con C una limitata da un vincolo cedevole"
        TxtInfo.a(23) = "  - costante elastica di eventuali vincoli cedevoli (kN m-1 o t m-1 per vincoli " & _
         "allo spostamento, kNm o tm per vincoli alla rotazione). La costante elastica deve " & _
         "essere fornita solo per quei gradi di libertà per i quali si è usato C come codice di " & _
         "vincolo"
        TxtInfo.a(24) = "- per ogni traverso orizzontale inestensibile:"
        TxtInfo.a(25) = "  nodi collegati dal traverso, che devono quindi avere lo stesso spostamento " & _
         "orizzontale. L’elenco dei nodi deve terminare con uno 0, che indica al calcolatore " & _
         "la fine dei nodi del traverso"
        TxtInfo.a(26) = "- sistema di misura (indicazione facoltativa – si consiglia di usarla quando si " & _
         "utilizzano spesso file con entrambi i sistemi di misura): indicare SISINT oppure " & _
         "SISTEC"
        TxtInfo.a(27) = "- per ogni materiale:"
        TxtInfo.a(28) = "  - modulo di elasticità normale E (N mm-2 o kg cm-2)"
        TxtInfo.a(29) = "  - coefficiente di Poisson ni (in genere ni=0.1 per c.a., 0.3 per acciaio; " & _
         "questo valore è utilizzato per calcolare il modulo di elasticità tangenziale G)"
        TxtInfo.a(30) = "  Nota: le versioni precedenti alla 4.1 prevedevano un unico materiale ed " & _
         "assumevano automaticamente ni=0.1, G=0.45 E"
        TxtInfo.a(31) = "- per ogni tipo di sezione:"
        TxtInfo.a(32) = "  - carattere che identifica la forma della sezione:"
        TxtInfo.a(33) = "    R = sezione di forma rettangolare"
        TxtInfo.a(34) = "    G = sezione di forma generica"
        TxtInfo.a(35) = "  - caratteristiche geometriche della sezione:"
        TxtInfo.a(36) = "    - base (m) ed altezza (m) per le sezioni rettangolari"
        TxtInfo.a(37) = "    - area (m2), rapporto tra area e fattore di taglio (m2), momento di " & _
         "inerzia (m4), sigla che descrive la sezione (quest’ultima indicazione è stata " & _
         "introdotta con la versione 4.1) per quelle generiche"
        TxtInfo.a(38) = "  - numero d’ordine del materiale da cui è costituita la sezione (questa " & _
         "indicazione è stata introdotta con la versione 4.1)"
        TxtInfo.a(39) = "- per ogni asta:"
        TxtInfo.a(40) = "  N.B." & vbTab & "le versioni precedenti alla 3.0 richiedevano di indicare prima gli " & _
         "estremi e poi il tipo di asta; ciò non è più consentito a partire dalla versione 4.1 " & _
         "(anche se il programma dovrebbe leggere correttamente file dati di versioni " & _
         "precedenti)"
        TxtInfo.a(41) = "  - carattere che identifica il tipo di asta:"
        TxtInfo.a(42) = "    T" & vbTab & "trave alla De Saint Venant solidale ai nodi di estremità"
        TxtInfo.a(43) = "    W" & vbTab & "trave su suolo elastico alla Winkler"
        TxtInfo.a(44) = "    C1" & vbTab & "trave alla De Saint Venant con cerniera al primo estremo"
        TxtInfo.a(45) = "    C2" & vbTab & "trave alla De Saint Venant con cerniera al secondo estremo"
        TxtInfo.a(46) = "    P" & vbTab & "trave alla De Saint Venant con cerniere ad entrambi gli " & _
         "estremi (pendolo)"
        TxtInfo.a(47) = "    TR" & vbTab & "trave alla De Saint Venant con tratti rigidi agli estremi; " & _
         "fino alle precedenti versioni si usava a tale scopo il carattere R, che è ancora " & _
         "ammesso per compatibilità con i vecchi file dati"
        TxtInfo.a(48) = "    WR" & vbTab & "trave su suolo elastico alla Winkler con tratti rigidi agli estremi"
        TxtInfo.a(49) = "  - primo estremo"
        TxtInfo.a(50) = "  - secondo estremo"
        TxtInfo.a(51) = "  - tipo di sezione"
        TxtInfo.a(52) = "  - se l’asta poggia su un suolo elastico alla Winkler (tipo W):"
        TxtInfo.a(53) = "    - larghezza della sottobase (m)"
        TxtInfo.a(54) = "    - costante di sottofondo (N cm-3 o kg cm-3)"
        TxtInfo.a(55) = "  - se l’asta ha tratti rigidi agli estremi (tipo TR o WR):"
        TxtInfo.a(56) = "    - lunghezza del tratto rigido al primo estremo (m)"
        TxtInfo.a(57) = "    - lunghezza del tratto rigido al secondo estremo (m)"
        TxtInfo.a(58) = ""
        TxtInfo.a(59) = "Gruppo di dati che descrivono la singola condizione di carico"
        TxtInfo.a(60) = ""
        TxtInfo.a(61) = "Il gruppo di dati che descrive la singola condizione di carico deve rispettare " & _
         "l’ordine e le unità di misura di seguito indicati:"
        TxtInfo.a(62) = "- se si vuole effettuare l’analisi modale si indichi il numero dei modi da " & _
         "prendere in considerazione, scrivendo:"
        TxtInfo.a(63) = "  m=numero-di-modi"
        TxtInfo.a(64) = "- numero di nodi in cui sono applicati carichi concentrati"
        TxtInfo.a(65) = "- numero di aste soggette a carico uniformemente distribuito"
        TxtInfo.a(66) = "- per ciascun nodo caricato:"
        TxtInfo.a(67) = "  - numero d’ordine del nodo"
        TxtInfo.a(68) = "  - Fx , componente in direzione x della forza concentrata (kN o t)"
        TxtInfo.a(69) = "  - Fy , componente in direzione y della forza concentrata (kN o t)"
        TxtInfo.a(70) = "  - Mz , coppia concentrata (kNm o tm)"
        TxtInfo.a(71) = "- per ciascuna asta caricata:"
        TxtInfo.a(72) = "  - numero d’ordine dell’asta"
        TxtInfo.a(73) = "  - px , componente nella direzione x del riferimento globale del carico " & _
         "distribuito, valutato per unità di lunghezza dell’asta (kN m-1 o t m-1)"
        TxtInfo.a(74) = "  - py , componente nella direzione y del riferimento globale del carico " & _
         "distribuito, valutato per unità di lunghezza dell’asta (kN m-1 o t m-1)"
        TxtInfo.a(75) = "- se si è richiesta l’analisi modale (scrivendo m=numero-di-modi):"
        TxtInfo.a(76) = "  - per ciascun traverso, dal primo all’ultimo nell’ordine col quale sono stati definiti:"
        TxtInfo.a(77) = "    massa applicata al traverso (t, sia per sistema internazionale che per " & _
         "sistema tecnico)"
        TxtInfo.a(78) = "  - tipo di spettro di risposta da utilizzare (1=spettro definito con coppie " & _
         "di punti, 2=spettro EC8 generalizzato, 3=spettro di progetto EC8 1993, 4=spettro " & _
         "normativa italiana 1986, 5=spettro di progetto per SLU previsto dal DM 2005, " & _
         "6=spettro per SLD previsto dal DM 2005)"
        TxtInfo.a(79) = "  - dati relativi allo spettro, in base al tipo innanzi indicato:"
        TxtInfo.a(80) = "    - tipo 1:"
        TxtInfo.a(81) = "      - numero di coppie di punti T, R"
        TxtInfo.a(82) = "      - coppie T, R"
        TxtInfo.a(83) = "    - tipo 2:"
        TxtInfo.a(84) = "      - alfa" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(85) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(86) = "      - S, ß0" & vbTab & "amplificazione dello spettro"
        TxtInfo.a(87) = "      - TB, TC, TD" & vbTab & "periodi limite delle diverse curve"
        TxtInfo.a(88) = "      - k1, k2" & vbTab & "esponenti delle diverse curve"
        TxtInfo.a(89) = "      - Rmin" & vbTab & "valore minimo della risposta (a meno di alfa)"
        TxtInfo.a(90) = "      - csi" & vbTab & "smorzamento percentuale del telaio"
        TxtInfo.a(91) = "    - tipo 3:"
        TxtInfo.a(92) = "      - alfa" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(93) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(94) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B oppure C"
        TxtInfo.a(95) = "    - tipo 4:"
        TxtInfo.a(96) = "      - S" & vbTab & "grado di sismicità (6/9/12)"
        TxtInfo.a(97) = "      - epsilon" & vbTab & "coefficiente di fondazione"
        TxtInfo.a(98) = "      - ß" & vbTab & "coefficiente di struttura"
        TxtInfo.a(99) = "      - I" & vbTab & "coefficiente di protezione sismica"
        TxtInfo.a(100) = "    - tipo 5 (previsto a partire dalla versione 4.0):"
        TxtInfo.a(101) = "      - ag" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(102) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(103) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B, C, D oppure E"
        TxtInfo.a(104) = "    - tipo 6 (previsto a partire dalla versione 4.0):"
        TxtInfo.a(105) = "      - ag" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(106) = "      - csi" & vbTab & "smorzamento percentuale del telaio"
        TxtInfo.a(107) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B, C, D oppure E"
        TxtInfo.a(108) = ""
        TxtInfo.a(109) = "Risultati forniti"
        TxtInfo.a(110) = ""
        TxtInfo.a(111) = "L’output del programma contiene innanzitutto l’elenco dei dati geometrici ed " & _
         "elastici forniti in ingresso dall’utente, per consentirne il necessario controllo. A tal fine, " & _
         "si è ritenuto preferibile riportare le informazioni relative al tipo di sezione a fianco di " & _
         "ciascuna asta, anziché rinviare ad una distinta tabella dei tipi di sezione. Non vengono " & _
         "stampati valori irrilevanti ai fini del calcolo: ad esempio, se non si è tenuto conto della " & _
         "deformabilità a taglio non viene indicato il rapporto A/chi anche se esso deve essere " & _
         "sempre fornito per le sezioni di forma generica. I nodi appartenenti a ciascun traverso " & _
         "inestensibile non sono elencati espressamente in questa fase, ma un riscontro può " & _
         "essere effettuato esaminando le indicazioni sui vincoli mutui poste alla fine dei risultati " & _
         "di ogni condizione di carico."
        TxtInfo.a(112) = "Per ciascuno schema di carico vengono elencati i nodi e le aste caricati e " & _
         "l’entità dei carichi ad essi applicati."
        TxtInfo.a(113) = "Sono poi riportate le componenti di movimento dei nodi ottenute come risultato " & _
         "del calcolo. Gli spostamenti vx e vy , positivi se concordi col verso positivo degli assi x " & _
         "ed y, sono espressi in mm. La rotazione fiz , positiva se antioraria cioè nel verso che " & _
         "porta l’asse x sull’asse y, è indicata amplificata di un fattore 1000."
        TxtInfo.a(114) = "I valori delle caratteristiche della sollecitazione M, V, N nei due estremi sono " & _
         "espresse in kNm e kN o in tm e t. Si ricorda che il momento flettente è positivo se tende " & _
         "le fibre inferiori, guardando l’asta in modo da avere a sinistra il primo estremo e a " & _
         "destra il secondo; il taglio è positivo se la microcoppia costituita dalle azioni taglianti " & _
         "su due faccie opposte è antioraria; lo sforzo normale è positivo se di trazione."
        TxtInfo.a(115) = "Sono infine riportate separatamente le azioni esplicate dalla struttura sui " & _
         "vincoli esterni e quelle sui vincoli mutui (traversi orizzontali). Se si riscontrano squilibri " & _
         "in nodi non vincolati o nei traversi orizzontali, dovuti agli inevitabili errori di " & _
         "troncamento del procedimento risolutivo, questi vengono espressamente segnalati per " & _
         "consentire all’utente di rendersi conto della loro entità e quindi della maggiore o minore " & _
         "validità dei risultati ottenuti."
        TxtInfo.a(116) = "Se si è richiesta l’analisi modale, sono indicati, per ciascun modo, il periodo " & _
         "proprio T, il coefficiente di partecipazione modale p, l’ordinata dello spettro di risposta " & _
         "corrispondente a T, la deformata modale, le forze corrispondenti al modo, gli spostamenti, " & _
         "le rotazioni e le caratteristiche della sollecitazione. Sono poi riportati gli inviluppi modali " & _
         "degli spostamenti orizzontali e delle caratteristiche della sollecitazione, calcolati come " & _
         "radice quadrata della somma dei quadrati dei valori dei singoli modi. Se in una stessa " & _
         "condizione di carico è richiesta l’analisi modale e sono forniti carichi sulle aste o sui " & _
         "nodi, sono forniti separatamente i risultati dell’analisi modale e quelli relativi allo schema " & _
         "soggetto a carichi sulle aste e sui nodi."
        ' Must match the ReDim bound and the last filled index.
        TxtInfo.NumRighe = 116

        ResetSceltaVis()
        SceltaVis = 7
        CaricaBoxOutput(TxtInfo.a)

    End Sub

    ' ----------------------------------------------------------------------------------------------

    Private Sub MnuInfoTelRet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInfoTelRet.Click

        ' Help on the input format and output of the rectangular-mesh frame program: 121 lines,
        ' filled from index 1.
        ReDim TxtInfo.a(121)
        TxtInfo.a(1) = "Telaio piano a maglie rettangolari o trapezie (TELRET) - file dati"
        TxtInfo.a(2) = ""
        TxtInfo.a(3) = "Preparazione dei dati"
        TxtInfo.a(4) = ""
        TxtInfo.a(5) = "Poiché il programma è orientato alla soluzione di schemi di telai estratti da " & _
         "edifici, nel preparare lo schema geometrico ogni pilastro deve essere contrassegnato " & _
         "con il numero utilizzato per esso nella carpenteria (unico per tutto l’allineamento " & _
         "verticale); ciascuna campata di trave viene così individuata dalla numerazione dei due " & _
         "pilastri di estremità. I piani degli orizzontamenti e gli ordini dei pilastri sono numerati " & _
         "dal basso verso l’alto. L’insieme di nodi collegati da travi poste in sequenza sono " & _
         "considerati appartenenti ad un traverso orizzontale inestensibile ed avranno quindi un " & _
         "unico spostamento orizzontale."
        TxtInfo.a(6) = "La mancanza di un’asta dello schema può essere indicata assegnando ad essa " & _
         "il tipo di sezione 0. Se nel calcolo si vuole trascurare la deformabilità estensionale dei " & _
         "pilastri, ritti di tipo 0 sono ammessi solo se non interrompono la continuità verticale, " & _
         "cioè solo se tutte le aste sovrastanti sono anch’esse mancanti. Una trave di tipo 0 " & _
         "interrompe la continuità dell’orizzontamento e lascia i nodi di estremità liberi di " & _
         "spostarsi in orizzontale di quantità diverse; possono crearsi in tal modo più traversi " & _
         "inestensibili in uno stesso orizzontamento."
        TxtInfo.a(7) = "Assegnare ad un’asta una sezione con area e momento d’inerzia nulli ha un " & _
         "significato in parte diverso rispetto al definirla mancante (cioè di tipo 0). Se nel calcolo si " & _
         "vuole trascurare la deformabilità estensionale, un pilastro con sezione di area e inerzia " & _
         "nulla è considerato come un pendolo inestensibile ed è quindi sempre ammesso. Se " & _
         "invece si tiene conto della estensibilità esso è perfettamente equivalente ad un’asta di " & _
         "tipo 0. Una trave con sezione di area e inerzia nulla è invece sempre considerata come " & _
         "un pendolo inestensibile che non interrompe la continuità del traverso ed impone quindi " & _
         "l’uguaglianza dello spostamento orizzontale dei nodi da essa collegati."
        TxtInfo.a(8) = "Nel definire i carichi, questi devono essere riuniti in quattro gruppi: carichi " & _
         "verticali uniformemente distribuiti sulle travi, momenti concentrati nei nodi, forze verticali " & _
         "concentrate nei nodi, forze orizzontali applicate ai traversi. Poiché in genere non tutti " & _
         "questi gruppi sono presenti, si è ritenuto preferibile che l’utente indichi " & _
         "preliminarmente quali gruppi di carico esistono ed assegni poi il valore di tutti gli " & _
         "elementi dei gruppi indicati."
        TxtInfo.a(9) = "Ciascun carico deve rispettare la convenzione dei segni definita nella prima " & _
         "parte del testo. I carichi verticali uniformemente distribuiti e le forze nodali verticali " & _
         "sono positivi se concordi col verso positivo dell’asse y, cioè se diretti verso l’alto; i " & _
         "momenti nodali sono positivi se concordi col verso che porta l’asse x sull’asse y, cioè se " & _
         "antiorari; le forze orizzontali sui traversi sono positive se concordi col verso dell’asse x, " & _
         "cioè se dirette verso destra. Si noti che con tale convenzione i carichi verticali che " & _
         "agiscono verso il basso devono essere indicati col segno meno."
        TxtInfo.a(10) = ""
        TxtInfo.a(11) = "Gruppo di dati che descrive la geometria dello schema"
        TxtInfo.a(12) = ""
        TxtInfo.a(13) = "Il gruppo di dati che descrive la geometria dello schema deve rispettare l’ordine " & _
         "di seguito riportato. I valori forniti devono essere conformi al sistema di misura adottato " & _
         "ed in particolare alle unità indicate tra parentesi:"
        TxtInfo.a(14) = "- nome e versione del programma: questa indicazione è richiesta facoltativamente " & _
         "a partire dalla versione 3.0 ed è obbligatoria dalla versione 4.1. Con riferimento " & _
         "all’ultima versione, qui descritta, la prima riga sarà quindi ""TELRET 5.0"". In questo modo il " & _
         "programma è in grado di riconoscere il tipo di schema (telaio piano a maglie " & _
         "rettangolari o trapezie) e le eventuali particolarità del file dati relativo alla versione di " & _
         "programma utilizzata."
        TxtInfo.a(15) = "- intestazione"
        TxtInfo.a(16) = "- numero totale di pilastri (intesi come allineamenti verticali)"
        TxtInfo.a(17) = "- numero totale di piani, intesi come allineamenti orizzontali o inclinati " & _
         "indipendentemente dal fatto che la loro continuità sia mantenuta o interrotta dalla " & _
         "mancanza di travi e che siano quindi costituiti da uno o più traversi inestensibili"
        TxtInfo.a(18) = "- numero di materiali utilizzati (questa indicazione è stata introdotta " & _
         "con la versione 4.1)"
        TxtInfo.a(19) = "- numero di tipi di sezioni"
        TxtInfo.a(20) = "- presenza della trave di fondazione e/o di tratti rigidi agli estremi delle aste " & _
         "(0=niente, 1=trave di fondazione, 10=tratti rigidi, 11=tratti rigidi in elevazione e " & _
         "trave di fondazione, 21=tratti rigidi ovunque e trave di fondazione)"
        TxtInfo.a(21) = "- numerazione dei pilastri in carpenteria, da sinistra verso destra"
        TxtInfo.a(22) = "- altezza degli interpiani, dall’alto verso il basso (m); se ad un interpiano i " & _
         "ritti non hanno tutti la stessa altezza deve essere assegnato ad essa il valore 0; se il " & _
         "piano di posa non è orizzontale, si indichi come altezza del primo interpiano il valore " & _
         "convenzionale –1"
        TxtInfo.a(23) = "- per ciascun interpiano i cui ritti non hanno tutti la stessa altezza, dall’alto " & _
         "verso il basso: altezza di ciascun ritto, da sinistra verso destra (m); se al primo " & _
         "interpiano si è indicato il valore convenzionale –1 occorre indicare prima l’altezza di " & _
         "tutti i ritti del primo piano e poi la quota a cui è posto il piede di ciascun ritto"
        TxtInfo.a(24) = "- se vi è la trave di fondazione: lunghezza dello sbalzo sinistro (m)"
        TxtInfo.a(25) = "- luce di ogni campata, da sinistra verso destra (m)"
        TxtInfo.a(26) = "- se vi è la trave di fondazione: lunghezza dello sbalzo destro (m)"
        TxtInfo.a(27) = "- sistema di misura (indicazione facoltativa – si consiglia di usarla quando si " & _
         "utilizzano spesso file con entrambi i sistemi di misura): indicare SISINT oppure " & _
         "SISTEC"
        TxtInfo.a(28) = "- per ogni materiale:"
        TxtInfo.a(29) = "  - modulo di elasticità normale E (N mm-2 o kg cm-2)"
        TxtInfo.a(30) = "  - coefficiente di Poisson ni (in genere ni=0.1 per c.a., 0.3 per acciaio; " & _
         "questo valore è utilizzato per calcolare il modulo di elasticità tangenziale G)"
        TxtInfo.a(31) = "  Nota: le versioni precedenti alla 4.1 prevedevano un unico materiale ed " & _
         "assumevano automaticamente ni=0.1, G=0.45 E"
        TxtInfo.a(32) = "- per ogni tipo di sezione:"
        TxtInfo.a(33) = "  - carattere che identifica la forma della sezione:"
        TxtInfo.a(34) = "    R = sezione di forma rettangolare"
        TxtInfo.a(35) = "    G = sezione di forma generica"
        TxtInfo.a(36) = "  - caratteristiche geometriche della sezione:"
        TxtInfo.a(37) = "    - base (m) ed altezza (m) per le sezioni rettangolari"
        TxtInfo.a(38) = "    - area (m2), rapporto tra area e fattore di taglio (m2), momento di " & _
         "inerzia (m4), sigla che descrive la sezione (quest’ultima indicazione è stata " & _
         "introdotta con la versione 4.1) per quelle generiche"
        TxtInfo.a(39) = "  - numero d’ordine del materiale da cui è costituita la sezione (questa " & _
         "indicazione è stata introdotta con la versione 4.1)"
        TxtInfo.a(40) = "- per le travi di ciascun piano, dall’alto verso il basso:"
        TxtInfo.a(41) = "  - tipo di sezione di ogni campata, da sinistra verso destra; assegnare " & _
         "una sezione di tipo 0 indica che l’asta è mancante"
        TxtInfo.a(42) = "  - se vi sono tratti rigidi e la trave non è di tipo 0:"
        TxtInfo.a(43) = "    - tratto rigido a sinistra (m)"
        TxtInfo.a(44) = "    - tratto rigido a destra (m)"
        TxtInfo.a(45) = "- per i pilastri di ciascun interpiano, dall’alto verso il basso:"
        TxtInfo.a(46) = "  - tipo di sezione di ciascun ritto, da sinistra verso destra; assegnare " & _
         "una sezione di tipo 0 indica che l’asta è mancante"
        TxtInfo.a(47) = "  - se vi sono tratti rigidi e il pilastro non è di tipo 0:"
        TxtInfo.a(48) = "    - tratto rigido inferiore (m)"
        TxtInfo.a(49) = "    - tratto rigido superiore (m)"
        TxtInfo.a(50) = "- se è presente la trave di fondazione, per ciascun tratto, inclusi gli sbalzi, " & _
         "da sinistra verso destra:"
        TxtInfo.a(51) = "  - tipo di sezione; assegnare una sezione di tipo 0 indica che il tratto è " & _
         "mancante"
        TxtInfo.a(52) = "  - larghezza della sottobase (m)"
        TxtInfo.a(53) = "  - costante di sottofondo (N cm-3 o kg cm-3)"
        TxtInfo.a(54) = "  - se vi sono tratti rigidi ovunque e la trave di fondazione non è di tipo 0:"
        TxtInfo.a(55) = "    - tratto rigido a sinistra (m)"
        TxtInfo.a(56) = "    - tratto rigido a destra (m)"
        TxtInfo.a(57) = ""
        TxtInfo.a(58) = "Gruppo di dati che descrivono la singola condizione di carico"
        TxtInfo.a(59) = ""
        TxtInfo.a(60) = "Il gruppo di dati che descrive la singola condizione di carico deve rispettare " & _
         "l’ordine e le unità di misura di seguito indicati:"
        TxtInfo.a(61) = "- indice di esistenza dei carichi verticali sulle travi (0=no, 1=si)"
        TxtInfo.a(62) = "- indice di esistenza dei momenti concentrati nei nodi (0=no, 1=si)"
        TxtInfo.a(63) = "- indice di esistenza delle forze verticali concentrate nei nodi (0=no, 1=si)"
        TxtInfo.a(64) = "- indice di esistenza dei carichi orizzontali (0=no, 1=si); se si vuole " & _
         "effettuare l’analisi modale si indichi invece qui il numero dei modi da prendere in " & _
         "considerazione (maggiore di 1), oppure si scriva m=numero-di-modi (così si può fare " & _
         "l’analisi modale prendendo in considerazione anche solo il primo modo)"
        TxtInfo.a(65) = "- se esistono carichi verticali sulle travi (primo indice uguale a 1):"
        TxtInfo.a(66) = "  - per ciascun piano, dall’alto verso il basso:"
        TxtInfo.a(67) = "    carico verticale su ciascuna campata (kN m-1 o t m 1), da sinistra verso " & _
         "destra, con esclusione delle aste non esistenti (cioè con sezione di tipo 0) o con " & _
         "sezione avente area ed inerzia nulli"
        TxtInfo.a(68) = "  - per la trave di fondazione, se esiste:"
        TxtInfo.a(69) = "    carico verticale su ciascun tratto (kN m-1 o t m-1), da sinistra verso " & _
         "destra, con esclusione dei tratti in cui la trave non esiste o ha sezione con area " & _
         "ed inerzia nulli"
        TxtInfo.a(70) = "- se esistono momenti concentrati nei nodi (secondo indice uguale a 1):"
        TxtInfo.a(71) = "  - per ciascun piano, dall’alto verso il basso:"
        TxtInfo.a(72) = "    momento concentrato in ciascun nodo (kNm o tm), da sinistra verso " & _
         "destra, con esclusione dei nodi nei quali non converge alcuna asta reale (cioè con " & _
         "sezione non nulla)"
        TxtInfo.a(73) = "  - per la trave di fondazione, se esiste: momento concentrato in ciascun " & _
         "nodo (kNm o tm), da sinistra verso destra, con esclusione dei nodi nei quali non " & _
         "converge alcuna asta reale"
        TxtInfo.a(74) = "- se esistono forze verticali concentrate nei nodi (terzo indice uguale a 1):"
        TxtInfo.a(75) = "  - per ciascun piano, dall’alto verso il basso:"
        TxtInfo.a(76) = "    forza verticale concentrata in ciascun nodo (kN o t), da sinistra verso " & _
         "destra, con esclusione dei nodi nei quali non converge alcuna asta reale"
        TxtInfo.a(77) = "  - per la trave di fondazione, se esiste:"
        TxtInfo.a(78) = "    forza verticale concentrata in ciascun nodo (kN o t), da sinistra verso " & _
         "destra, con esclusione dei nodi nei quali non converge alcuna asta reale"
        TxtInfo.a(79) = "- se esistono forze orizzontali sui traversi (quarto indice uguale a 1):"
        TxtInfo.a(80) = "  - per ciascun traverso, dall’alto verso il basso (e da sinistra verso " & _
         "destra se esistono più traversi inestensibili ad uno stesso piano):"
        TxtInfo.a(81) = "    forza orizzontale applicata al traverso (kN o t)"
        TxtInfo.a(82) = "- se si è richiesta l’analisi modale (indicando il quarto indice maggiore di 1, " & _
         "oppure scrivendo m=numero-di-modi):"
        TxtInfo.a(83) = "  - per ciascun traverso, dall’alto verso il basso (e da sinistra verso " & _
         "destra se esistono più traversi inestensibili ad uno stesso piano):"
        TxtInfo.a(84) = "    massa applicata al traverso (t, sia per sistema internazionale che per" & _
         " sistema tecnico)"
        TxtInfo.a(85) = "  - tipo di spettro di risposta da utilizzare (1=spettro definito con coppie " & _
         "di punti, 2=spettro EC8 generalizzato, 3=spettro di progetto EC8 1993, 4=spettro " & _
         "normativa italiana 1986, 5=spettro di progetto per SLU previsto dal DM 2005, " & _
         "6=spettro per SLD previsto dal DM 2005)"
        TxtInfo.a(86) = "  - dati relativi allo spettro, in base al tipo innanzi indicato:"
        TxtInfo.a(87) = "    - tipo 1:"
        TxtInfo.a(88) = "      - numero di coppie di punti T, R"
        TxtInfo.a(89) = "      - coppie T, R"
        TxtInfo.a(90) = "    - tipo 2:"
        TxtInfo.a(91) = "      - alfa" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(92) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(93) = "      - S, ß0" & vbTab & "amplificazione dello spettro"
        TxtInfo.a(94) = "      - TB, TC, TD" & vbTab & "periodi limite delle diverse curve"
        TxtInfo.a(95) = "      - k1, k2" & vbTab & "esponenti delle diverse curve"
        TxtInfo.a(96) = "      - Rmin" & vbTab & "valore minimo della risposta (a meno di alfa)"
        TxtInfo.a(97) = "      - csi" & vbTab & "smorzamento percentuale del telaio"
        TxtInfo.a(98) = "    - tipo 3:"
        TxtInfo.a(99) = "      - alfa" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(100) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(101) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B oppure C"
        TxtInfo.a(102) = "    - tipo 4:"
        TxtInfo.a(103) = "      - S" & vbTab & "grado di sismicità (6/9/12)"
        TxtInfo.a(104) = "      - epsilon" & vbTab & "coefficiente di fondazione"
        TxtInfo.a(105) = "      - ß" & vbTab & "coefficiente di struttura"
        TxtInfo.a(106) = "      - I" & vbTab & "coefficiente di protezione sismica"
        TxtInfo.a(107) = "    - tipo 5 (previsto a partire dalla versione 4.0):"
        TxtInfo.a(108) = "      - ag" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(109) = "      - q" & vbTab & "fattore di struttura"
        TxtInfo.a(110) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B, C, D oppure E"
        TxtInfo.a(111) = "    - tipo 6 (previsto a partire dalla versione 4.0):"
        TxtInfo.a(112) = "      - ag" & vbTab & "accelerazione del terreno a meno di g"
        TxtInfo.a(113) = "      - csi" & vbTab & "smorzamento percentuale del telaio"
        TxtInfo.a(114) = "      - tipo di suolo" & vbTab & "si indichi la lettera A, B, C, D oppure E"
        TxtInfo.a(115) = ""
        TxtInfo.a(116) = "Risultati forniti"
        TxtInfo.a(117) = ""
        TxtInfo.a(118) = "L’output del programma contiene innanzitutto l’elenco dei dati geometrici " & _
         "ed elastici forniti in ingresso dall’utente, per consentirne il necessario controllo. I " & _
         "pilastri sono individuati in base alla loro numerazione in carpenteria; le travi in base " & _
         "alla numerazione dei pilastri di estremità. Per ciascun’asta sono riportate in forma " & _
         "sintetica le informazioni relativa alla sezione, rinviando ad un’apposita tabella dei tipi " & _
         "di sezione per informazioni più dettagliate. Non vengono stampati dati irrilevanti ai fini " & _
         "del calcolo: ad esempio, se non si è tenuto conto della deformabilità a taglio non viene " & _
         "indicato il rapporto A/chi anche se esso deve essere sempre fornito per le sezioni di " & _
         "forma generica."
        TxtInfo.a(119) = "Per ciascuno schema di carico sono indicati innanzitutto i carichi applicati. " & _
         "Sono poi riportati gli spostamenti orizzontali assoluti e relativi dei traversi inestensibili " & _
         "e lo spostamento verticale e la rotazione dei nodi. Gli spostamenti, positivi se concordi " & _
         "col verso degli assi (cioè diretti rispettivamente verso destra e verso l’alto) sono " & _
         "espressi in mm. La rotazione, positiva se antioraria, è indicata in radianti amplificata " & _
         "di un fattore 1000. Si tenga però presente che come spostamento relativo si è " & _
         "considerata la differenza tra gli spostamenti di traversi con numeri consecutivi; in alcuni " & _
         "schemi – come nell’esempio riportato nel capitolo 6, parte seconda, del libro – questi " & _
         "traversi possono essere non adiacenti e in tal caso il valore fornito non ha alcun senso."
        TxtInfo.a(120) = "I valori delle caratteristiche di sollecitazione M, V, N nei due estremi di " & _
         "ciascun’asta sono espressi in kNm e kN o tm e t. Si ricorda che per esse valgono le " & _
         "usuali convenzioni della Scienza delle Costruzioni, considerando le travi orientate da " & _
         "sinistra a destra, i pilastri dal basso verso l’alto. Il momento flettente è quindi positivo " & _
         "se tende le fibre inferiori delle travi e quelle a destra dei pilastri; il taglio è positivo " & _
         "se la microcoppia costituita dalle azioni taglianti su due facce opposte è antioraria, lo " & _
         "sforzo normale è positivo se di trazione. I valori si riferiscono agli estremi anche " & _
         "quando l’asta ha tratti rigidi; il valore a filo del tratto rigido dovrà essere calcolato " & _
         "manualmente l’utente. Se si riscontrano squilibri in nodi non vincolati o nei traversi, " & _
         "dovuti agli inevitabili errori di troncamento del procedimento risolutivo, questi vengono " & _
         "espressamente segnalati per consentire all’utente di rendersi conto della loro entità e " & _
         "quindi della maggiore o minore validità dei risultati ottenuti."
        TxtInfo.a(121) = "Se si è richiesta l’analisi modale, sono indicati, per ciascun modo, il periodo " & _
         "proprio T, il coefficiente di partecipazione modale p, l’ordinata dello spettro di risposta " & _
         "corrispondente a T, la deformata modale, le forze corrispondenti al modo, gli spostamenti, " & _
         "le rotazioni e le caratteristiche della sollecitazione. Sono poi riportati gli inviluppi modali " & _
         "degli spostamenti orizzontali e delle caratteristiche della sollecitazione, calcolati come " & _
         "radice quadrata della somma dei quadrati dei valori dei singoli modi. Se in una stessa " & _
         "condizione di carico è richiesta l’analisi modale e sono forniti carichi sulle aste o sui " & _
         "nodi, sono forniti separatamente i risultati dell’analisi modale e quelli relativi allo schema " & _
         "soggetto a carichi sulle aste e sui nodi."
        ' Must match the ReDim bound and the last filled index.
        TxtInfo.NumRighe = 121

        ' Shown in BoxOutput through CaricaBoxOutput, replacing any graphic or other text view.
        ResetSceltaVis()
        SceltaVis = 7
        CaricaBoxOutput(TxtInfo.a)

    End Sub

    ' ----------------------------------------------------------------------------------------------

End Class
