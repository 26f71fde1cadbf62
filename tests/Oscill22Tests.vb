Imports System.Globalization
Imports System.Threading
Imports WindowsApplication1
Imports Xunit

Public Class Oscill22Tests

    ' kEl = 100, ySn = 10: snervamento a xSn = 0.1; r = 0.1: kIncr = 10
    Private Shared Function NuovoLegame(tipo As Integer) As LegameCostitutivo.DatiLegame
        Dim L As LegameCostitutivo.DatiLegame
        L.TipoLegame = tipo : L.r = 0.1 : L.alfa = 0.5 : L.beta = 0.5
        L.kEl = 100 : L.kIncr = 10 : L.ySn = 10
        LegameCostitutivo.ResetLegame(L)
        Return L
    End Function

    ''' <summary>Porta il legame da u a uFin a passi di 0.01; ogni passo fa prima una prova che va scartata.</summary>
    Private Shared Function Percorri(ByRef L As LegameCostitutivo.DatiLegame, ByRef u As Double, ByRef f As Double, uFin As Double) As Double
        Dim passi = CInt(Math.Abs(uFin - u) / 0.01)
        Dim du = (uFin - u) / passi
        For i = 1 To passi
            LegameCostitutivo.OrdinataLegame(u, f, -7 * du, L)
            f = LegameCostitutivo.OrdinataLegame(u, f, du, L)
            u = u + du
        Next
        Return f
    End Function

    <Fact>
    Public Sub LinearLawIsElasticAndResetSetsTheYieldDisplacement()
        Dim L = NuovoLegame(1)
        Assert.Equal(0.1, L.xSn, 9)
        Dim u = 0.0, f = 0.0
        Assert.Equal(50, Percorri(L, u, f, 0.5), 6)
        Assert.Equal(-30, Percorri(L, u, f, -0.3), 6)
    End Sub

    <Fact>
    Public Sub ElastoPlasticLawHardensPastYieldAndUnloadsElastically()
        Dim L = NuovoLegame(2)
        Dim u = 0.0, f = 0.0
        Assert.Equal(5, Percorri(L, u, f, 0.05), 6)
        Assert.Equal(13, Percorri(L, u, f, 0.4), 6)          ' 10 + 10 (0.4 - 0.1)
        Assert.Equal(3, Percorri(L, u, f, 0.3), 6)           ' scarico con kEl
        Assert.Equal(-12, Percorri(L, u, f, -0.3), 6)        ' -10 + 10 (-0.3 + 0.1)
        L.r = 0 : L.kIncr = 0
        Assert.Equal(-10, Percorri(L, u, f, -0.5), 6)        ' r = 0: limite a -ySn
    End Sub

    <Fact>
    Public Sub TakedaUnloadsWithReducedStiffnessAndReloadsTowardsTheTargets()
        Dim L = NuovoLegame(3)
        Dim u = 0.0, f = 0.0
        Assert.Equal(13, Percorri(L, u, f, 0.4), 6)
        ' scarico: Ku = 100 (0.1 / 0.4)^0.5 = 50, forza nulla a u0 = 0.4 - 13 / 50 = 0.14
        Assert.Equal(8, Percorri(L, u, f, 0.3), 6)
        ' ripresa prima dello zero: si torna sulla retta di scarico e poi sullo scheletro
        Assert.Equal(13.5, Percorri(L, u, f, 0.45), 6)
        ' nuovo scarico da 0.45, Ku = 100 (0.1 / 0.45)^0.5; u0 = 0.45 - 13.5 / Ku
        Dim u0 = 0.45 - 13.5 / (100 * Math.Sqrt(0.1 / 0.45))
        ' il lato negativo non è snervato: ricarico verso (-0.1, -10)
        Assert.Equal(-10 * (u0 - 0.0) / (u0 + 0.1), Percorri(L, u, f, 0.0), 6)
        Assert.Equal(-12, Percorri(L, u, f, -0.3), 6)
        ' scarico da -0.3, poi ricarico verso 0.45 - 0.5 (0.45 - 0.1) = 0.275, forza 11.75
        u0 = -0.3 + 12 / (100 * Math.Sqrt(0.1 / 0.3))
        Assert.Equal(11.75 * (0.1 - u0) / (0.275 - u0), Percorri(L, u, f, 0.1), 6)
        Assert.Equal(14, Percorri(L, u, f, 0.5), 6)          ' oltre l'obiettivo, lo scheletro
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
