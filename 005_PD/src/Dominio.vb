' Builds the resistance domain of a rectangular reinforced concrete section under axial force and
' bending about both axes, then writes selected results to a text report. CalcolaDominio places
' the bars once. For each of 101 neutral-axis angles it rotates the bars and concrete strips into
' a frame whose y1 axis is normal to the neutral axis, sweeps 151 plane strain states, and sums
' steel and concrete forces and moments in the original x,y axes. SezioneDominio cuts that filled
' grid at a given axial force by linear interpolation. SalvaSezioneDominio prints four angle
' slices plus three such cuts with a fitted interaction exponent. Strains are positive in
' compression and negative in tension for both materials.
Imports System.Math

Module Dominio
  ''' <summary>
  ''' Fills DomMMN for the given section and bars. The sizes 100 and 150 are fixed here, and the
  ''' point layout depends on them: point 0 is pure tension, points 1..100 keep the top fibre at
  ''' EpsCu, and points 101..150 pivot around EpsC2. EpsCu, EpsC2, fyd and fcd are not parameters;
  ''' they are read from the enclosing scope.
  ''' </summary>
  Sub CalcolaDominio(ByVal Rett1 As Rettangolo, ByVal Armatura As ArmaturaRettangolo, ByRef DomMMN As DominioResistenzaMMN)

    Dim b, h, c As Short
    Dim nBarre As Short
    Dim Arm() As Barra
    Dim EleCls() As StrisciaCls
    Dim hCLs As Single
    Dim alfa As Single
    Dim x, yN, EpsG, EpsC, Chi As Single
    Dim NumAngoli, NumPunti As Single
    Dim i As Short
    Dim j As Short
    Dim k As Short

    'inizializzazione delle variabili globali da assegnare!!!
    DomMMN.nAlfa = 100
    DomMMN.nPun = 150
    NumAngoli = DomMMN.nAlfa
    NumPunti = DomMMN.nPun
    '
    ReDim DomMMN.Mxcls(NumAngoli, NumPunti), DomMMN.Mycls(NumAngoli, NumPunti), DomMMN.Ncls(NumAngoli, NumPunti)
    ' Arrays run 0..nAlfa by 0..nPun inclusive, so they hold 101 x 151 entries. The concrete part
    ' of point 0 is never assigned and keeps the zero from ReDim.
    ReDim DomMMN.Mxacc(NumAngoli, NumPunti), DomMMN.Myacc(NumAngoli, NumPunti), DomMMN.Nacc(NumAngoli, NumPunti)
    ReDim DomMMN.Mx(NumAngoli, NumPunti), DomMMN.My(NumAngoli, NumPunti), DomMMN.N(NumAngoli, NumPunti)
    '

    'dati dalla sezione e dall'armatura
    b = Rett1.b
    h = Rett1.h
    c = Rett1.c
    '
    nBarre = 0
    ' DefinisciBarre re-dimensions Arm itself. Bars are indexed from 1 and slot 0 is unused.
    ReDim Arm(nBarre)
    DefinisciBarre(Armatura, b, h, c, nBarre, Arm)
    '

    'definisce elementi cls
    ReDim EleCls(100)
    '

    For i = 0 To NumAngoli
        '
        'definisce barre ruotate alfa*
        alfa = Math.PI / 2 * (-1 + 4 * i / NumAngoli)
        ' alfa runs from -pi/2 at i=0 to 3*pi/2 at i=100 in steps of pi/50, so i=25 is alfa=0 and
        ' i=50 is pi/2. EleCls has slots 0..100 and strips use 1..100. Point 0, computed next,
        ' uses EpsG=-1 and Chi=0, so every bar sits at the tensile clip and the concrete carries
        ' nothing.
        DefinisciBarreRuotate(alfa, nBarre, Arm)
        '
        'definisce elementi cls ruotati alfa*
        DefinisciElementiCls(alfa, b, h, 100, EleCls, hCLs)
        '

        'trazione pura
        MN_Acc(-1, 0, nBarre, Arm, fyd, DomMMN.Mxacc(i, 0), DomMMN.Myacc(i, 0), DomMMN.Nacc(i, 0))
        '
        'ciclo delle configurazioni con EpsC=EpsCu
        For j = 1 To 100
            ' x is the neutral-axis depth below the top fibre (y1 = hCLs/2), from hCLs/100 to
            ' hCLs. j starts at 1, so the curvature below never divides by zero.
            x = hCLs * j / 100
            ' yN is the neutral-axis ordinate in the rotated frame. Example j=50: x=hCLs/2, yN=0,
            ' Chi=2*EpsCu/hCLs and EpsG=0, so the axis passes through the centroid.
            yN = hCLs / 2 - x
            Chi = EpsCu / (hCLs / 2 - yN)
            ' EpsG is the strain at y1=0. It is chosen so that the strain Chi*(y1-yN) vanishes on
            ' the neutral axis and equals EpsCu at y1=hCLs/2.
            EpsG = -Chi * yN
            '
            'mex 1-j
            MN_Acc(EpsG, Chi, nBarre, Arm, fyd, DomMMN.Mxacc(i, j), DomMMN.Myacc(i, j), DomMMN.Nacc(i, j))
            ' Concrete uses the same strain plane with 100 strips. Steel and concrete results are
            ' stored separately and summed later.
            MN_Cls(EpsG, Chi, 100, EleCls, fcd, DomMMN.Mxcls(i, j), DomMMN.Mycls(i, j), DomMMN.Ncls(i, j))
            '
        Next

        '
        'ciclo delle configurazioni comprese tra EpsC=EpsC2 ed EpsC=EpsCu
        For k = 1 To NumPunti - 100
            ' These 50 states fill j=101..150, so this range depends on nPun being 150.
            j = k + 100
            EpsC = EpsC2 * k / (NumPunti - 100)
            ' EpsC is the bottom-fibre strain and rises from EpsC2/50 to EpsC2. With this Chi and
            ' the EpsG below, the strain equals EpsC2 at y1=hCLs/14, 3/7 of the height below the
            ' top, for every k. The top fibre reaches 1.75*EpsC2-0.75*EpsC. At k=50 Chi is zero,
            ' giving uniform EpsC2, which is pure compression.
            Chi = 1.75 * (EpsC2 - EpsC) / hCLs
            ' Check at the bottom fibre: EpsC2-Chi*(hCLs/14+hCLs/2) = EpsC2-Chi*4*hCLs/7 = EpsC.
            EpsG = EpsC2 - Chi * hCLs / 14

            'mex k-j
            MN_Acc(EpsG, Chi, nBarre, Arm, fyd, DomMMN.Mxacc(i, j), DomMMN.Myacc(i, j), DomMMN.Nacc(i, j))
            MN_Cls(EpsG, Chi, 100, EleCls, fcd, DomMMN.Mxcls(i, j), DomMMN.Mycls(i, j), DomMMN.Ncls(i, j))
            '

        Next
        '
        For j = 0 To NumPunti
            'sommatoria
            DomMMN.Mx(i, j) = DomMMN.Mxacc(i, j) + DomMMN.Mxcls(i, j)
            ' Totals cover every point, including point 0, where only the steel contributes.
            DomMMN.My(i, j) = DomMMN.Myacc(i, j) + DomMMN.Mycls(i, j)
            DomMMN.N(i, j) = DomMMN.Nacc(i, j) + DomMMN.Ncls(i, j)
        Next
    Next

  End Sub
  ''' <summary>
  ''' Cuts DomMMN at one axial force N0 and returns one Mx,My pair per angle. For each angle it
  ''' walks the points in order and interpolates linearly between the first point whose N exceeds
  ''' the target and the point before it.
  ''' </summary>
  Sub SezioneDominio(ByVal DomMMN As DominioResistenzaMMN, ByVal N0 As Single, ByRef DomMxMy As DominioResistenzaMxMy)

    Dim NumAngoli As Single
    Dim NumPunti As Single
    Dim i As Short
    Dim k As Short

    'estrae dal dominio M-N a NPun punti la sezione a Mx My costanti per gli NAlfa angoli
    '
    'dati
    NumAngoli = DomMMN.nAlfa
    NumPunti = DomMMN.nPun
    '
    'dimensiona e azzera
    ReDim DomMxMy.Mx(NumAngoli)
    ReDim DomMxMy.My(NumAngoli)
    ' N0 is multiplied by 1000 to match the grid's N units.
    DomMxMy.N = N0 * 1000 'in N
    '
    'salva numero di alfa
    DomMxMy.nAlfa = NumAngoli
    'calcola valori per N=N0
    If DomMxMy.N < DomMMN.N(0, 0) Or DomMxMy.N > DomMMN.N(0, NumPunti) Then
        'N0 non interno al range [Nmin,Nmax] del dominio
        For i = 0 To NumAngoli
            ' The range test uses angle 0 only: point 0 (pure tension) is the lower bound and
            ' point nPun (uniform EpsC2) the upper one. Outside that range every angle gets
            ' Mx=My=0.
            DomMxMy.Mx(i) = 0
            DomMxMy.My(i) = 0
        Next
    Else
        'N0 interno al range [Nmin,Nmax] del dominio
        For i = 0 To NumAngoli
            For k = 1 To NumPunti
                ' The comparison is strict, so a target exactly equal to the last point's N
                ' matches no k. That angle then keeps the zero from ReDim.
                If DomMxMy.N < DomMMN.N(i, k) Then
                    DomMxMy.Mx(i) = ValInterpolato(DomMMN.N(i, k - 1), DomMMN.Mx(i, k - 1), DomMMN.N(i, k), DomMMN.Mx(i, k), DomMxMy.N)
                    DomMxMy.My(i) = ValInterpolato(DomMMN.N(i, k - 1), DomMMN.My(i, k - 1), DomMMN.N(i, k), DomMMN.My(i, k), DomMxMy.N)
                    Exit For
                End If
            Next
        Next
    End If
    '
  End Sub

    ''' <summary>
    ''' Builds a fixed-width text report in Testo1 and writes it to Fout through SalvaOutput.
    ''' DomMxMy is read only at indices 1 to 3, so the caller must have filled those three cuts.
    ''' </summary>
    Sub SalvaSezioneDominio(ByVal DomMMN As DominioResistenzaMMN, ByVal DomMxMy() As DominioResistenzaMxMy, ByVal Rett1 As Rettangolo, ByVal Armatura As ArmaturaRettangolo, ByVal Fout As String)

        Dim NumAngoli, NumPunti As Single
        Dim b, c, h, k, kk_0, kk_1, kk_2 As Short
        Dim N0 As Single
        Dim Testo1 As Testo
        Dim Riga As String

        NumAngoli = DomMMN.nAlfa
        NumPunti = DomMMN.nPun
        b = Rett1.b
        h = Rett1.h
        c = Rett1.c

        '
        ReDim Testo1.a(0)
        Testo1.NumRighe = 0
        Testo1.RigaCorr = 0

        '
        Riga = " aaaaaaaaaaa bbbbbbbbbbb ccccccccccc ddddddddddd eeeeeeeeeee fffffffffff ggggggggggg hhhhhhhhhhh iiiiiiiiiii"
        ' The first line is a column ruler of nine 12-character fields, matching the width of each
        ' NumFormat value in the rows below.
        AggiungiRiga(Testo1, Riga)
        AggiungiRiga(Testo1, "")
        Riga = "     Dominio     Mx,My,N"
        AggiungiRiga(Testo1, Riga)
        Riga = "        Dati     sezione"
        AggiungiRiga(Testo1, Riga)
        Riga = "        b = " & NumFormat("############          mm", b) & "        h = " & NumFormat("############          mm", h) & "        c = " & NumFormat("############          mm", c)
        AggiungiRiga(Testo1, Riga)
        Riga = "        Dati    armatura"
        AggiungiRiga(Testo1, Riga)
        Riga = " DbSpiSup = " & NumFormat("############          mm", Armatura.DbSpiSup) & "    NbSup = " & NumFormat("############", Armatura.NbSup) & "    DbSup = " & NumFormat("############          mm", Armatura.DbSup)
        AggiungiRiga(Testo1, Riga)
        Riga = "                                    " & "    NbPar = " & NumFormat("############", Armatura.NbPar) & "    DbPar = " & NumFormat("############          mm", Armatura.DbPar)
        AggiungiRiga(Testo1, Riga)
        Riga = " DbSpiInf = " & NumFormat("############          mm", Armatura.DbSpiInf) & "    NbInf = " & NumFormat("############", Armatura.NbInf) & "    DbInf = " & NumFormat("############          mm", Armatura.DbInf)
        AggiungiRiga(Testo1, Riga)
        AggiungiRiga(Testo1, "")
        Riga = "     Dominio        Mx,N"
        AggiungiRiga(Testo1, Riga)
        Riga = "      Mx acc      My acc       N acc      Mx cls      My cls       N cls          Mx          My           N"
        AggiungiRiga(Testo1, Riga)

        ' Index nAlfa/4 is alfa=0 and 3*nAlfa/4 is alfa=pi, the two signs of bending about x. With
        ' nAlfa=100 these indices are 25 and 75.
        kk_1 = NumAngoli / 4
        For k = 0 To NumPunti
            ' Moments are divided by 1e6 and forces by 1e3. With N in N, as SezioneDominio states,
            ' forces print in kN.
            Riga = NumFormat("########.###", DomMMN.Mxacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Myacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Nacc(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mxcls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Mycls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Ncls(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mx(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.My(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.N(kk_1, k) / 1000)
            AggiungiRiga(Testo1, Riga)
        Next
        kk_1 = 3 * NumAngoli / 4
        For k = 0 To NumPunti
            Riga = NumFormat("########.###", DomMMN.Mxacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Myacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Nacc(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mxcls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Mycls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Ncls(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mx(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.My(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.N(kk_1, k) / 1000)
            AggiungiRiga(Testo1, Riga)
        Next
        '
        AggiungiRiga(Testo1, "")
        Riga = "     Dominio        My,N"
        AggiungiRiga(Testo1, Riga)
        Riga = "      Mx acc      My acc       N acc      Mx cls      My cls       N cls          Mx          My           N"
        AggiungiRiga(Testo1, Riga)

        '
        kk_1 = NumAngoli / 2
        ' Index nAlfa/2 is alfa=pi/2 and nAlfa is alfa=3*pi/2, the two signs of bending about y.
        For k = 0 To NumPunti
            Riga = NumFormat("########.###", DomMMN.Mxacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Myacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Nacc(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mxcls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Mycls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Ncls(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mx(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.My(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.N(kk_1, k) / 1000)
            AggiungiRiga(Testo1, Riga)
        Next
        kk_1 = NumAngoli
        For k = 0 To NumPunti
            Riga = NumFormat("########.###", DomMMN.Mxacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Myacc(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Nacc(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mxcls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Mycls(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.Ncls(kk_1, k) / 1000) & _
            NumFormat("########.###", DomMMN.Mx(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.My(kk_1, k) / 1000000) & NumFormat("########.###", DomMMN.N(kk_1, k) / 1000)
            AggiungiRiga(Testo1, Riga)
        Next
        '
        AggiungiRiga(Testo1, "")
        Riga = "     Dominio       Mx,My"
        AggiungiRiga(Testo1, Riga)
        '
        For kk_2 = 1 To 3
            'n.b. uso N0 solo come avanzamento: non corrisponde piu' a N0
            N0 = DomMxMy(kk_2).N
            AggiungiRiga(Testo1, "")
            Riga = "        N = " & NumFormat("########.###", N0 / 1000) & "          kN"
            AggiungiRiga(Testo1, Riga)
            Riga = "          Mx          My   esponente"
            AggiungiRiga(Testo1, Riga)

            For kk_0 = 0 To NumAngoli
                ' The exponent fits |Mx/Mx0|^a+|My/My0|^a=1. Mx0 is the cut's value at alfa=0 and
                ' My0 its value at alfa=pi/2.
                Riga = NumFormat("########.###", DomMxMy(kk_2).Mx(kk_0) / 1000000) & NumFormat("########.###", DomMxMy(kk_2).My(kk_0) / 1000000) & _
                NumFormat("########.###", Esponente(DomMxMy(kk_2).Mx(kk_0) / DomMxMy(kk_2).Mx(NumAngoli / 4), DomMxMy(kk_2).My(kk_0) / DomMxMy(kk_2).My(NumAngoli / 2)))
                AggiungiRiga(Testo1, Riga)
            Next
            '
        Next

        'scrive Testo1
        SalvaOutput(Testo1, Fout)

    End Sub
    ''' <summary>
    ''' Places bars in coordinates centred on the section's centre, with c the distance from each
    ''' face to the bar centres. The order is: top-left corner, top intermediates left to right,
    ''' top-right, bottom-left, bottom intermediates, bottom-right, then side bars in left/right
    ''' pairs from the top down. Bars occupy indices 1..nBarre.
    ''' </summary>
    Sub DefinisciBarre(ByVal Armatura As ArmaturaRettangolo, ByVal b As Short, ByVal h As Short, ByVal c As Short, ByRef nBarre As Short, ByRef Arm() As Barra)

        Dim dx As Single
        Dim n As Short
        Dim jj As Short

        'barre verticali sup dx sx inf
        nBarre = 4 + Armatura.NbSup + Armatura.NbInf + 2 * Armatura.NbPar
        ReDim Arm(nBarre)

        Arm(1).Db = Armatura.DbSpiSup
        Arm(1).x = -b / 2 + c
        Arm(1).y = h / 2 - c
        'barre superiori
        n = 1
        If Armatura.NbSup > 0 Then
            ' Intermediate bars split the span between corners into NbSup+1 equal gaps. Example
            ' b=300, c=40, NbSup=2: dx=220/3, so x = -110, -36.7, 36.7, 110.
            dx = (b - 2 * c) / (Armatura.NbSup + 1)
            For jj = 1 To Armatura.NbSup
                n = n + 1
                Arm(n).Db = Armatura.DbSup
                Arm(n).x = Arm(n - 1).x + dx
                Arm(n).y = Arm(n - 1).y
            Next
        End If
        '
        n = n + 1
        Arm(n).Db = Armatura.DbSpiSup
        Arm(n).x = -Arm(1).x
        Arm(n).y = Arm(1).y
        n = n + 1
        Arm(n).Db = Armatura.DbSpiInf
        Arm(n).x = Arm(1).x
        Arm(n).y = -Arm(1).y
        If Armatura.NbInf > 0 Then
            dx = (b - 2 * c) / (Armatura.NbInf + 1)
            For jj = 1 To Armatura.NbInf
                n = n + 1
                Arm(n).Db = Armatura.DbInf
                Arm(n).x = Arm(n - 1).x + dx
                Arm(n).y = Arm(n - 1).y
            Next
        End If
        n = n + 1
        Arm(n).Db = Armatura.DbSpiInf
        Arm(n).x = -Arm(1).x
        Arm(n).y = Arm(n - 1).y
        If Armatura.NbPar > 0 Then
            ' Side bars split h-2c into NbPar+1 gaps, measured down from the top corner, so they
            ' never land on a corner.
            dx = (h - 2 * c) / (Armatura.NbPar + 1)
            For jj = 1 To Armatura.NbPar
                n = n + 1
                Arm(n).Db = Armatura.DbPar
                Arm(n).x = Arm(1).x
                Arm(n).y = Arm(1).y - dx * jj
                n = n + 1
                Arm(n).Db = Armatura.DbPar
                Arm(n).x = -Arm(1).x
                Arm(n).y = Arm(1).y - dx * jj
            Next
        End If
        '
        For jj = 1 To nBarre
            ' Area from diameter: Db=20 gives about 314.16.
            Arm(jj).A = Math.PI * Arm(jj).Db ^ 2 / 4
        Next
    End Sub
    ''' <summary>
    ''' Writes rotated coordinates into x1,y1 and leaves x,y untouched. MN_Acc needs both: y1 for
    ''' strain and x,y for moments.
    ''' </summary>
    Sub DefinisciBarreRuotate(ByVal alfa As Single, ByVal nBarre As Short, ByRef Arm() As Barra)

        '
        Dim i As Short

        'barre (x,y) ruotate di alfa (x1,y1)
        For i = 1 To nBarre
            TrasformaCoordinate(alfa, Arm(i).x, Arm(i).y, Arm(i).x1, Arm(i).y1)
        Next
        '
    End Sub

    ''' <summary>
    ''' Gives a fixed point's coordinates in axes turned by alfa. Example alfa=pi/2: x1=y, y1=-x.
    ''' Calling with -alfa undoes a rotation by alfa, as DefinisciElementiCls does.
    ''' </summary>
    Sub TrasformaCoordinate(ByVal alfa As Single, ByVal x As Single, ByVal y As Single, ByRef x1 As Single, ByRef y1 As Single)
        '
        Dim ca, sa As Single

        '
        ca = Cos(alfa)
        sa = Sin(alfa)
        x1 = x * ca + y * sa
        y1 = y * ca - x * sa
        '
    End Sub
    ''' <summary>
    ''' For a vertical line the slope is Infinito and the intercept -Infinito*xA, so (y-n)/m in
    ''' IntersecaContorno comes out close to xA.
    ''' </summary>
    Sub RettaPer2punti(ByVal xA As Single, ByVal yA As Single, ByVal xB As Single, ByVal yB As Single, ByRef CoeffM As Single, ByRef CoeffN As Single)

        'trova coeff d'angolo m (con valore 1e20 se retta coincidente con y) e term. noto n con y=m*x+n della retta per i punti A e B
        If xB <> xA Then
            CoeffM = (yB - yA) / (xB - xA)
            CoeffN = yA - xA * CoeffM
        Else
            CoeffM = Infinito
            CoeffN = -Infinito * xA
        End If

    End Sub
    ''' <summary>
    ''' xP and yP need nLati+1 entries, with the last repeating the first, because edge i runs from
    ''' vertex i to vertex i+1. If no edge straddles y, x1 stays at Infinito and x2 at -Infinito.
    ''' </summary>
    Sub IntersecaContorno(ByVal nLati As Short, ByVal xP() As Single, ByVal yP() As Single, ByVal y As Single, ByRef x1 As Single, ByRef x2 As Single)
        '
        ' Poligoni convessi e concavi:
        ' determina le linee che intersecano una retta parallela all'asse x con y=costante
        '   nLati=numero di lati del poligono
        '   vertici con coordinate xP(i) yP(i)
        ' x1 e x2 gli estremi dei segmenti di retta che intersecano il contorno
        '
        Dim i As Short
        Dim xx As Single
        Dim m, n As Single
        '
        x1 = Infinito
        x2 = -Infinito
        ' The strict inequalities skip horizontal edges and any edge whose end lies exactly at y.
        For i = 0 To nLati - 1
            ' determina solo i segmnenti che hanno un estremo dentro la y assegnata
            If (y > Math.Min(yP(i), yP(i + 1))) And (y < Math.Max(yP(i), yP(i + 1))) Then
                ' determina l'equazione della retta che contiene il lato: coeff m e n di y=m*x+n
                RettaPer2punti(xP(i), yP(i), xP(i + 1), yP(i + 1), m, n)
                ' determina le intersezioni
                If m <> 0 Then ' lato non parallelo a y=costante
                    ' For a vertical edge xx=(y+Infinito*xA)/Infinito, which is about xA when
                    ' Infinito is large compared with y.
                    xx = (y - n) / m
                Else ' lato parallelo a y=costante
                    xx = Infinito
                End If
                ' For a rectangle two edges cross, and min and max give the chord's left and right
                ' ends.
                x1 = Math.Min(x1, xx)
                x2 = Math.Max(x2, xx)
            End If
        Next
        '
    End Sub
    ''' <summary>
    ''' Splits the rotated rectangle into nEleCls horizontal strips in the rotated frame. Each strip
    ''' gets an area, a rotated centre x1C,y1C and its centre xC,yC back in section axes. h1 returns
    ''' the rotated height, which CalcolaDominio uses as hCLs. nEleCls must be even, and EleCls
    ''' needs at least nEleCls+1 slots.
    ''' </summary>
    Sub DefinisciElementiCls(ByVal alfa As Single, ByVal b As Single, ByVal h As Single, ByVal nEleCls As Single, ByRef EleCls() As StrisciaCls, ByRef h1 As Single)

        Dim dy As Single
        Dim i, j, jj, jjj As Short
        Dim Xsr(3), Ysr(3), Xr(4), Yr(4) As Single
        '
        TrasformaCoordinate(alfa, -b / 2, h / 2, Xsr(0), Ysr(0))
        TrasformaCoordinate(alfa, b / 2, h / 2, Xsr(1), Ysr(1))
        TrasformaCoordinate(alfa, b / 2, -h / 2, Xsr(2), Ysr(2))
        TrasformaCoordinate(alfa, -b / 2, -h / 2, Xsr(3), Ysr(3))
        '
        j = 0
        For i = 1 To 3
            ' Finds the highest rotated corner; on a tie the lower index wins.
            If Ysr(i) > Ysr(j) Then j = i
        Next
        '
        For i = 0 To 3
            ' Copies the corners starting from the highest while keeping their order around the
            ' outline. Xr(4)=Xr(0) then closes the outline for IntersecaContorno.
            jj = j + i
            If jj > 3 Then jj = jj - 4
            Xr(i) = Xsr(jj)
            Yr(i) = Ysr(jj)
        Next
        '
        Xr(4) = Xr(0)
        Yr(4) = Yr(0)
        '
        h1 = 2 * Yr(0) 'elementi cls per y > 0!!!
        ' The rectangle is symmetric about its centre, so the lowest corner lies at -Yr(0). Hence
        ' h1=2*Yr(0) and dy=h1/nEleCls. Example alfa=0: h1=h and dy=h/100.
        dy = Yr(0) / (nEleCls / 2)
        For i = 1 To nEleCls / 2
            '
            EleCls(i).y1C = Yr(0) * (nEleCls / 2 - i + 0.5) / (nEleCls / 2)
            ' With n=100, strip 1 is centred at 0.99*Yr(0) and strip 50 at 0.01*Yr(0). The area is
            ' the chord at mid-height times dy.
            IntersecaContorno(4, Xr, Yr, EleCls(i).y1C, EleCls(i).x1, EleCls(i).x2)
            EleCls(i).x1C = (EleCls(i).x1 + EleCls(i).x2) / 2
            EleCls(i).Dy = dy
            EleCls(i).A = (EleCls(i).x2 - EleCls(i).x1) * dy
            TrasformaCoordinate(-alfa, EleCls(i).x1C, EleCls(i).y1C, EleCls(i).xC, EleCls(i).yC)
            '
            jjj = nEleCls + 1 - i
            ' Lower strips come from point symmetry: strip n+1-i is strip i turned by 180 degrees,
            ' so every coordinate changes sign and the chord ends swap. The strips end up numbered
            ' 1 (top) to n (bottom).
            EleCls(jjj).x1 = -EleCls(i).x2
            EleCls(jjj).x2 = -EleCls(i).x1
            EleCls(jjj).xC = -EleCls(i).xC
            EleCls(jjj).yC = -EleCls(i).yC
            EleCls(jjj).x1C = -EleCls(i).x1C
            EleCls(jjj).y1C = -EleCls(i).y1C
            EleCls(jjj).Dy = EleCls(i).Dy
            EleCls(jjj).A = EleCls(i).A
            '
        Next
        '
    End Sub
    ''' <summary>
    ''' Sums bar forces for the strain plane EpsG+Chi*y1. Strain uses the rotated y1, while moments
    ''' use the original x,y, so results at different angles share the same axes. Mx is the sum of
    ''' force times y; My is minus the sum of force times x.
    ''' </summary>
    Sub MN_Acc(ByVal EpsG As Single, ByVal Chi As Single, ByVal nBarre As Short, ByVal Arm() As Barra, ByVal fyd As Single, ByRef Mxacc As Single, ByRef Myacc As Single, ByRef Nacc As Single)

        '
        Dim i As Short
        Dim Eps, Sig, dA As Single
        '
        'inizializza
        Mxacc = 0
        Myacc = 0
        Nacc = 0
        '
        For i = 1 To nBarre
            'acc
            Eps = EpsG + Chi * Arm(i).y1
            Sig = SigmaAcc(Eps, fyd)
            'calcola integrali
            dA = Sig * Arm(i).A
            ' dA holds a force (stress times area), not an area.
            Nacc = Nacc + dA
            Mxacc = Mxacc + dA * Arm(i).y
            Myacc = Myacc - dA * Arm(i).x
        Next
    End Sub
    ''' <summary>
    ''' Same integration as MN_Acc, applied to concrete strips. Strain uses y1C and moments use
    ''' xC,yC, so each strip acts as if all its area sat at its centre.
    ''' </summary>
    Sub MN_Cls(ByVal EpsG As Single, ByVal Chi As Single, ByVal nEleCls As Short, ByVal EleCls() As StrisciaCls, ByVal fcd As Single, ByRef Mxcls As Single, ByRef Mycls As Single, ByRef Ncls As Single)

        '
        Dim i As Short
        Dim Eps, Sig, dA As Single
        '
        'inizializza
        Mxcls = 0
        Mycls = 0
        Ncls = 0
        '
        For i = 1 To nEleCls
            'cls
            Eps = EpsG + Chi * EleCls(i).y1C
            Sig = SigmaCls(Eps, fcd)
            'calcola integrali
            dA = Sig * EleCls(i).A
            Ncls = Ncls + dA
            Mxcls = Mxcls + dA * EleCls(i).yC
            Mycls = Mycls - dA * EleCls(i).xC
        Next


    End Sub
    Function SigmaAcc(ByVal Eps, ByVal fyd) As Single
        ' Elastic-perfectly plastic steel: Es*Eps clipped to +-fyd. The pure-tension state Eps=-1
        ' gives -Es, which is clipped to -fyd whenever Es exceeds fyd.
        SigmaAcc = Eps * Es
        If SigmaAcc < -fyd Then
            SigmaAcc = -fyd
        ElseIf SigmaAcc > fyd Then
            SigmaAcc = fyd
        End If

    End Function
    Function SigmaCls(ByVal Eps, ByVal fcd) As Single

        '
        If Eps < 0 Then
            SigmaCls = 0
        ElseIf Eps < EpsC2 Then ' legge del diagramma parabola-rettangolo
            ' Parabola-rectangle law: zero in tension, a parabola up to EpsC2, then fcd. Example
            ' Eps=EpsC2/2 gives 0.5*1.5*fcd=0.75*fcd. At Eps=EpsC2 the parabola reaches fcd, so
            ' the law is continuous.
            SigmaCls = Eps / EpsC2 * (2 - Eps / EpsC2) * fcd
        Else
            SigmaCls = fcd
        End If
        '
    End Function
    ''' <summary>
    ''' Straight-line interpolation; an x outside [x1,x2] extrapolates.
    ''' </summary>
    Function ValInterpolato(ByVal x1, ByVal y1, ByVal x2, ByVal y2, ByVal x)
        '
        ValInterpolato = y1 + (y2 - y1) * (x - x1) / (x2 - x1)
        '
    End Function
    ''' <summary>
    ''' Bisection on a in [1,100] for |rapp1|^a+|rapp2|^a=1. For ratios below 1 the sum falls as a
    ''' grows, so a sum above 1 raises the lower bound. Example rapp1=rapp2=0.8: 2*0.8^a=1 gives
    ''' a=ln2/ln1.25, about 3.11. If the sum stays above 1 the result tends to 100; if it is already
    ''' at or below 1 at a=1, the result tends to 1.
    ''' </summary>
    Function Esponente(ByVal rapp1, ByVal rapp2)
        Dim a, llimin, llimax As Single

        llimin = 1
        llimax = 100
        Do
            a = (llimin + llimax) / 2
            If (Abs(rapp1) ^ a + Abs(rapp2) ^ a) > 1 Then
                llimin = a
            Else
                llimax = a
            End If

        Loop While llimax - llimin >= 0.00001
        ' The 99-wide interval is halved until it is under 1e-5, which takes 24 passes. The result
        ' is the last midpoint tried.
        Esponente = a
    End Function
End Module
