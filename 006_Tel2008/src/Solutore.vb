''' <summary>
''' Metodo degli spostamenti per il telaio piano generico: numerazione delle incognite, matrice di
''' rigidezza (traslazioni dei traversi KTT, termini misti KTA, resto in banda KAA), fattorizzazione,
''' soluzione, sollecitazioni d'estremità, sovrapposizione dei modi e piccole routine sulle matrici.
''' Unità: m, kN (t); E da N/mm2 (kg/cm2) a kN/m2 (t/m2), costante di Winkler x 1000.
''' </summary>
Module Solutore

    ''' <summary>
    ''' Fills N(node, dof) with unknown numbers, where 0 means not an unknown. NI holds KZ node
    ''' groups, each closed by a 0, and every node of group k gets PI(k) as its horizontal unknown,
    ''' so a traverse shares one translation. Each remaining free dof then gets the next number
    ''' after KZ, node by node in the order u, v, rotation.
    ''' </summary>
    Sub Incognite(ByVal IZ As Integer, ByVal JZ As Integer, ByVal KZ As Integer, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef V() As String, ByRef NI() As Integer, ByRef PI() As Integer, ByRef NodFond As Short, ByRef F_nodo() As Integer, ByRef N(,) As Integer, ByRef F_spo() As Integer, ByRef RigSol As Integer, ByRef NlatSol As Integer, ByRef gdls As Integer, ByRef mss As Integer)
        'numerazione delle incognite: prima le traslazioni dei traversi, poi nodo per nodo
        Dim i As Integer, j As Integer, k As Integer, l As Integer, ne As Integer, nmin As Integer, nmax As Integer
        Dim Cern As Boolean
        ' ReDim clears N, so every entry starts at 0 and only the loops below make it nonzero.
        ReDim N(IZ, 3)
        l = 0
        For k = 1 To KZ
            l = l + 1
            ' The increment before this loop steps over the previous group's closing 0, so NI must
            ' hold exactly KZ zero-terminated groups.
            Do While NI(l) <> 0
                N(NI(l), 1) = PI(k)
                l = l + 1
            Loop
        Next k
        ' Numbers 1..KZ are kept for traverse translations; any number above RigSol belongs to the
        ' banded block.
        RigSol = KZ : NlatSol = KZ
        ne = RigSol
        For i = 1 To IZ
            For j = 1 To 3
                ' Skips translations that already have a traverse number and any dof whose
                ' character in V is 1.
                If N(i, j) = 0 And Mid(V(i), j, 1) <> "1" Then
                    ' rotazione non numerata se tutte le aste vi giungono con una cerniera
                    Cern = (j = 3 And Mid(V(i), 3, 1) = "0")
                    For k = 1 To JZ
                        ' Any member end not released (C1 at the first end, C2 at the second, P at
                        ' both) needs the rotation.
                        If Estr(k, 1) = i And TA(k) <> "C1" And TA(k) <> "P" Then Cern = False
                        If Estr(k, 2) = i And TA(k) <> "C2" And TA(k) <> "P" Then Cern = False
                    Next k
                    If Not Cern Then
                        ne = ne + 1
                        N(i, j) = ne
                    End If
                End If
            Next j
        Next i
        gdls = ne
        ' ampiezza di banda sulle incognite non di traverso
        mss = 1
        For k = 1 To JZ
            nmin = gdls + 1 : nmax = 0
            For l = 1 To 2
                For j = 1 To 3
                    ne = N(Estr(k, l), j)
                    ' Traverse unknowns (1..RigSol) go to KTT and KTA, outside the band, so they
                    ' do not widen it.
                    If ne > RigSol Then
                        nmin = Math.Min(nmin, ne) : nmax = Math.Max(nmax, ne)
                    End If
                Next j
            Next l
            ' Example: band unknowns 5, 6, 7 at one end and 12, 13 at the other give 13 - 5 + 1 =
            ' 9. A member with none gives -gdls, which never raises mss.
            If nmax - nmin + 1 > mss Then mss = nmax - nmin + 1
        Next k
    End Sub

    ''' <summary>
    ''' Rigidezza (6x6) e forze d'incastro perfetto (6) dell'asta j nel riferimento locale, riferite ai
    ''' nodi: 1-3 = u, v, rotazione del primo estremo, 4-6 del secondo; x locale dal primo al secondo
    ''' estremo, y locale ruotato di 90 gradi in senso antiorario. Con Taglio la deformabilità a taglio.
    ''' </summary>
    Private Sub RigAsta(ByVal j As Integer, ByVal Taglio As Boolean, ByRef X() As Double, ByRef Y() As Double, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef NT() As Integer, ByRef TrRig(,) As Double, ByRef A() As Double, ByRef AT() As Double, ByRef I() As Double, ByRef E() As Double, ByRef G() As Double, ByRef K() As Double, ByRef B() As Double, ByRef P(,) As Double, ByRef KL(,) As Double, ByRef F0() As Double, ByRef c As Double, ByRef s As Double)
        Dim L As Double, l1 As Double, l2 As Double, Lf As Double, fE As Double, EE As Double, EI As Double, kw As Double
        Dim qx As Double, qy As Double, fi As Double, wp As Double, kb(4, 4) As Double
        Dim k0(6, 6) As Double, f(6) As Double, T(6, 6) As Double
        Dim ib() As Integer = {0, 2, 3, 5, 6}
        Dim m As Integer, n As Integer
        L = Math.Sqrt((X(Estr(j, 2)) - X(Estr(j, 1))) ^ 2 + (Y(Estr(j, 2)) - Y(Estr(j, 1))) ^ 2)
        c = (X(Estr(j, 2)) - X(Estr(j, 1))) / L
        s = (Y(Estr(j, 2)) - Y(Estr(j, 1))) / L
        ' l1 and l2 stay 0 for types not ending in R, so Lf equals L.
        If Right(TA(j), 1) = "R" Then l1 = TrRig(j, 1) : l2 = TrRig(j, 2)
        Lf = L - l1 - l2
        If Info.SistInt Then fE = 1000 Else fE = 10
        EE = E(j) * fE
        EI = EE * I(NT(j))
        ' kw stays 0 except for types starting with W; it selects the soil branch below and the
        ' soil terms on the rigid segments.
        If Left(TA(j), 1) = "W" Then kw = K(j) * 1000 * B(j)
        ' Projects the global load on the member axes. Example: a member rising vertically (c = 0,
        ' s = 1) gets qx = P(j,2) and qy = -P(j,1).
        qx = P(j, 1) * c + P(j, 2) * s
        qy = -P(j, 1) * s + P(j, 2) * c
        ' parte deformabile: sforzo normale
        k0(1, 1) = EE * A(NT(j)) / Lf : k0(4, 4) = k0(1, 1) : k0(1, 4) = -k0(1, 1) : k0(4, 1) = -k0(1, 1)
        ' Example: qx = 10 over Lf = 4 gives f(1) = f(4) = -20, half the load at each end with the
        ' opposite sign.
        f(1) = -qx * Lf / 2 : f(4) = f(1)
        If kw > 0 Then
            ' trave su suolo alla Winkler: K = forze d'estremità per la soluzione omogenea
            RigWinkler(Lf, EI, kw, kb)
            ' wp is the uniform settlement that carries qy without bending; the homogeneous part
            ' must cancel it at both clamped ends, so the fixed-end forces are kb times (-wp, 0,
            ' -wp, 0).
            wp = qy / kw
            ' ib sends flexural indices 1..4 (v1, rot1, v2, rot2) to local positions 2, 3, 5, 6.
            For m = 1 To 4
                For n = 1 To 4
                    k0(ib(m), ib(n)) = kb(m, n)
                Next n
                f(ib(m)) = -(kb(m, 1) + kb(m, 3)) * wp
            Next m
        Else
            ' Without Taglio fi stays 0, which leaves the plain terms 4EI/Lf and 2EI/Lf.
            If Taglio Then fi = 12 * EI / (G(j) * fE * AT(NT(j)) * Lf ^ 2)
            EI = EI / (1 + fi)
            k0(2, 2) = 12 * EI / Lf ^ 3 : k0(2, 3) = 6 * EI / Lf ^ 2 : k0(3, 3) = (4 + fi) * EI / Lf
            k0(3, 6) = (2 - fi) * EI / Lf
            k0(5, 5) = k0(2, 2) : k0(2, 5) = -k0(2, 2) : k0(2, 6) = k0(2, 3) : k0(3, 5) = -k0(2, 3)
            k0(5, 6) = -k0(2, 3) : k0(6, 6) = k0(3, 3)
            For m = 2 To 6
                For n = 1 To m - 1
                    k0(m, n) = k0(n, m)
                Next n
            Next m
            ' Example with qy = -10 and Lf = 6: f(2) = f(5) = 30, f(3) = 30, f(6) = -30.
            f(2) = -qy * Lf / 2 : f(3) = -qy * Lf ^ 2 / 12 : f(5) = f(2) : f(6) = -f(3)
        End If
        ' tratti rigidi: v estremo deformabile = v nodo +/- l * rotazione nodo
        For m = 1 To 6 : T(m, m) = 1 : Next m
        ' Trasforma gives KL = T' k0 T and F0 = T' f on the node dofs; T is the identity when l1 =
        ' l2 = 0.
        T(2, 3) = l1 : T(5, 6) = -l2
        Trasforma(T, k0, f, KL, F0)
        ' carico e suolo sotto i tratti rigidi
        F0(1) = F0(1) - qx * l1 : F0(2) = F0(2) - qy * l1 : F0(3) = F0(3) - qy * l1 ^ 2 / 2
        F0(4) = F0(4) - qx * l2 : F0(5) = F0(5) - qy * l2 : F0(6) = F0(6) + qy * l2 ^ 2 / 2
        ' Soil under a rigid segment moves by v + x rot; integrating gives kw l, kw l^2/2 and kw
        ' l^3/3.
        KL(2, 2) = KL(2, 2) + kw * l1 : KL(3, 3) = KL(3, 3) + kw * l1 ^ 3 / 3
        KL(2, 3) = KL(2, 3) + kw * l1 ^ 2 / 2 : KL(3, 2) = KL(2, 3)
        KL(5, 5) = KL(5, 5) + kw * l2 : KL(6, 6) = KL(6, 6) + kw * l2 ^ 3 / 3
        KL(5, 6) = KL(5, 6) - kw * l2 ^ 2 / 2 : KL(6, 5) = KL(5, 6)
        ' cerniere: condensazione della rotazione d'estremità
        If TA(j) = "C1" Or TA(j) = "P" Then Condensa(KL, F0, 3)
        If TA(j) = "C2" Or TA(j) = "P" Then Condensa(KL, F0, 6)
    End Sub

    ''' <summary>
    ''' Eliminates dof h with zero end force there: K - K(:,h) K(h,:) / K(h,h), the same for F0. Row
    ''' and column h are then zeroed, so the 6x6 layout used in assembly is kept. KL(h,h) must be
    ''' nonzero.
    ''' </summary>
    Private Sub Condensa(ByRef KL(,) As Double, ByRef F0() As Double, ByVal h As Integer)
        Dim m As Integer, n As Integer
        For m = 1 To 6
            If m <> h Then
                For n = 1 To 6
                    If n <> h Then KL(m, n) = KL(m, n) - KL(m, h) * KL(h, n) / KL(h, h)
                Next n
                F0(m) = F0(m) - KL(m, h) * F0(h) / KL(h, h)
            End If
        Next m
        ' The released rotation then carries nothing from this member, in line with Incognite
        ' leaving it unnumbered when every member there is released.
        For m = 1 To 6
            KL(m, h) = 0 : KL(h, m) = 0
        Next m
        F0(h) = 0
    End Sub

    ''' <summary>
    ''' Rigidezza flessionale (v1, rot1, v2, rot2) della trave su suolo elastico: EI w'''' + kw w = 0,
    ''' w combinazione di e^(lambda(x-L)) e e^(-lambda x) per cos e sin di lambda x.
    ''' </summary>
    Private Sub RigWinkler(ByVal L As Double, ByVal EI As Double, ByVal kw As Double, ByRef kb(,) As Double)
        Dim lam As Double, a As Double, x As Double, g As Double, re As Double, im As Double, t As Double
        Dim D(4, 4) As Double, Fm(4, 4) As Double, Der(3, 4) As Double
        Dim m As Integer, n As Integer, e As Integer, q As Integer
        lam = (kw / (4 * EI)) ^ 0.25
        For e = 0 To 1
            x = e * L
            For n = 1 To 4
                ' derivate 0..3 di Re/Im di exp((a + i lam) x), fattore di scala per n = 1, 2
                If n <= 2 Then a = lam : g = Math.Exp(lam * (x - L)) Else a = -lam : g = Math.Exp(-lam * x)
                re = g * Math.Cos(lam * x) : im = g * Math.Sin(lam * x)
                For q = 0 To 3
                    If n Mod 2 = 1 Then Der(q, n) = re Else Der(q, n) = im
                    ' Multiplying re + i im by a + i lam gives the next derivative, so Der(q, n)
                    ' holds the q-th derivative of basis function n.
                    t = a * re - lam * im : im = a * im + lam * re : re = t
                Next q
            Next n
            For n = 1 To 4
                D(2 * e + 1, n) = Der(0, n) : D(2 * e + 2, n) = Der(1, n)
                ' forze sull'asta: V = EI w''' , M = EI w''
                Fm(2 * e + 1, n) = EI * Der(3, n) * (1 - 2 * e) : Fm(2 * e + 2, n) = EI * Der(2, n) * (2 * e - 1)
            Next n
        Next e
        ' kb = Fm D^-1, cioè D^T kb^T = Fm^T
        For m = 1 To 4
            For n = 1 To 4
                kb(m, n) = Fm(m, n)
            Next n
        Next m
        Dim Dt(4, 4) As Double
        ' Gauss-Jordan reduces Dt while the same steps act on the columns of kb, which are the
        ' rows of kb^T.
        For m = 1 To 4
            For n = 1 To 4
                Dt(m, n) = D(n, m)
            Next n
        Next m
        Dim piv As Integer
        ' Swapping rows q and piv of Dt means swapping columns q and piv of kb.
        For q = 1 To 4
            piv = q
            For m = q + 1 To 4
                If Math.Abs(Dt(m, q)) > Math.Abs(Dt(piv, q)) Then piv = m
            Next m
            For n = 1 To 4
                Swap(Dt(q, n), Dt(piv, n)) : Swap(kb(n, q), kb(n, piv))
            Next n
            ' Eliminates above and below the pivot, leaving Dt diagonal, so the final division
            ' ends the solve.
            For m = 1 To 4
                If m <> q Then
                    t = Dt(m, q) / Dt(q, q)
                    For n = 1 To 4
                        Dt(m, n) = Dt(m, n) - t * Dt(q, n)
                        kb(n, m) = kb(n, m) - t * kb(n, q)
                    Next n
                End If
            Next m
        Next q
        For q = 1 To 4
            For n = 1 To 4
                kb(n, q) = kb(n, q) / Dt(q, q)
            Next n
        Next q
    End Sub

    ''' <summary>Rigidezza (KG) e forze d'incastro (FG) dell'asta j nel riferimento globale.</summary>
    Private Sub RigAstaGlobale(ByVal j As Integer, ByVal Taglio As Boolean, ByRef X() As Double, ByRef Y() As Double, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef NT() As Integer, ByRef TrRig(,) As Double, ByRef A() As Double, ByRef AT() As Double, ByRef I() As Double, ByRef E() As Double, ByRef G() As Double, ByRef K() As Double, ByRef B() As Double, ByRef P(,) As Double, ByRef KG(,) As Double, ByRef FG() As Double, ByRef R(,) As Double)
        Dim KL(,) As Double, F0() As Double, c As Double, s As Double
        Dim m As Integer
        RigAsta(j, Taglio, X, Y, TA, Estr, NT, TrRig, A, AT, I, E, G, K, B, P, KL, F0, c, s)
        ' Local u = c X + s Y and v = -s X + c Y at each end; R is also returned so that CarSoll
        ' can rotate end forces back.
        ReDim R(6, 6)
        For m = 0 To 3 Step 3
            R(m + 1, m + 1) = c : R(m + 1, m + 2) = s
            R(m + 2, m + 1) = -s : R(m + 2, m + 2) = c : R(m + 3, m + 3) = 1
        Next m
        Trasforma(R, KL, F0, KG, FG)
    End Sub

    ''' <summary>Cambio di riferimento di un'asta: KOut = A' K A e fOut = A' f (matrici 6x6).</summary>
    Private Sub Trasforma(ByRef A(,) As Double, ByRef K(,) As Double, ByRef f() As Double, ByRef KOut(,) As Double, ByRef fOut() As Double)
        Dim m As Integer, n As Integer, h As Integer, r As Integer
        ReDim KOut(6, 6), fOut(6)
        For m = 1 To 6
            For n = 1 To 6
                For h = 1 To 6
                    For r = 1 To 6
                        KOut(m, n) = KOut(m, n) + A(h, m) * K(h, r) * A(r, n)
                    Next r
                Next h
                fOut(m) = fOut(m) + A(n, m) * f(n)
            Next n
        Next m
    End Sub

    Sub MatRigStruttura(ByVal DefTag As Boolean, ByVal VCed As Boolean, ByVal IZ As Integer, ByVal JZ As Integer, ByRef Estr(,) As Integer, ByRef TA() As String, ByRef NT() As Integer, ByRef TrRig(,) As Double, ByRef X() As Double, ByRef Y() As Double, ByRef KV(,) As Double, ByRef A() As Double, ByRef AT() As Double, ByRef I() As Double, ByRef K() As Double, ByRef B() As Double, ByRef E() As Double, ByRef G() As Double, ByRef N(,) As Integer, ByVal RigSol As Integer, ByVal mss As Integer, ByRef KTT(,) As Double, ByRef KTA(,) As Double, ByRef KAA(,) As Double)
        'assemblaggio della matrice di rigidezza della struttura
        Dim KG(,) As Double, FG() As Double, R(,) As Double, P(JZ, 2) As Double
        Dim j As Integer, m As Integer, nn As Integer, p1 As Integer, q1 As Integer
        For j = 1 To JZ
            RigAstaGlobale(j, DefTag, X, Y, TA, Estr, NT, TrRig, A, AT, I, E, G, K, B, P, KG, FG, R)
            For m = 1 To 6
                ' Local index m gives member end (m + 2) \ 3 and dof (m - 1) Mod 3 + 1; example m
                ' = 5 gives end 2, dof v.
                p1 = N(Estr(j, (m + 2) \ 3), (m - 1) Mod 3 + 1)
                For nn = 1 To 6
                    q1 = N(Estr(j, (nn + 2) \ 3), (nn - 1) Mod 3 + 1)
                    AggiungiK(RigSol, p1, q1, KG(m, nn), KTT, KTA, KAA)
                Next nn
            Next m
        Next j
        ' vincoli cedevoli
        If VCed Then
            For j = 1 To IZ
                For m = 1 To 3
                    ' Support springs go on the diagonal, and only for numbered dofs.
                    If KV(j, m) <> 0 Then AggiungiK(RigSol, N(j, m), N(j, m), KV(j, m), KTT, KTA, KAA)
                Next m
            Next j
        End If
    End Sub

    Private Sub AggiungiK(ByVal RigSol As Integer, ByVal p As Integer, ByVal q As Integer, ByVal v As Double, ByRef KTT(,) As Double, ByRef KTA(,) As Double, ByRef KAA(,) As Double)
        If p = 0 Or q = 0 Then Exit Sub
        ' KTA(p, q - RigSol) takes the traverse row and banded column terms; the mirrored terms
        ' are dropped because KTA serves both. KAA keeps only the upper half, at row p - RigSol
        ' and column q - p + 1. Example: RigSol = 2, p = 5, q = 7 gives KAA(3, 3).
        If q <= RigSol Then
            If p <= RigSol Then KTT(p, q) = KTT(p, q) + v
        ElseIf p <= RigSol Then
            KTA(p, q - RigSol) = KTA(p, q - RigSol) + v
        ElseIf q >= p Then
            KAA(p - RigSol, q - p + 1) = KAA(p - RigSol, q - p + 1) + v
        End If
    End Sub

    ''' <summary>
    ''' Fattorizza KAA (LDLt in banda, in posto), calcola Klat = KTT - KTA KAA^-1 KTA^T e ne pone in
    ''' KTT la fattorizzazione (memorizzata in banda piena). Err = 1 se la struttura è labile.
    ''' </summary>
    Sub Triangolarizza(ByVal RigSol As Integer, ByVal mss As Integer, ByRef KTT(,) As Double, ByRef KTA(,) As Double, ByRef KAA(,) As Double, ByRef Klat(,) As Double, ByRef Err As Integer)
        Dim nA As Integer, i As Integer, j As Integer, k As Integer
        Dim y() As Double, D(RigSol) As Double
        nA = UBound(KAA, 1)
        Err = 0
        FattBanda(KAA, nA, mss, Err)
        If Err = 0 Then
            For i = 1 To RigSol
                ' The original KTT diagonal is the reference for the singularity test on Klat.
                D(i) = KTT(i, i)
                ReDim y(nA)
                ' y = KAA^-1 times row i of KTA, from the factors just computed.
                For k = 1 To nA : y(k) = KTA(i, k) : Next k
                RisBanda(KAA, nA, mss, y, 0)
                For j = 1 To RigSol
                    Klat(i, j) = KTT(i, j)
                    For k = 1 To nA
                        ' Klat = KTT - KTA KAA^-1 KTA^T; KTT is read as a full matrix, which
                        ' AggiungiK fills in both triangles.
                        Klat(i, j) = Klat(i, j) - KTA(j, k) * y(k)
                    Next k
                Next j
            Next i
            ' Repacks Klat into band form of width RigSol and zeroes the unused tail. Example with
            ' RigSol = 3, i = 2: KTT(2,1) = Klat(2,2), KTT(2,2) = Klat(2,3), KTT(2,3) = 0.
            For i = 1 To RigSol
                For j = i To RigSol
                    KTT(i, j - i + 1) = Klat(i, j)
                Next j
                For j = RigSol - i + 2 To RigSol
                    KTT(i, j) = 0
                Next j
            Next i
            FattBanda(KTT, RigSol, RigSol, Err, D)
        End If
        If Err > 0 Then
            MsgBox("Esecuzione interrotta: la struttura è labile (matrice di rigidezza singolare)", vbExclamation, "Errore durante l'esecuzione del calcolo")
        End If
    End Sub

    ''' <summary>
    ''' In-place LDL^T on the upper band: K(i, 1) becomes D(i) and K(i, j - i + 1) the multiplier.
    ''' D0 defaults to the diagonal before factoring.
    ''' </summary>
    Private Sub FattBanda(ByRef K(,) As Double, ByVal n As Integer, ByVal mb As Integer, ByRef Err As Integer, Optional ByVal D0() As Double = Nothing)
        Dim i As Integer, j As Integer, l As Integer, c As Double
        If D0 Is Nothing Then ReDim D0(n) : For i = 1 To n : D0(i) = K(i, 1) : Next i
        For i = 1 To n
            ' pivot nullo o negativo rispetto al termine iniziale (per Klat quello di KTT): matrice singolare
            If K(i, 1) <= Math.Abs(D0(i)) * 0.000000001 Then
                K(i, 1) = 0 : Err = 1 : Exit Sub
            End If
            For j = i + 1 To Math.Min(n, i + mb - 1)
                c = K(i, j - i + 1) / K(i, 1)
                For l = j To Math.Min(n, i + mb - 1)
                    ' Later rows use the row i values before scaling, so each multiplier is stored
                    ' only after its own update loop.
                    K(j, l - j + 1) = K(j, l - j + 1) - c * K(i, l - i + 1)
                Next l
                K(i, j - i + 1) = c
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Solves L D L^T x = b in place on b(o + 1)..b(o + n) by a forward sweep, a division by D and
    ''' a backward sweep; o lets the banded unknowns follow the traverse ones in one vector.
    ''' </summary>
    Private Sub RisBanda(ByRef K(,) As Double, ByVal n As Integer, ByVal mb As Integer, ByRef b() As Double, ByVal o As Integer)
        Dim i As Integer, j As Integer
        For i = 1 To n
            For j = i + 1 To Math.Min(n, i + mb - 1)
                b(j + o) = b(j + o) - K(i, j - i + 1) * b(i + o)
            Next j
        Next i
        For i = 1 To n : b(i + o) = b(i + o) / K(i, 1) : Next i
        For i = n To 1 Step -1
            For j = i + 1 To Math.Min(n, i + mb - 1)
                b(i + o) = b(i + o) - K(i, j - i + 1) * b(j + o)
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Opz 0: P contiene i carichi e ne esce con gli spostamenti. Opz 2: le prime RigSol componenti di
    ''' P sono spostamenti assegnati, le altre si ricavano. Le matrici restano fattorizzate.
    ''' </summary>
    Sub RisolveK2(ByRef K1(,) As Double, ByRef KTA(,) As Double, ByRef KAA(,) As Double, ByVal mss As Integer, ByVal Opz As Integer, ByRef P() As Double, ByRef Err As Integer)
        Dim nT As Integer, nA As Integer, i As Integer, k As Integer
        Dim y() As Double
        nT = UBound(KTA, 1) : nA = UBound(KAA, 1)
        Err = 0
        For i = 1 To nA
            ' K1 is checked only for Opz 0, the only case that solves with it.
            If KAA(i, 1) = 0 Then Err = 1
        Next i
        If Opz = 0 Then
            For i = 1 To nT
                If K1(i, 1) = 0 Then Err = 1
            Next i
        End If
        If Err > 0 Then Exit Sub
        If Opz = 0 And nT > 0 Then
            ' y = KAA^-1 P_A is solved on a copy; P_T - KTA y is then the condensed load, and
            ' solving it with K1 leaves the traverse displacements in P(1..nT).
            y = P.Clone()
            RisBanda(KAA, nA, mss, y, nT)
            For i = 1 To nT
                For k = 1 To nA
                    P(i) = P(i) - KTA(i, k) * y(k + nT)
                Next k
            Next i
            RisBanda(K1, nT, nT, P, 0)
        End If
        ' Once the traverse displacements are known, whether solved or assigned, P_A - KTA^T x_T
        ' solved with KAA gives the rest. With nT = 0 only this step runs.
        For k = 1 To nA
            For i = 1 To nT
                P(k + nT) = P(k + nT) - KTA(i, k) * P(i)
            Next i
        Next k
        RisBanda(KAA, nA, mss, P, nT)
    End Sub

    Sub TermNoto(ByVal TraRig As Boolean, ByVal IZ As Integer, ByVal JZ As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef A() As Double, ByRef I() As Double, ByRef E() As Double, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef NT() As Integer, ByRef K() As Double, ByRef B() As Double, ByRef TrRig(,) As Double, ByRef N(,) As Integer, ByRef P(,) As Double, ByRef F(,) As Double, ByRef CurrP() As Double)
        'vettore dei carichi: forze nodali e forze d'incastro perfetto cambiate di segno
        Dim KG(,) As Double, FG() As Double, R(,) As Double
        Dim ii As Integer, j As Integer, m As Integer, ne As Integer
        For ii = 1 To IZ
            For j = 1 To 3
                ' CurrP is not cleared: forces are added to what it holds, and forces on
                ' unnumbered dofs are ignored.
                If N(ii, j) > 0 Then CurrP(N(ii, j)) = CurrP(N(ii, j)) + F(ii, j)
            Next j
        Next ii
        For j = 1 To JZ
            If P(j, 1) <> 0 Or P(j, 2) <> 0 Then
                ' A and E are passed again in the places of AT and G, which are not read with
                ' Taglio False.
                RigAstaGlobale(j, False, X, Y, TA, Estr, NT, TrRig, A, A, I, E, E, K, B, P, KG, FG, R)
                For m = 1 To 6
                    ne = N(Estr(j, (m + 2) \ 3), (m - 1) Mod 3 + 1)
                    If ne > 0 Then CurrP(ne) = CurrP(ne) - FG(m)
                Next m
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Sollecitazioni d'estremità: N positivo se di trazione, M positivo se tende le fibre a destra
    ''' percorrendo l'asta dal primo al secondo estremo, V = dM/dx. Toglie da SqF le forze che le
    ''' aste e i vincoli cedevoli ricevono dai nodi: restano le azioni sui vincoli e gli squilibri.
    ''' </summary>
    Sub CarSoll(ByVal DefTag As Boolean, ByVal TraRig As Boolean, ByVal IZ As Integer, ByRef V() As String, ByRef KV(,) As Double, ByVal JZ As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef A() As Double, ByRef AT() As Double, ByRef I() As Double, ByRef E() As Double, ByRef G() As Double, ByRef TA() As String, ByRef Estr(,) As Integer, ByRef NT() As Integer, ByRef K() As Double, ByRef B() As Double, ByRef TrRig(,) As Double, ByRef N(,) As Integer, ByRef P(,) As Double, ByRef SqF(,) As Double, ByRef RR() As Double, ByRef N1() As Double, ByRef V1() As Double, ByRef M1() As Double, ByRef N2() As Double, ByRef V2() As Double, ByRef M2() As Double)
        Dim KG(,) As Double, FG() As Double, R(,) As Double, F0() As Double, KG0(,) As Double
        Dim u(6) As Double, fg2(6) As Double, fl(6) As Double
        Dim ii As Integer, j As Integer, m As Integer, nn As Integer, ne As Integer
        For j = 1 To JZ
            ' The stiffness comes from this call, with DefTag; F0 comes from the next call,
            ' without shear.
            RigAstaGlobale(j, DefTag, X, Y, TA, Estr, NT, TrRig, A, AT, I, E, G, K, B, P, KG, FG, R)
            RigAstaGlobale(j, False, X, Y, TA, Estr, NT, TrRig, A, AT, I, E, G, K, B, P, KG0, F0, R)
            For m = 1 To 6
                ne = N(Estr(j, (m + 2) \ 3), (m - 1) Mod 3 + 1)
                If ne > 0 Then u(m) = RR(ne) Else u(m) = 0
            Next m
            For m = 1 To 6
                fg2(m) = F0(m)
                For nn = 1 To 6
                    fg2(m) = fg2(m) + KG(m, nn) * u(nn)
                Next nn
                ' fg2 = F0 + KG u is the member end force in global axes; the same R then rotates
                ' it to local axes.
                SqF(Estr(j, (m + 2) \ 3), (m - 1) Mod 3 + 1) -= fg2(m)
            Next m
            For m = 1 To 6
                fl(m) = 0
                For nn = 1 To 6
                    fl(m) = fl(m) + R(m, nn) * fg2(nn)
                Next nn
            Next m
            ' Tension at the first end points along local -x, so N1 = -fl(1) and N2 = fl(4).
            N1(j) = -fl(1) : V1(j) = fl(2) : M1(j) = -fl(3)
            N2(j) = fl(4) : V2(j) = -fl(5) : M2(j) = fl(6)
        Next j
        For ii = 1 To IZ
            For m = 1 To 3
                ' Only dofs marked C in V count as springs, with force KV times the displacement.
                If Mid(V(ii), m, 1) = "C" And N(ii, m) > 0 Then SqF(ii, m) -= KV(ii, m) * RR(N(ii, m))
            Next m
        Next ii
    End Sub

    Sub AzzeraMat(ByRef M(,) As Double)
        Array.Clear(M, 0, M.Length)
    End Sub

    ''' <summary>
    ''' Inviluppo dei modi: radice della somma dei quadrati (Rgrec Nothing) o combinazione quadratica
    ''' completa con i coefficienti Rgrec; ogni valore prende il segno che ha nel modo principale.
    ''' </summary>
    Private Function Sovrapposizione(ByRef RMod() As RisultatiGen, ByVal nMod As Integer, ByVal ModPrinc As Integer, ByVal Rgrec(,) As Double) As RisultatiGen
        Dim S As RisultatiGen, D As Array, c As Integer, k As Integer, i As Integer, j As Integer
        Dim ind() As Integer, Somma As Double, Segno As Double
        ' dimensioni dei risultati dei singoli modi
        With RMod(ModPrinc)
            ' vx, vy, rot and SqF take vx's bound, and the six member arrays take M1's bound.
            ReDim S.vx(UBound(.vx)), S.vy(UBound(.vx)), S.rot(UBound(.vx)), S.SqF(UBound(.vx), 3), _
                  S.M1(UBound(.M1)), S.M2(UBound(.M1)), S.V1(UBound(.M1)), S.V2(UBound(.M1)), S.N1(UBound(.M1)), S.N2(UBound(.M1)), _
                  S.Forza(UBound(.Forza)), S.SpAs(UBound(.SpAs)), S.SpRe(UBound(.SpAs)), S.R(UBound(.R))
        End With
        For c = 0 To 13
            ' D is the array held in S, so SetValue writes straight into the result.
            D = Campi(S)(c)
            For k = 0 To D.Length - 1
                ' indici del k-esimo elemento (SqF è l'unica matrice, con 4 colonne)
                If D.Rank = 1 Then ind = New Integer() {k} Else ind = New Integer() {k \ 4, k Mod 4}
                Somma = 0
                For i = 1 To nMod
                    If Rgrec Is Nothing Then
                        Somma = Somma + Campi(RMod(i))(c).GetValue(ind) ^ 2
                    Else
                        For j = 1 To nMod
                            Somma = Somma + Rgrec(i, j) * Campi(RMod(i))(c).GetValue(ind) * Campi(RMod(j))(c).GetValue(ind)
                        Next j
                    End If
                Next i
                Segno = Math.Sign(Campi(RMod(ModPrinc))(c).GetValue(ind))
                If Segno = 0 Then Segno = 1
                ' Max keeps a slightly negative CQC sum from failing. Example: SRSS of 3 and -4,
                ' with -4 in the principal mode, gives sqrt(25) = 5, stored as -5.
                D.SetValue(Segno * Math.Sqrt(Math.Max(Somma, 0)), ind)
            Next k
        Next c
        Return S
    End Function

    Private Function Campi(ByRef R As RisultatiGen) As Array()
        ' This order fixes the indices 0..13 used in Sovrapposizione.
        Return New Array() {R.R, R.SpAs, R.SpRe, R.SqF, R.Forza, R.vx, R.vy, R.rot, R.M1, R.M2, R.V1, R.V2, R.N1, R.N2}
    End Function

    Function SovrapposizioneSRSS(ByRef RMod() As RisultatiGen, ByVal IZ As Integer, ByVal JZ As Integer, ByVal NTr As Integer, ByVal NLat As Integer, ByVal NGdl As Integer, ByVal nMod As Integer, ByVal ModPrinc As Integer) As RisultatiGen
        Return Sovrapposizione(RMod, nMod, ModPrinc, Nothing)
    End Function

    Function SovrapposizioneCQC(ByRef RMod() As RisultatiGen, ByVal IZ As Integer, ByVal JZ As Integer, ByVal NTr As Integer, ByVal NLat As Integer, ByVal NGdl As Integer, ByVal nMod As Integer, ByVal ModPrinc As Integer, ByRef Rgrec(,) As Double) As RisultatiGen
        Return Sovrapposizione(RMod, nMod, ModPrinc, Rgrec)
    End Function

    Sub DuplicaMat(ByRef Orig(,) As Double, ByRef Dest(,) As Double, ByRef ER As Integer)
        ' Cloning a Double array copies the values, so Dest does not depend on Orig.
        Dest = Orig.Clone()
        ER = 0
    End Sub

    Sub ProdottoMat(ByRef A(,) As Double, ByRef B(,) As Double, ByRef C(,) As Double, ByRef ER As Integer)
        Dim i As Integer, j As Integer, k As Integer
        ER = 0
        ' Rows and columns at index 0 are not used; ReDim clears C, so the sums start at zero.
        If UBound(A, 2) <> UBound(B, 1) Then ER = 1 : Exit Sub
        ReDim C(UBound(A, 1), UBound(B, 2))
        For i = 1 To UBound(A, 1)
            For j = 1 To UBound(B, 2)
                For k = 1 To UBound(A, 2)
                    C(i, j) = C(i, j) + A(i, k) * B(k, j)
                Next k
            Next j
        Next i
    End Sub

    Sub Swap(ByRef a As Double, ByRef b As Double)
        Dim t As Double = a
        a = b : b = t
    End Sub

End Module
