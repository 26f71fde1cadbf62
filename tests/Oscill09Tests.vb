Imports System.IO
Imports Xunit

''' <summary>002 and 003 end with End, so their jobs run as processes; xdotool answers 002's dialogs.</summary>
<Collection("Processi")>
Public Class Oscill09Tests

    Private Shared ReadOnly Exe As String = Eseguibile("002_Oscill09", "Oscill09.exe")

    <Fact>
    Public Sub WritesTheElastoplasticSpectrumOfTheChosenRecord()
        Dim cartella = CartellaTemporanea()
        Dim rec = Path.Combine(cartella, "rec")
        ScriviAccelerogramma(rec, 200)
        Dim p = AvviaProgramma(Exe, cartella)
        Try
            AttendiFinestra("^Open$")
            XDoTool("type --delay 10 """ & rec & """")
            XDoTool("key Return")
            AttendiFinestra("^Oscill09$")
            XDoTool("key Return")
            Assert.True(p.WaitForExit(240000))
        Finally
            Chiudi(p)
        End Try
        Dim righe = File.ReadAllLines(rec & "_3.out")
        Assert.Equal(2 + 105, righe.Length)
        Dim t0 = righe(1).Split(","c)
        Assert.Equal("0", t0(0))
        Assert.InRange(CDbl(Val(t0(3))), 170, 185)
        Assert.StartsWith("0.02,", righe(2))
        Assert.StartsWith("3,", righe(106))
        ' As in 003: the acceleration is that of the elastoplastic run, within Nres + c/m v, c/m = 4 pi 0.05 / T.
        For r = 2 To 106
            Dim c = righe(r).Split(","c).Select(Function(x) Val(x)).ToArray()
            Assert.InRange(c(3), 0, 1.01 * (c(4) + 4 * Math.PI * 0.05 / c(0) * c(2)))
        Next
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub CancellingOrAMissingFileEndsWithAMessageAndNoOutput(mancante As Boolean)
        Dim cartella = CartellaTemporanea()
        Dim link = Path.Combine(cartella, "manca")
        Dim p = AvviaProgramma(Exe, cartella)
        Try
            AttendiFinestra("^Open$")
            If mancante Then
                ' A dangling link passes the dialog's own check and then fails to open.
                Process.Start("ln", "-s " & Path.Combine(cartella, "nessuno") & " " & link).WaitForExit()
                XDoTool("type --delay 10 """ & link & """")
                XDoTool("key Return")
            Else
                XDoTool("key Escape")
            End If
            AttendiFinestra("^Oscill09$")
            Assert.False(p.HasExited)
            ' The message box may not take a key at once: Return again until the program ends.
            For tentativo = 1 To 5
                XDoTool("key Return")
                If p.WaitForExit(10000) Then Exit For
            Next
            Assert.True(p.HasExited)
        Finally
            Chiudi(p)
        End Try
        Assert.Empty(Directory.GetFiles(cartella, "*.out"))
    End Sub

    <Fact>
    Public Sub Oscill03WritesTheSpectrumOfRecord03()
        Dim cartella = CartellaTemporanea()
        ScriviAccelerogramma(Path.Combine(cartella, "03"), 200)
        Dim p = AvviaProgramma(Eseguibile("003_Oscill03", "Oscill03.exe"), cartella)
        Try
            Assert.True(p.WaitForExit(240000))
        Finally
            Chiudi(p)
        End Try
        Dim righe = File.ReadAllLines(Path.Combine(cartella, "03.out"))
        Assert.Equal(2 + 105, righe.Length)
        Assert.StartsWith("0.02", righe(2).Trim())
        Assert.StartsWith("3", righe(106).Trim())
        ' The acceleration comes from the same elastoplastic run as the rest of the row: there it is
        ' -(c v + fs)/m with |fs| <= m u2y and c/m = 4 pi xi / T, xi = 0.05.
        For r = 2 To 106
            Dim c = righe(r).Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) Val(x)).ToArray()
            Assert.InRange(c(3), 0, 1.01 * (c(4) + 4 * Math.PI * 0.05 / c(0) * c(2)))
        Next
    End Sub

End Class
