Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Tel2008

''' <summary>006 (Tel2008): avvio, lettura dei dati TELGEN, schema, scale, impostazioni, uscita.</summary>
Public Class Tel2008Tests

    ' L'esempio delle note: portale con un traverso, vincolo elastico, analisi statica e modale.
    Private Const Portale As String = "TELGEN 5.1   ' programma e versione
Portale
4,3,1
1,1
0,0,111
0,3,000
5,3,000
5,0,11C,5000
2,3,0
SISINT
30000,0.2
R,0.3,0.5,1
  T , 1 , 2 , 1
TR,2,3,1,0.15,0.15
W,3,4,1,1.0,20
1,1
2,10,0,0
2,0,-20
M=1
0,0
50
7,0.25,2.5,0.3,3.9,C,T1
"

    ' Mensola di due piani: 2 t a meta' altezza, 50 t in cima; il modo 2 ha l'1.8 % della massa.
    Private Const Spettro As String = "7,0.25,2.5,0.3,3.9,C,T1/"
    ''' <summary>
    ''' Slashes stand for line breaks here, so this text reads correctly only through Nuova, which
    ''' turns each "/" into a line feed. Spettro ends with "/", so anything appended afterwards,
    ''' such as an empty load case, starts on its own line.
    ''' </summary>
    Private Const MensolaRet As String = "TELRET 5.1/Mensola/1,2/1,1/0/1/3,3/30000,0.2/R,0.3,0.3,1/1/1/0,0,0,M=2/50/2/" & Spettro

    Private Function Scrivi(testo As String) As String
        ' Every call writes to the same name, telaio.inp, and keeps the text as given.
        ' Slash-separated data must therefore be converted first, as Nuova does, while Portale
        ' already has real line breaks. The output tables are later looked for next to this path
        ' under other extensions.
        Dim fi = Path.Combine(CartellaTemporanea(), "telaio.inp")
        File.WriteAllText(fi, testo)
        Return fi
    End Function

    ' la finestra principale come la crea il programma; le scale e lo schermo ridisegnano questa
    Private Function Principale(testo As String) As FormBase
        ' Info gets its general settings before FI is assigned, so the file just written is the
        ' one the form reads.
        ImpostazioniGenerali(Info)
        Info.FI = Scrivi(testo)
        ' The default form instance is shared by every test that calls Principale. A visible one
        ' is made to reopen the data in place. A hidden one is shown, and showing a form reads the
        ' file named in Info.FI, as the command-line test checks.
        Dim f = Tel2008.My.MyProject.Forms.FormBase
        If f.Visible Then f.ApriFileDati(Nothing) Else f.Show()
        Return f
    End Function

    ' una finestra nuova (barra = a capo), come all'avvio con il file dati: quella comune resta com'era
    Private Function Nuova(testo As String) As FormBase
        ' Unlike Principale, this builds a fresh FormBase on each call, so the shared default form
        ' stays as it was. The return value is set through the function name.
        ImpostazioniGenerali(Info)
        Info.FI = Scrivi(testo.Replace("/", vbLf))
        Nuova = New FormBase
        Nuova.Show()
    End Function

    ' risponde alla finestra di scelta del file di Mono
    Private Function ScegliFile(nome As String) As Action(Of Form)
        Return Sub(d)
                   ' The exact-type test skips controls derived from ComboBox, and the empty text
                   ' picks the still-blank file-name box. The name is typed there and Open is
                   ' pressed, so the action can be handed to Risponditore to answer the dialog.
                   Controlli(d).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = nome
                   Premi("Open")(d)
               End Sub
    End Function

    Private Function Aperta(Of T As Form)() As T
        ' DoEvents lets a form opened by a menu click be processed before the lookup. Last takes
        ' the most recently opened form of that type, so a dialog reopened later in the same test
        ' is the new one.
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ' pixel del disegno di un dato colore, o un'impronta dell'intero disegno (colore Nothing)
    Private Function Disegno(f As FormBase, Optional colore As Color? = Nothing) As Long
        ' Drawing the picture box into a bitmap makes it paint again, which is why other tests
        ' also call this just to force one repaint.
        Dim bmp As New Bitmap(f.PicGrafico.Width, f.PicGrafico.Height)
        f.PicGrafico.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Dim c = bmp.GetPixel(x, y).ToArgb()
                If colore Is Nothing Then
                    ' The fingerprint folds each pixel into a rolling hash that starts from the
                    ' zero return value: h = (h * 31 + argb + x) Mod 1000000007. An opaque white
                    ' pixel has argb -1, so at x = 0 the first step gives -1 and a second white
                    ' pixel gives -31 - 1 = -32. VB's Mod keeps the sign, so the hash can be
                    ' negative, and h * 31 stays far below the Long limit.
                    Disegno = (Disegno * 31 + c + x) Mod 1000000007L
                ElseIf c = colore.Value.ToArgb() Then
                    ' With a colour given, only pixels whose ARGB matches it exactly are counted.
                    Disegno += 1
                End If
            Next
        Next
    End Function

    <Fact>
    Public Sub ApriFileDatiLeggeIlTelgen()
        ImpostazioniGenerali(Info)
        ' An empty FI means that showing the form opens no data, so the menu item has to ask for a
        ' file. ScegliFile answers that dialog with the Portale file.
        Info.FI = ""
        Dim f As New FormBase
        f.Show()
        Dim fi = Scrivi(Portale)
        Using r As New Risponditore(ScegliFile(fi))
            f.ApriDatiToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(fi, Info.FI)
        Assert.True(f.MnuEseguiCalcolo.Enabled)
        Assert.True(f.MnuVisSchema.Checked)
        ' dati separati da virgole o andate a capo, spazi e commenti tolti
        Assert.Equal(4, TelG.Nodi)
        Assert.Equal("TR", TelG.TipoAsta(2))
        ' Node 4 has constraint code 11C followed by 5000, so its third direction is elastic with
        ' that stiffness, stored at KV(4, 3).
        Assert.Equal(5000, TelG.KV(4, 3))
        ' There are two cases: the static one, and the modal one introduced by M=1, which is the
        ' one flagged MoAn.
        Assert.Equal(2, TelG.nCar)
        Assert.True(TelG.Car(2).MoAn)
    End Sub

    <Fact>
    Public Sub UnDatoErratoLasciaDatiNonDefinitiEdEcoFinoAlDato()
        Dim f As FormBase
        Using r As New Risponditore()
            ' The TR line is replaced by one whose type field is X, so reading stops at asta 2
            ' with exactly one message naming it.
            f = Principale(Portale.Replace("TR,2,3,1,0.15,0.15", "2,3,X,1"))
            Assert.Contains("tipo di asta per l'asta  2", r.Messaggi.Single())
        End Using
        Assert.True(f.LblOutput.Visible)
        Assert.Equal("Dati non definiti", f.LblOutput.Text)
        Assert.False(f.MnuEseguiCalcolo.Enabled)
        ' l'eco va anche in output, come dice la guida
        Assert.Equal(TxtEco.a, TxtOut.a)
        f.MnuEcoDati.PerformClick()
        Assert.True(f.BoxOutput.Visible)
        ' The echo ends on the faulty datum, while lines read earlier, such as node 4 with its
        ' elastic code, are still listed.
        Assert.StartsWith("'--- asta 2    estremi:   2 3  - tipo asta ""X""", f.BoxOutput.Lines.Last())
        Assert.Contains("'--- nodo 4   x = 5   y = 0   vincolo 11C", f.BoxOutput.Lines)
    End Sub

    <Fact>
    Public Sub UnFileTelspaVieneRifiutatoConUnMessaggioNellEco()
        ' A TELSPA header is refused: no data is defined, the reason is the last echo line, and
        ' the echo menu stays enabled so it can be read.
        Dim f = Principale("TELSPA 5.1" & vbLf & "Telaio spaziale" & vbLf)
        Assert.Equal("Dati non definiti", f.LblOutput.Text)
        Assert.Contains("TELSPA non e' disponibile", TxtEco.a.Last())
        Assert.True(f.MnuEcoDati.Enabled)
    End Sub

    <Fact>
    Public Sub SchemaConNodiEVincoliEClickSuNodoEAsta()
        Dim f = Principale(Portale)
        ' Blue pixels are counted after each toggle. Hiding the nodes must lower the count, and
        ' then showing the constraints must add more than 20 blue pixels. Both toggles are undone
        ' afterwards, so the click checks below see the normal schema.
        Dim conNodi = Disegno(f, Color.Blue)
        f.ConNodiToolStripMenuItem.PerformClick()
        Dim senzaNodi = Disegno(f, Color.Blue)
        f.ConVincoliToolStripMenuItem.PerformClick()
        Dim conVincoli = Disegno(f, Color.Blue)
        Assert.True(senzaNodi < conNodi And conVincoli > senzaNodi + 20)
        f.ConNodiToolStripMenuItem.PerformClick()
        f.ConVincoliToolStripMenuItem.PerformClick()
        ' il click ridisegna e il Paint cerca il nodo o l'asta sotto il cursore
        Dim NC As New Point(CInt(-2500 / Scala.Ls / Info.ScalaPx + (f.Width - 10) / 2), CInt(1500 / Scala.Ls / Info.ScalaPy + (f.Height - 60) / 2))
        Dim clic = Sub(x As Double, y As Double)
                       Dim p = Grafica.Punto(NC, x, y)
                       ' The click event itself carries 0,0, so the position that counts is the
                       ' one put on the cursor.
                       Cursor.Position = New Point(f.Location.X + 4 + p.X, f.Location.Y + 54 + p.Y)
                       ' OnMouseClick is protected, so it is invoked through reflection to raise a
                       ' click without a real mouse.
                       f.PicGrafico.GetType().GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.PicGrafico, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                       ' un solo ridisegno: sotto Mono l'etichetta mostrata nel Paint ne chiede un altro
                       Disegno(f)
                   End Sub
        ' Node 3 lies at (5, 3). The point (2.5, 3) is the middle of asta 2, which runs from node
        ' 2 at (0, 3) to node 3. The point (2.5, 1.5) is inside the frame, away from every node
        ' and asta, so the tooltip must disappear.
        clic(5, 3)
        Assert.True(f.LblToolTip.Visible)
        Assert.Equal("nodo 3, x =  5.00, y =  3.00", f.LblToolTip.Text)
        clic(2.5, 3)
        Assert.Equal("asta 2, TR, 30x50", f.LblToolTip.Text)
        clic(2.5, 1.5)
        Assert.False(f.LblToolTip.Visible)
    End Sub

    <Fact>
    Public Sub OgniScalaCambiaIlDisegno()
        Dim f = Principale(Portale)
        ' The calculation runs first, since the moment, shear and axial diagrams need results.
        f.MnuEseguiCalcolo.PerformClick()
        Dim prove = {(f.MnuScalaL, f.MnuVisSchema, "Scala lunghezze 1 : 33"),
                     (f.MnuScalaM, f.MnuDiagrM, "Scala momento 1 mm = 2.5 kNm"),
                     (f.MnuScalaV, f.MnuDiagrV, "Scala taglio 1 mm = 2.5 kN"),
                     (f.MnuScalaN, f.MnuDiagrN, "Scala sforzo normale 1 mm = 2.5 kN")}
        For Each p In prove
            p.Item2.PerformClick()
            Dim prima = Disegno(f)
            p.Item1.PerformClick()
            Dim d = Aperta(Of FormScale)()
            Assert.Equal("Auto", d.ComboBoxScala.Text)
            ' The length scale takes an integer ratio. The force scales get "2,5" with a decimal
            ' comma, which must come out as 2.5 in the label.
            d.ComboBoxScala.Text = If(p.Item1 Is f.MnuScalaL, "33", "2,5")
            d.OkBtn.PerformClick()
            Application.DoEvents()
            Assert.Contains(p.Item3, f.LblScale.Text.Replace(vbLf, " "))
            Assert.NotEqual(prima, Disegno(f))
        Next
        Assert.False(Scala.AutoLs Or Scala.AutoM Or Scala.AutoV Or Scala.AutoN)
        ' "Auto" torna alla scala automatica
        f.MnuScalaN.PerformClick()
        Aperta(Of FormScale)().ComboBoxScala.Text = "Auto"
        Aperta(Of FormScale)().OkBtn.PerformClick()
        Assert.True(Scala.AutoN)
    End Sub

    ' rapporto tra lo schema (5 x 3 m) e l'80% del disegno: 1.4 si arrotondava a 1 e lo schema usciva dal disegno,
    ' sotto 0.5 la scala era 0
    <Theory>
    <InlineData(1.4)>
    <InlineData(0.3)>
    Public Sub LaScalaAutomaticaTieneLoSchemaNelDisegno(rapporto As Double)
        Dim f = Principale(Portale)
        ' At scale 1, the 5000 mm width then covers rapporto times 80% of the drawable width. With
        ' 1.4 it covers 1.12 of that width, so Ls must be at least 1.4. With 0.3 it covers 24%,
        ' and Ls must still be at least 1.
        Info.ScalaPx = CSng(5000 / (rapporto * 0.8 * (f.Width - 10)))
        Info.ScalaPy = CSng(3000 / (rapporto * 0.8 * (f.Height - 60)))
        Disegno(f)
        Assert.True(Scala.Ls >= 1)
        Assert.InRange(5000 / Scala.Ls / Info.ScalaPx, 1, 0.8 * (f.Width - 10))
        Assert.InRange(3000 / Scala.Ls / Info.ScalaPy, 1, 0.8 * (f.Height - 60))
    End Sub

    <Fact>
    Public Sub ImpostazioniCalcolo()
        Dim f = Principale(Portale)
        Info.DefTag = False : Info.SovrCQC = False
        f.MnuImpostazioniCalcolo.PerformClick()
        Dim d = Aperta(Of FormImpostazCalcolo)()
        Assert.True(d.ChkDefEst.Checked And d.ChkSistInt.Checked And Not d.ChkDefTag.Checked)
        d.ChkDefTag.Checked = True
        d.ChkSovrCQC.Checked = True
        ' "0,1" with a decimal comma must be read as 0.1.
        d.TxtOutMod.Text = "0,1"
        d.OkBtn.PerformClick()
        Assert.True(Info.DefTag And Info.SovrCQC And Info.DefEst)
        Assert.Equal(0.1!, Info.OutMod)
        ' Annulla non cambia nulla
        f.MnuImpostazioniCalcolo.PerformClick()
        d = Aperta(Of FormImpostazCalcolo)()
        d.ChkDefTag.Checked = False
        ' Cancel leaves Info as the OK above set it, even though the box was unticked.
        d.EscBtn.PerformClick()
        Assert.True(Info.DefTag)
    End Sub

    <Fact>
    Public Sub ImpostazioniSchermoMaiNulle()
        Dim f = Principale(Portale)
        Disegno(f)
        Dim prima = f.LblScale.Text
        f.SchermoToolStripMenuItem.PerformClick()
        Dim d = Aperta(Of ImpostaSchermo)()
        Assert.Equal(0.2!, MyVal(d.TxtScalaPx.Text))
        d.TxtScalaPx.Text = "0"
        Using r As New Risponditore()
            ' A zero value is refused with one message, and ScalaPx keeps 0.2.
            d.OkBtn.PerformClick()
            Assert.Equal("la scala deve essere maggiore di zero", r.Messaggi.Single())
        End Using
        Assert.Equal(0.2!, Info.ScalaPx)
        d.TxtScalaPx.Text = "0.4"
        d.TxtScalaPy.Text = "0.4"
        d.OkBtn.PerformClick()
        Assert.Equal(0.4!, Info.ScalaPx)
        Assert.Equal(0.4!, Info.ScalaPy)
        ' con la scala automatica delle lunghezze cambia la scala del disegno
        Disegno(f)
        Assert.NotEqual(prima, f.LblScale.Text)
    End Sub

    ''' <summary>
    ''' The settings file sits in the program folder, so each test that writes it deletes it in
    ''' Finally; otherwise later starts would read those settings.
    ''' </summary>
    Private ReadOnly Ini As String = Path.Combine(ProgramPath(), "Tel2007.ini")

    <Fact>
    Public Sub SalvaImpostazioniRiletteAllAvvioSuccessivo()
        Try
            Dim f = Principale(Portale)
            Info.DefTag = True : Info.SistInt = False : Info.OutMod = 0.25 : Info.ScalaPx = 0.3
            f.MnuSalvaImpost.PerformClick()
            ' A fresh Info and a newly shown form imitate a later start. The saved values come
            ' back, and ScalaPy, never changed, stays 0.2.
            Info = New InformazioniPerEsecuzione
            Call New FormBase().Show()
            Assert.True(Info.DefTag And Info.DefEst And Not Info.SistInt)
            Assert.Equal(0.25!, Info.OutMod)
            Assert.Equal(0.3!, Info.ScalaPx)
            Assert.Equal(0.2!, Info.ScalaPy)
        Finally
            File.Delete(Ini)
        End Try
    End Sub

    <Fact>
    Public Sub ImpostazioniIniPoiRigaDiComandoConInpCheApreIlFile()
        Dim app = Tel2008.My.MyProject.Application
        ' The application's command line is replaced through its non-public InternalCommandLine
        ' property, so a form shown afterwards sees these arguments.
        Dim riga = app.GetType().GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim fi = Scrivi(Portale)
        Try
            ' Keys and the words VERO and falso appear in mixed case and with spaces around "=",
            ' and each must still be read.
            File.WriteAllLines(Ini, {"deftag = VERO", "DefEst = Vero", "Sovrcqc=falso", "OutMod = 0.5", "ScalaPy = 0.5", "FileInp = nessuno"})
            ' The arguments override the ini file. /NDE clears DefEst, /s=cqc sets SovrCQC,
            ' /OM=0.01 replaces 0.5, and /INP replaces FileInp. DefTag and ScalaPy, set only in
            ' the ini, survive.
            riga.SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)({"/INP=" & fi, "/NDE", "/s=cqc", "/OM=0.01"}))
            Info = New InformazioniPerEsecuzione
            Dim f As New FormBase
            f.Show()
            Assert.Equal(fi, Info.FI)
            Assert.True(f.MnuEseguiCalcolo.Enabled)
            Assert.Equal(4, TelG.Nodi)
            Assert.True(Info.DefTag And Info.SovrCQC And Not Info.DefEst)
            Assert.Equal(0.01!, Info.OutMod)
            Assert.Equal(0.5!, Info.ScalaPy)
        Finally
            ' An empty argument list is put back so that forms shown by later tests do not reopen
            ' this file.
            riga.SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)({}))
            File.Delete(Ini)
        End Try
    End Sub

    <Fact>
    Public Sub TabellePerExcelConUnoSchemaVuoto()
        ' l'ultimo schema, senza carichi ne' analisi modale, e' saltato come nella relazione
        For Each testo In {Portale & "0,0", MensolaRet & "0,0,0,0"}
            Dim f = Nuova(testo)
            f.MnuEseguiCalcolo.PerformClick()
            f.MnuSalvaExcel.PerformClick()
            ' The SPO table has a header plus one row per traverso for every case except the
            ' skipped last one; for example, one traverso and three cases give 1 + 1 * 2 = 3
            ' lines.
            Assert.Equal(1 + TelG.Traversi * (TelG.nCar - 1), File.ReadAllLines(Path.ChangeExtension(Info.FI, "SPO")).Length)
        Next
    End Sub

    <Fact>
    Public Sub UnaIntestazioneCheIniziaPerMNonEAnalisiModale()
        Using New Risponditore()
            ' The M=1 line becomes a heading beginning with M, followed by a spaced, lowercase "m
            ' = 1". The heading must stay the title of case 2, and the next line still sets one
            ' mode.
            Nuova(Portale.Replace("M=1", "Mensola verticale" & vbLf & "m = 1"))
        End Using
        Assert.Equal("Mensola verticale", TelG.IntestCar(2))
        Assert.Equal(1, TelG.Car(2).nMod)
    End Sub

    <Fact>
    Public Sub UnModoAl2PerCentoNonEStampatoConOutMod5PerCento()
        ' The same two-storey cantilever is given in TELGEN and in TELRET form. In both, mode 2
        ' carries about 1.8% of the mass, so exactly one output line reports modes not printed.
        For Each testo In {"TELGEN 5.1/Mensola/3,2,2/1,1/0,0,111/0,3,000/0,6,000/2,0/3,0/30000,0.2/R,0.3,0.3,1/T,1,2,1/T,2,3,1/M=2/0,0/2/50/" & Spettro, MensolaRet}
            Nuova(testo).MnuEseguiCalcolo.PerformClick()
            Assert.Equal(1.8, TelG.FMod(1).MasMod(2), 1)
            Assert.Single(TxtOut.a, Function(r) r Like "*non stampati")
        Next
    End Sub

End Class

''' <summary>Esci and batch mode (/E) end the process (End): the exe runs as a process, clicked with xdotool.</summary>
<Collection("Processi")>
Public Class Tel2008ProcessiTests

    <Fact>
    Public Sub EsciChiudeIlProgramma()
        ' The executable runs as its own process in a temporary working folder, and the test waits
        ' for a window whose title starts with Tel2008.
        Dim p = AvviaProgramma(Eseguibile("006_Tel2008", "Tel2008.exe"), CartellaTemporanea())
        Try
            AttendiFinestra("^Tel2008")
            ' menu File, poi la sesta voce (Esci); di nuovo se la finestra non era ancora pronta
            For tentativo = 1 To 5
                Threading.Thread.Sleep(1000)
                XDoTool("search --onlyvisible --name ^Tel2008 mousemove --window %1 15 10 click 1")
                Threading.Thread.Sleep(500)
                XDoTool("search --onlyvisible --name ^Tel2008 mousemove --window %1 40 145 click 1")
                ' Each attempt allows 5 seconds for the process to exit, and a normal exit must
                ' give code 0.
                If p.WaitForExit(5000) Then Exit For
            Next
            Assert.True(p.HasExited)
            Assert.Equal(0, p.ExitCode)
        Finally
            ' Chiudi runs whether or not the process ended.
            Chiudi(p)
        End Try
    End Sub

    <Fact>
    Public Sub EseguiEChiudiCalcolaIlFileDatoEScriveLaRelazioneAccanto()
        Dim dati = CartellaTemporanea()
        ' The data file uses real line feeds, since the program reads it directly.
        File.WriteAllText(Path.Combine(dati, "telaio.inp"), "TELGEN 5.1/Mensola/2,1,0/1,1/0,0,111/0,3,000/30000,0.2/R,0.3,0.3,1/T,1,2,1/1,0/2,10,0,0/".Replace("/", vbLf))
        ' A name with no folder is taken in the working folder, for the report and for the tables.
        Dim p = AvviaProgramma(Eseguibile("006_Tel2008", "Tel2008.exe"), dati, "/E /INP=telaio.inp")
        Try
            ' With /E the program computes and ends on its own within 60 seconds. The report and
            ' the SPN table must appear in the working folder, and the report names the input
            ' file.
            Assert.True(p.WaitForExit(60000))
            Assert.Contains(File.ReadAllLines(Path.Combine(dati, "telaio.out")), Function(r) r.Contains("telaio.inp"))
            Assert.True(File.Exists(Path.Combine(dati, "telaio.SPN")))
        Finally
            Chiudi(p)
        End Try
    End Sub

End Class
