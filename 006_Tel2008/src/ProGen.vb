''' <summary>
''' Reads the data of a plane frame model from one Testo and echoes each value to a second Testo,
''' and writes formatted result tables to an output Testo. The input routines work in sequence.
''' InputIndGen sets the node, member and beam counts IZ, JZ and KZ, and the later readers use these
''' counts as range limits. Each reader stops at the first invalid value, sets ER to 1 and shows a
''' message box. The output routines assume the arrays that the input routines filled, such as the
''' cleared F and P load arrays and the three-character restraint codes V. SpostamentiNodiGen maps a
''' solution vector R into displacements for each node through the equation numbers N. SommaModiGen
''' keeps modal sums in static arrays across calls, so it must first be called with Oper = 0, then
''' with Oper = 1 for each further mode, then with Oper = 2.
''' </summary>
Module ProGen
''' <summary>
''' Reads JZ member records. A record can start with a type code (T, W, C1, C2, P, TR or its alias
''' R, WR) followed by the two end nodes and the section number, or it can start with the end nodes,
''' followed by the type and the section. Both layouts give the same arrays: "W 3 5 2" and "3 5 W 2"
''' both set TA="W", Estr=3,5 and NT=2.
''' </summary>
Sub InputAsteGen(ByRef tInp As Testo, ByRef tEco As Testo, ByVal IZ As Integer, ByVal JZ As Integer, ByVal LZ As Integer, ByRef Estr(,) As Integer, ByRef NT() As Integer, ByRef TA() As String, ByRef Wnkl As Boolean, ByRef B() As Double, ByRef K() As Double, ByRef TraRig As Boolean, ByRef TrRig(,) As Double, ByRef ER As Integer)
    'routine di INPUT DEI DATI RELATIVI ALLE ASTE
    Dim comando As String, j As Short, kt As Short, l As Short, jj As Short
    Dim tipo As String
    ' Both flags are cleared here and set only by this loop, so they say whether any member is on
    ' Winkler soil or has rigid ends. OutputAsteGen uses them to decide which columns to print.
    Wnkl = False
    TraRig = False
    For j = 1 To JZ
        tipo = UCase(PrelevaStringa(tInp, ER))
        ' R is turned into TR at once, so the type tests below only need to know TR.
        If tipo = "R" Then tipo = "TR"
        comando = "'--- asta " & j
        ' A first token that matches no type code is taken as the first end node of an
        ' end-nodes-first record.
        If tipo = "T" Or tipo = "W" Or tipo = "C1" Or tipo = "C2" Or tipo = "P" Or tipo = "TR" Or tipo = "WR" Then
            comando = comando & "   tipo asta """ & tipo & """  - estremi:  "
            TA(j) = tipo
            jj = 2
            For l = 1 To jj
                Estr(j, l) = Val(PrelevaStringa(tInp, ER))
                comando = comando & Str(Estr(j, l))
            Next l
            NT(j) = Val(PrelevaStringa(tInp, ER))
            comando = comando & "    tipo di sezione " & NT(j)
        Else
            jj = 2
            ' Val gives 0 for text that is not numeric. An unknown code such as "X" therefore
            ' becomes node 0, and the node range check below rejects it even when the next token
            ' is a valid type.
            Estr(j, 1) = Val(tipo)
            Estr(j, 2) = Val(PrelevaStringa(tInp, ER))
            TA(j) = UCase(PrelevaStringa(tInp, ER))
            NT(j) = Val(PrelevaStringa(tInp, ER))
            If TA(j) = "R" Then TA(j) = "TR"              'nel caso di trave rigida
            comando = comando & "    estremi:  " & Str(Estr(j, 1)) & Str(Estr(j, 2)) & "  - tipo asta """ & TA(j) & """"
            comando = comando & "    tipo di sezione " & NT(j)
        End If
        ' The record is echoed before it is checked, so the echo also shows a record that is then
        ' rejected.
        EcoDati(tEco, comando, ER)
        If TA(j) <> "T" And TA(j) <> "W" And TA(j) <> "C1" And TA(j) <> "C2" And TA(j) <> "P" And TA(j) <> "TR" And TA(j) <> "WR" Then
            MsgBox("Esecuzione interrotta: Il codice che identifica il tipo di asta per l'asta " & Str(j) & " non è ammissibile", vbExclamation, "Errore durante l'esecuzione del calcolo")
            ER = 1
            Exit Sub
        End If
        ' Both end nodes must lie in 1..IZ. The same node may appear at both ends, because this
        ' check does not compare them.
        If Estr(j, 1) < 1 Or Estr(j, 1) > IZ Or Estr(j, 2) < 1 Or Estr(j, 2) > IZ Then
            MsgBox("Esecuzione interrotta: Numero di nodo inaccettabile per l'asta " & Str(j), vbExclamation, "Errore durante l'esecuzione del calcolo")
            ER = 1
            Exit Sub
        End If
        kt = NT(j)
        ' The section number indexes the section property arrays (ZA, ZI and others) in
        ' OutputAsteGen, so it must lie in 1..LZ.
        If kt < 1 Or kt > LZ Then
            MsgBox("Esecuzione interrotta: Tipo di sezione inaccettabile per la trave " & Str(j), vbExclamation, "Errore durante l'esecuzione del calcolo")
            ER = 1
            Exit Sub
        End If
        ' The extra values must come in this order: B and K for types starting with W, then the
        ' two rigid-end lengths for types ending with R. A WR member therefore reads four extra
        ' values, while W reads two and TR reads two.
        If Left(TA(j), 1) = "W" Then
            Wnkl = True
            B(j) = Val(PrelevaStringa(tInp, ER))
            K(j) = Val(PrelevaStringa(tInp, ER))
            EcoDati(tEco, "'---    asta su suolo alla Winkler    B = " & B(j) & "   K = " & K(j), ER)
        End If
        If Right(TA(j), 1) = "R" Then
            TraRig = True
            TrRig(j, 1) = Val(PrelevaStringa(tInp, ER))
            TrRig(j, 2) = Val(PrelevaStringa(tInp, ER))
            EcoDati(tEco, "'---    asta con tratti rigidi       sl = " & TrRig(j, 1) & "  tl = " & TrRig(j, 2), ER)
        End If
    Next j
End Sub
''' <summary>
''' Reads the count of nodal loads QN, then the count of member loads QA, then QN records (node, Fx,
''' Fy, M) and QA records (member, px, py). Each load is stored at the node or member it names. If a
''' node or member appears twice, the later record replaces the earlier one instead of adding to it.
''' </summary>
Sub InputCarGen(ByRef tInp As Testo, ByRef tEco As Testo, ByVal MoAn As Boolean, ByVal IZ As Integer, ByVal JZ As Integer, ByVal KZ As Integer, ByVal SistInt As Boolean, ByRef QN As Integer, ByRef QA As Integer, ByRef F(,) As Double, ByRef P(,) As Double, ByRef Mas() As Double, ByRef Spettro As DatiSpettro, ByRef ER As Integer)
    'routine di INPUT DEI CARICHI
    Dim j As Integer, ni As Integer, nj As Integer
    Dim Fx As Double, Fy As Double, M As Double, px As Double, py As Double
    QN = Val(PrelevaStringa(tInp, ER))
    QA = Val(PrelevaStringa(tInp, ER))
    EcoDati(tEco, "'--- carichi concentrati su " & QN & " nodi", ER)
    EcoDati(tEco, "'--- carichi concentrati su " & QA & " aste", ER)
    ' A modal run must have no loads. Example: MoAn True with QN=1 stops here before any load
    ' record is read.
    If MoAn And (QN + QA) > 0 Then
        MsgBox("Esecuzione interrotta: non è prevista analisi modale contemporaneamente a carichi in nodi o aste", vbExclamation, "Errore durante l'esecuzione del calcolo")
        ER = 1
        Exit Sub
    End If
    ' Clearing F and P makes every node or member without a record carry zero load. OutputCarGen
    ' relies on this when it skips all-zero rows.
    AzzeraMat(F)
    AzzeraMat(P)
    If QN <> 0 Then
        EcoDati(tEco, "'--- " & QN & " carichi nodali", ER)
        For j = 1 To QN
            ni = Val(PrelevaStringa(tInp, ER))
            Fx = Val(PrelevaStringa(tInp, ER))
            Fy = Val(PrelevaStringa(tInp, ER))
            M = Val(PrelevaStringa(tInp, ER))
            ' The whole record has been read before the node number is checked, so a rejected
            ' record has already been taken from the input.
            If ni < 1 Or ni > IZ Then
                MsgBox("Esecuzione interrotta: Carico inaccettabile perchè applicato al nodo " & Str(ni), vbExclamation, "Errore durante l'esecuzione del calcolo")
                ER = 1
                Exit Sub
            End If
            F(ni, 1) = Fx
            F(ni, 2) = Fy
            F(ni, 3) = M
            EcoDati(tEco, "'---    nodo " & ni & "   Fx = " & Fx & "   Fy = " & Fy & "   M = " & M, ER)
        Next j
    End If
    If QA <> 0 Then
        EcoDati(tEco, "'--- " & QA & " carichi distribuiti sulle aste", ER)
        For j = 1 To QA
            nj = Val(PrelevaStringa(tInp, ER))
            px = Val(PrelevaStringa(tInp, ER))
            py = Val(PrelevaStringa(tInp, ER))
            If nj < 1 Or nj > JZ Then
                MsgBox("Esecuzione interrotta: Carico inaccettabile perché applicato all'asta " & Str(nj), vbExclamation, "Errore durante l'esecuzione del calcolo")
                ER = 1
                Exit Sub
            End If
            P(nj, 1) = px
            P(nj, 2) = py
            EcoDati(tEco, "'---    asta " & nj & "   px = " & px & "   py = " & py, ER)
        Next j
    End If
    ' Masses and spectrum data are part of the input only in a modal run, and they follow the
    ' (empty) load section.
    If MoAn Then
        EcoDati(tEco, "'--- dati per analisi modale:", ER)
        InputMasseGen(tInp, tEco, KZ, Mas, ER)
        If ER = -1 Then Exit Sub
        InputSpettro(tInp, tEco, Spettro, ER)
        If ER = -1 Then Exit Sub
    End If
End Sub
''' <summary>
''' The first three values give the number of nodes, of members and of horizontal inextensible
''' beams. Only IZ and JZ are checked: KZ may be zero, and a negative KZ makes the later beam loops
''' run no times.
''' </summary>
Sub InputIndGen(ByRef tInp As Testo, ByRef tEco As Testo, ByRef IZ As Integer, ByRef JZ As Integer, ByRef KZ As Integer, ByRef ER As Integer)
    'routine di INPUT DEI DATI GENERALI
    IZ = Val(PrelevaStringa(tInp, ER))
    JZ = Val(PrelevaStringa(tInp, ER))
    KZ = Val(PrelevaStringa(tInp, ER))
    EcoDati(tEco, "'--- numero di nodi: " & IZ, ER)
    EcoDati(tEco, "'--- numero di aste: " & JZ, ER)
    EcoDati(tEco, "'--- numero di traversi orizzontali inestensibili: " & KZ, ER)
    ' The counts are echoed before this check, so a rejected count still appears in the echo.
    If IZ <= 0 Or JZ <= 0 Then
        MsgBox("Esecuzione interrotta: numero di nodi o aste non ammissibile", vbExclamation, "Errore nel file dati")
        ER = 1
    End If
End Sub
''' <summary>
''' Reads one mass for each beam, in beam order from 1 to KZ, without any range check.
''' </summary>
Sub InputMasseGen(ByRef tInp As Testo, ByRef tEco As Testo, ByVal KZ As Integer, ByRef Mas() As Double, ByRef ER As Integer)
    Dim k As Integer
    For k = 1 To KZ
        Mas(k) = Val(PrelevaStringa(tInp, ER))
        EcoDati(tEco, "'--- traverso " & k & "   m = " & Mas(k), ER)
    Next k
End Sub
''' <summary>
''' Each node record holds x, y and a three-character restraint code. Character j refers to freedom
''' j of the node, in the order horizontal, vertical, rotation, which is the same order
''' SpostamentiNodiGen and OutputRisGen use.
''' </summary>
Sub InputNodiGen(ByRef tInp As Testo, ByRef tEco As Testo, ByVal IZ As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef V() As String, ByRef VCed As Boolean, ByRef KV(,) As Double, ByRef ER As Integer)
    'routine di INPUT DEI NODI: coordinate e codici dei vincoli
    Dim comando As String, i As Integer, j As Integer
    VCed = False
    For i = 1 To IZ
        X(i) = Val(PrelevaStringa(tInp, ER))
        Y(i) = Val(PrelevaStringa(tInp, ER))
        V(i) = UCase(PrelevaStringa(tInp, ER)) 'codice vincoli
        EcoDati(tEco, "'--- nodo " & i & "   x = " & X(i) & "   y = " & Y(i) & "   vincolo " & V(i), ER)
        ' A code shorter than three characters makes Mid return an empty string for the missing
        ' positions, and this rejects the node.
        For j = 1 To 3
            comando = Mid(V(i), j, 1)
            ' Both "1" and "0" leave a spring stiffness of zero. The difference between them is
            ' kept only in V(i), which OutputSquilGen reads to find fixed freedoms.
            If comando = "1" Or comando = "0" Then '1=vincolato 0=libero
                KV(i, j) = 0
            ElseIf comando = "C" Then '"C"=costante elastica
                VCed = True
                ' Each "C" reads its stiffness right after the code, in position order. Example:
                ' code "1C0" reads one extra value, which becomes KV(i,2).
                KV(i, j) = Val(PrelevaStringa(tInp, ER))
                EcoDati(tEco, "'---       costante elastica " & j & " = " & KV(i, j), ER)
            Else
                MsgBox("Esecuzione interrotta: Elemento " & Str(j) & " del codice vincolo nodo " & Str(i) & " non ammissibile ", vbExclamation, "Errore durante l'esecuzione del calcolo")
                ER = 1
                Exit Sub
            End If
        Next j
    Next i
End Sub
''' <summary>
''' A token starting with M selects modal analysis, and the number of modes is the text after "=".
''' Example: "MODALE=4" has length 8 and "=" at position 7, so Right takes 1 character and nMod=4.
''' </summary>
Sub InputTipoAnalisi(ByRef tInp As Testo, ByRef tEco As Testo, ByRef MoAn As Boolean, ByRef nMod As Integer, ByRef ER As Integer)
    'routine per la gestione del tipo di analisi richiesta sulla struttura: statica (richiesta presenza di carichi)
    'o modale  (richiesta del numero di modi)
    Dim cont As Integer, tAnal As String
    tAnal = UCase(PrelevaStringa(tInp, ER))
    If Left(tAnal, 1) = "M" Then 'richiesta analisi modale
        MoAn = True
        EcoDati(tEco, "'--- richiesta di analisi modale: """ & tAnal & """", ER)
        cont = InStr(tAnal, "=")
        ' If there is no "=", cont is 0 and Right returns the whole token. Its Val is 0, because
        ' the token starts with M, so the check below rejects the request.
        nMod = Val(Right(tAnal, Len(tAnal) - cont))
        EcoDati(tEco, "'---    richiesti " & nMod & " modi", ER)
        If nMod < 1 Then
            MsgBox("Esecuzione interrotta: analisi modale richiesta con " & Str(nMod) & " modi  (non accettabile)", vbExclamation, "Errore durante l'esecuzione del calcolo")
            ER = 1
        End If
    Else 'non richiesto modale = richiesto statico
        ' Any other token means a static run. MoAn is set to False and nMod is left as it was.
        MoAn = False
        DecrementaRiga(tInp, 1, ER)
    End If
End Sub
''' <summary>
''' Stores the node lists of all beams one after another in the single array NI, with a 0 after each
''' list, because l is not reset between beams. Example: KZ=2 and input "3 4 0 7 8 9 0" give NI =
''' 3,4,0,7,8,9,0. OutputSquilGen counts the nodes of each beam from these zero markers.
''' </summary>
Sub InputTraversiGen(ByRef tInp As Testo, ByRef tEco As Testo, ByVal KZ As Integer, ByVal IZ As Integer, ByRef NI() As Integer, ByRef ER As Integer)
    'input delle informazioni relative ai "traversi orizzontali inestensibili": nodi vincolati associati a un traverso
    Dim comando As String, k As Integer, l As Integer
    If KZ <> 0 Then 'analizza traversi orizzontali inestensibili
        l = 0
        For k = 1 To KZ
            comando = "'--- traverso orizzontale inestensibile " & k & " :  "
            Do
                l = l + 1
                NI(l) = Val(PrelevaStringa(tInp, ER))
                If NI(l) <> 0 Then comando = comando & Str(NI(l))
                ' A node above IZ sets ER, but the loop keeps reading until the closing 0. The
                ' routine then stops after echoing that beam.
                If NI(l) > IZ Then
                    MsgBox("Esecuzione interrotta: numero di nodo non accettabile", vbExclamation, "Errore durante l'esecuzione del calcolo")
                    ER = 1
                End If
            Loop Until NI(l) = 0
            EcoDati(tEco, comando, ER)
            If ER <> 0 Then Exit Sub
        Next k
    End If
End Sub
''' <summary>
''' Writes one row for each member. Section data (shape, b, h, area, inertia, material) are looked
''' up through the section number NT(j), not the member number. Header and row cells are added under
''' the same DefTag, Wnkl and TraRig conditions, so the columns stay aligned.
''' </summary>
Sub OutputAsteGen(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef DefTag As Boolean, ByRef Wnkl As Boolean, ByRef TraRig As Boolean, ByRef JZ As Integer, ByRef NT() As Integer, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef FS() As String, ByRef ZB() As Double, ByRef ZH() As Double, ByRef ZA() As Double, ByRef ZAT() As Double, ByRef ZI() As Double, ByRef Zsigla() As String, ByRef Zmat() As Integer, ByRef B() As Double, ByRef K() As Double, ByRef TrRig(,) As Double)
    'routine di scrittura in uscita dei risultati relativi alle aste
    Dim riga As String, j As Integer, kt As Integer, l As Integer, ni As Integer
    Dim FF As String
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "DATI RELATIVI ALLE TRAVI")
    AggiungiRiga(Txt, "")
    riga = "                              b     h     area "
    If DefTag Then riga = riga & "   A/Chi "
    riga = riga & "   inerzia "
    If Wnkl Then riga = riga & "   B      K  "
    If TraRig Then riga = riga & "  tr. rig (m)"
    riga = riga & "   materiale"
    AggiungiRiga(Txt, riga)
    riga = "asta  tipo  estremi  forma    m     m      m2  "
    If DefTag Then riga = riga & "     m2  "
    riga = riga & "      m4   "
    If Wnkl Then
        If SistInt Then
            riga = riga & "   m    N/cm3"
        Else
            riga = riga & "   m    kg/cm3"
        End If
    End If
    If TraRig Then riga = riga & "  sin.   des."
    AggiungiRiga(Txt, riga)
    AggiungiRiga(Txt, "")
    For j = 1 To JZ
        kt = NT(j)
        ni = 2
        FF = "###     "
        riga = NumFormat(FF, j) & TA(j) & " "
        ' Type codes have one or two characters, and one-character codes get an extra space so the
        ' end-node columns line up.
        If Len(TA(j)) <> 2 Then riga = riga & " "
        For l = 1 To ni
            FF = " ###"
            riga = riga & NumFormat(FF, Estr(j, l))
        Next l
        riga = riga & "    " & FS(kt) & "  "
        riga = riga & OutputBhSigla(FS(kt), ZB(kt), ZH(kt), Zsigla(kt))
        FF = " ###.####"
        riga = riga & NumFormat(FF, ZA(kt))
        If DefTag Then
            ' Winkler members show a dash in the shear area column, which matches the note in
            ' OutputIpotesiGen that their shear deformation is neglected.
            If Left(TA(j), 1) = "W" Then
                riga = riga & "    ---- "
            Else
                FF = " ###.####"
                riga = riga & NumFormat(FF, ZAT(kt))
            End If
        End If
        FF = " ###.######"
        riga = riga & NumFormat(FF, ZI(kt))
        If Wnkl Then
            If Left(TA(j), 1) = "W" Then
                ' The K column uses one decimal in SI units (N/cm3) and two otherwise (kg/cm3),
                ' matching the header unit chosen above.
                If SistInt Then
                    FF = " ##.##  "
                    riga = riga & NumFormat(FF, B(j))
                    FF = "###.#"
                    riga = riga & NumFormat(FF, K(j))
                Else
                    FF = " ##.##  "
                    riga = riga & NumFormat(FF, B(j))
                    FF = "##.##"
                    riga = riga & NumFormat(FF, K(j))
                End If
            Else
                ' Members without Winkler soil still fill the B and K columns with dashes whenever
                ' any member has them.
                riga = riga & "  ----   ----"
            End If
        End If
        If TraRig Then
            If Right(TA(j), 1) = "R" Then
                FF = " ##.##  "
                riga = riga & NumFormat(FF, TrRig(j, 1))
                FF = "##.##"
                riga = riga & NumFormat(FF, TrRig(j, 2))
            Else
                riga = riga & "  ----   ----"
            End If
        End If
        FF = "      ##    "
        riga = riga & NumFormat(FF, Zmat(kt))
        AggiungiRiga(Txt, riga)
    Next j
End Sub
''' <summary>
''' Prints only the nodes and members whose loads are not all zero. This works because InputCarGen
''' cleared F and P before storing the records. A node given only zero loads in the input is
''' therefore left out.
''' </summary>
Sub OutputCarGen(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef Car As Short, ByRef IZ As Integer, ByRef JZ As Integer, ByRef QN As Integer, ByRef QA As Integer, ByRef F(,) As Double, ByRef P(,) As Double)
    'routine per la messa in uscita dei dati relativi ai carichi (sia per le analisi statiche che modali)
    'riceve come parametri formali: l'array relativo ai carichi nodali ed alle aste, le ampiezze degli array F e P
    Dim i As Integer, j As Integer
    Dim FF As String, FF2 As String
    ' In SI units the values get two decimals, otherwise three. The same rule is used in
    ' OutputRisGen and OutputSquilGen.
    If SistInt Then
        FF2 = "    ######.##"
    Else
        FF2 = "    #####.###"
    End If
    If QN <> 0 Then
        AggiungiRiga(Txt, "CARICHI NODALI")
        AggiungiRiga(Txt, "")
        If SistInt Then
            AggiungiRiga(Txt, "nodo        Fx (kN)      Fy (kN)      M (kNm)")
            AggiungiRiga(Txt, "")
        Else
            AggiungiRiga(Txt, "nodo        Fx (t)       Fy (t)       M (tm)")
            AggiungiRiga(Txt, "")
        End If
        For i = 1 To IZ
            If F(i, 1) <> 0 Or F(i, 2) <> 0 Or F(i, 3) <> 0 Then 'stampo solo i carichi nodali significativi
                FF = "###  "
                AggiungiRiga(Txt, NumFormat(FF, i) & NumFormat(FF2, F(i, 1)) & NumFormat(FF2, F(i, 2)) & NumFormat(FF2, F(i, 3)))
            End If
        Next i
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "")
    End If
    If QA <> 0 Then
        AggiungiRiga(Txt, "CARICHI SULLE ASTE")
        AggiungiRiga(Txt, "")
        If SistInt Then
            AggiungiRiga(Txt, "asta       px (kN/m)    py (kN/m)")
            AggiungiRiga(Txt, "")
        Else
            AggiungiRiga(Txt, "asta       px (t/m)     py (t/m)")
            AggiungiRiga(Txt, "")
        End If
        For j = 1 To JZ
            If P(j, 1) <> 0 Or P(j, 2) <> 0 Then
                FF = "###  "
                AggiungiRiga(Txt, NumFormat(FF, j) & NumFormat(FF2, P(j, 1)) & NumFormat(FF2, P(j, 2)))
            End If
        Next j
    End If
    AggiungiRiga(Txt, "")
End Sub
''' <summary>
''' Wnkl is an Integer here, and any nonzero value counts as true. The Winkler note is printed only
''' when shear deformation is included, since it qualifies that line.
''' </summary>
Sub OutputIpotesiGen(ByRef Txt As Testo, ByVal DefTag As Boolean, ByVal Wnkl As Integer)
    'riporta le caratteristiche del calcolo
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "Il calcolo e' stato eseguito :")
    AggiungiRiga(Txt, "- tenendo conto della deformazione estensionale delle aste")
    If DefTag Then
        AggiungiRiga(Txt, "- tenendo conto della deformazione a taglio delle aste")
        If Wnkl Then AggiungiRiga(Txt, "- trascurando la deformazione a taglio delle aste su suolo alla Winkler")
    Else
        AggiungiRiga(Txt, "- trascurando la deformazione a taglio delle aste")
    End If
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
End Sub
''' <summary>
''' The mass column is labelled in tonnes whatever the unit system.
''' </summary>
Sub OutputMasseGen(ByRef Txt As Testo, ByRef KZ As Integer, ByRef Mas() As Double)
    'routine di stampa delle masse di piano
    Dim k As Integer
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "MASSE DI PIANO   ")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "  traverso    massa (t)")
    AggiungiRiga(Txt, "")
    For k = 1 To KZ
        AggiungiRiga(Txt, NumFormat("     ##    ", k) & NumFormat("######.###", Mas(k)))
    Next k
End Sub
''' <summary>
''' The stiffness columns appear only when some node has an elastic restraint. Then every node gets
''' three cells, and a dash stands for a zero KV, which covers both the "0" and "1" positions.
''' </summary>
Sub OutputNodiGen(ByRef Txt As Testo, ByRef IZ As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef V() As String, ByRef VCed As Boolean, ByRef KV(,) As Double)
    'routine di scrittura delle coordinate e dei vincoli dei nodi
    Dim i As Integer, j As Integer, riga As String
    AggiungiRiga(Txt, "COORDINATE E VINCOLI DEI NODI")
    AggiungiRiga(Txt, "")
    riga = "nodo      x (m)       y (m)     vincolo"
    If VCed Then
        riga = riga & "      rigidezza del vincolo"
    End If
    AggiungiRiga(Txt, riga)
    AggiungiRiga(Txt, "")
    For i = 1 To IZ
        riga = NumFormat("###    ", i)
        riga = riga & NumFormat("#####.##    ", X(i))
        riga = riga & NumFormat("#####.##       ", Y(i))
        riga = riga & V(i) & "  "
        If VCed Then
            For j = 1 To 3
                If KV(i, j) <> 0 Then
                    riga = riga & NumFormat(" ##.####^^^^", KV(i, j))
                Else
                    riga = riga & "       -    "
                End If
            Next j
        End If
        AggiungiRiga(Txt, riga)
    Next i
End Sub
''' <summary>
''' N(i,j) is the equation number of freedom j at node i, and 0 means the freedom has no unknown, so
''' its value is 0. Example: N(4,2)=7 and R(7)=0.0023 give vy(4)=2.3. The rotation is also
''' multiplied by 1000, which matches the "rotaz.x1000" header in OutputRisGen.
''' </summary>
Sub SpostamentiNodiGen(ByVal IZ As Integer, ByVal N(,) As Integer, ByVal R() As Double, ByRef vx() As Double, ByRef vy() As Double, ByRef rot() As Double)
    Dim rd(3) As Double, i As Short, j As Short
    For i = 1 To IZ
        For j = 1 To 3
            If N(i, j) = 0 Then
                rd(j) = 0
            Else
                rd(j) = R(N(i, j)) * 1000                'conversione da m a mm
            End If
        Next j
        vx(i) = rd(1) 'spostamento orizzontale del nodo i-esimo
        vy(i) = rd(2) 'spostamento verticale del nodo i-esimo
        rot(i) = rd(3) 'rotazione del nodo i-esimo
    Next i
End Sub
''' <summary>
''' Writes the nodal displacements, the end forces of each member, and then the forces in the
''' elastic restraints. Each restraint force is the solution value R at the restrained freedom times
''' the stiffness KV. R is used, not the vx, vy or rot values in mm.
''' </summary>
Sub OutputRisGen(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef IZ As Integer, ByRef JZ As Integer, ByRef KZ As Integer, ByRef NL As Integer, ByRef V() As String, ByRef KV(,) As Double, ByRef NI() As Integer, ByRef N(,) As Integer, ByRef R() As Double, ByRef vx() As Double, ByRef vy() As Double, ByRef rot() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef N1() As Double, ByRef N2() As Double)
    'routine di scrittura dei risultati delle analisi statiche
    'riceve come parametri formali: sposta (R), sp. interni (M1,M2,T1,T2,N1,N2)
    'e vari elementi necessari alla generazione del testo del file di uscita
    Dim riga As String, l As Integer, i As Integer, nv As Integer
    Dim kz1(3) As Double
    Dim FF As String, FF2 As String
    Dim ii As Integer, jj As Integer
    If SistInt Then
        FF2 = " #######.##"
    Else
        FF2 = " ######.###"
    End If
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "SPOSTAMENTI E ROTAZIONI DEI NODI")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "nodo         vx (mm)     vy (mm)   rotaz.x1000")
    AggiungiRiga(Txt, "")
    For i = 1 To IZ
        FF = "###       "
        riga = NumFormat(FF, i)
        FF = "#####.###   "
        riga = riga & NumFormat(FF, vx(i))
        FF = "#####.###   "
        riga = riga & NumFormat(FF, vy(i))
        FF = "#####.###"
        riga = riga & NumFormat(FF, rot(i))
        AggiungiRiga(Txt, riga)
    Next i
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "")
    AggiungiRiga(Txt, "CARATTERISTICHE DI SOLLECITAZIONE NELLE ASTE")
    AggiungiRiga(Txt, "")
    If SistInt Then
        AggiungiRiga(Txt, "asta      M1 (kNm)   M2 (kNm)    V1 (kN)    V2 (kN)    N1 (kN)    N2 (kN)")
    Else
        AggiungiRiga(Txt, "asta      M1 (tm)    M2 (tm)     V1 (t)     V2 (t)     N1 (t)     N2 (t)")
    End If
    AggiungiRiga(Txt, "")
    For l = 1 To JZ
        riga = NumFormat("###   ", l)
        riga = riga & NumFormat(FF2, M1(l))
        riga = riga & NumFormat(FF2, M2(l))
        riga = riga & NumFormat(FF2, T1(l))
        riga = riga & NumFormat(FF2, T2(l))
        riga = riga & NumFormat(FF2, N1(l))
        riga = riga & NumFormat(FF2, N2(l))
        AggiungiRiga(Txt, riga)
    Next l
    ' ii works as a flag, so the elastic restraint heading is written once, just before the first
    ' node that has a "C" in its code. If no node has one, nothing is written.
    ii = 0
    For i = 1 To IZ
        nv = 0
        For jj = 1 To 3
            If Mid(V(i), jj, 1) = "C" Then
                kz1(jj) = 1
            Else
                kz1(jj) = 0
            End If
            nv = nv + kz1(jj)
        Next jj
        If nv <> 0 Then
            If ii = 0 Then
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "AZIONI SUI VINCOLI ELASTICI")
                AggiungiRiga(Txt, "")
                If SistInt Then
                    AggiungiRiga(Txt, "nodo        Fx (kN)      Fy (kN)      M (kNm)")
                Else
                    AggiungiRiga(Txt, "nodo        Fx (t)       Fy (t)       M (tm)")
                End If
                AggiungiRiga(Txt, "")
                ii = 1
            End If
            ' The node number is written on its own line, and the three force cells go on the
            ' following line.
            AggiungiRiga(Txt, NumFormat("###  ", i))
            riga = ""
            For jj = 1 To 3
                If kz1(jj) = 0 Then
                    riga = riga & "         ----"
                Else
                    ' Example: KV(i,jj)=5000 and R(N(i,jj))=0.002 give a force of 10. Positions
                    ' without "C" print a dash.
                    riga = riga & NumFormat("  " & FF2, R(N(i, jj)) * KV(i, jj))
                End If
            Next jj
            AggiungiRiga(Txt, riga)
        End If
    Next i
End Sub
''' <summary>
''' Prints first the forces at the fixed ("1") freedoms of each node from F as external reactions,
''' then clears those entries. Any remaining entry larger than 0.01 at a freedom numbered above NL
''' is listed as an imbalance. Last come the horizontal beam actions. F is changed by this call, so
''' the fixed entries are 0 afterwards.
''' </summary>
Sub OutputSquilGen(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef IZ As Integer, ByRef JZ As Integer, ByRef KZ As Integer, ByRef NL As Integer, ByRef V() As String, ByRef KV(,) As Double, ByRef NI() As Integer, ByRef PI() As Integer, ByRef N(,) As Integer, ByRef R() As Double, ByRef vx() As Double, ByRef vy() As Double, ByRef rot() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef N1() As Double, ByRef N2() As Double, ByRef F(,) As Double)
    'riporta gli squilibri nodali complessivi
    'carichi di volta in volta stampati sono quelli che trovansi sulle aste
    Dim i As Integer, j As Integer, ii As Integer
    Dim kz1(3) As Double
    Dim SommaFzR As Double
    Dim riga As String
    Dim nv As Short, nnv As Integer, k As Integer
    Dim w As Short, ww As Short
    Dim FF2 As String
    If SistInt Then
        FF2 = " #######.##"
    Else
        FF2 = " ######.###"
    End If
    ii = 0
    ' SommaFzR is first used as a flag that becomes 1 if an imbalance exists. It is later reused
    ' as a running sum for each beam.
    SommaFzR = 0
    For i = 1 To IZ
        nnv = 0
        For j = 1 To 3
            If Mid(V(i), j, 1) = "1" Then
                kz1(j) = 1
            Else
                kz1(j) = 0
            End If
            nnv = nnv + kz1(j)
        Next j
        riga = ""
        If nnv <> 0 Then
            If ii = 0 Then
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "AZIONI SUI VINCOLI ESTERNI")
                AggiungiRiga(Txt, "")
                If SistInt Then
                    AggiungiRiga(Txt, "nodo        Fx (kN)      Fy (kN)      M (kNm)")
                    AggiungiRiga(Txt, "")
                Else
                    AggiungiRiga(Txt, "nodo        Fx (t)       Fy (t)       M (tm)")
                    AggiungiRiga(Txt, "")
                End If
                ii = 1
            End If
            riga = riga & NumFormat("###  ", i)
        End If
        For j = 1 To 3
            If kz1(j) = 0 Then
                ' The flag test runs during the reaction pass and uses only freedoms that are not
                ' fixed, so it sees the same entries the imbalance pass lists below.
                If N(i, j) > NL And Math.Abs(F(i, j)) > 0.01 Then SommaFzR = 1
                If nnv <> 0 Then riga = riga & "         ----"
            Else
                riga = riga & NumFormat("  " & FF2, F(i, j))
                ' The reported reaction is cleared, so it cannot appear again in the imbalance
                ' list or in the beam sums.
                F(i, j) = 0
            End If
        Next j
        If nnv <> 0 Then AggiungiRiga(Txt, riga)
    Next i
    'gestione squilibri nodali (con segno cambiato) relativi ai nodi di estremità delle aste non vincolati
    'che hanno numero di nodo superiore ad NL
    If SommaFzR = 1 Then
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "SQUILIBRIO NEI NODI")
        AggiungiRiga(Txt, "")
        If SistInt Then
            AggiungiRiga(Txt, "nodo        Fx (kN)      Fy (kN)      M (kNm)")
            AggiungiRiga(Txt, "")
        Else
            AggiungiRiga(Txt, "nodo        Fx (t)       Fy (t)       M (tm)")
            AggiungiRiga(Txt, "")
        End If
        For i = 1 To IZ
            nnv = 0
            riga = ""
            For j = 1 To 3
                If N(i, j) > NL And Math.Abs(F(i, j)) > 0.01 Then
                    kz1(j) = 1
                Else
                    kz1(j) = 0
                End If
                nnv = nnv + kz1(j)
            Next j
            If nnv <> 0 Then
                riga = riga & NumFormat("###  ", i)
                For j = 1 To 3
                    If kz1(j) = 0 Then
                        riga = riga & "         ----"
                    Else
                        riga = riga & NumFormat("  " & FF2, F(i, j))
                    End If
                Next j
                AggiungiRiga(Txt, riga)
            End If
        Next i
    End If
    If KZ > 0 Then
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "AZIONI SUI VINCOLI MUTUI (TRAVERSI ORIZZONTALI)")
        AggiungiRiga(Txt, "")
        nv = 0
        i = 0
        ' Walks the zero-separated NI list to find the largest number of nodes on any beam. w
        ' starts at -1 because the closing 0 is counted too. Example: NI = 3,4,0,7,8,9,0 gives 2,
        ' then 3, so nv=3.
        For k = 1 To KZ
            w = -1
            Do
                i = i + 1
                w = w + 1
            Loop Until NI(i) = 0
            If w > nv Then nv = w
        Next k
        riga = "traverso"
        ' The header holds at most four node/force pairs, because the rows below wrap after four
        ' nodes.
        For w = 1 To Math.Min(nv, 4)
            If SistInt Then
                riga = riga & "   nodo   Fx (kN)"
            Else
                riga = riga & "   nodo   Fx (t) "
            End If
        Next w
        AggiungiRiga(Txt, riga)
        AggiungiRiga(Txt, "")
        For k = 1 To KZ
            ' The nodes of beam k are found as those whose horizontal equation number N(i,1)
            ' equals PI(k), not from NI. Beams with PI(k) not positive are skipped.
            If PI(k) > 0 Then
                SommaFzR = 0
                ww = 0
                For i = 1 To IZ
                    If N(i, 1) = PI(k) Then
                        If ww = 0 Then
                            riga = NumFormat("  ###      ", k)
                        End If
                        ww = ww + 1
                        ' On the fifth node the row is flushed and a new indented row starts with
                        ' this node as its first entry. Example: six nodes give a row of four and
                        ' a row of two.
                        If ww = 5 Then
                            AggiungiRiga(Txt, riga)
                            riga = "           "
                            ww = 1
                        End If
                        SommaFzR = SommaFzR + F(i, 1)
                        riga = riga & NumFormat("###", i)
                        riga = riga & NumFormat(FF2 & "   ", F(i, 1))
                    End If
                Next i
                AggiungiRiga(Txt, riga)
                ' The sum of the horizontal forces on the beam's nodes is shown only when its size
                ' is above 0.01.
                If Math.Abs(SommaFzR) > 0.01 Then
                    If SistInt Then
                        AggiungiRiga(Txt, NumFormat("           squilibrio =######.## kN", SommaFzR))
                    Else
                        AggiungiRiga(Txt, NumFormat("           squilibrio =#####.### t", SommaFzR))
                    End If
                End If
            End If
        Next k
    End If
End Sub
''' <summary>
''' Combines modal results by the square root of the sum of squares. The static arrays keep the
''' running sums between calls. Oper 0 sizes the arrays with ReDim without Preserve, which sets them
''' to zero, and then adds the current mode. Oper 1 only adds. Any larger Oper takes the roots and
''' writes them back into R and the member arrays without adding the current values, so the last
''' mode must be added with Oper 1 first. Example: M1 values 3 and 4 from two modes give 9+16=25,
''' and then 5.
''' </summary>
Sub SommaModiGen(ByRef Oper As Integer, ByRef JZ As Integer, ByRef NZ As Integer, ByRef R() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef N1() As Double, ByRef N2() As Double)
    'routine per la somma dei contributi della generica proprietà prodotti dai vari modi attraverso la regola SQRSS
    'se Oper = 0 allora azzera i contatori e somma ma non fare la radice quadrata
    'se Oper = 1 allora somma ma non fare la radice quadrata
    'se Oper = 2 trasferisci da+al parametro dopo aver calcolato la radice quadrata
    Static SumNz() As Double, SumM1() As Double, SumM2() As Double, SumT1() As Double, SumT2() As Double, SumN1() As Double, SumN2() As Double
    Dim j As Integer, k As Integer, l As Integer
    ' The sum arrays exist only after an Oper 0 call, so each new combination must start with Oper
    ' 0.
    If Oper = 0 Then
        ReDim SumNz(NZ), SumM1(JZ), SumM2(JZ), SumT1(JZ), SumT2(JZ), SumN1(JZ), SumN2(JZ)
    End If
    If Oper <= 1 Then
        For k = 1 To NZ
            SumNz(k) = SumNz(k) + R(k) ^ 2
        Next k
        For l = 1 To JZ
            SumM1(l) = SumM1(l) + M1(l) ^ 2
            SumM2(l) = SumM2(l) + M2(l) ^ 2
            SumT1(l) = SumT1(l) + T1(l) ^ 2
            SumT2(l) = SumT2(l) + T2(l) ^ 2
            SumN1(l) = SumN1(l) + N1(l) ^ 2
            SumN2(l) = SumN2(l) + N2(l) ^ 2
        Next l
    Else
        ' The combined values are never negative, so the sign of each modal value is lost.
        For k = 1 To NZ
            SumNz(k) = Math.Sqrt(SumNz(k))
            R(k) = SumNz(k)
        Next k
        For l = 1 To JZ
            SumM1(l) = Math.Sqrt(SumM1(l))
            SumM2(l) = Math.Sqrt(SumM2(l))
            SumT1(l) = Math.Sqrt(SumT1(l))
            SumT2(l) = Math.Sqrt(SumT2(l))
            SumN1(l) = Math.Sqrt(SumN1(l))
            SumN2(l) = Math.Sqrt(SumN2(l))
            M1(l) = SumM1(l)
            M2(l) = SumM2(l)
            T1(l) = SumT1(l)
            T2(l) = SumT2(l)
            N1(l) = SumN1(l)
            N2(l) = SumN2(l)
        Next l
    End If
End Sub
End Module
