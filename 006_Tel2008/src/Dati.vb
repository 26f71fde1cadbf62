''' <summary>
''' Lettura del file dati: il buffer di input tiene un dato (gia' ripulito) per elemento, i lettori
''' lo consumano con PrelevaStringa; impostazioni del programma (Tel2007.ini e riga di comando).
''' </summary>
Module Dati

    Public Function PrelevaStringa(ByRef T As Testo, ByRef ER As Integer) As String
        ' dato successivo; finiti i dati restituisce "" con ER = -1
        T.RigaCorr = T.RigaCorr + 1
        If T.RigaCorr > T.NumRighe Then
            ER = -1
            Return ""
        End If
        Return T.a(T.RigaCorr)
    End Function

    Public Sub DecrementaRiga(ByRef T As Testo, ByVal n As Integer, ByRef ER As Integer)
        ' restituisce gli ultimi n dati prelevati
        T.RigaCorr = T.RigaCorr - n
    End Sub

    Public Function AncoraDati(ByRef T As Testo, ByVal n As Integer) As Boolean
        Return T.RigaCorr + n <= T.NumRighe
    End Function

    Public Sub EcoDati(ByRef T As Testo, ByVal Riga As String, ByVal ER As Boolean)
        AggiungiRiga(T, Riga)
    End Sub

    Public Sub LeggiDati(ByVal FI As String, ByRef Righe() As String, ByRef NumRighe As Integer)
        ' dati separati da virgole o da andate a capo; l'apice inizia un commento
        Dim F As Integer = FreeFile()
        Dim Riga As String, Dato As String
        NumRighe = 0
        ReDim Righe(0)
        FileOpen(F, FI, OpenMode.Input)
        Do Until EOF(F)
            Riga = LineInput(F)
            If InStr(Riga, "'") > 0 Then Riga = Left(Riga, InStr(Riga, "'") - 1)
            For Each Dato In Split(Riga, ",")
                Dato = Trim(Dato)
                If Dato <> "" Then
                    NumRighe = NumRighe + 1
                    ReDim Preserve Righe(NumRighe)
                    Righe(NumRighe) = Dato
                End If
            Next
        Loop
        FileClose(F)
    End Sub

End Module
