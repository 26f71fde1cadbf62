''' <summary>
''' The text buffer of 005 and 006: a Testo holds its lines in a(1..NumRighe); index 0 is unused.
''' </summary>
Module TestoComune

    Public Sub ResetTesto(ByRef T As Testo)
        T.NumRighe = 0
        T.RigaCorr = 0
        ReDim T.a(0)
    End Sub

    Public Sub AggiungiRiga(ByRef T As Testo, ByVal Riga As String)
        T.NumRighe = T.NumRighe + 1
        ReDim Preserve T.a(T.NumRighe)
        T.a(T.NumRighe) = Riga
    End Sub

    Public Sub SalvaOutput(ByVal T As Testo, ByVal NomeFile As String)
        Dim F As Integer = FreeFile()
        FileOpen(F, NomeFile, OpenMode.Output)
        For I As Integer = 1 To T.NumRighe
            PrintLine(F, T.a(I))
        Next
        FileClose(F)
    End Sub

End Module
