Imports System.IO

Public Module Helpers

    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function CartellaTemporanea() As String
        Dim c = Path.Combine(Path.GetTempPath(), "tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(c)
        Return c
    End Function

End Module
