Imports System.IO
Imports System.Windows.Forms
Imports Tel2008
Imports Xunit

''' <summary>
''' TELGEN (006): lettura con LeggiDatiGen, metodo degli spostamenti, analisi modale e lavori di FormBase.
''' Sezione R 0.3 x 0.5, E = 30000 N/mm2, ni = 0.2: EI = 93750 kNm2, GA/chi = 1562500 kN.
''' </summary>
Public Class Tel2008SolutoreTests

    Const EI As Double = 30000000.0 * 0.3 * 0.5 ^ 3 / 12
    Const Testa As String = "TELGEN 5.1/Prova/"
    Const Sez As String = "SISINT/30000,0.2/R,0.3,0.5,1/"

    ''' <summary>Scrive il file dati (una barra = a capo).</summary>
    Private Shared Function Scrivi(testo As String) As String
        Dim f = Path.Combine(CartellaTemporanea(), "telaio.dat")
        File.WriteAllText(f, testo.Replace("/", vbCrLf))
        Return f
    End Function

    ''' <summary>Legge il file come ApriFileDati (VerificaFileInput, LeggiDati, InterpretaDati).</summary>
    Private Shared Sub Leggi(testo As String, Optional taglio As Boolean = False, Optional cqc As Boolean = False)
        Dim noDati As Boolean
        ImpostazioniGenerali(Info)
        Info.DefTag = taglio : Info.SovrCQC = cqc
        Info.FI = Scrivi(testo)
        Assert.True(VerificaFileInput(Info.FI, Info.Prog, Info.Vers))
        ResetTesto(TxtInp)
        LeggiDati(Info.FI, TxtInp.a, TxtInp.NumRighe)
        InterpretaDati(Info, TxtInp, TxtEco, TxtOut, noDati)
        Assert.False(noDati)
    End Sub

    Private Shared Function Calcola(testo As String, Optional taglio As Boolean = False, Optional cqc As Boolean = False) As TelaioGen
        Dim er As Boolean
        Leggi(testo, taglio, cqc)
        EseguiCalcoloGen(TelG, er)
        Assert.False(er)
        Return TelG
    End Function

    Const Portale As String = Testa & "4,3,1/1,1/0,0,111/0,3,000/5,3,000/5,0,111/2,3,0/" & Sez &
        "T,1,2,1/T,2,3,1/T,3,4,1/1,0/2,10,0,0/Vento e neve/1,1/3,0,-30,0/2,0,-20/"

    ''' <summary>Ciascun caso del portale: le azioni sui vincoli equilibrano i carichi (forze e momento).</summary>
    <Fact>
    Public Sub PortaleLeAzioniSuiVincoliEquilibranoICarichi()
        Dim t = Calcola(Portale)
        Dim carichi = {New Double() {10, 0, -30}, New Double() {0, -30 - 20 * 5, -30 * 5 - 100 * 2.5}}
        For c = 1 To 2
            Dim s = t.Ris(c).SqF
            Assert.Equal(carichi(c - 1)(0), s(1, 1) + s(4, 1), 6)
            Assert.Equal(carichi(c - 1)(1), s(1, 2) + s(4, 2), 6)
            Assert.Equal(carichi(c - 1)(2), s(1, 3) + s(4, 3) + 5 * s(4, 2), 6)
            ' il traverso lega gli spostamenti orizzontali e non ha squilibrio
            Assert.Equal(t.Ris(c).vx(2), t.Ris(c).vx(3), 9)
            Assert.Equal(0, s(2, 1) + s(3, 1), 6)
        Next
        Assert.Equal("Vento e neve", t.IntestCar(2))
        ' continuità del momento nel nodo 2 (fibre interne del portale per entrambe le aste)
        Assert.Equal(t.Ris(2).M2(1), t.Ris(2).M1(2), 6)
    End Sub

    ''' <summary>Mensola con carico uniforme: freccia qL^4/8EI, M = -qL^2/2 all'incastro, V = dM/dx, azioni sull'incastro.</summary>
    <Fact>
    Public Sub MensolaFrecciaMomentoETaglio()
        Dim t = Calcola(Testa & "2,1,0/1,1/0,0,111/3,0,000/" & Sez & "T,1,2,1/0,1/1,0,-10/")
        Assert.Equal(-10 * 3 ^ 4 / (8 * EI) * 1000, t.Ris(1).vy(2), 4)
        Assert.Equal(-10 * 3 ^ 2 / 2, t.Ris(1).M1(1), 6)
        Assert.Equal(0, t.Ris(1).M2(1), 6)
        Assert.Equal(30, t.Ris(1).V1(1), 6)
        Assert.Equal(0, t.Ris(1).V2(1), 6)
        Assert.Equal(-30, t.Ris(1).SqF(1, 2), 6)
        Assert.Equal(-45, t.Ris(1).SqF(1, 3), 6)
    End Sub

    ''' <summary>Trave incastrata agli estremi: momenti qL^2/12, mezzeria qL^2/24 e freccia qL^4/384EI.</summary>
    <Fact>
    Public Sub TraveDoppiamenteIncastrata()
        Dim t = Calcola(Testa & "3,2,0/1,1/0,0,111/3,0,000/6,0,111/" & Sez & "T,1,2,1/T,2,3,1/0,2/1,0,-10/2,0,-10/")
        Assert.Equal(-30, t.Ris(1).M1(1), 6)
        Assert.Equal(15, t.Ris(1).M2(1), 6)
        Assert.Equal(-30, t.Ris(1).M2(2), 6)
        Assert.Equal(-10 * 6 ^ 4 / (384 * EI) * 1000, t.Ris(1).vy(2), 6)
        ' nessun nodo libero squilibrato
        Assert.Equal(0, t.Ris(1).SqF(2, 2), 6)
    End Sub

    ''' <summary>Aste C2 e C1: trave incastrata-appoggiata, momento nullo sulla cerniera e qL^2/8 all'incastro.</summary>
    <Fact>
    Public Sub CerniereC1C2AnnullanoIlMomento()
        Dim t = Calcola(Testa & "3,2,0/1,1/0,0,111/4,0,111/8,0,111/" & Sez & "C2,1,2,1/C1,2,3,1/0,2/1,0,-10/2,0,-10/")
        With t.Ris(1)
            Assert.Equal(-20, .M1(1), 6) : Assert.Equal(0, .M2(1), 6)
            Assert.Equal(0, .M1(2), 6) : Assert.Equal(-20, .M2(2), 6)
            Assert.Equal(25, .V1(1), 6) : Assert.Equal(-15, .V2(1), 6)
        End With
    End Sub

    ''' <summary>Pendoli: solo sforzo normale; la rotazione del nodo raggiunto solo da cerniere non è un'incognita.</summary>
    <Fact>
    Public Sub PendoliSoloSforzoNormale()
        Dim t = Calcola(Testa & "3,2,0/1,1/0,0,111/4,3,000/8,0,111/" & Sez & "P,1,2,1/P,2,3,1/1,0/2,0,-10,0/")
        Assert.Equal(0, t.N(2, 3))
        Assert.Equal(2, t.NZ)
        Assert.Equal(-10 / 1.2, t.Ris(1).N1(1), 6)
        Assert.Equal(-10 / 1.2, t.Ris(1).N2(2), 6)
        Assert.Equal(0, t.Ris(1).M1(1), 9)
        Assert.Equal(0, t.Ris(1).V1(1), 9)
    End Sub

    ''' <summary>Tratto rigido al primo estremo: la freccia è quella della sola parte deformabile.</summary>
    <Fact>
    Public Sub TrattoRigidoAccorciaLaParteDeformabile()
        Dim t = Calcola(Testa & "2,1,0/1,1/0,0,111/3,0,000/" & Sez & "TR,1,2,1,1,0/1,0/2,0,-10,0/")
        Assert.Equal(-10 * 2 ^ 3 / (3 * EI) * 1000, t.Ris(1).vy(2), 6)
        Assert.Equal(-30, t.Ris(1).M1(1), 6)
    End Sub

    ''' <summary>
    ''' Winkler: un carico uniforme dà l'abbassamento uniforme q/(K B) senza momenti, anche con tratti
    ''' rigidi; una forza P all'estremo di una trave lunga dà w = 2 P lambda / (K B).
    ''' </summary>
    <Fact>
    Public Sub TraveSuSuoloAllaWinkler()
        Dim t = Calcola(Testa & "2,1,0/1,1/0,0,100/20,0,000/" & Sez & "W,1,2,1,1.0,20/0,1/1,0,-20/1,0/1,0,-100,0/")
        Assert.Equal(-1, t.Ris(1).vy(1), 6)
        Assert.Equal(-1, t.Ris(1).vy(2), 6)
        Assert.Equal(0, t.Ris(1).M1(1), 6)
        Dim lambda = (20000 / (4 * EI)) ^ 0.25
        Assert.Equal(-2 * 100 * lambda / 20000 * 1000, t.Ris(2).vy(1), 2)
        t = Calcola(Testa & "2,1,0/1,1/0,0,100/20,0,000/" & Sez & "WR,1,2,1,1.0,20,1,1/0,1/1,0,-20/")
        Assert.Equal(-1, t.Ris(1).vy(2), 6)
        Assert.Equal(0, t.Ris(1).M2(1), 6)
    End Sub

    ''' <summary>Vincolo cedevole in punta alla mensola, di rigidezza pari a quella della mensola; col sistema tecnico le sue azioni sono stampate in t e tm.</summary>
    <Fact>
    Public Sub VincoloCedevole()
        Dim k = 3 * EI / 27
        Dim t = Calcola(Testa & "2,1,0/1,1/0,0,111/3,0,0C0," & k.ToString(Globalization.CultureInfo.InvariantCulture) & "/" & Sez & "T,1,2,1/1,0/2,0,-10,0/")
        Assert.Equal(-10 / (2 * k) * 1000, t.Ris(1).vy(2), 6)
        Assert.Equal(-15, t.Ris(1).M1(1), 6)
        Assert.Equal(0, t.Ris(1).SqF(2, 2), 6)
        ' sistema tecnico: le azioni sui vincoli elastici sono in t e tm
        Calcola(Testa & "2,1,0/1,1/0,0,111/3,0,0C0,1000/SISTEC/300000,0.2/R,0.3,0.5,1/T,1,2,1/1,0/2,0,-1,0/")
        StampaGen(TxtOut, TelG)
        Dim righe = TxtOut.a.ToList()
        Assert.Equal("nodo        Fx (t)       Fy (t)       M (tm)", righe(righe.IndexOf("AZIONI SUI VINCOLI ELASTICI") + 2))
    End Sub

    ''' <summary>Deformabilità a taglio (DefTag): la freccia cresce di PL/(G A/chi), G dal materiale o 0.45 E.</summary>
    <Fact>
    Public Sub DeformazioneATaglio()
        Dim t = Calcola(Testa & "2,1,0/1,1/0,0,111/3,0,000/" & Sez & "T,1,2,1/1,0/2,0,-10,0/", taglio:=True)
        Assert.Equal(-(10 * 27 / (3 * EI) + 10 * 3 / 1562500.0) * 1000, t.Ris(1).vy(2), 6)
        ' prima della versione 4.1: nessun materiale, un solo E e G = 0.45 E
        t = Calcola("TELGEN 4.0/Prova/2,1,0/1/0,0,111/3,0,000/SISINT/30000/R,0.3,0.5/T,1,2,1/1,0/2,0,-10,0/", taglio:=True)
        Assert.Equal(-(10 * 27 / (3 * EI) + 10 * 3 / 1687500.0) * 1000, t.Ris(1).vy(2), 6)
    End Sub

    Const Mensola2Piani As String = Testa & "3,2,2/1,1/0,0,111/0,3,000/0,6,000/2,0/3,0/" & Sez &
        "T,1,2,1/T,2,3,1/M=2/0,0/40,20/1,2,0,0.3,4,0.3/"

    ''' <summary>
    ''' Analisi modale di una mensola a due piani: autovalori dalla rigidezza laterale 2x2 calcolata a mano,
    ''' masse modali al 100%, inviluppo SRSS col segno del modo principale, taglio alla base di ogni modo
    ''' pari alla somma delle sue forze di piano.
    ''' </summary>
    <Fact>
    Public Sub AnalisiModaleSRSS()
        Dim t = Calcola(Mensola2Piani)
        ' flessibilità della mensola: f11 = h^3/3EI, f22 = (2h)^3/3EI, f12 = 5h^3/6EI
        Dim f11 = 27 / (3 * EI), f22 = 216 / (3 * EI), f12 = 135 / (6 * EI), d = f11 * f22 - f12 ^ 2
        Dim k11 = f22 / d, k22 = f11 / d, k12 = -f12 / d
        Dim a = 40 * 20, b = -(k11 * 20 + k22 * 40), c = k11 * k22 - k12 ^ 2
        Dim w1 = (-b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)
        Dim fm = t.FMod(1)
        Assert.Equal(w1, fm.EigVal(1), 3)
        Assert.Equal(2 * Math.PI / Math.Sqrt(w1), fm.T(1), 6)
        Assert.Equal(100, fm.MasMod(1) + fm.MasMod(2), 6)
        For m = 1 To 2
            Assert.Equal(fm.FX(1, m) + fm.FX(2, m), fm.RMod(m).SqF(1, 1), 6)
        Next
        Dim segno = Math.Sign(fm.RMod(fm.ModPrinc).M1(1))
        Assert.Equal(segno * Math.Sqrt(fm.RMod(1).M1(1) ^ 2 + fm.RMod(2).M1(1) ^ 2), t.Ris(1).M1(1), 6)
    End Sub

    ''' <summary>Spettri DM 2008 (SLU e SLD) con un suolo di più lettere: S e TC sono quelli del suolo C.</summary>
    <Theory>
    <InlineData("7,0.25,2.5,0.3,3.9,C1,T1")>
    <InlineData("8,0.25,2.5,0.3,5,C1,T1")>
    Public Sub SpettroDM2008ColSuoloDiPiuLettere(spettro As String)
        Leggi(Testa & "3,2,1/1,1/0,0,111/0,3,000/0,6,000/3,0/" & Sez & "T,1,2,1/T,2,3,1/M=1/0,0/40/" & spettro & "/")
        Assert.Equal(1.325, TelG.Car(1).Spettro.S, 6)
        Assert.Equal(0.3 * 1.05 * 0.3 ^ -0.33, TelG.Car(1).Spettro.TC, 6)
    End Sub

    ''' <summary>Con SovrCQC l'inviluppo è la combinazione quadratica completa con i coefficienti Rgrec.</summary>
    <Fact>
    Public Sub AnalisiModaleCQC()
        Dim t = Calcola(Mensola2Piani, cqc:=True)
        Dim fm = t.FMod(1), x1 = fm.RMod(1).vx(3), x2 = fm.RMod(2).vx(3)
        Dim atteso = Math.Sqrt(x1 ^ 2 + x2 ^ 2 + 2 * fm.Rgrec(1, 2) * x1 * x2)
        Assert.True(fm.Rgrec(1, 2) > 0)
        Assert.Equal(Math.Sign(fm.RMod(fm.ModPrinc).vx(3)) * atteso, t.Ris(1).vx(3), 6)
    End Sub

    ''' <summary>Struttura labile, anche con un traverso (portale su cerniere, trave a pendolo) e in un caso modale: messaggio e calcolo interrotto.</summary>
    <Theory>
    <InlineData("2,1,0/1,1/0,0,100/3,0,000/" & Sez & "T,1,2,1/1,0/2,0,-10,0/")>
    <InlineData("4,3,1/1,1/0,0,110/0,3.5,000/6,3.5,000/6,0,110/2,3,0/" & Sez & "T,1,2,1/P,2,3,1/T,4,3,1/1,0/2,50,0,0/")>
    <InlineData("4,3,1/1,1/0,0,110/0,3.5,000/6,3.5,000/6,0,110/2,3,0/" & Sez & "T,1,2,1/P,2,3,1/T,4,3,1/M=1/0,0/50/1,2,0,0.3,4,0.3/")>
    Public Sub StrutturaLabileInterrompeIlCalcolo(telaio As String)
        Dim er As Boolean
        Leggi(Testa & telaio)
        ' sotto il messaggio le finestre lasciate dagli altri test ridisegnerebbero i diagrammi di un altro telaio
        For Each f In Application.OpenForms.Cast(Of Form)().ToList() : f.Dispose() : Next
        Using r As New Risponditore()
            EseguiCalcoloGen(TelG, er)
            Assert.True(er)
            Assert.Contains("labile", r.Messaggi(0))
        End Using
    End Sub

    ''' <summary>FormBase con il portale (due casi statici e uno modale) caricato e calcolato dal menu.</summary>
    Private Shared Function FormCalcolata() As FormBase
        Dim noDati As Boolean
        Dim frm As New FormBase
        frm.Show()
        Info.FI = Scrivi(Portale & "M=1/0,0/50/1,2,0,0.3,4,0.3/")
        frm.ApriFileDati(noDati)
        frm.MnuEseguiCalcolo.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub EseguiCalcoloStampaCasiStaticiEModale()
        Dim frm = FormCalcolata()
        Dim testo = String.Join(vbLf, TxtOut.a.Skip(1))
        Assert.Contains("SCHEMA DI CARICO N.2", testo)
        Assert.Contains("AZIONI SUI VINCOLI ESTERNI", testo)
        Assert.Contains("SCHEMA DI CARICO N.3 - ANALISI MODALE", testo)
        Assert.Contains("ANALISI MODALE - inviluppo dei modi", testo)
        Assert.True(frm.MnuSalvaExcel.Enabled)
        frm.Hide()
    End Sub

    <Fact>
    Public Sub RisultatiMostraIlTesto()
        Dim frm = FormCalcolata()
        frm.MnuRisultati.PerformClick()
        Assert.Contains("SCHEMA DI CARICO N.1", frm.BoxOutput.Text)
        frm.Hide()
    End Sub

    <Fact>
    Public Sub DiagrammiMVNConIPulsantiDelCaso()
        Dim frm = FormCalcolata()
        frm.MnuDiagrM.PerformClick()
        frm.BtnCCincr.PerformClick()
        frm.PicGrafico.Refresh()
        Assert.Equal("Condizione di carico  2", frm.LblCondCar.Text)
        Assert.Equal(CSng(AutoScale(3, TelCorr.Ris(2).M1, TelCorr.Ris(2).M2)), Scala.M)
        frm.MnuDiagrV.PerformClick()
        frm.PicGrafico.Refresh()
        Assert.Contains("Scala taglio", frm.LblScale.Text)
        frm.MnuDiagrN.PerformClick()
        frm.BtnCCdecr.PerformClick()
        frm.PicGrafico.Refresh()
        Assert.Contains("Scala sforzo normale", frm.LblScale.Text)
        Assert.Equal("Condizione di carico  1", frm.LblCondCar.Text)
        frm.Hide()
    End Sub

    <Fact>
    Public Sub SalvaRisultatiScriveIlFileScelto()
        Dim frm = FormCalcolata()
        Dim uscita = Path.Combine(CartellaTemporanea(), "risultati.out")
        Using New Risponditore(Sub(f)
                                   Controlli(f).OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith(".out")).Text = uscita
                                   f.BeginInvoke(Sub() Premi("Save")(f))
                               End Sub)
            frm.MnuSalvaRis.PerformClick()
        End Using
        Assert.Contains("SCHEMA DI CARICO N.3 - ANALISI MODALE", File.ReadAllText(uscita))
        frm.Hide()
    End Sub

    <Fact>
    Public Sub SalvaPerExcelScriveLeTabelleAccantoAiDati()
        Dim frm = FormCalcolata()
        frm.MnuSalvaExcel.PerformClick()
        Dim base = Path.Combine(Path.GetDirectoryName(Info.FI), "telaio")
        Dim aste = File.ReadAllLines(base & ".AST")
        Assert.Equal(1 + 3 * 3, aste.Length)
        Assert.StartsWith("0" & vbTab & "2" & vbTab & "3" & vbTab & "3" & vbTab & "4" & vbTab & "T" & vbTab & "30x50", aste(6))
        Assert.Equal(1 + 3 * 4, File.ReadAllLines(base & ".SPN").Length)
        Assert.Equal(1 + 3 * 1, File.ReadAllLines(base & ".SPO").Length)
        frm.Hide()
    End Sub

End Class
