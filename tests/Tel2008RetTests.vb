Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Tel2008

''' <summary>TELRET (006): lettura, telaio equivalente, calcolo, relazione, diagrammi e tabelle.</summary>
Public Class Tel2008RetTests

    ' Due piani, due campate (pilastri 11, 12, 13); schema 1: carichi sulle travi e forze sui
    ' traversi, schema 2: analisi modale.
    Private Const Portale As String = "TELRET 5.1
Portale di prova
3, 2
1, 2
0
11, 12, 13
3, 3.5        ' interpiani dall'alto
5, 4
SISINT
30000, 0.2
R, 0.3, 0.5, 1
R, 0.3, 0.3, 1
1, 1
1, 1
2, 2, 2
2, 2, 2
1, 0, 0, 1
-20, -20
-30, -30
10
20
0, 0, 0, M=2
50
60
7, 0.25, 2.5, 0.3, 3.9, C, T1
"

    ' Lo stesso telaio come TELGEN: nodi e aste numerati come li numera il lettore TELRET (dall'alto
    ' verso il basso), traversi dal basso verso l'alto.
    Private Const PortaleGen As String = "TELGEN 5.1
Portale di prova
9, 10, 2
1, 2
0, 6.5, 000
5, 6.5, 000
9, 6.5, 000
0, 3.5, 000
5, 3.5, 000
9, 3.5, 000
0, 0, 111
5, 0, 111
9, 0, 111
4, 5, 6, 0
1, 2, 3, 0
SISINT
30000, 0.2
R, 0.3, 0.5, 1
R, 0.3, 0.3, 1
T, 1, 2, 1
T, 2, 3, 1
T, 4, 1, 2
T, 5, 2, 2
T, 6, 3, 2
T, 4, 5, 1
T, 5, 6, 1
T, 7, 4, 2
T, 8, 5, 2
T, 9, 6, 2
2, 4
1, 10, 0, 0
4, 20, 0, 0
1, 0, -20
2, 0, -20
6, 0, -30
7, 0, -30
"

    Private Function Scrivi(testo As String) As String
        Dim fi = Path.Combine(CartellaTemporanea(), "telaio.inp")
        File.WriteAllText(fi, testo)
        Return fi
    End Function

    ' come ApriFileDati, senza la finestra; restituisce NoDati
    Private Function Leggi(testo As String, Optional DefEst As Boolean = True) As Boolean
        Dim NoDati As Boolean
        ImpostazioniGenerali(Info)
        Info.DefEst = DefEst
        Info.FI = Scrivi(testo)
        VerificaFileInput(Info.FI, Info.Prog, Info.Vers)
        ResetTesto(TxtInp)
        LeggiDati(Info.FI, TxtInp.a, TxtInp.NumRighe)
        InterpretaDati(Info, TxtInp, TxtEco, TxtOut, NoDati)
        Return NoDati
    End Function

    Private Sub Calcola()
        Dim ER As Boolean
        EseguiCalcoloGen(TelG, ER)
        Assert.False(ER)
        ConvRisultatiRet(TelG, TelR)
    End Sub

    ' il programma apre il file dati indicato (Info.FI) al caricamento della finestra
    Private Function Finestra(testo As String, Optional calcola As Boolean = True) As FormBase
        ImpostazioniGenerali(Info)
        Info.FI = Scrivi(testo)
        Dim f As New FormBase
        f.Show()
        If calcola Then f.MnuEseguiCalcolo.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub ApreIlFileTelret()
        Dim f = Finestra(Portale, False)
        Assert.True(f.MnuEseguiCalcolo.Enabled)
        Assert.Equal(9, TelG.Nodi)
        Assert.Equal(10, TelG.Aste)
        Assert.Contains("'--- numerazione dei pilastri:  11  12  13", TxtEco.a)
    End Sub

    <Fact>
    Public Sub EseguiCalcoloStampaLaRelazione()
        Dim f = Finestra(Portale)
        Assert.True(f.MnuRisultati.Enabled)
        Dim testo = String.Join(vbLf, TxtOut.a)
        Assert.Contains("TELRET 5.1.p", testo)
        Assert.Contains("SCHEMA DI CARICO N.2 - ANALISI MODALE", testo)
        Assert.Contains("ANALISI MODALE - inviluppo dei modi", testo)
        ' le travi per pilastri di estremita', i pilastri per numero: piano 2, trave 11-12
        Assert.Contains("    2      11-12       -13.07     -47.89      43.03     -56.97       0.00       0.00", testo)
        ' per i modi i risultati di TelG riportati su TelR (mm)
        Assert.Equal(TelG.FMod(2).RMod(1).SpAs(2) * 1000, TelR.FMod(2).Rmod(1).SpAs(2), 9)
    End Sub

    <Fact>
    Public Sub RisultatiMostraLaRelazione()
        Dim f = Finestra(Portale)
        f.MnuRisultati.PerformClick()
        Assert.True(f.BoxOutput.Visible)
        Assert.Contains("CARATTERISTICHE DI SOLLECITAZIONE NEI PILASTRI (1 = piede, 2 = testa)", f.BoxOutput.Lines)
    End Sub

    ' pixel blu (i diagrammi; nella vista dei diagrammi i nodi non sono disegnati)
    Private Function PixelBlu(f As FormBase) As Integer
        Dim bmp As New Bitmap(f.PicGrafico.Width, f.PicGrafico.Height)
        f.PicGrafico.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb() Then PixelBlu += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub DiagrammiDisegnanoTelG()
        Dim f = Finestra(Portale)
        f.MnuDiagrM.PerformClick()
        Dim m = PixelBlu(f)
        f.MnuDiagrN.PerformClick()
        Dim n = PixelBlu(f)
        Assert.True(m > 100 And n > 100)
        Assert.NotEqual(m, n)
    End Sub

    <Fact>
    Public Sub SalvaRisultatiPerExcel()
        Dim f = Finestra(Portale)
        Info.CalcRig = True
        f.MnuSalvaExcel.PerformClick()
        Dim base = Path.ChangeExtension(Info.FI, Nothing)
        ' intestazione e 4 travi per 2 schemi; 6 pilastri per 2 schemi
        Dim tra = File.ReadAllLines(base & ".TRA")
        Assert.Equal(9, tra.Length)
        Assert.StartsWith("0" & vbTab & "1" & vbTab & "2" & vbTab & "11-12" & vbTab & "30x50", tra(1))
        Assert.Equal(13, File.ReadAllLines(base & ".PIL").Length)
        Assert.True(File.Exists(base & ".SPO"))
        ' rigidezza dell'interpiano 1: 3 x 12 E I / h^3 = 3 x 12 x 20250 / 3.5^3 kN/m
        Dim rig = File.ReadAllLines(base & ".RIG")
        Assert.Equal(3 * 12 * 20250 / 3.5 ^ 3, Val(rig.Last().Split(CChar(vbTab)).Last()), 1)
    End Sub

    <Fact>
    Public Sub IlTelaioEquivaleAlTelgenConGliStessiNodiEAste()
        Assert.False(Leggi(PortaleGen))
        Dim ER As Boolean
        EseguiCalcoloGen(TelG, ER)
        Dim Gen = TelG.Ris(1)
        Assert.False(Leggi(Portale))
        Calcola()
        Assert.Equal(New Integer() {0, 4, 5, 6, 0, 1, 2, 3, 0}, TelG.NI.Take(9))
        For m = 1 To 10
            Assert.Equal(Gen.M1(m), TelG.Ris(1).M1(m), 6)
            Assert.Equal(Gen.M2(m), TelG.Ris(1).M2(m), 6)
            Assert.Equal(Gen.N1(m), TelG.Ris(1).N1(m), 6)
        Next
        ' pilastro 12 dell'interpiano 1 e trave 12-13 del piano 2 sulla disposizione di TelR
        Assert.Equal(TelG.Ris(1).M2(9), TelR.Ris(1).MT(1, 2), 9)
        Assert.Equal(TelG.Ris(1).V2(2), TelR.Ris(1).VD(2, 2), 9)
    End Sub

    <Fact>
    Public Sub InterpianiDiAltezzaDiversaEPianoDiPosaInclinato()
        ' 0 = ritti di altezza diversa (dati dall'alto, da sinistra), -1 = quote del piede
        Assert.False(Leggi("TELRET 5.1
Maglia trapezia
2, 2
1, 1
0
1, 2
0, -1
3, 4
3.5, 3
0, 0.5
6
30000, 0.2
R, 0.3, 0.3, 1
1
1
1, 1
1, 1
0, 0, 0, 1
5
5
"))
        Assert.Equal(New Double() {0, 0, 6, 0, 6, 0, 6}, TelG.X)
        Assert.Equal(New Double() {0, 6.5, 7.5, 3.5, 3.5, 0, 0.5}, TelG.Y)
        Calcola()
        ' forze orizzontali 5 + 5 equilibrate dai tagli dei pilastri dell'interpiano 1
        Assert.Equal(10, TelR.Ris(1).VR(1, 1) + TelR.Ris(1).VR(1, 2), 6)
    End Sub

    <Fact>
    Public Sub TrattiRigidiNelPilastroASbalzo()
        ' un pilastro di 4 m con 1 m di tratto rigido al piede: spostamento F (L - a)^3 / (3 E I)
        Assert.False(Leggi("TELRET 5.1
Mensola
1, 1
1, 1
10
1
4
30000, 0.2
R, 0.3, 0.3, 1
1, 1, 0
0, 0, 0, 1
10
"))
        Assert.Equal("TR", TelG.TipoAsta(1))
        Calcola()
        Assert.Equal(10 * 3 ^ 3 / (3 * 20250) * 1000, TelR.Ris(1).SpAs(1), 6)
    End Sub

    <Fact>
    Public Sub TraveDiFondazioneConSbalzi()
        ' sbalzo sinistro di 1 m, destro mancante (sezione 0); carico anche sulla fondazione
        Assert.False(Leggi("TELRET 5.1
Fondazione
2, 1
1, 2
1
1, 2
3
1
5
0.8
30000, 0.2
R, 0.3, 0.5, 1
R, 1, 1.2, 1
1
1, 1
2, 1.5, 3
2, 1.5, 3
0, 1.5, 3
1, 0, 0, 0
-10
-4, -4
"))
        Assert.Equal(5, TelG.Nodi)
        Assert.Equal(New String() {Nothing, "000", "000", "100", "100", "100"}, TelG.V)
        Assert.Equal(-1, TelG.X(3))
        Assert.Equal(New String() {Nothing, "T", "T", "T", "W", "W"}, TelG.TipoAsta)
        Assert.Equal(1.5, TelG.B(5))
        Assert.Equal(3, TelG.K(5))
        Assert.Equal(-4, TelG.Car(1).P(5, 2))
        Calcola()
        ' carico totale 10 x 5 + 4 x 6 = 74 kN portato dal terreno: i pilastri ne portano 50
        Assert.Equal(-50, TelR.Ris(1).SN(1, 1) + TelR.Ris(1).SN(1, 2), 6)
    End Sub

    <Fact>
    Public Sub TraversiCarichiESchemaModaleSeparato()
        ' trave 2-3 mancante (tipo 0): due traversi; trave 3-4 di sezione nulla: non e' un'asta ma
        ' tiene insieme il traverso. Carichi e analisi modale nello stesso schema.
        Assert.False(Leggi("TELRET 5.1
Traversi
4, 1
1, 3
0
1, 2, 3, 4
3
4, 4, 4
30000, 0.2
R, 0.3, 0.5, 1
R, 0.3, 0.3, 1
G, 0, 0, 0, nulla, 1
1, 0, 3
2, 2, 2, 2
1, 1, 0, M=1
-12
7, 0, 0, 0
50
40
1, 1, 0.1, 0.2
"))
        Assert.Equal(2, TelG.Traversi)
        Assert.Equal(New Integer() {0, 1, 2, 0, 3, 4, 0}, TelG.NI.Take(7))
        Assert.Equal(5, TelG.Aste)
        Assert.Equal(2, TelR.nCar)
        Assert.Equal(-12, TelG.Car(1).P(1, 2))
        Assert.Equal(7, TelG.Car(1).F(1, 3))
        Assert.False(TelG.Car(1).MoAn)
        Assert.True(TelG.Car(2).MoAn)
        Assert.Equal(0, TelG.Car(2).QA)
        ' masse dall'alto e da sinistra: traverso 1 (pilastri 1-2) 50, traverso 2 (3-4) 40
        Assert.Equal(New Double() {0, 50, 40}, TelG.Car(2).Mas)
        Calcola()
        ' il traverso 2 non e' caricato e non e' legato al traverso 1
        Assert.NotEqual(0, TelR.Ris(1).SpAs(1))
        Assert.Equal(0, TelR.Ris(1).SpAs(2), 9)
    End Sub

    <Fact>
    Public Sub TrascurandoLaDeformabilitaEstensionale()
        ' nodi bloccati in verticale; i pilastri portano i carichi delle travi: 9 x 20 + 9 x 30 kN
        Assert.False(Leggi(Portale, False))
        Assert.Equal("010", TelG.V(1))
        Calcola()
        Assert.Equal(0, TelR.Ris(1).vy(2, 2))
        Assert.Equal(-450, TelR.Ris(1).SN(1, 1) + TelR.Ris(1).SN(1, 2) + TelR.Ris(1).SN(1, 3), 6)
        Assert.Equal(TelR.Ris(1).SN(1, 2), TelG.Ris(1).N2(9))
        Assert.NotEqual(0, TelR.Ris(2).SN(1, 1))
    End Sub

    <Fact>
    Public Sub SenzaDefEstLaTraveSuUnPilastroMancanteEUnaMensola()
        ' trave di 6 m sul pilastro 2 mancante: all'incastro M = -q L^2 / 2
        Assert.False(Leggi("TELRET 5.1
Mensola
2, 1
1, 1
0
1, 2
3
6
30000, 0.2
R, 0.3, 0.5, 1
1
1, 0
1, 0, 0, 0
-15
", False))
        Calcola()
        Assert.Equal(-15 * 6 ^ 2 / 2, TelR.Ris(1).MS(1, 1), 6)
    End Sub

    <Fact>
    Public Sub SenzaDefEstLaTraveDiFondazioneCedeSottoIPilastri()
        ' fondazione rigida di 7 m (sbalzi di 1 m), K B = 50000 kN/m2, W = 100 kN: cedimento W / (K B L),
        ' all'attacco dello sbalzo M = p a^2 / 2 con p = W / L
        Assert.False(Leggi("TELRET 5.1
Fondazione
2, 1
1, 2
1
1, 2
3
1
5
1
30000, 0.2
R, 0.3, 0.5, 1
G, 100, 100, 1000, rigida, 1
1
1, 1
2, 1, 50
2, 1, 50
2, 1, 50
1, 0, 0, 0
-20
0, 0, 0
", False))
        Calcola()
        Assert.Equal(-100 / (50000 * 7) * 1000, TelR.Ris(1).vy(0, 1), 4)
        Assert.Equal(100 / 7 / 2, TelR.Ris(1).MD(0, 0), 4)
        Assert.Equal(-50, TelR.Ris(1).SN(1, 1), 6)
    End Sub

    <Fact>
    Public Sub ErroriNeiDati()
        Using r As New Risponditore()
            ' tipo di sezione oltre il numero delle sezioni
            Assert.True(Leggi("TELRET 5.1
Errore
2, 1
1, 1
0
1, 2
3
5
30000, 0.2
R, 0.3, 0.3, 1
4
1, 1
"))
            ' trascurando la deformabilita' estensionale un ritto mancante non puo' reggere ritti
            Assert.True(Leggi("TELRET 5.1
Errore
1, 2
1, 1
0
1
3, 3
30000, 0.2
R, 0.3, 0.3, 1
1
0
", False))
            Application.DoEvents()
            Assert.Contains("Esecuzione interrotta: tipo di sezione inaccettabile (travi del piano 1)", r.Messaggi)
            Assert.Contains("Esecuzione interrotta: il pilastro 1 manca all'interpiano 1 ma non a quelli superiori", r.Messaggi)
        End Using
    End Sub

End Class
