Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports WindowsApplication1
Imports Xunit

Public Class Oscill22Tests
    Implements IDisposable

    Private ReadOnly Cartella As String = CartellaTemporanea()
    Private F As Start

    ' ------------------------------------------------------------------ ambiente

    ''' <summary>Nuova finestra Start coi valori di partenza del programma.</summary>
    Public Sub New()
        Definizioni.periodo = 1 : Definizioni.m = 100 : Definizioni.smorzPerc = 5 : Definizioni.smorzFisso = True
        Definizioni.RappT = 100 : Definizioni.dtMin = 0.005
        F = WindowsApplication1.My.MyProject.Forms.Start
        F.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Chiude Start e i dialoghi, così il test successivo li ricrea sul suo thread.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim forms = WindowsApplication1.My.MyProject.Forms
        For Each campo In forms.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If GetType(Form).IsAssignableFrom(campo.FieldType) AndAlso campo.GetValue(forms) IsNot Nothing Then
                CType(campo.GetValue(forms), Form).Dispose()
                campo.SetValue(forms, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Un accelerogramma nel formato del programma: sinusoide di ampiezza amp (m/s2) e periodo tp, 2 s; il suolo
    ''' sta fermo per i primi quiete centesimi di secondo.
    ''' </summary>
    Private Function Accelerogramma(nome As String, amp As Double, tp As Double, Optional quiete As Integer = 0) As String
        Dim righe As New List(Of String) From {"ACCELEROGRAMMA DI PROVA", "sito".PadRight(36) & nome}
        Dim riga = ""
        For i = 0 To 200
            riga &= (i / 100).ToString("0.00", CultureInfo.InvariantCulture).PadLeft(6) &
                    (amp * Math.Sin(2 * Math.PI * Math.Max(i - quiete, 0) / 100 / tp)).ToString("0.000", CultureInfo.InvariantCulture).PadLeft(6)
            If i Mod 3 = 2 Then righe.Add(riga) : riga = ""
        Next
        If riga <> "" Then righe.Add(riga)
        Dim file = Path.Combine(Cartella, nome & ".txt")
        IO.File.WriteAllLines(file, righe)
        Return file
    End Function

    ''' <summary>
    ''' Risposta per un dialogo di file: scrive il nome e preme Open o Save. Il dialogo di Mono si blocca
    ''' se si preme subito: prima si lasciano passare i suoi messaggi per mezzo secondo.
    ''' </summary>
    Private Shared Function Scegli(file As String) As Action(Of Form)
        Return Sub(d)
                   For k = 1 To 25
                       Application.DoEvents()
                       Thread.Sleep(20)
                   Next
                   Controlli(d).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = file
                   Controlli(d).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Risposta che scrive i testi dati (nome, testo, nome, testo ...) come farebbe l'utente, poi preme Ok. Un
    ''' bottone di scelta è scelto; una casella è spuntata se il testo non è vuoto, tolta se lo è.
    ''' </summary>
    Private Shared Function Compila(ParamArray campi() As String) As Action(Of Form)
        Return Sub(d)
                   For i = 0 To campi.Length - 1 Step 2
                       Dim c = Controllo(d, campi(i))
                       If TypeOf c Is RadioButton Then
                           CType(c, RadioButton).Checked = True
                       ElseIf TypeOf c Is CheckBox Then
                           CType(c, CheckBox).Checked = campi(i + 1) <> ""
                       Else
                           c.Text = campi(i + 1)
                           GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
                       End If
                   Next
                   Premi("Ok")(d)
               End Sub
    End Function

    Private Sub Apri(voce As ToolStripMenuItem, ParamArray risposte() As Action(Of Form))
        Using New Risponditore(risposte)
            voce.PerformClick()
        End Using
    End Sub

    ''' <summary>Cartella con n accelerogrammi di ampiezza e periodo diversi, letta con "Seleziona cartella".</summary>
    Private Sub LeggiCartella(n As Integer)
        Dim primo = ""
        For i = 1 To n
            Dim file = Accelerogramma("REC-" & i, 1 + 0.4 * i, 0.3 + 0.15 * i)
            If i = 1 Then primo = file
        Next
        Apri(F.CartellaAccMnu, Scegli(primo), Premi("Ok"))
    End Sub

    ' Un disegno del diagramma, subito.
    Private Sub Disegna()
        F.DiagrammaChr.Refresh()
    End Sub

    ''' <summary>
    ''' Lascia girare i messaggi della finestra per mezzo secondo; dà quante volte il diagramma si è disegnato.
    ''' Un diagramma che non smette di disegnarsi (DoEvents non tornerebbe) è nascosto al centesimo disegno, poi
    ''' mostrato di nuovo.
    ''' </summary>
    Private Function Attendi() As Integer
        Dim n = 0
        Dim conta As PaintEventHandler = Sub()
                                             n += 1
                                             If n = 100 Then F.DiagrammaChr.Hide()
                                         End Sub
        AddHandler F.DiagrammaChr.Paint, conta
        For k = 1 To 25
            Application.DoEvents()
            Thread.Sleep(20)
        Next
        RemoveHandler F.DiagrammaChr.Paint, conta
        F.DiagrammaChr.Show()
        Return n
    End Function

    Private Function Salva(voce As ToolStripMenuItem) As String()
        Dim file = Path.Combine(Cartella, voce.Name & ".out")
        Apri(voce, Scegli(file))
        Return IO.File.ReadAllLines(file, Text.Encoding.Default)
    End Function

    ' ------------------------------------------------------------------ lettura

    <Fact>
    Public Sub ReadsOneRecordWithItsFormatAndShowsIt()
        Dim file = Accelerogramma("PROVA-01", 2, 0.5)
        ' il moltiplicatore 2 del dialogo del formato raddoppia le accelerazioni lette
        Apri(F.LeggiAccMnu, Scegli(file), Compila("MoltTxt", "2"))
        Assert.Equal(1, Definizioni.nAcc)
        Assert.Equal(201, Definizioni.Accel(1).nCop)
        Assert.Equal("PROVA-01", Definizioni.Accel(1).Commento)
        Assert.Equal(3.992, Definizioni.Accel(1).y(13), 6)            ' 2 * 1.996, letto a t = 0.12
        Assert.False(F.FragMnu.Enabled)
        F.MostraAccMnu.PerformClick()
        Disegna()
        Assert.Equal("PROVA-01", F.DiagrammaChr.Titles("Titolo").Text)
        Assert.Equal("accelerazione max = " & Format(3.992 / 9.81, "#0.####") & " g", F.OutLbl.Text)
    End Sub

    <Fact>
    Public Sub ReadsEveryFileOfTheChosenFilesFolder()
        LeggiCartella(5)
        Assert.Equal(5, Definizioni.nAcc)
        Assert.Equal({"REC-1", "REC-2", "REC-3", "REC-4", "REC-5"}, Enumerable.Range(1, 5).Select(Function(i) Definizioni.Accel(i).Commento).OrderBy(Function(s) s))
        Assert.True(F.FragMnu.Enabled)
        ' senza il sito nel formato nessuna riga dà il sito
        Apri(F.CartellaAccMnu, Scegli(Path.Combine(Cartella, "REC-1.txt")), Compila("TitoloChk", ""))
        Assert.All(Enumerable.Range(1, 5), Sub(i) Assert.Equal("", Definizioni.Accel(i).Commento))
    End Sub

    <Fact>
    Public Sub CancellingTheFolderFormatKeepsTheRecordsAndTheChart()
        LeggiCartella(2)
        F.RispostaLMnu.PerformClick()
        Disegna()
        Accelerogramma("REC-3", 2, 0.9)
        Apri(F.CartellaAccMnu, Scegli(Path.Combine(Cartella, "REC-1.txt")), Premi("Annulla"))
        Assert.Equal(2, Definizioni.nAcc)
        Assert.Equal(201, Definizioni.Accel(2).nCop)
        Disegna()
        Assert.StartsWith("REC-", F.DiagrammaChr.Titles("Titolo").Text)
    End Sub

    ' ------------------------------------------------------------------ risposta

    <Fact>
    Public Sub LinearResponseShowsEveryQuantityForEachRecord()
        LeggiCartella(2)
        ' T = 0.5 s, m = 10 t: kEl = (2 pi / 0.5)^2 10
        Apri(F.DatiOscillMnu, Compila("TTxt", "0.5", "mTxt", "10"))
        F.RispostaLMnu.PerformClick()
        Dim kEl = (2 * Math.PI / 0.5) ^ 2 * 10
        Assert.Equal(kEl * Definizioni.RispOsc(2).SpoMax, Definizioni.RispOsc(2).ForRMax, 6)
        Assert.Equal(0.005, Definizioni.RispOsc(1).dtInt, 9)
        Dim attese = {"spostamento max = ", "velocità max = ", "accelerazione assoluta max = ", "forza di richiamo max = ", "comportamento elastico lineare", ""}
        For i = 0 To 5
            F.SelezioneCmb.SelectedIndex = i
            Disegna()
            Assert.StartsWith(attese(i), F.OutLbl.Text)
        Next
        Assert.Equal(3, F.DiagrammaChr.Series.Count)                  ' le tre curve dell'energia
        F.IncrBtn.PerformClick()
        Disegna()
        Assert.Equal("Acc  2", F.AccLbl.Text)
        Assert.False(F.IncrBtn.Enabled)
    End Sub

    <Fact>
    Public Sub ChartShowsTheNextRecordAfterPlus()
        LeggiCartella(2)
        F.RispostaLMnu.PerformClick()
        Attendi()
        F.IncrBtn.PerformClick()
        Attendi()
        Assert.Equal(Definizioni.Accel(2).Commento, F.DiagrammaChr.Titles("Titolo").Text)
    End Sub

    <Fact>
    Public Sub IntegrationStepSettingsChangeTheNextRun()
        LeggiCartella(1)
        Apri(F.PassoIntegrMnu, Compila("RappTTxt", "400", "dtMinTxt", "0.001"))
        F.RispostaLMnu.PerformClick()
        Assert.Equal(0.001, Definizioni.RispOsc(1).dtInt, 9)
        Assert.Equal(2000, Definizioni.RispOsc(1).nVal)            ' 2 s a passi di 0.001
    End Sub

    <Fact>
    Public Sub NonLinearResponseFollowsTheLawChosen()
        LeggiCartella(1)
        ' elasto-plastico perfetto, resistenza dalla risposta lineare con q = 4
        Apri(F.ModelloNonLinMnu, Compila("compBtn1", "", "rTxt", "0"))
        Apri(F.RispostaNLMnu, Compila("resBtn2", "", "qTxt", "4"))
        Dim r = Definizioni.RispOsc(1)
        Assert.True(r.dReq > 1.5)
        Assert.InRange(r.ForRMax, r.Fy * 0.999, r.Fy * 1.000001)
        F.SelezioneCmb.SelectedIndex = 4
        Disegna()
        Assert.Equal("duttilità richiesta = " & Format(r.dReq, "##0.###"), F.OutLbl.Text)
        ' Takeda-Otani con incrudimento: la forza supera Fy e lo spostamento cambia
        Apri(F.ModelloNonLinMnu, Compila("compBtn2", "", "rTxt", "0.05", "alfaTxt", "0.4", "betaTxt", "0.2"))
        Apri(F.RispostaNLMnu, Premi("Ok"))
        Dim t = Definizioni.RispOsc(1)
        Assert.Equal(r.Fy, t.Fy, 6)
        Assert.True(t.ForRMax > t.Fy * 1.001)
        Assert.NotEqual(r.SpoMax, t.SpoMax, 3)
        Assert.Equal(3, Definizioni.Legame.TipoLegame)
    End Sub

    <Fact>
    Public Sub DampingThatFollowsTheStiffnessStartsFromRest()
        ' suolo fermo per 0.1 s: il primo passo non ha incremento di spostamento
        Apri(F.LeggiAccMnu, Scegli(Accelerogramma("QUIETE", 2, 0.5, 10)), Premi("Ok"))
        F.RispostaLMnu.PerformClick()
        Dim fisso = Definizioni.RispOsc(1)
        ' per il legame lineare la rigidezza del passo è kEl: lo smorzamento resta quello fisso
        Apri(F.DatiOscillMnu, Compila("smorzChk", ""))
        F.RispostaLMnu.PerformClick()
        Dim r = Definizioni.RispOsc(1)
        Assert.Equal(fisso.Spo(fisso.nVal), r.Spo(r.nVal), 6)
        Assert.Equal(fisso.SpoMax, r.SpoMax, 6)
    End Sub

    <Fact>
    Public Sub SaveResponseWritesTheTimeHistory()
        LeggiCartella(1)
        F.RispostaLMnu.PerformClick()
        Dim righe = Salva(F.SalvaRispostaMnu)
        Assert.StartsWith("------------------------ dati (10 righe)", righe(0))
        Assert.Contains("REC-1", righe(10))
        Assert.Equal(10 + 3 + Definizioni.RispOsc(1).nVal + 1, righe.Length)
    End Sub

    ' ------------------------------------------------------------------ risposta massima e fragilità

    <Fact>
    Public Sub PeakResponseWhileAgGrowsGivesMedianAndFractilesAndSavesThemInG()
        LeggiCartella(2)
        Apri(F.RispostaMax_agMnu, Compila("resBtn1", "", "fyTxt", "200"))
        Assert.Equal(9.81, Definizioni.RispMax(2).ag(100), 6)
        Assert.True(Definizioni.RispStat.Spo84(100) > Definizioni.RispStat.Spo50(100))
        Disegna()
        F.DecrBtn.PerformClick()
        Disegna()
        Assert.Equal("mediana", F.AccLbl.Text)
        Assert.Equal(3, F.DiagrammaChr.Series.Count)
        Dim righe = Salva(F.SalvaRispMaxMnu)
        Assert.Contains("REC-2", righe(10))
        ' accA media in g: colonna 3 del gruppo di accA, riga ag = 1 g
        Dim campi = righe(12 + 100).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Assert.InRange(Double.Parse(campi(10 + 10), CultureInfo.InvariantCulture) - Definizioni.RispStat.AccMu(100) / 9.81, -0.000002, 0.000002)
    End Sub

    <Fact>
    Public Sub PeakResponseWhileQGrowsRaisesTheDuctilityAndSavesTheRecordTitles()
        LeggiCartella(1)
        Apri(F.ModelloNonLinMnu, Compila("compBtn2", ""))
        F.RispostaMax_qMnu.PerformClick()
        Dim r = Definizioni.RispMax(1)
        Assert.Equal(7.0, r.ag(61), 6)
        Assert.True(r.dReq(61) > r.dReq(2) AndAlso r.dReq(61) > 2)
        Dim righe = Salva(F.SalvaRispMaxMnu)
        Assert.Contains("Risposta massima al crescere di q", righe(1))
        Assert.Contains("REC-1", righe(10))
    End Sub

    <Fact>
    Public Sub PeakViewOfOneRecordSettles()
        LeggiCartella(1)
        Apri(F.RispostaMax_agMnu, Compila("resBtn1", "", "fyTxt", "200"))
        Attendi()
        Assert.Equal(0, Attendi())
    End Sub

    <Fact>
    Public Sub FragilityCurveFollowsTheLimitDisplacement()
        LeggiCartella(5)
        Apri(F.FragMnu, Compila("fyTxt", "300"))
        Dim s = Definizioni.RispStat
        Assert.Equal(Int(s.Spo50(30) * 1000) / 1000, s.SpoLim, 9)
        Assert.InRange(s.Frag(30), 0.3, 0.7)
        Assert.True(s.Frag(100) > s.Frag(10))
        Disegna()
        Assert.True(F.SpoLimBtn.Visible)
        Dim prima = s.Frag(30)
        Using New Risponditore(Compila("SpoTxt", CStr(s.SpoLim * 2)))
            F.SpoLimBtn.PerformClick()
        End Using
        Disegna()
        Assert.True(Definizioni.RispStat.Frag(30) < prima)
        Assert.Equal(NumFormat("P(spo > #.### m)", s.SpoLim * 2), F.DiagrammaChr.ChartAreas(0).AxisY.Title)
    End Sub

    <Fact>
    Public Sub IdenticalRecordsGiveTheirValueAsEveryFractileAndAStepFragility()
        For i = 1 To 5
            Accelerogramma("REC-" & i, 2, 0.5)
        Next
        Apri(F.CartellaAccMnu, Scegli(Path.Combine(Cartella, "REC-1.txt")), Premi("Ok"))
        Apri(F.FragMnu, Compila("fyTxt", "300"))
        Dim s = Definizioni.RispStat
        For i = 1 To 100
            Dim spo = Definizioni.RispMax(1).Spo(i)
            Assert.Equal(spo, s.Spo16(i), 7)
            Assert.Equal(spo, s.Spo84(i), 7)
            Assert.Equal(If(spo > s.SpoLim, 1.0, 0.0), s.Frag(i))
        Next
        Disegna()
    End Sub

    ' ------------------------------------------------------------------ spettri

    ''' <summary>Periodi 0.2, 0.4, 0.6 e 1.0 s, definiti dall'utente.</summary>
    Private Sub QuattroPeriodi()
        Apri(F.PeriodiSpettroMnu, Compila("AutoBtn3", "", "TmaxTxt", "1", "Tsep1Txt", "0.2", "Tsep2Txt", "0.4", "Tsep3Txt", "0.6",
                                          "dT1Txt", "0.1", "dT2Txt", "0.2", "dT3Txt", "0.2", "dT4Txt", "0.4"))
    End Sub

    <Fact>
    Public Sub ElasticSpectrumUsesThePeriodsSetAndGivesMedianAndFractiles()
        LeggiCartella(2)
        QuattroPeriodi()
        F.SpettroElMnu.PerformClick()
        Dim sp = Definizioni.SpettroRisp(1)
        Assert.Equal({0.2, 0.4, 0.6, 1.0}, sp.T.Skip(1))
        Assert.InRange(sp.Acc(0), 1.3, 1.41)                         ' accelerazione di picco
        Dim st = Definizioni.SpettroStat
        Assert.True(st.Acc16(2) < st.Acc50(2) AndAlso st.Acc50(2) < st.Acc84(2))
        ' lo smorzamento del dialogo dello spettro cambia le ordinate
        Dim acc5 = sp.Acc(2)
        Apri(F.DatiOscSpettroMnu, Compila("smorzTxt", "10"))
        F.SpettroElMnu.PerformClick()
        Assert.True(Definizioni.SpettroRisp(1).Acc(2) < acc5 * 0.95)
        Dim righe = Salva(F.SalvaSpettroMnu)
        Assert.Equal(3, Split(righe(8), "fratt 50%   fratt84%").Length - 1)   ' spostamento, velocità, accelerazione
        Assert.Equal(9 + 5, righe.Length)
    End Sub

    <Fact>
    Public Sub PresetPeriodsAreConfirmedAndUsed()
        LeggiCartella(1)
        ' Ok fuori dal timer del Risponditore, che così chiude il messaggio di un rifiuto; poi via il dialogo
        ' con Tmax sotto i 3 s di partenza le bande del preset seguono Tmax
        Apri(F.PeriodiSpettroMnu, Sub(d) d.BeginInvoke(Sub()
                                                          Compila("AutoBtn2", "", "TmaxTxt", "1")(d)
                                                          d.Close()
                                                      End Sub))
        F.SpettroElMnu.PerformClick()
        Dim sp = Definizioni.SpettroRisp(1)
        Assert.Equal(0.02, sp.T(1), 9)      ' 2 x il passo 0.01 del secondo preset
        Assert.Equal(1.0, sp.T(sp.nT), 9)
    End Sub

    <Fact>
    Public Sub DuctilitySpectrumStaysBelowTheElasticOne()
        LeggiCartella(1)
        QuattroPeriodi()
        F.SpettroElMnu.PerformClick()
        Dim el = Definizioni.SpettroRisp(1).Acc
        Apri(F.SpettroDuttMnu, Compila("DuttTxt", "2"))
        Dim sp = Definizioni.SpettroRisp(1)
        For i = 1 To 4
            Assert.True(sp.Acc(i) < el(i) * 0.9, "T = " & sp.T(i))
        Next
    End Sub

    <Fact>
    Public Sub InformazioniShowsTheProgramsHistory()
        Dim testo = ""
        Apri(F.InfoMnu, Sub(d)
                            testo = Controllo(d, "InfoLbl").Text
                            d.Close()
                        End Sub)
        Assert.Contains("versione  2.2.a del 02.16", testo)
    End Sub

End Class

''' <summary>Regole delle leggi costitutive e di FormatPlus, senza finestre.</summary>
Public Class Oscill22LeggiTests

    ' kEl = 100, ySn = 10: snervamento a xSn = 0.1; r = 0.1: kIncr = 10
    Private Shared Function NuovoLegame(tipo As Integer) As LegameCostitutivo.DatiLegame
        Dim L As LegameCostitutivo.DatiLegame
        L.TipoLegame = tipo : L.r = 0.1 : L.alfa = 0.5 : L.beta = 0.5
        L.kEl = 100 : L.kIncr = 10 : L.ySn = 10
        LegameCostitutivo.ResetLegame(L)
        Return L
    End Function

    ''' <summary>
    ''' Porta il legame per i punti (u, forza attesa) dati, a passi di 0.01; ogni passo fa prima una
    ''' prova che va scartata.
    ''' </summary>
    Private Shared Sub Percorri(L As LegameCostitutivo.DatiLegame, ParamArray punti() As Double)
        Dim u = 0.0, f = 0.0
        For k = 0 To punti.Length - 1 Step 2
            Dim passi = CInt(Math.Abs(punti(k) - u) / 0.01)
            Dim du = (punti(k) - u) / passi
            For i = 1 To passi
                LegameCostitutivo.OrdinataLegame(u, f, -7 * du, L)
                f = LegameCostitutivo.OrdinataLegame(u, f, du, L)
                u = u + du
            Next
            Assert.True(Math.Abs(punti(k + 1) - f) < 0.000001, "u = " & u & ": " & f & " invece di " & punti(k + 1))
        Next
    End Sub

    <Fact>
    Public Sub LinearLawIsElasticAndResetSetsTheYieldDisplacement()
        Dim L = NuovoLegame(1)
        Assert.Equal(0.1, L.xSn, 9)
        Percorri(L, 0.5, 50, -0.3, -30)
    End Sub

    <Fact>
    Public Sub ElastoPlasticLawHardensPastYieldAndUnloadsElastically()
        ' 13 = 10 + 10 (0.4 - 0.1); scarico con kEl; -12 = -10 + 10 (-0.3 + 0.1)
        Percorri(NuovoLegame(2), 0.05, 5, 0.4, 13, 0.3, 3, -0.3, -12)
        Dim L = NuovoLegame(2)
        L.r = 0 : L.kIncr = 0
        Percorri(L, 0.4, 10, -0.5, -10)
    End Sub

    <Fact>
    Public Sub TakedaUnloadsWithReducedStiffnessAndReloadsTowardsTheTargets()
        ' scarico da 0.4: Ku = 100 (0.1 / 0.4)^0.5 = 50, 13 - 50 0.1 = 8; ripresa prima dello zero:
        ' si torna sulla retta di scarico e poi sullo scheletro fino a 0.45 (13.5)
        ' scarico da 0.45 fino a forza nulla in u0, poi ricarico verso lo snervamento (-0.1, -10)
        ' del lato negativo, mai snervato; oltre, lo scheletro
        Dim u0 = 0.45 - 13.5 / (100 * Math.Sqrt(0.1 / 0.45))
        ' scarico da -0.3, poi ricarico verso 0.45 - 0.5 (0.45 - 0.1) = 0.275 (forza 11.75)
        Dim u1 = -0.3 + 12 / (100 * Math.Sqrt(0.1 / 0.3))
        Percorri(NuovoLegame(3), 0.4, 13, 0.3, 8, 0.45, 13.5, 0, -10 * u0 / (u0 + 0.1), -0.3, -12,
                 0.1, 11.75 * (0.1 - u1) / (0.275 - u1), 0.5, 14)
    End Sub

    <Fact>
    Public Sub FormatPlusFillsEachFieldAndReadsNumbersWrittenInTheCurrentCulture()
        Dim prima = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            Assert.Equal("P(spo > 0.045 m)", Funzioni.FormatPlus("P(spo > #.### m)", CStr(0.045), "", "", "", "", "", "", ""))
            Assert.Equal("a = 3.14, b =-2.0", Funzioni.FormatPlus("a =##.##, b =##.#", 3.14159, -2.0F, "", "", "", "", "", ""))
        Finally
            Thread.CurrentThread.CurrentCulture = prima
        End Try
    End Sub

End Class
