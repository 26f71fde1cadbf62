''' <summary>
''' Lettura e stampa dei dati generali del telaio piano generico (intestazione, sistema di misura,
''' materiali, sezioni) e tabelle di testo per Excel dei risultati.
''' </summary>
Module DatiGen
Sub InputIntestaz(ByRef tInp As Testo, ByRef tEco As Testo, ByRef Prog As String, ByRef Vers As String, ByRef Intest As String, ByRef ER As Integer)
    'routine di INPUT DEL NOME DEL PROGRAMMA, DELLA VERSIONE E DELL'INTESTAZIONE
    Dim comando As String
    comando = PrelevaStringa(tInp, ER)
    ' Appending a space makes InStr always find one, so an item with no space becomes the whole
    ' program name. For example, "telgen 5.1" gives TELGEN and 5.1.
    Prog = UCase(Trim(Left(comando, InStr(comando & " ", " ") - 1)))
    Vers = Trim(Mid(comando, Len(Prog) + 1))
    ' The heading is the next item taken whole, since items were already split at commas when the
    ' file was read.
    Intest = PrelevaStringa(tInp, ER)
    EcoDati(tEco, "'--- programma " & Prog & "   versione " & Vers, ER)
    EcoDati(tEco, "'--- intestazione: " & Intest, ER)
End Sub
Sub InputIndMatSez(ByRef tInp As Testo, ByRef tEco As Testo, ByVal Vers As String, ByRef NumMat As Short, ByRef NumSez As Short, ByRef ER As Integer)
    'routine di INPUT DEL NUMERO DI MATERIALI (dalla versione 4.1) E DI SEZIONI
    NumMat = 0
    ' Val reads the leading number of the version, so a file at version 5.1 supplies a materials
    ' count and one at 4.0 does not, which leaves NumMat at 0.
    If Val(Vers) >= 4.1 Then NumMat = Val(PrelevaStringa(tInp, ER))
    NumSez = Val(PrelevaStringa(tInp, ER))
    EcoDati(tEco, "'--- numero di materiali: " & NumMat, ER)
    EcoDati(tEco, "'--- numero di sezioni: " & NumSez, ER)
    ' Zero materials is accepted, but zero or fewer sections is not.
    If NumMat < 0 Or NumSez <= 0 Then
        MsgBox("Esecuzione interrotta: numero di materiali o sezioni non ammissibile", vbExclamation, "Errore nel file dati")
        ER = 1
    End If
End Sub
Sub InputSistMisura(ByRef tInp As Testo, ByRef tEco As Testo, ByRef SistInt As Boolean, ByRef ER As Integer)
    'routine di INPUT FACOLTATIVO DEL SISTEMA DI MISURA (SISINT o SISTEC)
    Dim comando As String
    comando = UCase(PrelevaStringa(tInp, ER))
    ' The keyword is optional. Any other item is pushed back for the next reader, and SistInt
    ' keeps the value it came in with.
    If comando = "SISINT" Or comando = "SISTEC" Then
        SistInt = (comando = "SISINT")
        EcoDati(tEco, "'--- sistema di misura: " & comando, ER)
    Else
        DecrementaRiga(tInp, 1, ER)
    End If
End Sub
Sub InputModElast(ByRef tInp As Testo, ByRef tEco As Testo, ByVal SistInt As Boolean, ByRef L As Double, ByRef QT As Double, ByRef E As Double, ByRef G As Double, ByRef ER As Integer)
    'routine di INPUT DEL MODULO DI ELASTICITA' (unico materiale, G = 0.45 E)
    E = Val(PrelevaStringa(tInp, ER))
    G = 0.45 * E
    EcoDati(tEco, "'--- modulo di elasticità E = " & E & UnitaE(SistInt), ER)
    ' E is echoed before it is checked, so the echo shows the rejected value.
    If E <= 0 Then
        MsgBox("Esecuzione interrotta: modulo di elasticità non ammissibile", vbExclamation, "Errore nel file dati")
        ER = 1
    End If
End Sub
Private Function UnitaE(ByVal SistInt As Boolean) As String
    If SistInt Then UnitaE = " N/mm2" Else UnitaE = " kg/cm2"
End Function
Sub InputMateriali(ByRef tInp As Testo, ByRef tEco As Testo, ByVal SistInt As Boolean, ByVal NumMat As Integer, ByRef E() As Double, ByRef G() As Double, ByRef Ni() As Double, ByRef ER As Integer)
    'routine di INPUT DEI MATERIALI: E e coefficiente di Poisson
    Dim k As Integer
    ' The caller's arrays must reach index NumMat. G comes from E and Poisson's ratio: E = 30000
    ' and ni = 0.2 give G = 30000 / 2.4 = 12500.
    For k = 1 To NumMat
        E(k) = Val(PrelevaStringa(tInp, ER))
        Ni(k) = Val(PrelevaStringa(tInp, ER))
        G(k) = E(k) / (2 * (1 + Ni(k)))
        EcoDati(tEco, "'--- materiale " & k & "   E = " & E(k) & UnitaE(SistInt) & "   ni = " & Ni(k), ER)
        ' The loop stops at the first non-positive E, after that material has already been read
        ' and echoed.
        If E(k) <= 0 Then
            MsgBox("Esecuzione interrotta: modulo di elasticità non ammissibile per il materiale " & Str(k), vbExclamation, "Errore nel file dati")
            ER = 1
            Exit Sub
        End If
    Next k
End Sub
Sub InputSezioni(ByRef tInp As Testo, ByRef tEco As Testo, ByVal NumMat As Integer, ByVal NumSez As Integer, ByRef FS() As String, ByRef B() As Double, ByRef H() As Double, ByRef A() As Double, ByRef I() As Double, ByRef AT() As Double, ByRef Sigla() As String, ByRef Mat() As Integer, ByRef ER As Integer)
    'routine di INPUT DELLE SEZIONI: R, b, h oppure G, A, A/chi, I, sigla; poi il materiale
    Dim k As Integer, comando As String
    For k = 1 To NumSez
        FS(k) = UCase(PrelevaStringa(tInp, ER))
        comando = "'--- sezione " & k & "   forma " & FS(k)
        ' For a rectangle, b = 0.3 and h = 0.5 give A = 0.15, I = 0.3·0.125/12 = 0.003125 and AT =
        ' A/1.2 = 0.125. The label "30x50" comes from b and h multiplied by 100.
        If FS(k) = "R" Then
            B(k) = Val(PrelevaStringa(tInp, ER))
            H(k) = Val(PrelevaStringa(tInp, ER))
            A(k) = B(k) * H(k)
            I(k) = B(k) * H(k) ^ 3 / 12
            AT(k) = A(k) / 1.2
            Sigla(k) = B(k) * 100 & "x" & H(k) * 100
            comando = comando & "   b = " & B(k) & "   h = " & H(k)
        ElseIf FS(k) = "G" Then
            A(k) = Val(PrelevaStringa(tInp, ER))
            AT(k) = Val(PrelevaStringa(tInp, ER))
            I(k) = Val(PrelevaStringa(tInp, ER))
            ' A general section has its own label item only when a materials count was read.
            ' Otherwise the label is left empty.
            If NumMat > 0 Then Sigla(k) = PrelevaStringa(tInp, ER) Else Sigla(k) = ""
            comando = comando & "   A = " & A(k) & "   A/chi = " & AT(k) & "   I = " & I(k) & "   " & Sigla(k)
        End If
        Mat(k) = 1
        ' Without a materials list, every section uses material 1 and no material item is read.
        If NumMat > 0 Then Mat(k) = Val(PrelevaStringa(tInp, ER))
        EcoDati(tEco, comando & "   materiale " & Mat(k), ER)
        ' The form is checked only after the material item has been read and the line echoed, so
        ' the echo shows where reading went wrong.
        If FS(k) <> "R" And FS(k) <> "G" Then
            MsgBox("Esecuzione interrotta: forma non ammissibile per la sezione " & Str(k), vbExclamation, "Errore nel file dati")
            ER = 1
            Exit Sub
        End If
        ' With NumMat = 0, the only allowed material is 1, which the default always meets.
        If Mat(k) < 1 Or Mat(k) > Math.Max(NumMat, 1) Then
            MsgBox("Esecuzione interrotta: materiale inaccettabile per la sezione " & Str(k), vbExclamation, "Errore nel file dati")
            ER = 1
            Exit Sub
        End If
    Next k
End Sub
Sub InputIntestCar(ByRef tInp As Testo, ByRef tEco As Testo, ByRef Intest As String, ByRef ER As Integer)
    'routine di INPUT FACOLTATIVO DELL'INTESTAZIONE DEL CASO DI CARICO
    Intest = PrelevaStringa(tInp, ER)
    ' The heading is optional. A numeric item, or one that starts with M= once spaces and case are
    ' ignored (so "m = 5" matches), is taken as load data and pushed back, which leaves Intest
    ' empty.
    If IsNumeric(Intest) Or Replace(UCase(Intest), " ", "") Like "M=*" Then
        DecrementaRiga(tInp, 1, ER)
        Intest = ""
    Else
        EcoDati(tEco, "'--- intestazione: " & Intest, ER)
    End If
End Sub
Sub OutputIntestaz(ByRef Txt As Testo, ByVal Prog As String, ByVal FileInp As String, ByVal Intest As String)
    ' The program name, the input file and the heading are separated by single blank lines, with
    ' two blank lines before the next section.
    AggiungiRiga(Txt, Prog)
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "file dati: " & FileInp)
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, Intest)
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
End Sub
Sub OutputModElast(ByRef Txt As Testo, ByVal SistInt As Boolean, ByVal DefTag As Boolean, ByVal E As Double, ByVal G As Double)
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "MODULO DI ELASTICITA'")
    AggiungiRiga(Txt, "")
    ' The mask gives the prefix "E =" followed by a 12-character field. With DefTag set, the shear
    ' modulus follows on its own line.
    AggiungiRiga(Txt, NumFormat("E =#########.##", E) & UnitaE(SistInt))
    If DefTag Then AggiungiRiga(Txt, NumFormat("G =#########.##", G) & UnitaE(SistInt))
End Sub
Sub OutputMateriali(ByRef Txt As Testo, ByVal SistInt As Boolean, ByVal NumMat As Integer, ByRef E() As Double, ByRef G() As Double, ByRef Ni() As Double)
    Dim k As Integer
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "MATERIALI")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "materiale          E           ni           G")
    AggiungiRiga(Txt, "               " & UnitaE(SistInt) & "                " & UnitaE(SistInt))
    AggiungiRiga(Txt, "")
    For k = 1 To NumMat
        AggiungiRiga(Txt, NumFormat("   ##   ", k) & NumFormat(" #########.##", E(k)) & NumFormat("    #.###", Ni(k)) & NumFormat(" #########.##", G(k)))
    Next k
End Sub
Function OutputBhSigla(ByVal FS As String, ByVal B As Double, ByVal H As Double, ByVal Sigla As String) As String
    'b e h per le sezioni rettangolari, la sigla per quelle generiche (11 caratteri)
    If FS = "R" Then
        ' Both branches give 11 characters: "##.##" is 5 wide, " ##.##" is 6 including its space
        ' prefix, and the label is padded or cut to 11, so the columns line up.
        OutputBhSigla = NumFormat("##.##", B) & NumFormat(" ##.##", H)
    Else
        OutputBhSigla = Left(Sigla & Space(11), 11)
    End If
End Function
Sub OutputExcel_Aste(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef Tel As TelaioGen, ByRef Sez As Sezioni)
    'tabella delle sollecitazioni d'estremità delle aste, una riga per asta e caso di carico
    Dim c As Integer, j As Integer
    ' Rows are tab-separated for pasting into a spreadsheet. The header is written only when First
    ' is set, so several frames z can share one table.
    If First Then AggiungiRiga(Txt, "telaio" & vbTab & "carico" & vbTab & "asta" & vbTab & "nodo1" & vbTab & "nodo2" & vbTab & "tipo" & vbTab & "sezione" & vbTab & "M1" & vbTab & "M2" & vbTab & "V1" & vbTab & "V2" & vbTab & "N1" & vbTab & "N2")
    For c = 1 To Tel.nCar
        If Tel.Ris(c).M1 Is Nothing Then Continue For      ' caso senza risultati, come in RigheAste
        With Tel.Ris(c)
            For j = 1 To Tel.Aste
                ' Str writes a leading space before non-negative values and uses a period as the
                ' decimal separator whatever the locale.
                AggiungiRiga(Txt, z & vbTab & c & vbTab & j & vbTab & Tel.Estr(j, 1) & vbTab & Tel.Estr(j, 2) & vbTab & Tel.TipoAsta(j) & vbTab & Sez.Sigla(Tel.NT(j)) _
                    & vbTab & Str(.M1(j)) & vbTab & Str(.M2(j)) & vbTab & Str(.V1(j)) & vbTab & Str(.V2(j)) & vbTab & Str(.N1(j)) & vbTab & Str(.N2(j)))
            Next j
        End With
    Next c
End Sub
Sub OutputExcel_SpoNod(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef Tel As TelaioGen)
    'tabella degli spostamenti (mm) e delle rotazioni (x 1000) dei nodi
    Dim c As Integer, i As Integer
    If First Then AggiungiRiga(Txt, "telaio" & vbTab & "carico" & vbTab & "nodo" & vbTab & "x" & vbTab & "y" & vbTab & "vx" & vbTab & "vy" & vbTab & "rotaz.x1000")
    For c = 1 To Tel.nCar
        If Tel.Ris(c).vx Is Nothing Then Continue For
        With Tel.Ris(c)
            For i = 1 To Tel.Nodi
                ' Displacements and rotations are written as they are stored in Ris, with no
                ' scaling in this routine.
                AggiungiRiga(Txt, z & vbTab & c & vbTab & i & vbTab & Str(Tel.X(i)) & vbTab & Str(Tel.Y(i)) & vbTab & Str(.vx(i)) & vbTab & Str(.vy(i)) & vbTab & Str(.rot(i)))
            Next i
        End With
    Next c
End Sub
Sub OutputExcel_SpoTrav(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef Tel As TelaioGen)
    'tabella degli spostamenti assoluti e relativi dei traversi (mm)
    Dim c As Integer, k As Integer
    If First Then AggiungiRiga(Txt, "telaio" & vbTab & "carico" & vbTab & "traverso" & vbTab & "assoluto" & vbTab & "relativo")
    For c = 1 To Tel.nCar
        If Tel.Ris(c).SpAs Is Nothing Then Continue For
        With Tel.Ris(c)
            For k = 1 To Tel.Ntr
                ' The values are multiplied by 1000 here, so a stored 0.0125 is written as 12.5.
                AggiungiRiga(Txt, z & vbTab & c & vbTab & k & vbTab & Str(.SpAs(k) * 1000) & vbTab & Str(.SpRe(k) * 1000))
            Next k
        End With
    Next c
End Sub
End Module
