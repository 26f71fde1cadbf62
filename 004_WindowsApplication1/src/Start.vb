' Runs the main window of a tool that loads ground-acceleration records, computes a single
' oscillator's response to them, and plots the results on one chart. Menu handlers follow one
' pattern: hide the chart, show a modal data dialog, check Prosegui, compute into the shared
' arrays (Accel, RispOsc, RispMax, RispStat, SpettroRisp, SpettroStat), set QualeDiagramma, then
' call MostraDiagrammi. The chart's Paint handler rebuilds every series from those arrays,
' choosing a draw routine by QualeDiagramma. AccCorr picks the record shown. For views 3 and
' above, 0 means median only and nAcc+1 means all records. The ValoriAsse routines turn data
' extremes into round axis limits, tick spacing and label formats.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class Start

    ''' <summary>
    ''' Path picked in the last open dialog. For a folder load it is used only to find the folder
    ''' whose files are all read.
    ''' </summary>
    Public FileAcc As String
    ''' <summary>
    ''' Format settings passed unchanged to LeggiAccelerogramma for every file read. When SitoAcc is
    ''' False, both load handlers set RigaSito to 0 before reading.
    ''' </summary>
    Public SitoAcc As Boolean = True, RigaSito As Short = 2, IniSito As Short = 37, LeggiDt As Short = 0
    Public dt As Single = 0, RigaDt As Short = 2, nRigS As Short = 2, nCarC As Short = 6, u2scale As Single = 1
    ''' <summary>
    ''' Checked after each modal dialog. True lets a load or calculation go ahead. In the plain
    ''' data-entry handlers, False brings the previous chart back, while True leaves it hidden.
    ''' </summary>
    Public Prosegui As Boolean
    ''' <summary>
    ''' Set to 0 or 1 just before DatiOscill or DatiResistenza is shown. The same dialog is opened
    ''' from the time-history menus with 0 and from the fragility and spectrum menus with 1.
    ''' </summary>
    Public ChiChiama As Short

    ''' <summary>
    ''' QualeDiagramma picks the view. 0 is none, 1 the accelerogram, 2 the time response, 3 the
    ''' peak response against ag, 4 the peak response against q, 5 the fragility curve and 6 the
    ''' spectra.
    ''' </summary>
    Dim VisualizzaDiagramma As Boolean = False, QualeDiagramma As Integer
    ''' <summary>
    ''' Holds the combo choice so MostraDiagrammi can restore it after clearing and refilling the
    ''' items.
    ''' </summary>
    Dim IndiceSelezionato As Short
    ''' <summary>
    ''' ColoreLinea is used for single-record curves, ColoreMediana for the median, and
    ''' ColoreFrattili with its width for the 16% and 84% curves.
    ''' </summary>
    Dim ColoreLinea As Color = Color.CornflowerBlue, ColoreMediana As Color = Color.Crimson
    Dim ColoreFrattili As Color = Color.Coral, SpessoreMediana As Short = 2, SpessoreFrattili As Short = 1

Private Sub Start_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Me.Text = "Oscill" & Vers

    ' definisce campo dei periodi
    Periodi.Auto = 1
    ' Spectrum periods are generated in automatic mode up to 3 s, so spectra can be computed
    ' without first opening the period dialog.
    Periodi.Tmax = 3
    DefinisciPeriodi(Periodi)

    ' definisce legame costitutivo
    Legame.TipoLegame = Elastico   ' lineare
    ' TipoNL is the law used whenever a nonlinear command runs; TipoLegame switches between it and
    ' Elastico.
    Legame.TipoNL = ElastoPlastico   ' legame non lineare standard
    ' r scales kEl into kIncr in every nonlinear handler, so the starting value 0 gives kIncr = 0.
    Legame.r = 0
    Legame.alfa = 0.3
    Legame.beta = 0.6

    ' definisce dati per sistema resistente
    DatiRes.UsaFy = False
    ' With UsaFy False, the nonlinear handlers take Fy from an elastic run's peak restoring force
    ' divided by q. With q = 1, that is the elastic peak itself.
    DatiRes.Fy = 1
    DatiRes.q = 1

    ' disabilita comandi
    SalvaRispostaMnu.Enabled = False
    ' Each save item stays disabled until its matching calculation has run. The result menus stay
    ' disabled until at least one record is loaded.
    SalvaRispMaxMnu.Enabled = False
    SalvaSpettroMnu.Enabled = False
    MostraAccMnu.Enabled = False
    RispostaOscMnu.Enabled = False
    RispostaMaxMnu.Enabled = False
    FragMnu.Enabled = False
    SpettroRispMnu.Enabled = False

    ' With 0 the Paint handler only hides the controls, so nothing is drawn until a view is
    ' chosen.
    QualeDiagramma = 0

    ' disabilita comandi
    NascondiDiagrammi()

End Sub

''' <summary>
''' Keeps the chart filling the window less fixed margins. The combo stays 175 px from the right
''' edge and the output label sits 56 px above the bottom, the same spot MostraStoCalcolando uses
''' for its warning.
''' </summary>
Private Sub Start_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    ' modifica posizione di diagramma e oggetti associati
    DiagrammaChr.Width = Me.Size.Width - 20
    DiagrammaChr.Height = Me.Size.Height - 60
    Dim PosLbl As Point
    PosLbl.X = Me.Width - 175
    PosLbl.Y = 24
    SelezioneCmb.Location = PosLbl
    PosLbl.X = 24
    PosLbl.Y = Me.Size.Height - 56          ' in realtà non sarebbe normale fare così
    OutLbl.Location = PosLbl
    RefreshDiagrammi()

End Sub

''' <summary>
''' The chart is hidden while the save dialog is open. A cancelled dialog returns an empty FileName,
''' so nothing is written, but the chart is shown again either way.
''' </summary>
Private Sub SalvaRispostaMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaRispostaMnu.Click

    Dim NomeFile As String
    Dim SalvaFil As New SaveFileDialog()
    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    SalvaFil.Filter = "File di output per risposta oscillatore (*.out)|*.out"
    SalvaFil.ShowDialog()
    NomeFile = SalvaFil.FileName
    If NomeFile <> "" Then
        SalvaRisposta(NomeFile, periodo, m, smorzPerc, smorzFisso, DatiRes, Legame, nAcc, RispOsc)
    End If
    MostraDiagrammi()

End Sub

Private Sub SalvaRispaMaxMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaRispMaxMnu.Click

    Dim NomeFile As String
    Dim dTTemp As Double
    Dim SalvaFil As New SaveFileDialog()
    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    SalvaFil.Filter = "File di output per risposta massima per ag crescente (*.out)|*.out"
    SalvaFil.ShowDialog()
    NomeFile = SalvaFil.FileName
    If NomeFile <> "" Then
        ' This is the same step the calculation used: the smaller of periodo/RappT and dtMin. For
        ' example, periodo 0.5 with RappT 10 gives 0.05, and a dtMin of 0.01 would win.
        dTTemp = Math.Min(periodo / RappT, dtMin)
        SalvaRispostaMax(NomeFile, periodo, m, smorzPerc, smorzFisso, DatiRes, Legame, dTTemp, nAcc, RispOsc, RispMax, RispStat)
    End If
    MostraDiagrammi()

End Sub

''' <summary>
''' Writes the spectra and their statistics with the damping and law settings in force. The menu is
''' enabled only after DeterminaSpettro has run.
''' </summary>
Private Sub SalvaSpettroMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaSpettroMnu.Click

    ' questa istruzione viene tenuta all'inizio delle routine
    Dim NomeFile As String
    Dim SalvaFil As New SaveFileDialog()
    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    SalvaFil.Filter = "File di output per spettro di risposta (*.out)|*.out"
    SalvaFil.ShowDialog()
    NomeFile = SalvaFil.FileName
    If NomeFile <> "" Then
        SalvaSpettro(NomeFile, smorzPerc, smorzFisso, DatiRes, Legame, nAcc, SpettroRisp, SpettroStat)
    End If
    MostraDiagrammi()

End Sub

''' <summary>
''' The End statement stops the process at once, without the normal form-closing events.
''' </summary>
Private Sub EsciMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsciMnu.Click

    ' questa istruzione viene tenuta all'inizio delle routine
    End

End Sub

''' <summary>
''' Opens the integration-step dialog. If it returns with Prosegui True, the chart stays hidden
''' until another command redraws it.
''' </summary>
Private Sub PassoIntegrMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PassoIntegrMnu.Click

    NascondiDiagrammi()
    DatiPassoIntegr.ShowDialog()
    If Not Prosegui Then MostraDiagrammi()

End Sub

Private Sub PeriodiSpettroMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodiSpettroMnu.Click

    NascondiDiagrammi()
    DatiPeriodo.ShowDialog()
    If Not Prosegui Then MostraDiagrammi()

End Sub

Private Sub ModelloNonLinMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModelloNonLinMnu.Click

    NascondiDiagrammi()
    DatiNonLin.ShowDialog()
    If Not Prosegui Then MostraDiagrammi()

End Sub

''' <summary>
''' Loads one record. nAcc becomes 1, and Accel, RispOsc and RispMax are rebuilt with index 1 as the
''' only slot used, since every loop here starts at 1.
''' </summary>
Private Sub LeggiAccMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeggiAccMnu.Click

    Dim ApriFil As New OpenFileDialog()
    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    ApriFil.Filter = "File che contiene accelerogramma (*.*)|*.*"
    ApriFil.ShowDialog()
    If ApriFil.FileName <> "" Then
        FileAcc = ApriFil.FileName
        DatiAccelerogamma.ShowDialog()
        If Prosegui Then
            If Not SitoAcc Then
                RigaSito = 0
            End If
            nAcc = 1
            AccCorr = 1
            ' ReDim without Preserve discards all earlier records and results, so stale responses
            ' cannot be shown against the new record.
            ReDim Accel(1)
            ReDim RispOsc(1), RispMax(1)
            LeggiAccelerogramma(FileAcc, RigaSito, IniSito, LeggiDt, dt, RigaDt, nRigS, nCarC, u2scale, Accel(1).Commento, Accel(1).nCop, Accel(1).x, Accel(1).y)
            MostraAccMnu.Enabled = True
            RispostaOscMnu.Enabled = True
            RispostaMaxMnu.Enabled = True
            ' Fragility needs more than four records, so it is always disabled after a single-file
            ' load.
            FragMnu.Enabled = False
            SpettroRispMnu.Enabled = True
            ' No view is chosen after loading, so Paint keeps the chart hidden until a display or
            ' calculation command sets QualeDiagramma.
            QualeDiagramma = 0
        End If
    End If
    ' per evitare salti al cambiamento delle eventuali scelte di diagramma precedenti
    If Not Prosegui Then MostraDiagrammi()

End Sub

''' <summary>
''' Loads every file in the folder of the chosen file, all with the one format entered in the
''' dialog. Each file becomes one record, numbered 1 to nAcc.
''' </summary>
Private Sub CartellaAccMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CartellaAccMnu.Click

    Dim NomeFil() As String, ApriFil As New OpenFileDialog()
    Dim NF As String, PercorsoCartella As String, iFile As Integer

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    ApriFil.Filter = "Selezionare un file nella cartella che contiene accelerogramma (*.*)|*.*"
    ApriFil.ShowDialog()
    If ApriFil.FileName <> "" Then
        FileAcc = ApriFil.FileName
        DatiAccelerogamma.ShowDialog()
        If Prosegui Then
            ' As for a single file, a format without the site reads it from no line.
            If Not SitoAcc Then
                RigaSito = 0
            End If
            ' Records and results are replaced only once the format is confirmed.
            ReDim NomeFil(0)
            ' Removes the file name, leaving the folder path that IndividuaFile lists.
            PercorsoCartella = PercorsoFile(FileAcc)
            ' Fills NomeFil(1..nAcc) with the full paths and sets nAcc to the file count.
            IndividuaFile(PercorsoCartella, nAcc, NomeFil)
            ' Arrays are sized only after nAcc is known, so index nAcc exists for the read loop
            ' and the calculations.
            ReDim Accel(nAcc), RispOsc(nAcc), RispMax(nAcc)
            AccCorr = 1
            For iFile = 1 To nAcc
                NF = NomeFil(iFile)
                LeggiAccelerogramma(NF, RigaSito, IniSito, LeggiDt, dt, RigaDt, nRigS, nCarC, u2scale, Accel(iFile).Commento, Accel(iFile).nCop, Accel(iFile).x, Accel(iFile).y)
            Next
            MostraAccMnu.Enabled = True
            RispostaOscMnu.Enabled = True
            RispostaMaxMnu.Enabled = True
            ' The fragility command needs at least five records. With four or fewer it stays
            ' disabled.
            If nAcc > 4 Then
                FragMnu.Enabled = True
            Else
                FragMnu.Enabled = False
            End If
            SpettroRispMnu.Enabled = True
            QualeDiagramma = 0
        End If
    End If
    ' per evitare salti al cambiamento delle eventuali scelte di diagramma precedenti
    If Not Prosegui Then MostraDiagrammi()

End Sub

''' <summary>
''' Always restarts from the first record, even if another record was shown before.
''' </summary>
Private Sub MostraAccMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MostraAccMnu.Click

    AccCorr = 1
    QualeDiagramma = 1
    MostraDiagrammi()

End Sub

''' <summary>
''' ChiChiama 0 marks this as the time-history entry point; DatiOscSpettroMnu_Click opens the same
''' dialog with 1.
''' </summary>
Private Sub DatiOscillMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatiOscillMnu.Click

    NascondiDiagrammi()
    ChiChiama = 0
    DatiOscill.ShowDialog()
    If Not Prosegui Then MostraDiagrammi()

End Sub

''' <summary>
''' Computes the linear response of every loaded record with the current period, mass and damping,
''' then shows the first record's displacement.
''' </summary>
Private Sub RispostaLMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RispostaLMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    Legame.TipoLegame = Elastico
    '    per evitare problema di stabilità empirica può essere utile ridurre, in funzione del periodo, l'ampiezza del passo di integrazione
    Legame.kEl = (2 * Math.PI / periodo) ^ 2 * m
    Dim dTTemp As Double = Math.Min(periodo / RappT, dtMin)
    For iAcc As Short = 1 To nAcc
        ' The step is stored in each result before integration, so every record keeps the step it
        ' was computed with.
        RispOsc(iAcc).dtInt = dTTemp
        CalcolaRisposta(Accel(iAcc), 1, dTTemp, m, smorzPerc, smorzFisso, Legame, RispOsc(iAcc))
    Next

    SalvaRispostaMnu.Enabled = True
    SalvaRispMaxMnu.Enabled = False
    SalvaSpettroMnu.Enabled = False
    AccCorr = 1
    ' IndiceSelezionato and the combo are both reset to 0, so the displacement plot is shown
    ' first.
    IndiceSelezionato = 0
    SelezioneCmb.SelectedIndex = 0

    QualeDiagramma = 2
    MostraDiagrammi()

End Sub

''' <summary>
''' For each record, Fy is either the user's value or the elastic peak force divided by q. The
''' nonlinear law TipoNL is then run with that strength, and its result replaces the elastic one in
''' RispOsc.
''' </summary>
Private Sub RispostaNLMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RispostaNLMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    ChiChiama = 0
    DatiResistenza.ShowDialog()
    If Prosegui Then
        MostraStoCalcolando()       ' per fare capire che sta calcolando
        Dim dTTemp As Double = Math.Min(periodo / RappT, dtMin)
        Legame.kEl = (2 * Math.PI / periodo) ^ 2 * m
        ' kIncr is kEl times r, so r = 0 gives kIncr = 0.
        Legame.kIncr = Legame.r * Legame.kEl
        For iAcc As Short = 1 To nAcc
            If DatiRes.UsaFy Then
                RispOsc(iAcc).Fy = DatiRes.Fy
            Else
                '        calcolo spostamento e resistenza con analisi lineare
                Legame.TipoLegame = Elastico
                ' This elastic run only supplies ForRMax; the nonlinear call below writes into the
                ' same RispOsc entry.
                CalcolaRisposta(Accel(iAcc), 1, dTTemp, m, smorzPerc, smorzFisso, Legame, RispOsc(iAcc))
                ' For example, a peak elastic force of 200 kN with q = 4 gives Fy = 50 kN.
                RispOsc(iAcc).Fy = RispOsc(iAcc).ForRMax / DatiRes.q
            End If
            Legame.ySn = RispOsc(iAcc).Fy
            ' TipoLegame is left at TipoNL after the loop. MostraDiagrammi reads it to decide
            ' whether to offer the required-ductility view.
            Legame.TipoLegame = Legame.TipoNL
            RispOsc(iAcc).dtInt = dTTemp
            CalcolaRisposta(Accel(iAcc), 1, dTTemp, m, smorzPerc, smorzFisso, Legame, RispOsc(iAcc))
        Next

        SalvaRispostaMnu.Enabled = True
        SalvaRispMaxMnu.Enabled = False
        SalvaSpettroMnu.Enabled = False
        AccCorr = 1
        IndiceSelezionato = 0
        SelezioneCmb.SelectedIndex = 0
        AvvisoLbl.Visible = False

        QualeDiagramma = 2
    End If
    ' Called even when the dialog was cancelled, so the previous view comes back.
    MostraDiagrammi()

End Sub

''' <summary>
''' Works out Fy as RispostaNLMnu_Click does, then computes each record's peak response over
''' increasing ground acceleration into RispMax. Statistics are computed only when there is more
''' than one record.
''' </summary>
Private Sub RispostaMax_agMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RispostaMax_agMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    ChiChiama = 0
    DatiResistenza.ShowDialog()
    If Prosegui Then
        MostraStoCalcolando()       ' per fare capire che sta calcolando
        Dim dTTemp As Double = Math.Min(periodo / RappT, dtMin)
        Legame.kEl = (2 * Math.PI / periodo) ^ 2 * m
        Legame.kIncr = Legame.r * Legame.kEl
        For iAcc As Short = 1 To nAcc
            If DatiRes.UsaFy Then
                RispOsc(iAcc).Fy = DatiRes.Fy
            Else
                '        calcolo spostamento e resistenza con analisi lineare
                Legame.TipoLegame = Elastico
                CalcolaRisposta(Accel(iAcc), 1, dTTemp, m, smorzPerc, smorzFisso, Legame, RispOsc(iAcc))
                RispOsc(iAcc).Fy = RispOsc(iAcc).ForRMax / DatiRes.q
            End If
            Legame.ySn = RispOsc(iAcc).Fy
            Legame.TipoLegame = Legame.TipoNL
            ' ChiVaria 3 matches view 3, where the values stored in ag are plotted in g.
            RispMax(iAcc).ChiVaria = 3
            CalcolaRispostaMax_ag(Accel(iAcc), dTTemp, m, smorzPerc, smorzFisso, Legame, RispMax(iAcc))
        Next
        ' Median and fractile curves need at least two records, so with one record RispStat is not
        ' recomputed.
        If nAcc > 1 Then
            StatisticheRispMax(nAcc, RispMax, RispStat)
        End If

        SalvaRispostaMnu.Enabled = False
        SalvaRispMaxMnu.Enabled = True
        SalvaSpettroMnu.Enabled = False
        AccCorr = 1
        IndiceSelezionato = 0
        SelezioneCmb.SelectedIndex = 0
        AvvisoLbl.Visible = False

        QualeDiagramma = 3
    End If
    MostraDiagrammi()

End Sub

''' <summary>
''' Runs the peak response against q with no dialog, using the Legame fields already in place. View
''' 4 plots the values stored in ag unscaled, under the axis title "q".
''' </summary>
Private Sub RispostaMax_qMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RispostaMax_qMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()
    MostraStoCalcolando()       ' per fare capire che sta calcolando
    Dim dTTemp As Double = Math.Min(periodo / RappT, dtMin)
    Legame.kEl = (2 * Math.PI / periodo) ^ 2 * m
    Legame.kIncr = Legame.r * Legame.kEl
    For iAcc As Short = 1 To nAcc
        ' ChiVaria 4 matches view 4.
        RispMax(iAcc).ChiVaria = 4
        CalcolaRispostaMax_q(Accel(iAcc), dTTemp, m, smorzPerc, smorzFisso, Legame, RispMax(iAcc))
    Next

    If nAcc > 1 Then StatisticheRispMax(nAcc, RispMax, RispStat)
    SalvaRispostaMnu.Enabled = False
    SalvaRispMaxMnu.Enabled = True
    SalvaSpettroMnu.Enabled = False
    AccCorr = 1
    IndiceSelezionato = 0
    SelezioneCmb.SelectedIndex = 0
    AvvisoLbl.Visible = False

    QualeDiagramma = 4
    MostraDiagrammi()

End Sub

''' <summary>
''' Builds a fragility curve. Every record uses the Fy typed in the dialog, with no elastic pre-run.
''' The peak-response statistics then give the probability of exceeding a displacement limit.
''' </summary>
Private Sub FragMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FragMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    ChiChiama = 1
    DatiResistenza.ShowDialog()
    If Prosegui Then
        MostraStoCalcolando()       ' per fare capire che sta calcolando
        Dim dTTemp As Double = Math.Min(periodo / RappT, dtMin)
        Legame.kEl = (2 * Math.PI / periodo) ^ 2 * m
        Legame.kIncr = Legame.r * Legame.kEl
        For iAcc As Short = 1 To nAcc
            RispOsc(iAcc).Fy = DatiRes.Fy
            Legame.ySn = RispOsc(iAcc).Fy
            Legame.TipoLegame = Legame.TipoNL
            RispMax(iAcc).ChiVaria = 3
            CalcolaRispostaMax_ag(Accel(iAcc), dTTemp, m, smorzPerc, smorzFisso, Legame, RispMax(iAcc))
        Next
        ' No nAcc check is needed here, because the menu is enabled only when more than four
        ' records are loaded.
        StatisticheRispMax(nAcc, RispMax, RispStat)
        ' The limit is the median displacement at step 30, truncated to three decimals. For
        ' example, 0.12345 becomes Int(123.45)/1000 = 0.123.
        RispStat.SpoLim = Int(RispStat.Spo50(30) * 1000) / 1000
        ' Fills RispStat.Frag against that limit. VisualizzaCurvaFragilità plots it and shows the
        ' limit in the axis title.
        CurvaFragilità(RispStat.SpoLim, RispStat, RispStat.Frag)

        SalvaRispostaMnu.Enabled = False
        SalvaRispMaxMnu.Enabled = True
        SalvaSpettroMnu.Enabled = False
        AvvisoLbl.Visible = False

        QualeDiagramma = 5
    End If
    MostraDiagrammi()

End Sub

''' <summary>
''' ChiChiama 1 marks the spectrum entry point for the shared oscillator dialog.
''' </summary>
Private Sub DatiOscSpettroMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatiOscSpettroMnu.Click

    NascondiDiagrammi()
    ChiChiama = 1
    DatiOscill.ShowDialog()
    If Not Prosegui Then MostraDiagrammi()

End Sub

''' <summary>
''' Elastic spectra need no dialog, so they are always computed and drawn.
''' </summary>
Private Sub SpettroElMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpettroElMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    Legame.TipoLegame = Elastico
    DeterminaSpettro()

    MostraDiagrammi()

End Sub

''' <summary>
''' Ductility spectra are computed only when the ductility dialog is confirmed. Switching TipoLegame
''' to TipoNL is what makes DeterminaSpettro take the ductility branch.
''' </summary>
Private Sub SpettroDuttMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpettroDuttMnu.Click

    ' modifica posizione di diagramma e oggetti associati
    NascondiDiagrammi()

    DatiDuttilità.ShowDialog()
    If Prosegui Then
        Legame.TipoLegame = Legame.TipoNL
        DeterminaSpettro()
    End If
    MostraDiagrammi()

End Sub

''' <summary>
''' Computes one spectrum per record: elastic when TipoLegame is Elastico, otherwise for the ductility
''' dutt. Callers set TipoLegame first and redraw afterwards.
''' </summary>
Sub DeterminaSpettro()

    ' ReDim without Preserve drops every earlier spectrum before recomputing.
    ReDim SpettroRisp(nAcc)
    MostraStoCalcolando()       ' per fare capire che sta calcolando
    For iAcc As Short = 1 To nAcc
        ' Each record's arrays are reset to one element before its calculation routine fills them.
        ReDim SpettroRisp(iAcc).T(0), SpettroRisp(iAcc).Spo(0)
        ReDim SpettroRisp(iAcc).Vel(0), SpettroRisp(iAcc).Acc(0)
        If Legame.TipoLegame = Elastico Then
            SpettroRisp(iAcc).dutt = 1
            CalcolaSpettroElastico(Accel(iAcc), smorzPerc, Legame, SpettroRisp(iAcc))
        Else
            ' The ductility is stored with each spectrum, so saved and plotted results carry the
            ' value used.
            SpettroRisp(iAcc).dutt = dutt
            CalcolaSpettroDuttAss(Accel(iAcc), smorzPerc, dutt, Legame, SpettroRisp(iAcc))
        End If
    Next

    ' Statistics need at least two records. With one record, SpettroStat is left as it was.
    If nAcc > 1 Then StatisticheSpettro(nAcc, SpettroRisp, SpettroStat)

    AvvisoLbl.Visible = False
    SalvaRispostaMnu.Enabled = False
    SalvaRispMaxMnu.Enabled = False
    SalvaSpettroMnu.Enabled = True
    AccCorr = 1
    ' Spectra open on the acceleration plot, combo index 2.
    IndiceSelezionato = 2
    SelezioneCmb.SelectedIndex = 2

    ' Only the view is set here; both callers redraw through MostraDiagrammi.
    QualeDiagramma = 6

End Sub

''' <summary>
''' Joins the text lines with CrLf before each one. StrInfo(0) is never assigned, so the text opens
''' with a line break.
''' </summary>
Private Sub InfoMnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoMnu.Click

    Dim StrInfo(18) As String
    Dim iStr As System.Int16, StrInfoTot As String
    StrInfo(1) = "  Oscill (oscillatore semplice)"
    StrInfo(2) = "  versione " & Vers
    StrInfo(3) = ""
    StrInfo(4) = "  Il programma valuta la risposta di un oscillatore semplice ad un accelerogramma, nonché gli spettri di risposta"
    StrInfo(5) = ""
    StrInfo(6) = "  Evoluzione del programma:"
    StrInfo(7) = ""
    StrInfo(8) = "  La prima versione del programma Oscill era stato creato da Mario Rossi per motivi didattici e di ricerca ed era scritto in Quick Basic."
    StrInfo(9) = "  Nel 2003 è stato tradotto in Visual Basic 5 ed utilizzato per preparare le figure inserite nel capitolo 2 del libro di M. Rossi, L. Bianchi,"
    StrInfo(10) = "  Edifici antisismici in cemento armato, Flaccovio, Palermo, 2009."
    StrInfo(11) = "  Il programma è stato poi tradotto in Visual Basic Express 2005 ed inserito nel cd allegato al libro."
    StrInfo(12) = "  Questa versione, riportata nel cd con il listato completo, era sostanzialmente priva della parte interattiva."
    StrInfo(13) = ""
    StrInfo(14) = "  La versione 2 è stata sviluppata da Mario Rossi a partire dal dicembre 2014."
    StrInfo(15) = "  E' stata inserita la parte interattiva, che consente si assegnare i dati e visualizzare risposta e spettri."
    StrInfo(16) = ""
    StrInfo(17) = "  Hanno collaborato anche Giulia Verdi e Paolo Neri, per inserire altri aspetti utili per le loro tesi di laurea."
    StrInfo(18) = ""
    StrInfoTot = StrInfo(0)
    For iStr = 1 To 18
        StrInfoTot = StrInfoTot & ControlChars.CrLf & StrInfo(iStr)
    Next

    InfoFrm.InfoLbl.Text = StrInfoTot
    InfoFrm.Text = "Informazioni su Oscill"
    InfoFrm.InfoLbl.Visible = True
    ' The label is docked to fill the dialog, so the long lines wrap inside it.
    InfoFrm.InfoLbl.Dock = DockStyle.Fill
    InfoFrm.ShowDialog()

End Sub

''' <summary>
''' Every repaint rebuilds the chart from the stored results. Invalidate and the Visible toggle in
''' MostraDiagrammi both end up here. Views 3 and 4 share one routine.
''' </summary>
Private Sub DiagrammaChr_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DiagrammaChr.Paint

    If QualeDiagramma = 0 Then
        NascondiDiagrammi()
        Exit Sub
    End If

    VisualizzaDiagramma = True
    Select Case QualeDiagramma
        Case 1
            VisualizzaAccelerogramma()
        Case 2
            VisualizzaRisposta()
        Case 3, 4
            VisualizzaRispostaMassima()
        Case 5
            VisualizzaCurvaFragilità()
        Case 6
            VisualizzaSpettro()
    End Select

End Sub

''' <summary>
''' Sets up the controls for the current view, refills the combo with the plot choices that view
''' offers, restores the saved choice, then shows the chart so Paint draws it.
''' </summary>
Sub MostraDiagrammi()

    ' imposta comandi
    SpoLimBtn.Visible = False
    Select Case QualeDiagramma
        Case 1
            SelezioneCmb.Visible = False
            OutLbl.Visible = True
        Case 2
            SelezioneCmb.Visible = True
            SelezioneCmb.Items.Clear()
            SelezioneCmb.Items.Add("spostamento")
            SelezioneCmb.Items.Add("velocità")
            SelezioneCmb.Items.Add("accelerazione assoluta")
            SelezioneCmb.Items.Add("forza di richiamo")
            SelezioneCmb.Items.Add("forza-spostamento")
            SelezioneCmb.Items.Add("energia")
            OutLbl.Visible = True
        Case 3, 4
            SelezioneCmb.Visible = True
            SelezioneCmb.Items.Clear()
            SelezioneCmb.Items.Add("spostamento")
            SelezioneCmb.Items.Add("velocità")
            SelezioneCmb.Items.Add("accelerazione assoluta")
            ' per ora questa condizione viene mantenuta invariante
            If Legame.TipoLegame <> Elastico And AccCorr >= 1 And AccCorr <= nAcc Then
                If MaxAbsD(RispMax(AccCorr).nVal, RispMax(AccCorr).dReq) > 1 Then
                    SelezioneCmb.Items.Add("duttilità richiesta")
                End If
            End If
            OutLbl.Visible = True
        ' The fragility view has no record stepping and no combo; only the button for changing the
        ' displacement limit is shown.
        Case 5
            SelezioneCmb.Visible = False
            OutLbl.Visible = False
            AccLbl.Visible = False
            DecrBtn.Visible = False
            IncrBtn.Visible = False
            SpoLimBtn.Visible = True
        Case 6
            SelezioneCmb.Visible = True
            SelezioneCmb.Items.Clear()
            SelezioneCmb.Items.Add("spostamento")
            SelezioneCmb.Items.Add("velocità")
            SelezioneCmb.Items.Add("accelerazione assoluta")
            OutLbl.Visible = False
    End Select
    ' Clearing the items reset the selection, so setting it again raises SelectedIndexChanged,
    ' which saves the index and invalidates the chart.
    SelezioneCmb.SelectedIndex = IndiceSelezionato
    ' Hiding and then showing the chart causes a fresh Paint for the view now set in
    ' QualeDiagramma.
    DiagrammaChr.Visible = False                            ' serve per evitare errori in disegnodiagramma
    DiagrammaChr.Visible = True

End Sub

''' <summary>
''' Hides the chart and every control tied to it. AvvisoLbl is not touched here; the calculation
''' handlers hide it themselves.
''' </summary>
Sub NascondiDiagrammi()

    AccLbl.Visible = False
    DecrBtn.Visible = False
    IncrBtn.Visible = False
    DiagrammaChr.Visible = False
    SelezioneCmb.Visible = False
    OutLbl.Visible = False
    SpoLimBtn.Visible = False

End Sub

''' <summary>
''' Used on resize: the hide and show cycle repositions the controls and forces a full redraw at the
''' new size.
''' </summary>
Sub RefreshDiagrammi()

    ' serve per evitare errori in disegnodiagramma
    NascondiDiagrammi()
    MostraDiagrammi()

End Sub

''' <summary>
''' Uses the same limits as SetDecrIncrBtn. This handler only changes AccCorr and asks for a repaint;
''' the label and button states are set by the draw routines.
''' </summary>
Private Sub DecrBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecrBtn.Click

    If AccCorr > 1 Or (AccCorr = 1 And QualeDiagramma >= 3) Then
        AccCorr = AccCorr - 1
    End If
    DiagrammaChr.Invalidate()

End Sub

''' <summary>
''' In views 1 and 2, AccCorr stays between 1 and nAcc. From view 3 on, it may go up to nAcc+1 (all
''' records) and down to 0 (median only). With nAcc = 3 in view 6, the values are 0, 1, 2, 3 and 4.
''' </summary>
Private Sub IncrBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncrBtn.Click

    If AccCorr < nAcc Or (AccCorr = nAcc And QualeDiagramma >= 3) Then
        AccCorr = AccCorr + 1
    End If
    DiagrammaChr.Invalidate()

End Sub

''' <summary>
''' Shows the stepping controls only when there are at least two records; otherwise
''' NascondiDiagrammi has already hidden them. Each button is enabled when one more step is allowed.
''' For example, with nAcc = 3, AccCorr = 3 disables Incr in view 2 but enables it in view 6, where
''' 4 means all records.
''' </summary>
Sub SetDecrIncrBtn()

    ' serve ad impastare i tasti di modifica dell'accelerogramma se e solo se piu' d'uno
    If nAcc > 1 Then
        AccLbl.Visible = True
        DecrBtn.Visible = True
        IncrBtn.Visible = True
        If AccCorr > 1 Or (AccCorr = 1 And QualeDiagramma >= 3) Then
            DecrBtn.Enabled = True
        Else
            DecrBtn.Enabled = False
        End If
        If AccCorr < nAcc Or (AccCorr = nAcc And QualeDiagramma >= 3) Then
            IncrBtn.Enabled = True
        Else
            IncrBtn.Enabled = False
        End If
    End If

End Sub

''' <summary>
''' Copies the current record's points 0 to nCop and divides accelerations by 9.81 to plot them in
''' g. The y axis is scaled symmetrically about zero.
''' </summary>
Sub VisualizzaAccelerogramma()

    SetDecrIncrBtn()
    AccLbl.Text = "Acc " & Str(AccCorr)

    Dim i, nPun As Integer, xDiag As Double, xPun(), yPun() As Double
    nPun = Accel(AccCorr).nCop
    ReDim xPun(nPun), yPun(nPun)
    For i = 0 To nPun
        xPun(i) = Accel(AccCorr).x(i) : yPun(i) = Accel(AccCorr).y(i) / 9.81
    Next
    DiagrammaChr.Titles("Titolo").Text = Accel(AccCorr).Commento
    DiagrammaChr.ChartAreas(0).AxisX.Title = "t [s]"
    DiagrammaChr.ChartAreas(0).AxisY.Title = "accelerazione [g]"
    ' The peak shown is the largest absolute value over the converted points, so it is in g.
    OutLbl.Text = "accelerazione max = " & Format(MaxAbsD(nPun, yPun), "#0.####") & " g"
    DiagrammaChr.Visible = True

    ' With no points, the titles and label are updated but no series is rebuilt.
    If nPun <= 0 Then Exit Sub

    DiagrammaChr.Series.Clear()
    DiagrammaChr.Series.Add("Risposta")
    DiagrammaChr.Series("Risposta").ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
    For i = 0 To nPun
        xDiag = xPun(i)
        DiagrammaChr.Series("Risposta").Points.AddXY(xDiag, yPun(i))
    Next

    ' parte comune dei diagrammi
    Visualizza_ParteComune(nPun, xPun, yPun, True)

End Sub

''' <summary>
''' Builds the plot picked in the combo for the current record. Every choice uses time on the x axis
''' except index 4, which plots restoring force against displacement.
''' </summary>
Sub VisualizzaRisposta()

    SetDecrIncrBtn()
    AccLbl.Text = "Acc " & Str(AccCorr)

    Dim i, nPun As Integer, Ysimm As Boolean, xPun(), yPun(), xPun2(), yPun2(), xPun3(), yPun3() As Double
    nPun = RispOsc(AccCorr).nVal
    ReDim xPun(nPun), yPun(nPun), xPun2(nPun), yPun2(nPun), xPun3(nPun), yPun3(nPun)
    For i = 0 To nPun
        Select Case SelezioneCmb.SelectedIndex
            Case 0      ' spostamento
                xPun(i) = RispOsc(AccCorr).t(i) : yPun(i) = RispOsc(AccCorr).Spo(i)
            Case 1      ' velocità
                xPun(i) = RispOsc(AccCorr).t(i) : yPun(i) = RispOsc(AccCorr).Vel(i)
            Case 2      ' accelerazione assoluta
                xPun(i) = RispOsc(AccCorr).t(i) : yPun(i) = RispOsc(AccCorr).AccA(i) / 9.81
            Case 3      ' forza
                xPun(i) = RispOsc(AccCorr).t(i) : yPun(i) = RispOsc(AccCorr).ForR(i)
            Case 4      ' spostamento-forza
                xPun(i) = RispOsc(AccCorr).Spo(i) : yPun(i) = RispOsc(AccCorr).ForR(i)
            Case 5      ' energia
                xPun(i) = RispOsc(AccCorr).t(i)
                ' The energy plot stacks three curves. The top curve is Ev+Eh+Ekr, the second Ev
                ' and the third Ev+Eh. For example, Ev=2, Eh=3 and Ekr=1 give curves at 6, 2 and
                ' 5.
                yPun(i) = RispOsc(AccCorr).Ev(i) + RispOsc(AccCorr).Eh(i) + RispOsc(AccCorr).Ekr(i)
                xPun2(i) = RispOsc(AccCorr).t(i)
                yPun2(i) = RispOsc(AccCorr).Ev(i)
                xPun3(i) = RispOsc(AccCorr).t(i)
                yPun3(i) = RispOsc(AccCorr).Ev(i) + RispOsc(AccCorr).Eh(i)
        End Select
    Next

    ' A result with no comment keeps the title already shown.
    If RispOsc(AccCorr).Commento <> "" Then
        DiagrammaChr.Titles("Titolo").Text = RispOsc(AccCorr).Commento
    End If
    If SelezioneCmb.SelectedIndex <> 4 Then      ' spostamento-forza
        DiagrammaChr.ChartAreas(0).AxisX.Title = "t [s]"
    Else
        DiagrammaChr.ChartAreas(0).AxisX.Title = "spostamento [m]"
    End If
    Select Case SelezioneCmb.SelectedIndex
        Case 0      ' spostamento
            DiagrammaChr.ChartAreas(0).AxisY.Title = "spostamento [m]"
            OutLbl.Text = "spostamento max = " & Format(MaxAbsD(nPun, yPun), "#0.####") & " m"
        Case 1      ' velocità
            DiagrammaChr.ChartAreas(0).AxisY.Title = "velocità [m/s]"
            OutLbl.Text = "velocità max = " & Format(MaxAbsD(nPun, yPun), "#0.####") & " m/s"
        Case 2      ' accelerazione assoluta
            DiagrammaChr.ChartAreas(0).AxisY.Title = "accelerazione assoluta [g]"
            OutLbl.Text = "accelerazione assoluta max = " & _
            Format(MaxAbsD(nPun, yPun), "#0.####") & " g"
        Case 3      ' forza
            DiagrammaChr.ChartAreas(0).AxisY.Title = "forza di richiamo [kN]"
            OutLbl.Text = "forza di richiamo max = " & Format(MaxAbsD(nPun, yPun), "#0.####") & " kN"
        Case 4      ' spostamento-forza
            DiagrammaChr.ChartAreas(0).AxisY.Title = "forza di richiamo [kN]"
            ' A required ductility of 1 or less means the oscillator never left the elastic
            ' branch.
            If RispOsc(AccCorr).dReq <= 1 Then
                OutLbl.Text = "comportamento elastico lineare"
            Else
                OutLbl.Text = "duttilità richiesta = " & Format(RispOsc(AccCorr).dReq, "##0.###")
            End If
        Case 5      ' energia
            DiagrammaChr.ChartAreas(0).AxisY.Title = "energia [kNm]"
            OutLbl.Text = ""
    End Select
    DiagrammaChr.Visible = True

    If nPun <= 0 Then Exit Sub

    DiagrammaChr.Series.Clear()
    DiagrammaChr.Series.Add("Risposta")
    DiagrammaChr.Series("Risposta").ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
    For i = 0 To nPun
        DiagrammaChr.Series("Risposta").Points.AddXY(xPun(i), yPun(i))
    Next
    ' For energy the axes are scaled from the total curve alone and not mirrored about zero; every
    ' other plot uses a symmetric y axis.
    If SelezioneCmb.SelectedIndex = 5 Then
        Ysimm = False
        DiagrammaChr.Series.Add("Risposta2")
        DiagrammaChr.Series("Risposta2").ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        For i = 0 To nPun
            DiagrammaChr.Series("Risposta2").Points.AddXY(xPun(i), yPun2(i))
        Next
        DiagrammaChr.Series.Add("Risposta3")
        DiagrammaChr.Series("Risposta3").ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        For i = 0 To nPun
            DiagrammaChr.Series("Risposta3").Points.AddXY(xPun(i), yPun3(i))
        Next
    Else
        Ysimm = True
    End If

    ' parte comune dei diagrammi
    Visualizza_ParteComune(nPun, xPun, yPun, Ysimm)

End Sub

''' <summary>
''' Draws peak response against ground acceleration (view 3) or against q (view 4). AccCorr 0 draws
''' only the median and fractile band, nAcc+1 draws every record plus the band, and any other value
''' draws that one record.
''' </summary>
Sub VisualizzaRispostaMassima()

    Dim i, iAcc, iMin, iMax As Integer, SerieStr As String
    Dim nPun As Integer, xPun(), yPun() As Double
    Dim xMaxP, xMaxN, yMaxP, yMaxN As Double
    ' The negative extremes stay 0, so ScalaAssi always puts the axes' lower limit at zero.
    xMaxP = 0 : xMaxN = 0 : yMaxP = 0 : yMaxN = 0

    SetDecrIncrBtn()
    If AccCorr = 0 Then
        iMin = 0 : iMax = 0 : AccLbl.Text = "mediana"
    ElseIf AccCorr = nAcc + 1 Then
        iMin = 1 : iMax = nAcc : AccLbl.Text = "tutti"
    Else
        iMin = AccCorr : iMax = AccCorr : AccLbl.Text = "Acc " & Str(AccCorr)
    End If

    ' parte inizializzazioni dei diagrammi che possono variare per i vari subroutine chiamanti
    DiagrammaChr.Series.Clear()
    DiagrammaChr.Titles("Titolo").Text = ""
    ' iMax is 0 only in the median view, which skips the single-record curves.
    If iMax > 0 Then
        If iMin = iMax Then DiagrammaChr.Titles("Titolo").Text = Accel(AccCorr).Commento
    End If

    If iMax > 0 Then
        For iAcc = iMin To iMax
            SerieStr = "RispMax" & Format(iAcc, "000")
            DiagrammaChr.Series.Add(SerieStr)
            DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
            nPun = RispMax(iAcc).nVal
            ReDim xPun(nPun), yPun(nPun)
            For i = 0 To nPun
                ' View 3 stores accelerations in m/s² and shows them in g. View 4 plots the values
                ' unscaled.
                If QualeDiagramma = 3 Then  ' accelerazioni in g
                    xPun(i) = RispMax(iAcc).ag(i) / 9.81
                Else
                    xPun(i) = RispMax(iAcc).ag(i)
                End If
                Select Case SelezioneCmb.SelectedIndex
                    Case 0      ' spostamento
                        yPun(i) = RispMax(iAcc).Spo(i)
                    Case 1      ' velocità
                        yPun(i) = RispMax(iAcc).Vel(i)
                    Case 2      ' accelerazione assoluta
                        yPun(i) = RispMax(iAcc).AccA(i) / 9.81
                    Case 3      ' duttilita'
                        yPun(i) = RispMax(iAcc).dReq(i)
                End Select
            Next
            ' The extremes grow over every series drawn, so the axes fit all curves together.
            xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
            yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
            For i = 0 To nPun
                DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
            Next
            DiagrammaChr.Series(SerieStr).Color = ColoreLinea
        Next
    End If

    ' The 50% curve is drawn for both the median view and the all-records view.
    If AccCorr = 0 Or AccCorr = nAcc + 1 Then
        SerieStr = "RispMax_50"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = RispStat.nVal
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            If QualeDiagramma = 3 Then  ' accelerazioni in g
                xPun(i) = RispStat.ag(i) / 9.81
            Else
                xPun(i) = RispStat.ag(i)
            End If
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = RispStat.Spo50(i)
                Case 1      ' velocità
                    yPun(i) = RispStat.Vel50(i)
                Case 2      ' accelerazione assoluta
                    yPun(i) = RispStat.Acc50(i) / 9.81
                Case 3      ' duttilita'
                    yPun(i) = RispStat.dRq50(i)
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        DiagrammaChr.Series(SerieStr).Color = ColoreMediana
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreMediana
    End If

    If AccCorr = 0 Or AccCorr = nAcc + 1 Then
        SerieStr = "RispMax_16"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = RispStat.nVal
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            If QualeDiagramma = 3 Then  ' accelerazioni in g
                xPun(i) = RispStat.ag(i) / 9.81
            Else
                xPun(i) = RispStat.ag(i)
            End If
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = RispStat.Spo16(i)
                Case 1      ' velocità
                    yPun(i) = RispStat.Vel16(i)
                Case 2      ' accelerazione assoluta
                    yPun(i) = RispStat.Acc16(i) / 9.81
                Case 3      ' duttilita'
                    yPun(i) = RispStat.dRq16(i)
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        DiagrammaChr.Series(SerieStr).Color = ColoreFrattili
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreFrattili

        SerieStr = "RispMax_84"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = RispStat.nVal
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            If QualeDiagramma = 3 Then  ' accelerazioni in g
                xPun(i) = RispStat.ag(i) / 9.81
            Else
                xPun(i) = RispStat.ag(i)
            End If
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = RispStat.Spo84(i)
                Case 1      ' velocità
                    yPun(i) = RispStat.Vel84(i)
                Case 2      ' accelerazione assoluta
                    yPun(i) = RispStat.Acc84(i) / 9.81
                Case 3      ' duttilita'
                    yPun(i) = RispStat.dRq84(i)
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        DiagrammaChr.Series(SerieStr).Color = ColoreFrattili
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreFrattili
    End If

    If QualeDiagramma = 3 Then      ' accelerazioni in g
        DiagrammaChr.ChartAreas(0).AxisX.Title = "ag [g]"
    Else
        DiagrammaChr.ChartAreas(0).AxisX.Title = "q"
    End If
    Select Case SelezioneCmb.SelectedIndex
        Case 0      ' spostamento
            DiagrammaChr.ChartAreas(0).AxisY.Title = "spostamento [m]"
        Case 1      ' velocità
            DiagrammaChr.ChartAreas(0).AxisY.Title = "velocità [m/s]"
        Case 2      ' accelerazione assoluta
            DiagrammaChr.ChartAreas(0).AxisY.Title = "accelerazione assoluta [g]"
        Case 3      ' duttilità richiesta
            DiagrammaChr.ChartAreas(0).AxisY.Title = "duttilità richiesta"
    End Select

    ' For one record in view 3, if the required ductility ever exceeds 1, the label shows the g
    ' value OrdinataD returns for ductility 1 from the dReq and ag arrays. View 4 shows a fixed
    ' text instead.
    If iMax > 0 And iMin = iMax Then
        If Legame.TipoLegame = Elastico Or MaxAbsD(RispMax(AccCorr).nVal, RispMax(AccCorr).dReq) <= 1 Then
            OutLbl.Text = "comportamento elastico lineare"
        Else
            If QualeDiagramma = 3 Then      ' accelerazioni in g
                OutLbl.Text = "elastico lineare fino a " & _
                FormatPlus("###.### g", _
                CStr(OrdinataD(1, RispMax(AccCorr).nVal, RispMax(AccCorr).dReq, RispMax(AccCorr).ag) / 9.81), "", "", "", "", "", "", "")
            Else
                OutLbl.Text = "elastico lineare fino a q=1"
            End If
        End If
    Else
        OutLbl.Text = ""
    End If

    ' lo estraggo da "parte comune dei diagrammi" in quanto è l' unico caso  in cui la routine di figura non realizza la selezione di touchfit
    If nPun <= 0 Then Exit Sub
    DiagrammaChr.Visible = True
    ScalaAssi(nPun, xMaxP, xMaxN, yMaxP, yMaxN, False)

End Sub

''' <summary>
''' Plots the fragility values in RispStat.Frag against ground acceleration in g. The axis title
''' shows the displacement limit, formatted to three decimals.
''' </summary>
Sub VisualizzaCurvaFragilità()

    Dim i, nPun As Integer, xValDiag As Double, xPun(), yPun() As Double
    Dim Pos As Point

    Pos.X = 16
    Pos.Y = 32
    ' The limit button sits at the top left of the chart, where it is shown only in view 5.
    SpoLimBtn.Location = Pos

    nPun = RispStat.nVal
    ReDim xPun(nPun), yPun(nPun)
    For i = 0 To nPun
        xPun(i) = RispStat.ag(i) / 9.81
        yPun(i) = RispStat.Frag(i)
    Next

    DiagrammaChr.Titles("Titolo").Text = "curva di fragilità"
    DiagrammaChr.ChartAreas(0).AxisX.Title = "ag [g]"
    DiagrammaChr.ChartAreas(0).AxisY.Title = FormatPlus("P(spo > #.### m)", CStr(RispStat.SpoLim), "", "", "", "", "", "", "")
    DiagrammaChr.Visible = True         ' lo metto qui perche' chiamando la routine da touchfit fa casino

    If nPun <= 0 Then Exit Sub

    DiagrammaChr.Series.Clear()
    DiagrammaChr.Series.Add("Fragilità")
    DiagrammaChr.Series("Fragilità").ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
    For i = 0 To nPun
        xValDiag = xPun(i)
        DiagrammaChr.Series("Fragilità").Points.AddXY(xValDiag, yPun(i))
    Next


    ' parte comune dei diagrammi
    Visualizza_ParteComune(nPun, xPun, yPun, False)

End Sub

''' <summary>
''' The chart is redrawn whether or not the limit dialog was confirmed.
''' </summary>
Private Sub SpoLimBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpoLimBtn.Click

    NascondiDiagrammi()
    DatiSpoLim.ShowDialog()
    MostraDiagrammi()

End Sub

''' <summary>
''' Draws spectra against period, with the same AccCorr rules as VisualizzaRispostaMassima.
''' Accelerations are divided by 9.81 to show them in g.
''' </summary>
Sub VisualizzaSpettro()

    Dim i, iAcc, iMin, iMax As Integer, SerieStr As String
    Dim nPun As Integer, xPun(), yPun() As Double
    Dim xMaxP, xMaxN, yMaxP, yMaxN As Double
    xMaxP = 0 : xMaxN = 0 : yMaxP = 0 : yMaxN = 0

    SetDecrIncrBtn()
    If AccCorr = 0 Then
        iMin = 0 : iMax = 0 : AccLbl.Text = "mediana"
    ElseIf AccCorr = nAcc + 1 Then
        iMin = 1 : iMax = nAcc : AccLbl.Text = "tutti"
    Else
        iMin = AccCorr : iMax = AccCorr : AccLbl.Text = "Acc " & Str(AccCorr)
    End If

    ' parte inizializzazioni dei diagrammi che possono variare per i vari subroutine chiamanti
    DiagrammaChr.Series.Clear()
    DiagrammaChr.Titles("Titolo").Text = ""
    If iMax > 0 Then
        If iMin = iMax Then DiagrammaChr.Titles("Titolo").Text = Accel(AccCorr).Commento
    End If

    If iMax > 0 Then
        For iAcc = iMin To iMax
            SerieStr = "Spettro" & Format(iAcc, "000")
            DiagrammaChr.Series.Add(SerieStr)
            DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
            nPun = SpettroRisp(iAcc).nT
            ReDim xPun(nPun), yPun(nPun)
            For i = 0 To nPun
                xPun(i) = SpettroRisp(iAcc).T(i)
                Select Case SelezioneCmb.SelectedIndex
                    Case 0      ' spostamento
                        yPun(i) = SpettroRisp(iAcc).Spo(i)
                    Case 1      ' velocità
                        yPun(i) = SpettroRisp(iAcc).Vel(i)
                    Case 2      ' accelerazione
                        yPun(i) = SpettroRisp(iAcc).Acc(i) / 9.81
                End Select
            Next
            xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
            yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
            For i = 0 To nPun
                DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
            Next
            DiagrammaChr.Series(SerieStr).Color = ColoreLinea
        Next
    End If

    If AccCorr = 0 Or AccCorr = nAcc + 1 Then
        SerieStr = "Spettro_50"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = SpettroStat.nT
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            xPun(i) = SpettroStat.T(i)
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = SpettroStat.Spo50(i)
                Case 1      ' velocità
                    yPun(i) = SpettroStat.Vel50(i)
                Case 2      ' accelerazione
                    yPun(i) = SpettroStat.Acc50(i) / 9.81
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        DiagrammaChr.Series(SerieStr).Color = ColoreMediana
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreMediana
    End If

    If AccCorr = 0 Or AccCorr = nAcc + 1 Then
        SerieStr = "Spettro_16"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = SpettroStat.nT
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            xPun(i) = SpettroStat.T(i)
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = SpettroStat.Spo16(i)
                Case 1      ' velocità
                    yPun(i) = SpettroStat.Vel16(i)
                Case 2      ' accelerazione
                    yPun(i) = SpettroStat.Acc16(i) / 9.81
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        ' The maximum is taken after the points are added here, but it comes from the same arrays,
        ' so the result matches the other series.
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        DiagrammaChr.Series(SerieStr).Color = ColoreFrattili
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreFrattili

        SerieStr = "Spettro_84"
        DiagrammaChr.Series.Add(SerieStr)
        DiagrammaChr.Series(SerieStr).ChartType = DataVisualization.Charting.SeriesChartType.FastLine   ' Line
        nPun = SpettroStat.nT
        ReDim xPun(nPun), yPun(nPun)
        For i = 0 To nPun
            xPun(i) = SpettroStat.T(i)
            Select Case SelezioneCmb.SelectedIndex
                Case 0      ' spostamento
                    yPun(i) = SpettroStat.Spo84(i)
                Case 1      ' velocità
                    yPun(i) = SpettroStat.Vel84(i)
                Case 2      ' accelerazione
                    yPun(i) = SpettroStat.Acc84(i) / 9.81
            End Select
        Next
        xMaxP = Math.Max(xMaxP, Max1D(0, nPun, xPun))
        yMaxP = Math.Max(yMaxP, Max1D(0, nPun, yPun))
        For i = 0 To nPun
            DiagrammaChr.Series(SerieStr).Points.AddXY(xPun(i), yPun(i))
        Next
        DiagrammaChr.Series(SerieStr).Color = ColoreFrattili
        DiagrammaChr.Series(SerieStr).BorderWidth = SpessoreFrattili
    End If

    DiagrammaChr.ChartAreas(0).AxisX.Title = "periodo [s]"
    Select Case SelezioneCmb.SelectedIndex
        Case 0      ' spostamento
            DiagrammaChr.ChartAreas(0).AxisY.Title = "spostamento [m]"
        Case 1      ' velocità
            DiagrammaChr.ChartAreas(0).AxisY.Title = "velocità [m/s]"
        Case 2      ' accelerazione assoluta
            DiagrammaChr.ChartAreas(0).AxisY.Title = "accelerazione [g]"
    End Select

    ' lo estraggo da "parte comune dei diagrammi" in quanto è l' unico caso  in cui la routine di figura non realizza la selezione di touchfit
    If nPun <= 0 Then Exit Sub
    DiagrammaChr.Visible = True
    ScalaAssi(nPun, xMaxP, xMaxN, yMaxP, yMaxN, False)

End Sub

''' <summary>
''' Sets both axes from extremes already known, not from point arrays. The Ysimm argument is not
''' passed on; both axes are built non-symmetric.
''' </summary>
Sub ScalaAssi(ByVal nPun As Integer, ByVal ValXp As Double, ByVal ValXn As Double, ByVal ValYp As Double, ByVal ValYn As Double, ByVal Ysimm As Boolean)

    Dim FormX As String = "", ValMinX, ValMaxX, IntervalloX As Single
    Dim FormY As String = "", ValMinY, ValMaxY, IntervalloY As Single
    Call ValoriAsse_2New(ValXp, ValXn, False, ValMinX, ValMaxX, IntervalloX, FormX)
    DiagrammaChr.ChartAreas(0).AxisX.Minimum = ValMinX
    DiagrammaChr.ChartAreas(0).AxisX.Maximum = ValMaxX
    DiagrammaChr.ChartAreas(0).AxisX.Interval = IntervalloX
    DiagrammaChr.ChartAreas(0).AxisX.LabelStyle.Format = FormX
    Call ValoriAsse_2New(ValYp, ValYn, False, ValMinY, ValMaxY, IntervalloY, FormY)
    DiagrammaChr.ChartAreas(0).AxisY.Minimum = ValMinY
    DiagrammaChr.ChartAreas(0).AxisY.Maximum = ValMaxY
    DiagrammaChr.ChartAreas(0).AxisY.Interval = IntervalloY
    DiagrammaChr.ChartAreas(0).AxisY.LabelStyle.Format = FormY

End Sub

''' <summary>
''' Turns a positive and a negative extreme into round limits and a tick. Each side gets its own
''' tick from ValoriAsse_1. The larger tick wins, and the other side's tick count is rescaled and
''' rounded up. For example, 7.3 gives 4 ticks of 2 and -0.4 gives 4 ticks of 0.1. Rescaled, the
''' negative side is RoundInt(0.2) = 1 tick of 2, so the axis runs from -2 to 8.002.
''' </summary>
Sub ValoriAsse_2New(ByVal ValP As Double, ByVal ValN As Double, ByVal Simm As Boolean, ByRef ValMin As Single, ByRef ValMax As Single, ByRef ValTic As Single, ByRef ValForm As String)

    Dim nTicPos, nTicNeg As Short

    Dim ValTicPos, ValTicNeg As Single

    Dim FormP As String, FormN As String

    ValTicPos = 0 : ValTicNeg = 0
    FormP = "" : FormN = ""

    ' In symmetric mode both sides take the larger magnitude. For example, 3 and -5 become 5 and
    ' -5.
    If Simm Then ValP = Math.Max(ValP, -ValN) : ValN = -ValP

    ' If both extremes are zero, a unit axis is used. ValN is then 1, not -1, so no negative part
    ' is built and the axis runs from 0 to 1.
    If ValP = 0 And ValN = 0 Then
        ValP = 1 : ValN = 1
    End If
    If ValP > 0 Then
        Call ValoriAsse_1(ValP, nTicPos, ValTicPos, FormP)
    End If
    If ValN < 0 Then
        Call ValoriAsse_1(-ValN, nTicNeg, ValTicNeg, FormN)
    End If
    If ValTicNeg > ValTicPos Then
        ValTic = ValTicNeg
        nTicPos = RoundInt(nTicPos * ValTicPos / ValTic)
        ValForm = FormN
    ElseIf ValTicNeg = ValTicPos Then
        ValTic = ValTicPos
        ValForm = FormP
    Else
        ValTic = ValTicPos
        nTicNeg = RoundInt(nTicNeg * ValTicNeg / ValTic)
        ValForm = FormP
    End If
    ValMin = -nTicNeg * ValTic
    ' The small extra fraction of a tick keeps the top tick inside the axis range despite Single
    ' rounding.
    ValMax = (nTicPos + 0.001) * ValTic

End Sub

''' <summary>
''' Scales both axes from point arrays rather than from known extremes. Only yPun sets the y range,
''' so extra series must lie within it.
''' </summary>
Sub Visualizza_ParteComune(ByVal nPun As Integer, ByVal xPun() As Double, ByVal yPun() As Double, ByVal Ysimm As Boolean)

    ' scalatura assi
    Dim FormX As String = "", ValMinX, ValMaxX, IntervalloX As Single
    Dim FormY As String = "", ValMinY, ValMaxY, IntervalloY As Single
    Call ValoriAsse_2(nPun, xPun, False, ValMinX, ValMaxX, IntervalloX, FormX)
    DiagrammaChr.ChartAreas(0).AxisX.Minimum = ValMinX
    DiagrammaChr.ChartAreas(0).AxisX.Maximum = ValMaxX
    DiagrammaChr.ChartAreas(0).AxisX.Interval = IntervalloX
    DiagrammaChr.ChartAreas(0).AxisX.LabelStyle.Format = FormX
    Call ValoriAsse_2(nPun, yPun, Ysimm, ValMinY, ValMaxY, IntervalloY, FormY)
    DiagrammaChr.ChartAreas(0).AxisY.Minimum = ValMinY
    DiagrammaChr.ChartAreas(0).AxisY.Maximum = ValMaxY
    DiagrammaChr.ChartAreas(0).AxisY.Interval = IntervalloY
    DiagrammaChr.ChartAreas(0).AxisY.LabelStyle.Format = FormY

End Sub

''' <summary>
''' Maps a positive value to a round tick of 5·10^k, 10^k or 2·10^k and a tick count that reaches at
''' least the value. Examples: 1.3 gives 3×0.5 = 1.5, 1.8 gives 4×0.5 = 2, 4.2 gives 5×1 = 5, 7.3
''' gives 4×2 = 8, and exactly 1 gives 5×0.2 = 1. Callers pass only values above zero, since Log10
''' needs them.
''' </summary>
Sub ValoriAsse_1(ByVal ValP As Single, ByRef nTic As Short, ByRef ValTic As Single, ByRef ValForm As String)

    Dim j, kZeri As Integer, kTot, MezzaVar As Integer, kIniz As Single

    ' Int rounds down, so negative logs go to the lower integer. For example, Log10(0.4) ≈ -0.40
    ' becomes -1.
    kZeri = Int(Math.Log10(ValP))   ' fa il blocco precedente
    kIniz = ValP / 10 ^ kZeri
    ' kIniz is kept in (1, 10]. An exact power of ten is read as 10 of the decade below, so the
    ' top of the axis lands on the value itself.
    If kIniz = 1 Then kZeri = kZeri - 1 : kIniz = 10
    ' kTot is kIniz rounded up to the next whole number.
    If Int(kIniz) < kIniz Then
        kTot = Int(kIniz) + 1
    Else
        kTot = Int(kIniz)
    End If
    If kTot <= 2 Then
        kZeri = kZeri - 1
        If kIniz <= 1.5 Then nTic = 3 Else nTic = 4
        ValTic = 10 ^ kZeri * 5
    ElseIf kTot <= 5 Then
        nTic = kTot
        ValTic = 10 ^ kZeri
    Else
        Math.DivRem(kTot, 2, MezzaVar)
        ' For odd kTot, one is added so that halving gives a whole tick count with 2·10^k steps.
        ' For example, 7 becomes 8, giving 4 ticks.
        If MezzaVar = 1 Then kTot = kTot + 1
        nTic = kTot / 2
        ValTic = 10 ^ kZeri * 2
    End If

    ' Above zero, labels have no decimals. Otherwise the format has -kZeri-1 optional digits and
    ' one fixed 0 after the point; kZeri = 0 gives " #0.0".
    If kZeri > 0 Then
        ValForm = " #####0"
    Else
        ValForm = " #0."
        For j = 1 To 0 - kZeri - 1
            ValForm = ValForm & "#"
        Next
        ValForm = ValForm & "0"
    End If

End Sub

''' <summary>
''' Works like ValoriAsse_2New but reads the extremes from ValPun(0..nPun). All-positive data keeps
''' nTicNeg at 0, so the axis always starts at or below zero.
''' </summary>
Sub ValoriAsse_2(ByVal nPun As Integer, ByVal ValPun() As Double, ByVal Simm As Boolean, ByRef ValMin As Single, ByRef ValMax As Single, ByRef ValTic As Single, ByRef ValForm As String)

    Dim nTicPos, nTicNeg As Short
    Dim ValPosMin, ValPosMax, ValTicPos As Single
    Dim ValTicNeg As Single
    Dim FormP As String, FormN As String

    ValTicPos = 0 : ValTicNeg = 0
    FormP = "" : FormN = ""

    ValPosMin = Min1D(0, nPun, ValPun)
    ValPosMax = Max1D(0, nPun, ValPun)
    If Simm Then ValPosMax = Math.Max(ValPosMax, -ValPosMin) : ValPosMin = -ValPosMax

    ' Flat zero data gets a unit range; with ValPosMin set to 1, no negative part is built.
    If ValPosMax = 0 And ValPosMin = 0 Then
        ValPosMax = 1 : ValPosMin = 1
    End If
    If ValPosMax > 0 Then
        Call ValoriAsse_1(ValPosMax, nTicPos, ValTicPos, FormP)
    End If
    If ValPosMin < 0 Then
        Call ValoriAsse_1(-ValPosMin, nTicNeg, ValTicNeg, FormN)
    End If
    If ValTicNeg > ValTicPos Then
        ValTic = ValTicNeg
        nTicPos = RoundInt(nTicPos * ValTicPos / ValTic)
        ValForm = FormN
    ElseIf ValTicNeg = ValTicPos Then
        ValTic = ValTicPos
        ValForm = FormP
    Else
        ValTic = ValTicPos
        nTicNeg = RoundInt(nTicNeg * ValTicNeg / ValTic)
        ValForm = FormP
    End If
    ValMin = -nTicNeg * ValTic
    ValMax = (nTicPos + 0.001) * ValTic    ' al limite il valore del tic coinciderebbe con quello massimo e nTic c

End Sub

''' <summary>
''' Rounds up to the next integer: 0.2 gives 1, 3 stays 3, and -0.2 gives 0. Int rounds down, so any
''' fractional part adds one.
''' </summary>
Function RoundInt(ByVal V As Double) As Integer

    Dim Ip As Integer, fV As Single, VAr As Integer
    Ip = Int(V)
    fV = V - Ip
    If fV = 0 Then
        VAr = Ip
    Else
        VAr = Ip + 1
    End If
    RoundInt = VAr

End Function

''' <summary>
''' Stores the choice so MostraDiagrammi can restore it after refilling the items, and redraws.
''' </summary>
Private Sub SelezioneCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelezioneCmb.SelectedIndexChanged

    IndiceSelezionato = SelezioneCmb.SelectedIndex
    ' Redraws at once with the new choice; Paint reads SelectedIndex directly.
    DiagrammaChr.Visible = True
    DiagrammaChr.Invalidate()

End Sub

''' <summary>
''' Lists the files directly inside Percorso, without subfolders, in the order GetFiles returns
''' them. Each one is appended at index 1 upward, leaving index 0 empty. Every file found is later
''' read as a record.
''' </summary>
Sub IndividuaFile(ByVal Percorso As String, ByRef NumFile As Integer, ByRef NomiFile() As String)

    ' descrizione molto sintetica: individua i file
    Dim Foglio As String
    NumFile = 0
    For Each Foglio In My.Computer.FileSystem.GetFiles(Percorso)
        NumFile = NumFile + 1
        ' The array grows by one slot per file, and Preserve keeps the names already stored.
        ReDim Preserve NomiFile(NumFile)
        NomiFile(NumFile) = Foglio
    Next

End Sub

''' <summary>
''' Shows a red warning at the bottom-left of the window. Update repaints at once, because the
''' calculation that follows keeps the UI thread busy and no normal paint would run until it ends.
''' </summary>
Sub MostraStoCalcolando()

    Dim Pos As Point
    Pos.X = 24
    Pos.Y = Me.Size.Height - 56          ' in realtà non sarebbe normale fare così
    AvvisoLbl.Location = Pos
    AvvisoLbl.Text = "Sto calcolando ..."
    AvvisoLbl.ForeColor = Color.Red
    AvvisoLbl.Visible = True
    Me.Update()                     ' serve a far comparire la label

End Sub

''' <summary>
''' Returns the text before the last backslash or slash: "D:\rec\a.txt" gives "D:\rec", and a name without a
''' separator gives an empty string.
''' </summary>
Function PercorsoFile(ByVal NF As String) As String

    'in questa routine  per esercizio ho messo tutte le classiche istruzioni di editing da quickbasic

    Dim RevNF, Percot As String
    Dim SegnoBslash As Short, Lunghezza As Short
    RevNF = RevStringa(NF)
    Lunghezza = Len(NF)
    ' Slashes are changed to backslashes in the reversed copy, so either separator counts. The
    ' match position counted from the end gives how many characters to drop from the right.
    Percot = "" : SegnoBslash = InStr(Replace(RevNF, "/", "\"), "\")
    If SegnoBslash > 0 Then
        Percot = Strings.Left(NF, Lunghezza - SegnoBslash)
    End If
    PercorsoFile = Percot

End Function

''' <summary>
''' Builds the reversed string by taking one character at a time from the end of the input; an input
''' of length 0 returns Temp unchanged.
''' </summary>
Function RevStringa(ByVal Str As String) As String

    Dim Lun, i As Short, Temp As String
    Lun = Len(Str) : Temp = ""
    For i = 1 To Lun
        Temp = Temp + Mid(Str, Lun + 1 - i, 1)
    Next
    RevStringa = Temp

End Function

End Class
