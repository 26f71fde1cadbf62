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
        ' True when at least n unread items remain. With RigaCorr = 5 and NumRighe = 7, n = 2
        ' gives True and n = 3 gives False.
        Return T.RigaCorr + n <= T.NumRighe
    End Function

    Public Sub EcoDati(ByRef T As Testo, ByVal Riga As String, ByVal ER As Boolean)
        ' The line is appended as given, and the ER argument has no effect on the echo.
        AggiungiRiga(T, Riga)
    End Sub

    Public Sub LeggiDati(ByVal FI As String, ByRef Righe() As String, ByRef NumRighe As Integer)
        ' dati separati da virgole o da andate a capo; l'apice inizia un commento
        Dim F As Integer = FreeFile()
        Dim Riga As String, Dato As String
        NumRighe = 0
        ' Index 0 stays unused, so item k is Righe(k), the 1-based layout that PrelevaStringa
        ' reads.
        ReDim Righe(0)
        FileOpen(F, FI, OpenMode.Input)
        Do Until EOF(F)
            Riga = LineInput(F)
            ' Everything from the first apostrophe on is dropped, so an item can never contain an
            ' apostrophe itself.
            If InStr(Riga, "'") > 0 Then Riga = Left(Riga, InStr(Riga, "'") - 1)
            For Each Dato In Split(Riga, ",")
                Dato = Trim(Dato)
                ' Blank lines and empty fields are skipped. The line "1, 2,,3 ' nota" gives the
                ' three items 1, 2 and 3.
                If Dato <> "" Then
                    NumRighe = NumRighe + 1
                    ReDim Preserve Righe(NumRighe)
                    Righe(NumRighe) = Dato
                End If
            Next
        Loop
        FileClose(F)
    End Sub

    Public Function VerificaFileInput(ByVal FI As String, ByRef Prog As String, ByRef Vers As String) As Boolean
        ' il primo dato del file indica programma e versione, es. "TELGEN 5.1"
        Dim Righe() As String, N As Integer, Parti() As String
        If Not IO.File.Exists(FI) Then Return False
        ' The whole file is parsed only to read its first item.
        LeggiDati(FI, Righe, N)
        If N = 0 Then Return False
        ' Splitting at the first space only keeps any later spaces in the version. If there is no
        ' space at all, the file is rejected.
        Parti = Split(Righe(1), " ", 2)
        If UBound(Parti) < 1 Then Return False
        Prog = UCase(Parti(0))
        Vers = Trim(Parti(1))
        ' Prog and Vers are filled even when the name is not recognised. TELSPA passes this check
        ' but has no reader in InterpretaDati.
        Return Prog = "TELGEN" Or Prog = "TELRET" Or Prog = "TELSPA"
    End Function

    Public Sub InterpretaDati(ByRef Inf As InformazioniPerEsecuzione, ByRef tInp As Testo, ByRef tEco As Testo, ByRef tOut As Testo, ByRef NoDati As Boolean)
        ' The echo is rebuilt from empty on every call.
        ResetTesto(tEco)
        NoDati = False
        If Inf.Prog = "TELGEN" Then
            LeggiDatiGen(NoDati)
        ElseIf Inf.Prog = "TELRET" Then
            LeggiDatiRet(NoDati)
        Else
            ' Any other program name, TELSPA included, only writes this note and marks the data as
            ' unreadable.
            EcoDati(tEco, "'--- il formato dei dati " & Inf.Prog & " non e' disponibile: dati non leggibili", True)
            NoDati = True
        End If
        ' con un errore nei dati l'eco va in output, per risalire al dato errato
        If NoDati Then tOut = tEco
    End Sub

    Private Function FileIni() As String
        ' The settings file sits in the folder returned by ProgramPath, so one file serves every
        ' input file.
        Return IO.Path.Combine(ProgramPath(), "Tel2007.ini")
    End Function

    Public Sub ImpostazioniGenerali(ByRef Inf As InformazioniPerEsecuzione)
        ' valori di default, poi il file Tel2007.ini, poi la riga di comando
        Dim F As Integer, Riga As String, Chiave As String, Valore As String, Arg As String
        With Inf
            .DefEst = True : .DefTag = False : .NoRotImp = False : .SistInt = True
            .CalcRig = False : .SovrCQC = False : .OutMod = 0.05
            .ScalaPx = DefScalaP : .ScalaPy = DefScalaP
            ' Later sources override earlier ones key by key. A value in the ini file replaces the
            ' default, and a command-line switch replaces both.
            If IO.File.Exists(FileIni()) Then
                F = FreeFile()
                FileOpen(F, FileIni(), OpenMode.Input)
                Do Until EOF(F)
                    Riga = LineInput(F)
                    ' Lines without "=" and unknown keys are ignored. Keys are not case-sensitive.
                    ' A flag is True only when its value is VERO in any case, so Falso and a
                    ' mistyped value both give False, and Val gives 0 for text that is not a
                    ' number.
                    If InStr(Riga, "=") > 0 Then
                        Chiave = UCase(Trim(Left(Riga, InStr(Riga, "=") - 1)))
                        Valore = Trim(Mid(Riga, InStr(Riga, "=") + 1))
                        Select Case Chiave
                            Case "FILEINP" : .FI = Valore
                            Case "FILEOUT" : .FO = Valore
                            Case "DEFEST" : .DefEst = UCase(Valore) = "VERO"
                            Case "DEFTAG" : .DefTag = UCase(Valore) = "VERO"
                            Case "SISTINT" : .SistInt = UCase(Valore) = "VERO"
                            Case "CALCRIG" : .CalcRig = UCase(Valore) = "VERO"
                            Case "SOVRCQC" : .SovrCQC = UCase(Valore) = "VERO"
                            Case "OUTMOD" : .OutMod = Val(Valore)
                            Case "SCALAPX" : .ScalaPx = Val(Valore)
                            Case "SCALAPY" : .ScalaPy = Val(Valore)
                        End Select
                    End If
                Loop
                FileClose(F)
            End If
            ' Switches must match exactly apart from case. NoRotImp and EseguiEChiudi can be set
            ' only here, and EseguiEChiudi keeps the value Inf already had when /E is absent.
            For Each Arg In My.Application.CommandLineArgs
                Select Case UCase(Arg)
                    Case "/DE" : .DefEst = True
                    Case "/NDE" : .DefEst = False
                    Case "/DT" : .DefTag = True
                    Case "/NDT" : .DefTag = False
                    Case "/NOROT" : .NoRotImp = True
                    Case "/SI" : .SistInt = True
                    Case "/ST" : .SistInt = False
                    Case "/RIG" : .CalcRig = True
                    Case "/NRIG" : .CalcRig = False
                    Case "/S=CQC" : .SovrCQC = True
                    Case "/S=SRSS" : .SovrCQC = False
                    Case "/E" : .EseguiEChiudi = True
                End Select
                ' These prefixes are tested outside the Select so that any text can follow the
                ' equals sign.
                If UCase(Left(Arg, 5)) = "/INP=" Then .FI = Mid(Arg, 6)
                If UCase(Left(Arg, 5)) = "/OUT=" Then .FO = Mid(Arg, 6)
                If UCase(Left(Arg, 4)) = "/OM=" Then .OutMod = Val(Mid(Arg, 5))
            Next
        End With
    End Sub

    Public Sub SalvaImpostazioni(ByVal DefEst As Boolean, ByVal DefTag As Boolean, ByVal SistInt As Boolean, ByVal CalcRig As Boolean, ByVal SovrCQC As Boolean, ByVal OutMod As Single, ByVal ScalaPx As Single, ByVal ScalaPy As Single)
        Dim F As Integer = FreeFile()
        ' OpenMode.Output rewrites the whole file, and the FileInp and FileOut keys are not
        ' written back. Vero/Falso and Str's period decimal are the forms that
        ' ImpostazioniGenerali reads back.
        FileOpen(F, FileIni(), OpenMode.Output)
        PrintLine(F, "DefEst = " & IIf(DefEst, "Vero", "Falso"))
        PrintLine(F, "DefTag = " & IIf(DefTag, "Vero", "Falso"))
        PrintLine(F, "SistInt = " & IIf(SistInt, "Vero", "Falso"))
        PrintLine(F, "CalcRig = " & IIf(CalcRig, "Vero", "Falso"))
        PrintLine(F, "SovrCQC = " & IIf(SovrCQC, "Vero", "Falso"))
        PrintLine(F, "OutMod = " & Trim(Str(OutMod)))
        PrintLine(F, "ScalaPx = " & Trim(Str(ScalaPx)))
        PrintLine(F, "ScalaPy = " & Trim(Str(ScalaPy)))
        FileClose(F)
    End Sub

End Module
