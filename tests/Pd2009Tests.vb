Imports System.IO
Imports Xunit

''' <summary>
''' Runs the PD_2009 console entry point inside a temporary working directory and checks the five
''' domain files it writes. The first row of x.txt is read as the pure-tension point.
''' </summary>
Public Class Pd2009Tests

    <Fact>
    Public Sub MainWritesTheDomainFilesWithPureTensionFirst()
        Dim cartella = Helpers.CartellaTemporanea()
        Dim prima = Directory.GetCurrentDirectory()
        ' Main writes relative to the current directory, which Finally restores even if Main
        ' throws.
        Directory.SetCurrentDirectory(cartella)
        Try
            PD_2009.Main.main()
        Finally
            Directory.SetCurrentDirectory(prima)
        End Try
        Dim nomi = {"x.txt", "y.txt", "mm1.txt", "mm2.txt", "mm3.txt"}
        For Each n In nomi
            Assert.True(File.Exists(Path.Combine(cartella, "c:\ProvaPD09" & n)), n)
        Next
        Dim riga0 = File.ReadAllLines(Path.Combine(cartella, "c:\ProvaPD09x.txt"))(0).Split(","c)
        Dim nAcciaio = Double.Parse(riga0(2), Globalization.CultureInfo.InvariantCulture)
        Assert.InRange(nAcciaio, -391.3 * 14 * Math.PI * 100 - 500, -391.3 * 14 * Math.PI * 100 + 500)
        Assert.Equal(0, Double.Parse(riga0(5), Globalization.CultureInfo.InvariantCulture), 3)
    End Sub

End Class
