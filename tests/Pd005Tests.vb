Imports System.IO
Imports System.Windows.Forms
Imports PD
Imports Xunit

''' <summary>
''' Drives FormPrincipale through its buttons and checks the shared globals the clicks update:
''' Rett1, Armatura, fcd and the Assegnato flags. Those globals outlive each test, so every test
''' sets the ones it depends on before clicking, often through DatiDi001's reference case. Dialogs
''' the clicks open are handled by a Risponditore built from per-dialog actions, such as Valori
''' filling the three value boxes. The message texts it records in Messaggi are compared with the
''' expected warnings and results.
''' </summary>
Public Class Pd005Tests

    ''' <summary>001's case: b/h/c 300/700/40 mm, 14 bars of 20 mm, fcd 14.14.</summary>
    Private Shared Sub DatiDi001()
        Rett1.b = 300 : Rett1.h = 700 : Rett1.c = 40
        ' Every diameter is 20 mm, so the pure-tension check can multiply a single bar area, 100π
        ' mm², by the bar count.
        Armatura = New ArmaturaRettangolo With {.DbSpiSup = 20, .NbSup = 3, .DbSup = 20, .NbPar = 2, .DbPar = 20, .DbSpiInf = 20, .NbInf = 3, .DbInf = 20}
        fcd = 14.14
        ' Both flags are set so that Calcola proceeds instead of warning that section and bars
        ' must be assigned first.
        Assegnato.Sezione = True : Assegnato.Armature = True
    End Sub

    Private Shared Function Principale() As FormPrincipale
        Dim f As New FormPrincipale
        ' PerformClick raises Click only on a button that can be selected, and that needs the form
        ' to be shown.
        f.Show()
        Return f
    End Function

    ''' <summary>Fills ChiediValoriFrm's three boxes and presses Ok.</summary>
    Private Shared Function Valori(v1 As String, v2 As String, v3 As String) As Action(Of Form)
        Return Sub(d)
                   Controllo(d, "Val1Txt").Text = v1 : Controllo(d, "Val2Txt").Text = v2 : Controllo(d, "Val3Txt").Text = v3
                   Premi("Ok")(d)
               End Sub
    End Function

    <Fact>
    Public Sub SezioneRefusesTooLargeCoverThenStoresMillimetres()
        ' The refusal's message box opens inside Ok's click, so the clicks run after the timer's tick.
        Dim Risposta = Sub(d As Form) d.BeginInvoke(New MethodInvoker(Sub()
                                                                           ' Values are typed in centimetres. c = 15 is refused
                                                                           ' as too large, and the dialog stays open for the
                                                                           ' corrected value.
                                                                           Controllo(d, "bTxt").Text = "30" : Controllo(d, "hTxt").Text = "70" : Controllo(d, "cTxt").Text = "15"
                                                                           Premi("Ok")(d)
                                                                           ' Decimal comma: 4,5 cm is stored as 45 mm, as the
                                                                           ' assertion after the Using block checks.
                                                                           Controllo(d, "cTxt").Text = "4,5"
                                                                           Premi("Ok")(d)
                                                                       End Sub))
        Using f = Principale(), r As New Risponditore(Risposta)
            f.SezioneBtn.PerformClick()
            Assert.Equal({"Attenzione: c è troppo grande"}, r.Messaggi)
        End Using
        ' Each entry is multiplied by ten: for example, 70 cm becomes 700 mm.
        Assert.Equal({300.0F, 700.0F, 45.0F}, {Rett1.b, Rett1.h, Rett1.c})
        Assert.True(Assegnato.Sezione)
    End Sub

    <Fact>
    Public Sub ArmatureStoresTheBarsAndDropsTheDomain()
        ' Set beforehand so the test can show that assigning bars clears the computed domain.
        Assegnato.Dominio = True
        Using f = Principale(), r As New Risponditore(Sub(d)
                                                          For Each n In {"DbSpiSupTxt", "DbSupTxt", "DbParTxt", "DbSpiInfTxt", "DbInfTxt"}
                                                              Controllo(d, n).Text = "16"
                                                          Next
                                                          Controllo(d, "NbSupTxt").Text = "2" : Controllo(d, "NbParTxt").Text = "1" : Controllo(d, "NbInfTxt").Text = "3"
                                                          Premi("Ok")(d)
                                                      End Sub)
            f.ArmatureBtn.PerformClick()
        End Using
        Assert.Equal({16, 2, 16, 1, 16, 16, 3, 16}, {Armatura.DbSpiSup, Armatura.NbSup, Armatura.DbSup, Armatura.NbPar, Armatura.DbPar, Armatura.DbSpiInf, Armatura.NbInf, Armatura.DbInf})
        Assert.True(Assegnato.Armature)
        Assert.False(Assegnato.Dominio)
    End Sub

    <Fact>
    Public Sub CalcolaWaitsForSectionAndBarsThenComputes()
        DatiDi001()
        ' DatiDi001 sets Armature, and clearing it makes the first click hit the warning.
        Assegnato.Armature = False : Assegnato.Dominio = False
        Using f = Principale(), r As New Risponditore()
            f.CalcolaBtn.PerformClick()
            Assert.Equal({"Attenzione: assegnare prima sezione e armature"}, r.Messaggi)
            Assert.False(Assegnato.Dominio)
            Assegnato.Armature = True
            f.CalcolaBtn.PerformClick()
        End Using
        Assert.True(Assegnato.Dominio)
        ' Pure tension: 14 bars of 20 mm at -fyd.
        Assert.Equal(-391.3 * 14 * 100 * Math.PI, DominioMNN.N(0, 0), 0)
    End Sub

    <Fact>
    Public Sub SalvaWritesTheDomainsWith001sNumbers()
        DatiDi001()
        Dim cartella = Helpers.CartellaTemporanea()
        Dim nome = Path.Combine(cartella, "dominio.txt")
        ' Mono's file dialog opens in the last folder any program used and makes thumbnails of its images;
        ' pressing Save meanwhile deadlocks, so it opens in an empty folder.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", cartella})
        ' There are two actions. One fills the values dialog, and the other types the file name
        ' into the save dialog and presses Save.
        Using f = Principale(), r As New Risponditore(Valori("0", "500", "1000"), Sub(d)
                                                                                      ' The DropDown-style combo, the only editable one,
                                                                                      ' is taken as the file-name field of the save
                                                                                      ' dialog.
                                                                                      Controlli(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nome
                                                                                      Premi("Save")(d)
                                                                                  End Sub)
            f.CalcolaBtn.PerformClick()
            f.SalvaBtn.PerformClick()
        End Using
        Dim righe = File.ReadAllLines(nome)
        ' Locates the block for N = 500 kN, which matches the second value typed into the values
        ' dialog.
        Dim i = Array.FindIndex(righe, Function(s) s.Trim() = "N =      500.000          kN")
        ' Fields are split on runs of spaces and parsed with the invariant culture, so dot
        ' decimals parse on any locale.
        Dim Campi = Function(s As String) s.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) Double.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()
        ' Rows follow the header from angle index 0; index 25 is alfa = 0 (Mx), index 50 is alfa = pi/2 (My).
        Assert.Equal(602.37, Campi(righe(i + 2 + 25))(0), 2)
        Assert.Equal(215.48, Campi(righe(i + 2 + 50))(1), 2)
    End Sub

    <Fact>
    Public Sub VerificaSaysWhetherThePointLiesInsideTheContour()
        DatiDi001()
        ' Cleared so the first Verifica meets the warning before any domain exists.
        Assegnato.Dominio = False
        Using f = Principale(), r As New Risponditore(Nothing, Valori("100", "-50", "500"), Nothing, Valori("0", "250", "500"), Nothing, Valori("0", "0", "100000"))
            f.VerificaBtn.PerformClick()
            f.CalcolaBtn.PerformClick()
            ' After Calcola, each Verifica takes a point from the values dialog and reports
            ' whether it lies inside the contour.
            f.VerificaBtn.PerformClick()
            f.VerificaBtn.PerformClick()
            f.VerificaBtn.PerformClick()
            Assert.Equal({"Attenzione: calcolare prima il dominio", "Il punto è interno al dominio", "Il punto è esterno al dominio", "Il punto è esterno al dominio"}, r.Messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub PreparaGeometriaTakesARectangleWithNoConcrete()
        ' SezRettToGen turns a zero width into an outline with no vertices: only the four corner bars remain.
        Dim SezNC, SezC As SezioneGen
        Dim nEleNC, nEleC, nEleS As Integer
        Dim EleNC(), EleC(), EleS() As Elemento
        ' Only the corner diameters are set, and the results come back through the by-reference
        ' arguments.
        PreparaGeometria("R", New SezioneRett With {.B = 0, .H = 700}, Nothing, 40, New ArmaturaRettangolo With {.DbSpiSup = 20, .DbSpiInf = 20}, Nothing,
                         0, 10, True, SezNC, SezC, nEleNC, EleNC, nEleC, EleC, nEleS, EleS)
        ' The concrete outline has no vertices, there are no concrete elements of either kind, and
        ' there are four steel elements.
        Assert.Equal({0, 0, 0, 4}, {SezC.nP, nEleNC, nEleC, nEleS})
    End Sub

End Class
