Imports System.Math

Module Main
    ''' <summary>
    ''' Used as infinity for slopes and intersection bounds; it fits in a Single.
    ''' </summary>
    Const Infinito = 10 ^ 20
    'Approssimazione curva arco parabola (C2)
    Const EpsC2 = 0.002
    'Deformazione ultima cls (Cu2)
    Const EpsCu2 = 0.0035
    'Modulo elasticità acciaio (N/mm2)
    Const Es = 200000

    'N° di elementi per progetto a presso-flessione
    Const nEleCls = 100
    Const nAlfa = 50
    Const nPun = 150


    Sub main()

        Dim fcd As Single = 14.14
        Dim fyd As Single = 391.3

        Dim b, h As Int16
        b = 300 'cm
        h = 700 'cm
        Dim c As Int16
        c = 40 'cm: distanza dal bordo del baricentro dell'armatura

        Dim DatiArm As DatiArmatura
        DatiArm.DbSpiSup = 20 'cm: diametro spigolo armatura superiore
        DatiArm.NbSup = 3 'numero di armature intermedie armatura superiore
        DatiArm.DbSup = 20 'cm: diametro armatura superiore
        DatiArm.DbSpiInf = DatiArm.DbSpiSup 'cm: diametro spigolo armatura  inferiore
        DatiArm.NbInf = DatiArm.NbSup 'numero di armature intermedie armatura inferiore
        DatiArm.DbInf = DatiArm.DbSup 'cm: diametro armatura  inferiore
        DatiArm.NbPar = 2 'numero di armature intermedie armatura parete
        DatiArm.DbPar = 20 ' cm: diametro armatura parete

        Dim PathFile As String
        PathFile = "c:\ProvaPD09"

        Dim N0(3) As Single
        Dim i As Int16
        N0(1) = 0
        N0(2) = 500
        N0(3) = 1000

        Dim angolo As Single
        Dim alfa As Int16
        Dim ipun, ipun1 As Int16
        Dim nBarre As Int16
        nBarre = 0

        '####################################################
        'Dichiarazioni relative all'armatura e al Cls. compresso
        '####################################################
        Dim Arm(nBarre) As Barra
        ' Arm is passed ByRef because DefinisciBarre resizes it to the bar count it computes.
        Call DefinisciBarre(DatiArm, b, h, c, nBarre, Arm)

        Dim EleCls(nEleCls) As StrisciaCls

        Dim CA(nAlfa, nPun) As Single
        Dim Caxy(nAlfa, nPun) As Single
        Dim Caz(nAlfa, nPun) As Single

        Dim Ccx(nAlfa, nPun) As Single
        Dim Ccxy(nAlfa, nPun) As Single
        Dim Ccz(nAlfa, nPun) As Single

        Dim Cx(nAlfa, nPun) As Single
        Dim Cxy(nAlfa, nPun) As Single
        Dim Cz(nAlfa, nPun) As Single

        For alfa = 0 To nAlfa
            ' Steps of π/100. At alfa = 0 the strain varies along y, and at alfa = nAlfa it varies
            ' along x.
            angolo = (PI / 2) * alfa / nAlfa
            ' Bars and strips must be rotated before the rows of this angle, since MN_Acc and
            ' MN_Cls read the rotated coordinates.
            Call DefinisciBarreRuotate(angolo, nBarre, Arm)
            Call DefinisciElementiCls(angolo, b, h, nEleCls, EleCls)

            'distanza fra asse neutro e bordo più compresso
            Dim Xu As Single
            ' Depth of the rotated rectangle along the rotated y axis; for angles 0 to π/2 its top
            ' vertex lies at y = Xu/2. Angle 0 gives h and π/2 gives b.
            Xu = h * Cos(angolo) + b * Sin(angolo)
            Dim x, y As Single


            'caso a: Eps_u su bordo inferiore acciaio (armatura compressa piena)
            Dim Eps_G, Chi As Single
            ' Row 0 is pure tension. A uniform strain of -1 yields every bar at -fyd, and the
            ' concrete entries stay 0 because SigmaCls gives no stress in tension.
            Call MN_Acc(-1, 0, nBarre, Arm, fyd, Cx(alfa, 0), Cxy(alfa, 0), Cz(alfa, 0))

            For ipun = 1 To nEleCls
                x = (Xu * ipun) / nEleCls
                y = Xu / 2 - x
                ' Here x is the neutral axis depth below the compressed edge at y = Xu/2, so Chi =
                ' EpsCu2/x. The strain Eps_G + Chi*y is zero at y = Xu/2 - x and EpsCu2 on that
                ' edge. Example: Xu = 700 and ipun = 50 give x = 350, Chi = 1e-5 and Eps_G = 0.
                ' ipun = nEleCls puts the neutral axis on the lower edge.
                Chi = EpsCu2 / (Xu / 2 - y)
                Eps_G = -Chi * y
                Call MN_Acc(Eps_G, Chi, nBarre, Arm, fyd, Cx(alfa, ipun), Cxy(alfa, ipun), Cz(alfa, ipun))
                Call MN_Cls(Eps_G, Chi, nEleCls, EleCls, fcd, Ccx(alfa, ipun), Ccxy(alfa, ipun), Ccz(alfa, ipun))
            Next ipun

            '1.75*Eps_G+Chi*(Xu-14)=EpsC2
            'caso b: Eps_u su bordo compresso cls (armatura compresso tesa)
            Dim yF As Single
            For ipun = 1 To nAlfa
                ' Case b fills rows nEleCls+1 to nEleCls+nAlfa, that is 101 to 150. The arrays are
                ' filled to the end only because nEleCls + nAlfa equals nPun.
                ipun1 = ipun + nEleCls
                ' yF is the strain at the lower edge. It rises from EpsC2/nAlfa to EpsC2, reached at
                ' the last step. With Chi and Eps_G below, the strain at y = Xu/14 stays at EpsC2 and
                ' the top edge gets EpsC2 + 0.75*(EpsC2 - yF). Example: yF = 0.001 gives 0.00275 on
                ' top and 0.001 at the bottom. As yF tends to 0 this becomes 0.0035 and 0, the last
                ' state of case a, so the two cases join.
                yF = EpsC2 * ipun / nAlfa
                Chi = 1.75 * (EpsC2 - yF) / Xu
                Eps_G = EpsC2 - Chi * Xu / 14
                Call MN_Acc(Eps_G, Chi, nBarre, Arm, fyd, Cx(alfa, ipun1), Cxy(alfa, ipun1), Cz(alfa, ipun1))
                Call MN_Cls(Eps_G, Chi, nEleCls, EleCls, fcd, Ccx(alfa, ipun1), Ccxy(alfa, ipun1), Ccz(alfa, ipun1))
            Next ipun
        Next alfa

        Dim unFile As Int16
        unFile = FreeFile()

        '########################
        'Esportazione del dominio N,Mx
        '########################

        'Facce x
        '_______
        FileOpen(unFile, PathFile & "x.txt", OpenMode.Output)
        alfa = 0
        For i = 0 To nPun
            ' Each row holds steel Mx, My, N, then concrete Mx, My, N, for rows 0 to nPun of one
            ' angle.
            Write(unFile, Cx(alfa, i), Cxy(alfa, i), Cz(alfa, i), Ccx(alfa, i), Ccxy(alfa, i), Ccz(alfa, i))
            WriteLine(unFile)
        Next i
        FileClose(unFile)

        'Facce y
        '_______
        unFile = FreeFile()
        FileOpen(unFile, PathFile & "y.txt", OpenMode.Output)
        alfa = nAlfa
        For i = 0 To nPun
            Write(unFile, Cx(alfa, i), Cxy(alfa, i), Cz(alfa, i), Ccx(alfa, i), Ccxy(alfa, i), Ccz(alfa, i))
            WriteLine(unFile)
        Next i
        FileClose(unFile)

        '########################
        'Calcolo del diagramma di interazione
        '########################
        Dim CAxAdim(nAlfa) As Single, CAyAdim(nAlfa) As Single
        For numDiagr As Int16 = 1 To 3
            Dim N As Single
            N = N0(numDiagr) * 1000
            ' N is the axial force of the cut, N0 being in kN. Both end rows have uniform strain, so
            ' their axial force is the same at every angle and checking alfa = 0 covers them all.
            ' Outside that range the whole curve is written as zero.
            If N < Ccz(0, 0) + Cz(0, 0) Or N > Ccz(0, nPun) + Cz(0, nPun) Then
                '####################################################################
                'Proiezione dominio lungo diagonale (diagramma di interazione lineare)
                '####################################################################
                For alfa = 0 To nAlfa
                    CAxAdim(alfa) = 0
                    CAyAdim(alfa) = 0
                Next alfa
            Else
                '####################################################################
                'Proiezione dominio lungo diagonale (diagramma di interazione lineare)
                '####################################################################
                For alfa = 0 To nAlfa
                    For ipun = 1 To nPun
                        ' Takes the first point whose axial force exceeds N and interpolates Mx and
                        ' My linearly in it from the previous point. This assumes it grows with ipun
                        ' along each angle.
                        If N < Ccz(alfa, ipun) + Cz(alfa, ipun) Then
                            CAxAdim(alfa) = ValInterpolato(Ccz(alfa, ipun - 1) + Cz(alfa, ipun - 1), Ccx(alfa, ipun - 1) + Cx(alfa, ipun - 1), _
                                Ccz(alfa, ipun) + Cz(alfa, ipun), Ccx(alfa, ipun) + Cx(alfa, ipun), N)
                            CAyAdim(alfa) = ValInterpolato(Ccz(alfa, ipun - 1) + Cz(alfa, ipun - 1), Ccxy(alfa, ipun - 1) + Cxy(alfa, ipun - 1), _
                                Ccz(alfa, ipun) + Cz(alfa, ipun), Ccxy(alfa, ipun) + Cxy(alfa, ipun), N)
                            Exit For
                        End If
                    Next ipun

                Next alfa
            End If

            'Esportazione del diagramma di interazione
            '______________
            unFile = FreeFile()
            ' Trim(Val(numDiagr)) yields "1" to "3", naming the files ...mm1.txt to ...mm3.txt.
            FileOpen(unFile, PathFile & "mm" & Trim(Val(numDiagr)) & ".txt", OpenMode.Output)
            Write(unFile, N)
            WriteLine(unFile)
            For alfa = 0 To nAlfa
                ' Mx is normalised by its value at alfa = 0 and My by its value at alfa = nAlfa.
                ' Esponente returns the a for which (Mx/Mx0)^a + (My/My0)^a = 1 at this point.
                Write(unFile, CAxAdim(alfa), CAyAdim(alfa), Esponente(CAxAdim(alfa) / CAxAdim(0), CAyAdim(alfa) / CAyAdim(nAlfa)))
                WriteLine(unFile)
            Next alfa
            FileClose(unFile)

        Next numDiagr


    End Sub

    ''' <summary>
    ''' Bar count is 4 corners + NbSup + NbInf + 2*NbPar, so 3, 3 and 2 give 14. Order: top-left,
    ''' top bars, top-right, bottom-left, bottom bars, bottom-right, then left/right side pairs from
    ''' the top down. Index 0 is not used.
    ''' </summary>
    Public Sub DefinisciBarre(ByVal Armatura As DatiArmatura, ByVal b As Int16, ByVal h As Int16, ByVal c As Int16, ByRef nBarre As Int16, ByRef Arm() As Barra)
        '***********************************************************************
        'definisce la disposizione delle barre. 
        'NB: non sono simmetriche rispetto a x. 
        '       il tutto va poi rotato attorno all'origine (baricentro dil cls)
        '       in sostanza x1=0 e y1=0
        '       scendendo fino alla barra soprastante all'inferiore 
        '********************************************************************

        'definisco il numero di barre 
        'Numero di barre = 
        '1 (prima barra) + nr sopra + 1(angolo) + 1 (BarraInferioregiù) + nr sotto + nr barre centrali
        nBarre = 4 + Armatura.NbSup + Armatura.NbInf + 2 * Armatura.NbPar

        'dichiaro dinamicamente la varibile array delle barre
        ReDim Arm(nBarre)

        'prima barra: mi sposto su a destra (switch la x). parto da x=0, y=0
        Arm(1).Db = Armatura.DbSpiSup 'diametro barra
        Arm(1).x = -b / 2 + c
        Arm(1).y = h / 2 - c

        Dim Dx As Single
        Dim nBar As Int16
        Dim ibar As Int16
        ibar = 1
        'armatura superiore 
        'Dx: interasse verticale nella parte superiore
        If (Armatura.NbSup > 0) Then
            ' Spacing between the corner bars: b = 300, c = 40 and 3 bars give 220/4 = 55.
            Dx = (b - 2 * c) / (Armatura.NbSup + 1)
            For nBar = 1 To Armatura.NbSup
                ibar = ibar + 1
                Arm(ibar).Db = Armatura.DbSup
                Arm(ibar).x = Arm(ibar - 1).x + Dx
                Arm(ibar).y = Arm(ibar - 1).y
            Next nBar
        End If

        ibar = ibar + 1
        Arm(ibar).Db = Armatura.DbSpiSup
        Arm(ibar).x = -Arm(1).x
        Arm(ibar).y = Arm(1).y


        '### INFERIORE
        ibar = ibar + 1
        Arm(ibar).Db = Armatura.DbSpiInf
        Arm(ibar).x = Arm(1).x
        Arm(ibar).y = -Arm(1).y

        If (Armatura.NbInf > 0) Then
            Dx = (b - 2 * c) / (Armatura.NbInf + 1)
            For nBar = 1 To Armatura.NbInf
                ibar = ibar + 1
                Arm(ibar).Db = Armatura.DbInf
                Arm(ibar).x = Arm(ibar - 1).x + Dx
                Arm(ibar).y = Arm(ibar - 1).y
            Next nBar
        End If

        ibar = ibar + 1
        Arm(ibar).Db = Armatura.DbSpiInf
        Arm(ibar).x = -Arm(1).x
        Arm(ibar).y = Arm(ibar - 1).y

        'ARMATURA PARETE
        If Armatura.NbPar > 0 Then
            Dim Dy As Single
            ' h = 700, c = 40 and 2 bars per side give 620/3, about 206.7.
            Dy = (h - 2 * c) / (Armatura.NbPar + 1)
            For nBar = 1 To Armatura.NbPar
                ibar = ibar + 1 ' barra parete piu a sx
                Arm(ibar).Db = Armatura.DbPar
                Arm(ibar).x = Arm(1).x
                Arm(ibar).y = Arm(1).y - (Dy * nBar)
                ibar = ibar + 1 'barra parete piu a dx
                Arm(ibar).Db = Armatura.DbPar
                Arm(ibar).x = -Arm(1).x
                Arm(ibar).y = Arm(1).y - (Dy * nBar)
            Next nBar
        End If

        Dim iBarra As Int16

        For iBarra = 1 To nBarre
            Arm(iBarra).A = PI * Arm(iBarra).Db ^ 2 / 4
        Next iBarra


    End Sub

    Public Sub TrasformaCoordinate(ByVal alfa As Single, ByVal x As Single, ByVal y As Single, ByRef x1 As Single, ByRef y1 As Single)
        Dim seno, coseno As Single
        coseno = Cos(alfa)
        seno = Sin(alfa)
        ' Rotates the axes by alfa; a negative alfa maps back. alfa = π/2 sends (x, y) to (y, -x).
        x1 = x * coseno + y * seno
        y1 = y * coseno - x * seno
    End Sub

    Public Sub RettaPer2punti(ByVal xA As Single, ByVal yA As Single, ByVal xB As Single, ByVal yB As Single, ByRef CoeffM As Single, ByRef CoeffN As Single)
        'Calcolo coefficienti retta passante per 2 punti
        If xB <> xA Then
            CoeffM = (yB - yA) / (xB - xA)
            CoeffN = yA - xA * CoeffM
        Else
            ' A vertical edge gets slope 1e20 and intercept -1e20*xA, so (y - N)/M in
            ' IntersecaRettangolo returns xA to within y/1e20.
            CoeffM = Infinito
            CoeffN = -Infinito * xA
        End If
    End Sub
    ''' <summary>
    ''' Finds the ends x1 and x2 of the horizontal line at height y inside the closed outline xP/yP,
    ''' where point 4 repeats point 0. The strict comparisons skip horizontal edges and vertices. If
    ''' no edge is crossed, x1 stays Infinito and x2 stays -Infinito.
    ''' </summary>
    Public Sub IntersecaRettangolo(ByVal xP() As Single, ByVal yP() As Single, ByVal y As Single, ByRef x1 As Single, ByRef x2 As Single)
        Dim Coeffm As Single, coeffN As Single, x As Single
        Dim i As Int16
        x1 = Infinito
        x2 = -Infinito
        For i = 0 To 3
            If y > Min(yP(i), yP(i + 1)) And y < Max(yP(i), yP(i + 1)) Then
                Call RettaPer2punti(xP(i), yP(i), xP(i + 1), yP(i + 1), Coeffm, coeffN)
                If Coeffm <> 0 Then
                    x = (y - coeffN) / Coeffm
                Else
                    x = Infinito
                End If
                x1 = Min(x1, x)
                x2 = Max(x2, x)
            End If
        Next i

    End Sub
    Public Sub DefinisciElementiCls(ByVal alfa As Single, ByVal b As Single, ByVal h As Single, ByVal nEleCls As Single, ByRef EleCls() As StrisciaCls)
        Dim xP(4) As Single
        Dim yP(4) As Single
        Dim Dy As Single
        Dim i, iR As Int16

        'Vado a trovare le coordinate dei 4 vertici del rettangolo di base b x h
        '1: sup. sx.  2: sup.dx. 3: inf.dx. 4: inf.sx.
        Call TrasformaCoordinate(alfa, -b / 2, h / 2, xP(0), yP(0))
        Call TrasformaCoordinate(alfa, b / 2, h / 2, xP(1), yP(1))
        Call TrasformaCoordinate(alfa, b / 2, -h / 2, xP(2), yP(2))
        Call TrasformaCoordinate(alfa, -b / 2, -h / 2, xP(3), yP(3))
        xP(4) = xP(0)
        yP(4) = yP(0)

        'Dimensione in y di una singola striscia di cls.
        Dy = yP(0) / (nEleCls / 2)

        For i = 1 To nEleCls / 2
            'Posizione y dell'asse della striscia di cls.
            EleCls(i).y1C = yP(0) * (nEleCls / 2 - i + 0.5) / (nEleCls / 2)
            'Dimensione in y della striscia di cls.
            EleCls(i).Dy = Dy
            'vado a trovare gli estremi in x1 e x2 delle strisce di cls passanti per
            '    y=EleCls(i).y1C
            Call IntersecaRettangolo(xP, yP, EleCls(i).y1C, EleCls(i).x1, EleCls(i).x2)
            'x1C: posizione sull'asse baricentrico (y=0) dell'asse della striscia di cls.
            EleCls(i).x1C = (EleCls(i).x1 + EleCls(i).x2) / 2
            'xC,yC posizioni dell'area [x1,y1(y1=y2)] ,[x2,y2(y1=y2)] del baricentro prima roto rotate
            Call TrasformaCoordinate(-alfa, EleCls(i).x1C, EleCls(i).y1C, EleCls(i).xC, EleCls(i).yC)
            'area
            EleCls(i).A = (EleCls(i).x2 - EleCls(i).x1) * Dy
            'Facendo il ciclo fino a metà del cls. reso rettangolare
            'la metà speculare 
            iR = nEleCls + 1 - i
            EleCls(iR).x1 = -EleCls(i).x2
            EleCls(iR).x2 = -EleCls(i).x1
            EleCls(iR).xC = -EleCls(i).xC
            EleCls(iR).yC = -EleCls(i).yC
            EleCls(iR).x1C = -EleCls(i).x1C
            EleCls(iR).y1C = -EleCls(i).y1C
            EleCls(iR).Dy = EleCls(i).Dy
            EleCls(iR).A = EleCls(i).A

        Next i
    End Sub
    Public Sub DefinisciBarreRuotate(ByVal alfa As Single, ByVal nBarre As Int16, ByRef Arm() As Barra)

        Dim iBarra As Int16
        For iBarra = 1 To nBarre
            Call TrasformaCoordinate(alfa, Arm(iBarra).x, Arm(iBarra).y, Arm(iBarra).x1, Arm(iBarra).y1)
        Next iBarra
    End Sub

    Public Sub MN_Acc(ByVal EpsG As Single, ByVal Chi As Single, ByVal nBarre As Int16, ByVal Arm() As Barra, ByVal fyd As Single, _
        ByRef Mxacc As Single, ByRef Myacc As Single, ByRef Nacc As Single)
        '######################################################
        'Integrazione tensioni per determinare Sforzo Normale e momento
        '######################################################

        Dim iBarra As Int16
        Dim Eps As Single
        Mxacc = 0
        Myacc = 0
        Nacc = 0
        Dim SezInt As Single
        Dim Sigma As Single
        For iBarra = 1 To nBarre
            'barra centrale superiore
            Eps = EpsG + Chi * Arm(iBarra).y1
            Sigma = SigmaAcc(Eps, fyd)
            SezInt = Sigma * Arm(iBarra).A
            Nacc = Nacc + SezInt
            'asse X:Mx= F*y
            Mxacc = Mxacc + SezInt * Arm(iBarra).y
            'asse y:My=-F*x
            Myacc = Myacc - SezInt * Arm(iBarra).x
        Next iBarra

    End Sub
    Public Sub MN_Cls(ByVal EpsG As Single, ByVal Chi As Single, ByVal nEleCls As Int16, ByVal EleCls() As StrisciaCls, ByVal fcd As Single, _
        ByRef Mxcls As Single, ByRef Mycls As Single, ByRef Ncls As Single)
        '######################################################
        'Integrazione tensioni per determinare Sforzo Normale e momento
        '######################################################
        Dim Eps As Single
        Dim ick As Int16
        Dim Sigma As Single
        Dim SezInt As Single
        Mxcls = 0
        Mycls = 0
        Ncls = 0
        For ick = 1 To nEleCls
            'ripeto per ognuna delle barre del calcestuzzo
            Eps = EpsG + Chi * EleCls(ick).y1C
            Sigma = SigmaCls(Eps, fcd)
            SezInt = Sigma * EleCls(ick).A
            Ncls = Ncls + SezInt
            'asse X:Mx= F*y
            Mxcls = Mxcls + SezInt * EleCls(ick).yC
            'asse y:My=-F*x
            Mycls = Mycls - SezInt * EleCls(ick).xC
        Next ick

    End Sub

    Function SigmaAcc(ByVal Eps, ByVal fyd) As Single
        'Legge Costitutiva Acciaio

        Dim a, b As Single
        a = Eps * Es
        ' Elastic-perfectly plastic, with positive meaning compression as in SigmaCls. The yield
        ' strain here is fyd/Es, about 0.00196, so 0.002 already yields.
        If a < -fyd Then
            b = -fyd
        ElseIf a > fyd Then
            b = fyd
        Else
            b = a
        End If
        SigmaAcc = b
    End Function

    Function SigmaCls(ByVal Eps, ByVal fcd) As Single
        'Legge Costitutiva parabola-rettangolo Cls 
        'Approssimazione con parabola quadratica

        If Eps < 0 Then
            SigmaCls = 0
        ElseIf Eps < EpsC2 Then
            SigmaCls = (Eps / EpsC2) * (2 - Eps / EpsC2) * fcd
        Else
            SigmaCls = fcd
        End If

    End Function
    ''' <summary>
    ''' Arguments are Object, so the arithmetic is late-bound.
    ''' </summary>
    Function ValInterpolato(ByVal x1 As Object, ByVal y1 As Object, ByVal x2 As Object, ByVal y2 As Object, ByVal x As Object)
        '***********************************************************************
        'Ricerca valore interpolato
        '_______________________________________________________________________________
        ValInterpolato = y1 + (y2 - y1) * (x - x1) / (x2 - x1)

    End Function
    Function Esponente(ByVal rapp1 As Object, rapp2 As Object) As Object
        '***********************************************************************
        'Ricerca esponente per bisezione
        '_______________________________________________________________________________
        Dim Esp1, esp2, espMedio As Single

        'inizializza esponente min=1 max100
        Esp1 = 1
        esp2 = 100

        Do
            espMedio = (Esp1 + esp2) / 2
            ' For ratios below 1 the sum falls as the exponent grows, so a sum above 1 means the
            ' root lies higher. Example: both ratios at 0.8 give about 3.11. With no root in [1,
            ' 100] the result tends to 100 if the sum stays above 1, and to 1 otherwise.
            If (rapp1 ^ espMedio + rapp2 ^ espMedio > 1) Then
                Esp1 = espMedio
            Else
                esp2 = espMedio
            End If
        Loop Until esp2 - Esp1 < 10 ^ -5

        Esponente = espMedio

    End Function

    Public Structure DatiArmatura
        'diametro delle barre
        Dim DbSpiSup As Int16 'diametro spigolo armatura superiore
        Dim NbSup As Int16 'numero di armature intermedie armatura superiore
        Dim DbSup As Int16 'diametro armatura superiore
        Dim DbSpiInf As Int16 'diametro spigolo armatura  inferiore
        Dim NbInf As Int16 'numero di armature intermedie armatura inferiore
        Dim DbInf As Int16 'diametro armatura  inferiore
        Dim NbPar As Int16 'numero di armature intermedie armatura parete
        Dim DbPar As Int16 ' diametro armatura parete

    End Structure

    Public Structure Barra
        Dim Db As Int16
        Dim A As Single 'area
        Dim x, y As Single 'coordinate baricentro
        Dim x1, y1 As Single 'coordinate rototraslate baricentro
    End Structure

    Public Structure StrisciaCls
        Dim x1 As Single
        Dim x2 As Single
        Dim xC As Single
        Dim yC As Single
        Dim x1C As Single
        Dim y1C As Single
        Dim Dy As Single
        Dim A As Single 'area
    End Structure

End Module
