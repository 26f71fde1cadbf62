Module DiscrSez


#Region "Lettura Proprietà Sezione"
    Public Function AltezzaSez(ByVal Sez As SezioneGen) As Double
        AltezzaSez = Max1(1, Sez.nP, Sez.yP) - Min1(1, Sez.nP, Sez.yP)
    End Function

    Public Function AmpiezzaMinimaTratti(ByVal Sez As SezioneGen, ByVal nTratti As Integer) As Double
        AmpiezzaMinimaTratti = (Max1(1, Sez.nP, Sez.yP) - Min1(1, Sez.nP, Sez.yP)) / nTratti
    End Function

    Public Function AreaSezGen(ByVal Sez As SezioneGen) As Double

        ' Calcola l'area di una sezione stessa non semplicemente connessa

        '---------------------------------------------------------------------------
        ' Input parameters --> Variable Description
        '   *)Sez.nP                          # of vertexes
        '   *)Sez.xP(1:NP)                    Abscissa x of vertex P
        '   *)Sez.yP(1:NP)                    Quota y of vertex P
        '   *)Convenzione primo punto doppio
        ' Output parameters --> Variable Description
        '-< *)AreaSezGen                        Area of the Sez
        '---------------------------------------------------------------------------

        ' La formula generale é la seguente:
        ' Area=AreaTriangolo1+AreaTriangolo2+....

        Dim nT As Short
        Dim x0 As Single
        Dim y0 As Single

        x0 = Sez.xP(1)
        y0 = Sez.yP(1)

        ' Example: the rectangle (0,0),(B,0),(B,H),(0,H) gives B·H/2 twice. Fewer than three
        ' vertices return 0. A repeated closing vertex only adds a zero-area last triangle, so
        ' open and closed lists give the same area.
        For nT = 2 To Sez.nP - 1
            AreaSezGen = AreaSezGen + AreaTriangolo(x0, y0, Sez.xP(nT), Sez.yP(nT), Sez.xP(nT + 1),
                                                 Sez.yP(nT + 1))
        Next nT

    End Function

    ''' <summary>
    ''' The area is signed: positive when the vertices run counterclockwise with y upward, negative
    ''' when clockwise, zero when collinear. Example: (0,0),(2,0),(0,1) gives 1, and swapping the
    ''' last two vertices gives -1.
    ''' </summary>
    Public Function AreaTriangolo(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, _
                     ByVal y2 As Single) As Single

        ' Calcola l'area di un triangolo qualsiasi in funzione dei suoi vertici
        '(Convenzione Antioraria Primo punto 0)

        '-< *)Area                            Area of the triangle
        AreaTriangolo = (x0 * y1 - x1 * y0 + x1 * y2 - x2 * y1 + x2 * y0 - x0 * y2) / 2

    End Function
#End Region

#Region "Discretizzazione"
    Public Sub ArmRettToGen(ByVal ArmR As ArmaturaRettangolo, ByVal SezR As SezioneRett, ByVal Copriferro As Single, ByRef ArmG As ArmaturaGenerica)

        Dim i As Integer
        Dim BarraCorr As Integer

        ' Calcola il numero totale delle barre:

        ArmG.nBarre = 4 + ArmR.NbInf + ArmR.NbSup + 2 * ArmR.NbPar

        ' Bar order is: 1-2 corners at y = Copriferro, 3-4 corners at y = H - Copriferro, then
        ' NbSup, NbInf, NbPar left-side and NbPar right-side bars. DefinisciBarreRett uses the
        ' same order. Arrays have nBarre + 1 slots and index 0 stays unused.
        ReDim ArmG.xB(ArmG.nBarre)
        ReDim ArmG.yB(ArmG.nBarre)
        ReDim ArmG.A(ArmG.nBarre)
        ReDim ArmG.fi(ArmG.nBarre)

        Dim Dx As Single

        '   ARMATURA SPIGOLI SUPERIORI
        Dx = SezR.B - 2 * Copriferro
        ' The corner pair sits at x = Copriferro and x = B - Copriferro, with Dx here being the
        ' whole span.
        For i = 1 To 2
            BarraCorr = i
            ArmG.xB(BarraCorr) = Copriferro + (i - 1) * Dx
            ArmG.yB(BarraCorr) = Copriferro
            ArmG.fi(BarraCorr) = ArmR.DbSpiSup
            ' Bar area is π·fi²/4, e.g. fi 16 gives about 201.1 in the squared length unit.
            ArmG.A(BarraCorr) = PI * ArmG.fi(BarraCorr) ^ 2 / 4
        Next i

        '   ARMATURA SPIGOLI INFERIORI
        Dx = SezR.B - 2 * Copriferro
        For i = 1 To 2
            BarraCorr = i + 2
            ArmG.xB(BarraCorr) = Copriferro + (i - 1) * Dx
            ArmG.yB(BarraCorr) = SezR.H - Copriferro
            ArmG.fi(BarraCorr) = ArmR.DbSpiInf
            ArmG.A(BarraCorr) = PI * ArmG.fi(BarraCorr) ^ 2 / 4
        Next i

        'ARMATURA SUPERIORE
        If ArmR.NbSup > 0 Then
            ' Intermediate bars split the clear width into NbSup + 1 equal gaps, leaving out the
            ' corner positions. Example: B 30, Copriferro 3 and NbSup 2 give Dx 8 and bars at x 11
            ' and 19.
            Dx = (SezR.B - 2 * Copriferro) / (ArmR.NbSup + 1)
            For i = 1 To ArmR.NbSup
                BarraCorr = i + 4
                ArmG.xB(BarraCorr) = Copriferro + i * Dx
                ArmG.yB(BarraCorr) = Copriferro
                ArmG.fi(BarraCorr) = ArmR.DbSup
                ArmG.A(BarraCorr) = PI * ArmG.fi(BarraCorr) ^ 2 / 4
            Next i
        End If

        'ARMATURA INFERIORE
        If ArmR.NbInf > 0 Then
            Dx = (SezR.B - 2 * Copriferro) / (ArmR.NbInf + 1)
            For i = 1 To ArmR.NbInf
                BarraCorr = i + 4 + ArmR.NbSup
                ArmG.xB(BarraCorr) = Copriferro + i * Dx
                ArmG.yB(BarraCorr) = SezR.H - Copriferro
                ArmG.fi(BarraCorr) = ArmR.DbInf
                ArmG.A(BarraCorr) = PI * ArmG.fi(BarraCorr) ^ 2 / 4
            Next i
        End If

        'ARMATURA PARETI
        If ArmR.NbPar > 0 Then
            ' Side bars divide the clear height H - 2·Copriferro into NbPar + 1 gaps, leaving out
            ' the corners.
            Dx = (SezR.H - 2 * Copriferro) / (ArmR.NbPar + 1)
            For i = 1 To ArmR.NbPar
                BarraCorr = i + 4 + ArmR.NbSup + ArmR.NbInf
                ArmG.xB(BarraCorr) = Copriferro
                ArmG.yB(BarraCorr) = Copriferro + i * Dx
                ArmG.fi(BarraCorr) = ArmR.DbPar
                ArmG.A(BarraCorr) = PI * ArmG.fi(BarraCorr) ^ 2 / 4
                ' The right-side twin of each side bar is stored NbPar places later, at the same
                ' height.
                ArmG.xB(BarraCorr + ArmR.NbPar) = SezR.B - Copriferro
                ArmG.yB(BarraCorr + ArmR.NbPar) = ArmG.yB(BarraCorr)
                ArmG.fi(BarraCorr + ArmR.NbPar) = ArmR.DbPar
                ArmG.A(BarraCorr + ArmR.NbPar) = PI * ArmG.fi(BarraCorr) ^ 2 / 4

            Next i
        End If

    End Sub

    Public Sub CambiaRiferimentoArm(ByVal Alfa As Double, ByVal nEleS As Integer, ByRef EleS() As Elemento)

        Dim i As Short
        Dim xg1 As Single
        Dim yg1 As Single

        For i = 1 To nEleS
            TrasformaCoordinate(Alfa, EleS(i).xG, EleS(i).yG, xg1, yg1)
            EleS(i).xG = xg1
            EleS(i).yG = yg1
        Next i
    End Sub

    Public Sub CambiaRiferimentoSez(ByVal alfa As Single, ByRef Sez As SezioneGen)
        ' Passa dal Rifermineto Globale a quello Strutturale

        Dim i As Short
        Dim x1 As Single
        Dim y1 As Single

        ' Rotation keeps the vertex order, so the counterclockwise sense that SezioneConfinata
        ' relies on is preserved.
        For i = 1 To Sez.nP
            TrasformaCoordinate(alfa, Sez.xP(i), Sez.yP(i), x1, y1)
            Sez.xP(i) = x1
            Sez.yP(i) = y1
        Next i
    End Sub

    Public Sub DefinisciBarreGen(ByVal ArmaturaG As ArmaturaGenerica, ByRef nEleS As Integer, ByRef EleS() As Elemento)

        ' Scrive il vettore EleS() relativo alle barre di armatura

        Dim BrCorr As Short

        nEleS = ArmaturaG.nBarre
        ' xB, yB and A must be indexed 1 to nBarre. Index 0 of EleS stays unused.
        ReDim EleS(nEleS)
        For BrCorr = 1 To nEleS
            EleS(BrCorr).xG = ArmaturaG.xB(BrCorr)
            EleS(BrCorr).yG = ArmaturaG.yB(BrCorr)
            EleS(BrCorr).t = 0
            EleS(BrCorr).A = ArmaturaG.A(BrCorr)
        Next BrCorr
    End Sub

    Public Sub DefinisciBarreRett(ByVal Sez As SezioneRett, ByVal Copriferro As Single, ByVal Arm As ArmaturaRettangolo, ByRef nEleS As Integer, _
                           ByRef EleS() As Elemento)


#Region "Inizializzazioni e Dichiarazioni "
        Dim Ai As Single
        Dim i As Integer
        Dim Dx As Single
        Dim BarraCorr As Integer

#End Region

        ' Calcola il numero totale delle barre:
        nEleS = 4 + Arm.NbInf + Arm.NbSup + 2 * Arm.NbPar
        ' Count and order match ArmRettToGen. Bars get t = 0, so MaxYEle and MinYEle read them as
        ' points at yG.
        ReDim EleS(nEleS)

        '   ARMATURA SPIGOLI SUPERIORI
        Dx = Sez.B - 2 * Copriferro
        Ai = PI * Arm.DbSpiSup ^ 2 / 4
        For i = 1 To 2
            BarraCorr = i
            EleS(BarraCorr).xG = Copriferro + (i - 1) * Dx
            EleS(BarraCorr).yG = Copriferro
            EleS(BarraCorr).t = 0
            EleS(BarraCorr).A = Ai
        Next i

        '   ARMATURA SPIGOLI INFERIORI
        Dx = Sez.B - 2 * Copriferro
        Ai = PI * Arm.DbSpiInf ^ 2 / 4
        For i = 1 To 2
            BarraCorr = i + 2
            EleS(BarraCorr).xG = Copriferro + (i - 1) * Dx
            EleS(BarraCorr).yG = Sez.H - Copriferro
            EleS(BarraCorr).t = 0
            EleS(BarraCorr).A = Ai
        Next i


        'ARMATURA SUPERIORE
        If Arm.NbSup > 0 Then
            Dx = (Sez.B - 2 * Copriferro) / (Arm.NbSup + 1)
            Ai = PI * Arm.DbSup ^ 2 / 4
            For i = 1 To Arm.NbSup
                BarraCorr = i + 4
                EleS(BarraCorr).xG = Copriferro + i * Dx
                EleS(BarraCorr).yG = Copriferro
                EleS(BarraCorr).t = 0
                EleS(BarraCorr).A = Ai
            Next i
        End If

        'ARMATURA INFERIORE
        If Arm.NbInf > 0 Then
            Dx = (Sez.B - 2 * Copriferro) / (Arm.NbInf + 1)
            Ai = PI * Arm.DbInf ^ 2 / 4
            For i = 1 To Arm.NbInf
                BarraCorr = i + 4 + Arm.NbSup
                EleS(BarraCorr).xG = Copriferro + i * Dx
                EleS(BarraCorr).yG = Sez.H - Copriferro
                EleS(BarraCorr).t = 0
                EleS(BarraCorr).A = Ai
            Next i
        End If


        'ARMATURA PARETI
        If Arm.NbPar > 0 Then
            Dx = (Sez.H - 2 * Copriferro) / (Arm.NbPar + 1)
            Ai = PI * Arm.DbPar ^ 2 / 4
            For i = 1 To Arm.NbPar
                BarraCorr = i + 4 + Arm.NbSup + Arm.NbInf
                EleS(BarraCorr).xG = Copriferro
                EleS(BarraCorr).yG = Copriferro + i * Dx
                EleS(BarraCorr).t = 0
                EleS(BarraCorr).A = Ai
                EleS(BarraCorr + Arm.NbPar).xG = Sez.B - Copriferro
                EleS(BarraCorr + Arm.NbPar).yG = EleS(BarraCorr).yG
                EleS(BarraCorr + Arm.NbPar).t = 0
                EleS(BarraCorr + Arm.NbPar).A = Ai
            Next i
        End If

    End Sub


    Public Sub DiscretizzaTriangolo(ByVal Segno As Single, ByVal DyMin As Single, ByVal Esatta As Boolean, ByRef Triang As StrTriangolo)

        Const Tolleranza As Single = 1.0E-02

        ' Discretizza il triangolo individuato dai sui 3 vertici nelle strisce
        '------------------------------------------------------------------------------
        ' Input parameters --> Variable Description
        '   *)Triang.yP(1:3)       Vertexes triangle Tria
        '   *)Segno=SignS       SignS =1 if Counter counter-clock wise and vice-versa
        '------------------------------------------------------------------------------
        ' Output parameters --> Variable Description
        '   *)Triang.nStrisce                      Numero Strisce Generate
        '   *)Triang.A(1:Triang.nStrisce)          Areas strip Strs
        '   *)Triang.yG(1:Triang.nStrisce)         Quota baricenter Strs
        '   *)Triang.t(1:Triang.nStrisce)          Thickness strip Strs
        '   *)Triang.xG(1:Triang.nStrisce)         Location baricenter Strs
        '------------------------------------------------------------------------------

#Region "Dichiarazioni e Inizializzazioni"
        Dim i As Short
        Dim IndMinimo As Short
        Dim IndMedio As Short
        Dim IndMassimo As Short
        Dim xAMin As Single
        Dim xBMin As Single
        Dim xAMax As Single
        Dim xBMax As Single
        Dim xA As Single
        Dim xB As Single
        Dim yc As Single
        Dim CoeffMMin As Single
        Dim CoeffNMin As Single
        Dim CoeffMMax As Single
        Dim CoeffNMax As Single
        Dim CoeffM As Single
        Dim CoeffN As Single
        Dim nStrisce As Integer
        Dim yMin As Double
        Dim yMax As Double
        Dim Dy As Single
#End Region

        ' DyMin must be positive and the triangle must have height, or the strip count below would
        ' divide by zero or come out meaningless.
        If DyMin <= 0 Then MsgBox("Errore - spessore (altezza) degli elementi nullo o negativo") : Stop

        'Il triangolo viene discretizzato a partire dal baricentro. Nello stesso modo
        'se il triangolo viene diviso in 2 strisce queste sono quella superiore che 
        'contiene il baricentro e quella inferiore da exp=2/3*base*h-alt.str.super.(exp 3b.doc)
        'Viene determinato il num. minimo di strisce necessario alla discretizzazione
        'yMax yMin danno l'ampiezza complssiva del triangolo
        yMin = Min1D(1, 3, Triang.yP)
        yMax = Max1D(1, 3, Triang.yP)
        Dy = yMax - yMin

        If Dy <= 0 Then MsgBox("Errore - altezza del triangolo nulla o negativa") : Stop

        ' determino i vertici Minimo, Medio e Massimo (per asta verticale si ha Massimo=
        ' Medio se il Minimo é in basso e al contrario Minimo=Medio se il triangolo é 
        ' Girato, mentre il vertice "Medio" é l'unico e quindi la ricerca é 
        ' impossibile)
        IndMassimo = 0
        IndMinimo = 0
        IndMedio = 0
        ' If two vertices share yMax or yMin, the later index wins. The remaining index becomes
        ' the middle vertex, and the check below stops if any index is still 0.
        For i = 1 To 3
            If Triang.yP(i) = yMax Then IndMassimo = i
            If Triang.yP(i) = yMin Then IndMinimo = i
        Next i
        For i = 1 To 3
            If IndMassimo <> i And IndMinimo <> i Then IndMedio = i
        Next i
        If IndMassimo = 0 Or IndMinimo = 0 Or IndMedio = 0 Then
            MsgBox("Errore - riconoscimento vertici triangolo non riuscito") : Stop
        End If

        ' numero di strisce compreso almento una (parte intera, e parte risi-
        ' dua che genera l'intera)
        nStrisce = Int(Dy / DyMin)
        ' One extra strip covers the remainder unless Dy/DyMin is taken as a whole number.
        ' Example: Dy 10 and DyMin 3 give 4 strips. With Esatta they are 3, 3, 3 and 1 thick;
        ' otherwise there are four strips of 2.5.
        If QuasiUgualeConTolleranza(nStrisce, Dy / DyMin, Tolleranza) Then
            Triang.nStrisce = nStrisce
        Else
            Triang.nStrisce = nStrisce + 1
        End If

        ReDim Triang.xG(Triang.nStrisce)
        ReDim Triang.yG(Triang.nStrisce)
        ReDim Triang.A(Triang.nStrisce)
        ReDim Triang.t(Triang.nStrisce)

        ' Esatta keeps every strip DyMin thick and leaves the remainder to the last one. Without
        ' it, the height is shared evenly.
        If Esatta Then
            Dy = DyMin
        Else
            Dy = Dy / Triang.nStrisce
        End If


        'Determina le parametrizzazioni delle rette per l'area e il baricentro per
        ' i 3 lati
        RettaPer2punti(Triang.xP(IndMassimo), Triang.yP(IndMassimo), Triang.xP(IndMinimo), _
                       Triang.yP(IndMinimo), CoeffM, CoeffN)
        RettaPer2punti(Triang.xP(IndMedio), Triang.yP(IndMedio), Triang.xP(IndMinimo),
                       Triang.yP(IndMinimo), CoeffMMin, CoeffNMin)
        RettaPer2punti(Triang.xP(IndMedio), Triang.yP(IndMedio), Triang.xP(IndMassimo), _
                       Triang.yP(IndMassimo), CoeffMMax, CoeffNMax)
        xB = Triang.xP(IndMinimo)
        ' When the lowest and middle vertices share a height, the triangle has a flat bottom and
        ' the first strip starts from the width between them. Otherwise both sides start at the
        ' lowest vertex.
        If Not QuasiUgualeConTolleranza(Triang.yP(IndMinimo), Triang.yP(IndMedio), Tolleranza) Then
            xA = xB
        Else
            xA = Triang.xP(IndMedio)
        End If

        ' Discretizzazione (Triang.nStrisce deve essere almeno 1)
        For i = 1 To Triang.nStrisce

            If i < Triang.nStrisce Then
                ' StrisCorrenti
                Triang.t(i) = Dy
                Triang.yG(i) = yMin + Dy * (i - 0.5)
                yc = yMin + Dy * i
            Else
                ' Ultima Strisce
                If i = 1 Then
                    Triang.t(i) = yMax - yMin
                Else
                    ' The last strip takes whatever height remains above the previous strip's top.
                    ' With Esatta it can therefore be thinner than DyMin, or slightly thicker when
                    ' the ratio was judged whole.
                    Triang.t(i) = yMax - Triang.yG(i - 1) - Triang.t(i - 1) / 2
                End If
                Triang.yG(i) = yMax - Triang.t(i) / 2
                yc = yMax
            End If

            ' Coeff A e B trapezio 
            If CoeffM > 5.0E+19 Then
                xAMin = CoeffN
            Else
                xAMin = (Triang.yG(i) - CoeffN) / CoeffM
            End If
            If CoeffM > 5.0E+19 Then
                xBMin = CoeffN
            Else
                xBMin = (yc - CoeffN) / CoeffM
            End If

            ' A horizontal side occurs only when the middle vertex shares yMin or yMax. These
            ' height tests then always pick the other side, so a zero slope is never inverted
            ' here.
            If Triang.yG(i) > Triang.yP(IndMedio) Then
                If CoeffMMax > 5.0E+19 Then
                    xAMax = CoeffNMax
                Else
                    xAMax = (Triang.yG(i) - CoeffNMax) / CoeffMMax
                End If
            Else
                If CoeffMMin > 5.0E+19 Then
                    xAMax = CoeffNMin
                Else
                    xAMax = (Triang.yG(i) - CoeffNMin) / CoeffMMin
                End If
            End If

            ' The last strip ends at the highest vertex, and its x is taken directly. When the
            ' middle vertex shares that height within Tolleranza, the top is a horizontal side and
            ' the middle vertex's x closes it.
            If i = Triang.nStrisce Then
                If Not QuasiUgualeConTolleranza(Triang.yP(IndMassimo), Triang.yP(IndMedio), Tolleranza) Then
                    xBMax = Triang.xP(IndMassimo)
                Else
                    xBMax = Triang.xP(IndMedio)
                End If
            Else
                If yc > Triang.yP(IndMedio) Then
                    If CoeffMMax > 5.0E+19 Then
                        xBMax = CoeffNMax
                    Else
                        xBMax = (yc - CoeffNMax) / CoeffMMax
                    End If
                Else
                    If CoeffMMin > 5.0E+19 Then
                        xBMax = CoeffNMin
                    Else
                        xBMax = (yc - CoeffNMin) / CoeffMMin
                    End If
                End If
            End If

            ' xG is the midpoint of the section at the strip's mid-height, not the exact trapezoid
            ' centroid. In the example above the first strip gets 1.5, where the exact value is
            ' about 1.56.
            Triang.xG(i) = (xAMin + xAMax) / 2
            ' Widths at the strip bottom (xA - xB), mid-height (counted twice) and top (xBMax -
            ' xBMin) are averaged 1-2-1. This equals the mid-height width whenever the width is
            ' linear across the strip. Example: triangle (0,0),(4,0),(0,4) with DyMin 2 gives
            ' strips 0-2 and 2-4 with areas 6 and 2, which add up to the exact 8. Segno carries
            ' the triangle's orientation, so clockwise fan triangles subtract.
            Triang.A(i) = Segno * Math.Abs(xBMax + 2 * xAMax + xA - xBMin - 2 * xAMin - xB) / 4 * Triang.t(i)

            ' The top of this strip becomes the bottom of the next one. xB follows the long side
            ' (the max-min edge) and xA the side through the middle vertex.
            xB = xBMin
            xA = xBMax

        Next i


    End Sub

    Public Sub DuplicaArmGen(ByVal Arm1 As ArmaturaGenerica, ByRef Arm2 As ArmaturaGenerica)

        Dim i As Short

        Arm2.nBarre = Arm1.nBarre
        ' ReDim gives Arm2 new arrays, so later changes to Arm2's bars do not reach Arm1.
        ReDim Arm2.xB(Arm2.nBarre)
        ReDim Arm2.yB(Arm2.nBarre)
        ReDim Arm2.A(Arm2.nBarre)
        ReDim Arm2.fi(Arm2.nBarre)
        For i = 1 To Arm2.nBarre
            Arm2.xB(i) = Arm1.xB(i)
            Arm2.yB(i) = Arm1.yB(i)
            Arm2.A(i) = Arm1.A(i)
            Arm2.fi(i) = Arm1.fi(i)
        Next i

    End Sub

    Public Sub DuplicaSezGen(ByVal Sez1 As SezioneGen, ByRef Sez2 As SezioneGen)

        ' Copia la Struttura di Sez1 in Sez2

        Dim i As Short

        Sez2.nP = Sez1.nP
        ReDim Sez2.xP(Sez2.nP)
        ReDim Sez2.yP(Sez2.nP)
        For i = 1 To Sez2.nP
            Sez2.xP(i) = Sez1.xP(i)
            Sez2.yP(i) = Sez1.yP(i)
        Next i
        ' Prop is recomputed from the copied points. yMin and yMax are not copied.
        Sez2.Prop = ProprSezGen(Sez2)
    End Sub

    Public Function LarghezzaSez(ByVal Sez As SezioneGen) As Double
        Dim d As Double

        d = AltezzaSez(Sez)
        ' A zero height returns 0 instead of dividing. The area is signed, so a clockwise outline
        ' gives a negative width.
        If d = 0 Then
            LarghezzaSez = 0
        Else
            LarghezzaSez = AreaSezGen(Sez) / d
        End If

    End Function

    Public Function MaxYEle(ByVal Ini As Short, ByVal Fin As Short, ByVal Ele() As Elemento) As Double

        'Fornisce il max valore che la coordinata yG(i)+t(i)/2 puo assumere per i che
        ' parte da ini a fin
        Dim i As Short

        ' A bar with t = 0 contributes yG itself. With Fin < Ini only element Ini is read.
        MaxYEle = Ele(Ini).yG + Ele(Ini).t / 2
        For i = Ini + 1 To Fin
            If Ele(i).yG + Ele(i).t / 2 > MaxYEle Then MaxYEle = Ele(i).yG + Ele(i).t / 2
        Next i

    End Function

    Public Function MinYEle(ByVal Ini As Short, ByVal Fin As Short, ByVal Ele() As Elemento) As Double

        'Fornisce il min valore che la coordinata yG(i)-t(i)/2 puo assumere per i che
        ' parte da ini a fin
        Dim i As Short

        MinYEle = Ele(Ini).yG - Ele(Ini).t / 2
        For i = Ini + 1 To Fin
            If Ele(i).yG - Ele(i).t / 2 < MinYEle Then MinYEle = Ele(i).yG - Ele(i).t / 2
        Next i

    End Function

    Public Sub PreparaGeometria(ByVal TipoSez As String, ByVal SezClsR As SezioneRett, ByVal SezClsG As SezioneGen, _
                                ByVal Copriferro As Single, ByVal ArmaturaR As ArmaturaRettangolo, ByVal ArmaturaG As ArmaturaGenerica, _
                                ByVal Alfa As Single, ByVal DyMin As Single, ByVal Esatta As Boolean, ByRef SezNC As SezioneGen, _
                                ByRef SezC As SezioneGen, ByRef nEleNC As Integer, ByRef EleNC() As Elemento, ByRef nEleC As Integer, _
                                ByRef EleC() As Elemento, ByRef nEleS As Integer, ByRef EleS() As Elemento)

        'Converte le strutture dati di input in strutture generiche:
        'SezClsG (sez. generica o sez. converita da SezClsR)--->SezNC(Sezione non confinata) 
        'SezClsR (sez. rettang.) --> SezC (sezione confinata)
        'Cambia il riferimento di Sez e Barre se Alfa<>0
        'Crea le strutture EleC e EleS, contenenti cemento e acciaio dove il cemento è frammentato in strisce
        'quadrilatere e  triangolari

        ' Converte sezione e armatura in strutture generiche 
        If TipoSez = "R" Then
            SezRettToGen(SezClsR, SezNC)
        Else
            DuplicaSezGen(SezClsG, SezNC)
        End If
        If TipoSez = "R" Then
            DefinisciBarreRett(SezClsR, Copriferro, ArmaturaR, nEleS, EleS)


        Else
            DefinisciBarreGen(ArmaturaG, nEleS, EleS)
        End If

        ' Cambio Riferimento
        If Alfa <> 0 Then
            CambiaRiferimentoSez(Alfa, SezNC)
            CambiaRiferimentoArm(Alfa, nEleS, EleS)
        End If


        SezNC.Prop = ProprSezGen(SezNC)
        ' A zero B or H gives no vertices (SezRettToGen): there is no concrete to divide, only the bars.
        If SezNC.nP = 0 Then
            SezC = SezNC : nEleC = 0 : nEleNC = 0
            Exit Sub
        End If
        SezNC.yMin = Min1(1, SezNC.nP, SezNC.yP)
        SezNC.yMax = Max1(1, SezNC.nP, SezNC.yP)

        ' The confined outline is always SezNC offset by Copriferro, for both section types.
        SezC = SezioneConfinata(Copriferro, SezNC)

        SezC.Prop = ProprSezGen(SezC)
        SezC.yMin = Min1(1, SezC.nP, SezC.yP)
        SezC.yMax = Max1(1, SezC.nP, SezC.yP)


        PreparaStrisce(DyMin, Esatta, SezNC, SezC, nEleC, EleC, nEleNC, EleNC)


    End Sub

    Public Sub PreparaSezAss(ByVal TipoSez As String, ByVal SezClsR As SezioneRett, ByVal SezClsG As SezioneGen, _
                                ByVal Copriferro As Single, ByRef SezNC As SezioneGen, ByRef SezC As SezioneGen)

        'Converte le strutture dati di input in strutture generiche:
        'SezClsG (sez. generica o sez. converita da SezClsR)--->SezNC(Sezione non confinata) 
        'SezClsR (sez. rettang.) --> SezC (sezione confinata)


        If TipoSez = "R" Then
            SezRettToGen(SezClsR, SezNC)
        Else
            DuplicaSezGen(SezClsG, SezNC)
        End If

        SezNC.Prop = ProprSezGen(SezNC)

        ' The bounds are guarded because SezRettToGen produces zero vertices when B or H is zero.
        If SezNC.nP >= 3 Then
            SezNC.yMin = Min1(1, SezNC.nP, SezNC.yP)
            SezNC.yMax = Max1(1, SezNC.nP, SezNC.yP)
        End If

        SezC = SezioneConfinata(Copriferro, SezNC)

        SezC.Prop = ProprSezGen(SezC)
        If SezC.nP >= 3 Then
            SezC.yMin = Min1(1, SezC.nP, SezC.yP)
            SezC.yMax = Max1(1, SezC.nP, SezC.yP)
        End If


    End Sub

    Public Sub PreparaStrisce(ByVal DyMin As Single, ByVal Esatta As Boolean, ByRef SezNC As SezioneGen, ByRef SezC As SezioneGen, _
                              ByRef nEleC As Integer, ByRef EleC() As Elemento, ByRef nEleNC As Integer, ByRef EleNC() As Elemento)


        ' Discretizza la Sezione in Strisce, le Strisce di cls verranno raggruppate in una 
        ' singola Strisce di Bonifica
        '------------------------------------------------------------------------------
        ' Input parameters --> Variable Description
        '   *)DyMin                              Ampiezza minima accettata per gli
        '                                        elementi che compogono la Sez.
        '  *)SezNC.nP                        # of vertexes
        '   *)SezC.nP                         # of vertexes
        '   *)SezNC.xP(1:SezNC.nP)           Coordinate-x of vertexes of non
        '                                        confined conc
        '   *)SezNC.yP(1:SezNC.nP)           Coordinate-y of vertexes of non
        '                                        confined conc
        '   *)SezC.xP(1:SezC.nP)             Coordinate-x of vertexes of confined
        '                                        conc
        '   *)SezC.yP(1:SezC.nP)             Coordinate-y of vertexes of confined
        '                                        conc
        '------------------------------------------------------------------------------
        ' Output parameters --> Variable Description
        '   *)EleC(1:nEleC).xG                  Location baricenter elementi cls
        '   *)EleC(1:nEleC).yG                  Quota baricenter elementi cls
        '   *)EleC(1:nEleC).A                   Area elementi cls
        '   *)EleC(1:nEleC).t                   Thickness elementi cls
        '   *)EleNC(1:nEleNC).xG                  Location baricenter elementi cls
        '   *)EleNC(1:nEleNC).yG                  Quota baricenter elementi cls
        '   *)EleNC(1:nEleNC).A                   Area elementi cls
        '   *)EleNC(1:nEleNC).t                   Thickness elementi cls
        '------------------------------------------------------------------------------


#Region "Dichiarazione e inizializzazioni"
        Dim TriaC() As StrTriangolo
        Dim TriaNC() As StrTriangolo
        Dim nTriaC As Short
        Dim nTriaNC As Short
        Dim nEleT1 As Short
        Dim nEleT2 As Short
        Dim Dummy1() As Elemento
        Dim Dummy2() As Elemento
        Dim i As Short

#End Region
        ' Determino le strisce complessive ed i parametri relativi al calcolo
        ReDim Dummy1(0)
        ReDim Dummy2(0)

        ' The gross list starts empty, so a section with no nonzero triangle leaves zero strips on
        ' that side of the merge.
        nTriaNC = 0
        nTriaC = 0
        nEleT1 = 0
        nEleT2 = 0
        ReDim TriaNC(0)
        ReDim TriaC(0)
        SezToTria(SezNC, DyMin, Esatta, nTriaNC, TriaNC, nEleT1, Dummy1)

        ' The confined strips go both to EleC and, negated, into the merge below. EleNC therefore
        ' ends up as the full section minus the confined core, that is, the cover only. Strips
        ' that do not line up in yG and t stay as separate positive and negative entries.
        SezToTria(SezC, DyMin, Esatta, nTriaC, TriaC, nEleC, EleC)

        nEleT2 = nEleC
        ReDim Dummy2(nEleT2)
        For i = 1 To nEleC
            Dummy2(i).xG = EleC(i).xG
            Dummy2(i).yG = EleC(i).yG
            Dummy2(i).A = -EleC(i).A
            Dummy2(i).t = EleC(i).t
        Next i


        UnisciStrisce(nEleT1, Dummy1, nEleT2, Dummy2, nEleNC, EleNC)


    End Sub

    Public Function ProprSezGen(ByVal Sez As SezioneGen) As ProprSez

        ' Calcola la are, le coordinate del baricentro e i momenti di una sezione stessa
        ' non semplicemente connessa
        '---------------------------------------------------------------------------
        ' Input parameters --> Variable Description
        '   *)Sez.nP                          # of vertexes
        '   *)Sez.xP(1:NP)                    Abscissa x of vertex P
        '   *)Sez.yP(1:NP)                    Quota y of vertex P
        '   *)Convenzione primo punto doppio
        ' Output parameters --> Variable Description
        '-< *)ProprSezGen                     Properties of the Sez

#Region "Dichiarazione e Inizializzazioni"
        Dim nT As Short
        Dim x0 As Single
        Dim y0 As Single
        Dim SezCorr As ProprSez
        Dim Sx As Double
        Dim Sy As Double
#End Region

        ProprSezGen.Area = 0

        ' Fewer than three vertices, such as an empty SezRettToGen result, return zero area,
        ' height and width before anything else is computed.
        If Sez.nP < 3 Then
            ProprSezGen.Altezza = 0
            ProprSezGen.Larghezza = 0
            Exit Function
        End If

        x0 = Sez.xP(1)
        y0 = Sez.yP(1)

        Sx = 0
        Sy = 0
        ProprSezGen.Ix = 0
        ProprSezGen.Iy = 0

        'La formula generale é la seguente:
        ' 1)Area=AreaNabla1+AreaNabla2+....
        ' 2)Ixx=IxNabla1+IxNabla2+...

        For nT = 2 To Sez.nP - 1
            ' Ix and Iy are second moments about the axes through the origin, summed over fan
            ' triangles from vertex 1. Their sign follows the vertex order and is positive for
            ' counterclockwise.
            SezCorr = ProprTriangolo(x0, y0, Sez.xP(nT), Sez.yP(nT), Sez.xP(nT + 1), Sez.yP(nT + 1))
            ProprSezGen.Area = ProprSezGen.Area + SezCorr.Area
            Sx = Sx + SezCorr.Area * SezCorr.xG
            Sy = Sy + SezCorr.Area * SezCorr.yG
            ProprSezGen.Ix = ProprSezGen.Ix + SezCorr.Ix
            ProprSezGen.Iy = ProprSezGen.Iy + SezCorr.Iy
        Next nT

        ' A zero total area leaves xG and yG at zero, so InerzX and InerzY then equal Ix and Iy.
        If ProprSezGen.Area <> 0 Then
            ProprSezGen.xG = Sx / ProprSezGen.Area
            ProprSezGen.yG = Sy / ProprSezGen.Area
        End If


        'Calcolo inerzia rispetto un riferimento baricentrico
        ProprSezGen.InerzX = ProprSezGen.Ix - ProprSezGen.Area * ProprSezGen.yG ^ 2
        ' Both inertias are moved to the centroid by the parallel-axis rule. Example: a 30 × 50
        ' rectangle from the origin has Ix = 30·50³/3 = 1,250,000. Subtracting 1500·25² = 937,500
        ' gives InerzX = 312,500 = 30·50³/12.
        ProprSezGen.InerzY = ProprSezGen.Iy - ProprSezGen.Area * ProprSezGen.xG ^ 2

        'Calcolo Dimensioni Rettangolo Circoscritto (cls non confinato)
        ProprSezGen.Altezza = AltezzaSez(Sez)
        ' Larghezza is area over height. That is the true width for a rectangle, but e.g. 20 for a
        ' triangle of base 40 and height 30.
        ProprSezGen.Larghezza = LarghezzaSez(Sez)

    End Function

    Public Function ProprTriangolo(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single, _
                                   ByVal x2 As Single, ByVal y2 As Single) As ProprSez

        ' Calcola l'area, le coordinate del baricentro e i momenti di un triangolo qualsiasi 
        'in funzione dei suoi vertici (Convenzione Antioraria Primo punto 0)

        '-< *)Area                            Area of the triangle
        '-< *)xG                              Abscissa x of baricentric
        '-< *)yG                              Quota y of baricentric
        '-< *)Ix                              Moment of inertia x of the Sezdreieck
        '-< *)Iy                              Moment of inertia y of the Sezdreieck
        '-< *)InerzX                          Inertia x rispetto al Riferimento G della Tria
        '-< *)InerzY                          Inertia y rispetto al Riferimento G del Tria
        ProprTriangolo.Area = (x0 * y1 - x1 * y0 + x1 * y2 - x2 * y1 + x2 * y0 - x0 * y2) / 2
        ProprTriangolo.xG = (x0 + x1 + x2) / 3
        ProprTriangolo.yG = (y0 + y1 + y2) / 3
        ' Line integrals around the three sides give Ix as ∫y² dA and Iy as ∫x² dA about the
        ' origin axes. Like Area, they are positive for counterclockwise vertices.
        ProprTriangolo.Ix = -((x1 - x0) * (y1 + y0) * (y1 ^ 2 + y0 ^ 2) + (x2 - x1) * (y2 + y1) * _
        (y2 ^ 2 + y1 ^ 2) + (x0 - x2) * (y0 + y2) * (y0 ^ 2 + y2 ^ 2)) / 12

        ProprTriangolo.Iy = ((y1 - y0) * (x1 + x0) * (x1 ^ 2 + x0 ^ 2) + (y2 - y1) * (x2 + x1) * _
        (x2 ^ 2 + x1 ^ 2) + (y0 - y2) * (x0 + x2) * (x0 ^ 2 + x2 ^ 2)) / 12

        ProprTriangolo.InerzX = ProprTriangolo.Ix - ProprTriangolo.Area * ProprTriangolo.yG ^ 2
        ProprTriangolo.InerzY = ProprTriangolo.Iy - ProprTriangolo.Area * ProprTriangolo.xG ^ 2
    End Function

    Public Sub ResetElemento(ByVal ModTra As Integer, ByRef Ele As Elemento)

        ' Serve ad annullare le proprietà di resistenza meccanica degli elementi quando viene 'prodotta la stessa sezione in esame

        Ele.EpsCorr = 0
        Ele.SigCorr = 0
        Ele.Aeff = 0
        Ele.TmpRottoCs = 0
        Ele.TmpRottoCi = 0
        Ele.TmpRottoTs = 0
        Ele.TmpRottoTi = 0
        Ele.EpsCp = 0
        Ele.Ec_scC = 0
        Ele.Ec_scT = 0

        'Attivo questi assegnamenti delle deformazioni minime per fare in modo
        ' che in Cls_pt all'inizio dell'esame della nuova Fibra il valore della
        ' deformazione picco non sia elevato e che quindi la tensione non prenda un
        ' valore elevato senza sforamre il modulo.
        ' senza non effettuare una iterazione in piu con i modelli a lesione
        Ele.EpsPrec = 0
        Ele.SigPrec = 0

        Ele.EpsMin = 0
        Ele.EpsMax = 0
        Ele.EpsMaxR = 0

        Ele.StatoC = 0
        ' ModTra <> 0 gives StatoT 0 with ResT 1, and ModTra = 0 gives StatoT 1 with ResT 0. ResC
        ' is 1 in every case.
        If ModTra <> 0 Then
            Ele.StatoT = 0
        Else
            Ele.StatoT = 1
        End If
        Ele.RottoCs = 0
        Ele.RottoCi = 0
        Ele.ResC = 1
        Ele.RottoTs = 0
        Ele.RottoTi = 0
        If ModTra <> 0 Then
            Ele.ResT = 1
        Else
            Ele.ResT = 0
        End If

        Ele.N0 = 0
    End Sub

    Private Sub RettaPer2punti(ByVal xA As Single, ByVal yA As Single, ByVal xB As Single, ByVal yB As Single, ByRef CoeffM As Single, ByRef CoeffN As Single)

        ' Calcola i parametri della retto passante per i punti A e B (ricavando i 
        ' coefficienti della retta y=mx+n) In queta maniera é possibile risalire x per 
        ' qualsiasi valore di y

        '-< *)CoeffM                          Steepness of the line
        '-< *)CoeffN                          Order of origin of the line
        If xB = xA Then
            CoeffM = Infinito
            CoeffN = xA
        Else
            CoeffM = (yB - yA) / (xB - xA)
            CoeffN = yA - xA * CoeffM
        End If
    End Sub

    Public Function SezioneConfinata(ByVal c As Single, ByVal SezNC As SezioneGen) As SezioneGen

        ' Determina i vertici della sezione confinata a partire dalla sezione non 
        ' confinata. Il riferimento Globale deve essere passato su Str.
        '------------------------------------------------------------------------------
        ' INPUT: Dati Sezione Non Confinata
        '   *)SezNC.NP                       Numero di vertici sez. non confinata
        '   *)c                              Distanza confinamento (Copriferro)
        '   *)SezNC.xP(i)                    Ascissa vertice sez. non confinata
        '   *)SezNC.yP(i)                    Ordinata vertice sez. non confinata
        ' OUTPUT: Dati Sezione Confinata
        '   *)SezC.NP                        Numero di vertici sez. confinata
        '   *)SezC.xP(i)                     Ascissa vertice sez. confinata
        '   *)SezC.yP(i)                     Ordinata vertice sez. confinata


#Region "Dichiarazione e Inizializzazioni"
        Dim i As Short
        Dim ibm1 As Short
        Dim ibp1 As Short
        Dim alfa1 As Double
        Dim alfa2 As Double
        Dim alfa As Double
        Dim tht As Double
        Dim dxy As Double
        Dim SezC As SezioneGen
#End Region

        ' Vertices must run counterclockwise. With clockwise order the same rule moves each corner
        ' outward, e.g. (0,0) to (-c,-c). sin(tht) is zero when both neighbours lie in the same
        ' direction from the vertex.
        SezC.nP = SezNC.nP
        ReDim SezC.xP(SezC.nP)
        ReDim SezC.yP(SezC.nP)
        For i = 1 To SezC.nP
            ibm1 = i - 1
            If ibm1 = 0 Then ibm1 = SezC.nP
            ibp1 = i + 1
            If ibp1 > SezC.nP Then ibp1 = 1
            'SI TROVA L'ANGOLO CHE IL VERTICE ICORR FORMA
            ' COL VERTICE ibm1
            alfa1 = Math.Atan2(SezNC.yP(ibm1) - SezNC.yP(i), SezNC.xP(ibm1) - SezNC.xP(i))
            '    SI TROVA L'ANGOLO FORMATO DAL VERTICE CORRENTE CON IL
            ' VERTICE ibp1
            alfa2 = Math.Atan2(SezNC.yP(ibp1) - SezNC.yP(i), SezNC.xP(ibp1) - SezNC.xP(i))
            'TROVANDO LE BISETTRICI DEGLI ANGOLI ALFA1 e ALFA2') SE ESISTE
            ' INTERSEZIONE TRA LE BISETTRICI TRACCIATE PER IL VERTICE ri-sim allora
            ' sono alfa e alfa+pi' le bisettrici tra loro perpendicolari
            alfa = (alfa1 + alfa2) / 2
            ' When the averaged angle points outward, sin(tht) is negative and dxy turns the step
            ' back inward. Example: at corner (B,H), alfa1 is -90° and alfa2 is 180°, and the
            ' result is (B-c, H-c).
            tht = alfa1 - alfa
            ' Each vertex moves along its corner bisector by c / sin(tht), where tht is half the
            ' corner angle. This puts it at distance c from both sides. Example: for the
            ' counterclockwise rectangle corner (0,0) with neighbours (0,H) and (B,0), alfa is
            ' 45°, dxy is c·√2 and the new vertex is (c, c).
            dxy = c / Math.Sin(tht)
            SezC.xP(i) = SezNC.xP(i) + dxy * Math.Cos(alfa)
            SezC.yP(i) = SezNC.yP(i) + dxy * Math.Sin(alfa)

        Next i
        Return SezC
    End Function

    Public Sub SezRettToGen(ByVal SezR As SezioneRett, ByRef SezG As SezioneGen)

        ' A zero B or H gives an empty section (nP 0), which ProprSezGen turns into zero
        ' properties. Otherwise the corners run counterclockwise from the origin with no repeated
        ' closing point, the order SezioneConfinata needs to offset inward.
        If SezR.B = 0 Or SezR.H = 0 Then
            'Caso di arazione
            SezG.nP = 0
            ReDim SezG.xP(SezG.nP)
            ReDim SezG.yP(SezG.nP)
        Else
            SezG.nP = 4
            ReDim SezG.xP(SezG.nP)
            ReDim SezG.yP(SezG.nP)
            SezG.xP(1) = 0
            SezG.yP(1) = 0

            SezG.xP(2) = SezR.B
            SezG.yP(2) = 0

            SezG.xP(3) = SezR.B
            SezG.yP(3) = SezR.H

            SezG.xP(4) = 0
            SezG.yP(4) = SezR.H
        End If

    End Sub

    Public Sub SezToTria(ByVal Sez As SezioneGen, ByVal DyMin As Single, ByVal Esatta As Boolean, ByRef nTria As Integer, ByRef Tria() As StrTriangolo, ByRef nEle As Short, ByRef Ele() As Elemento)

        Dim AreaCorr As Single

#Region "Inizializzazioni e dimensinamenti"
        Dim i As Short
        Dim j As Short
        Dim x1 As Single
        Dim y1 As Single
        Dim nEleT As Short
        Dim nEleTria As Short
        Dim Ele1() As Elemento
        Dim Ele2() As Elemento

        ReDim Ele1(0)
        ReDim Ele2(0)
#End Region

        nTria = 0

        x1 = Sez.xP(1)
        y1 = Sez.yP(1)

        ' The fan runs from vertex 1, as in AreaSezGen. Signed areas let a concave outline be
        ' covered by overlapping positive and negative triangles.
        For i = 2 To Sez.nP - 1
            ' Area Triangolo
            AreaCorr = AreaTriangolo(x1, y1, Sez.xP(i), Sez.yP(i), Sez.xP(i + 1), Sez.yP(i + 1))


            ' Zero-area fan triangles are skipped. This also drops the degenerate last triangle
            ' when the first vertex is repeated at the end of the list.
            If AreaCorr <> 0 Then
                nTria = nTria + 1
                ReDim Preserve Tria(nTria)
                ReDim Preserve Tria(nTria).xP(3)
                ReDim Preserve Tria(nTria).yP(3)
                Tria(nTria).xP(0) = x1
                Tria(nTria).yP(0) = y1
                Tria(nTria).xP(1) = Sez.xP(i)
                Tria(nTria).yP(1) = Sez.yP(i)
                Tria(nTria).xP(2) = Sez.xP(i + 1)
                Tria(nTria).yP(2) = Sez.yP(i + 1)
                ' Index 3 repeats vertex 0, so indices 1 to 3 hold the three corners. That is the
                ' range DiscretizzaTriangolo reads.
                Tria(nTria).xP(3) = x1
                Tria(nTria).yP(3) = y1
                DiscretizzaTriangolo(Math.Sign(AreaCorr), DyMin, Esatta, Tria(nTria))
                If nTria = 1 Then
                    StrisceTriaToEle(Tria(nTria), nEleTria, Ele1)
                Else
                    ' For the second triangle, Ele1 still holds the first triangle's strips. From
                    ' the third on, the running result in Ele is copied into Ele1 before it is
                    ' merged with the new triangle.
                    If nTria > 2 Then
                        nEleTria = nEle
                        ReDim Ele1(nEleTria)
                        For j = 1 To nEle
                            Ele1(j).xG = Ele(j).xG
                            Ele1(j).yG = Ele(j).yG
                            Ele1(j).A = Ele(j).A
                            Ele1(j).t = Ele(j).t
                        Next j
                    End If
                    StrisceTriaToEle(Tria(nTria), nEleT, Ele2)
                    UnisciStrisce(nEleTria, Ele1, nEleT, Ele2, nEle, Ele)
                End If

            End If

        Next i

        ' Un solo triangolo: le strisce sono quelle del triangolo stesso
        If nTria = 1 Then
            ' With exactly one triangle no merge ran, so the result comes from Ele1. With none,
            ' nEle and Ele keep what the caller passed in.
            nEle = nEleTria
            Ele = Ele1
        End If

    End Sub

    Public Sub StatoInizialeStrisceCls(ByVal ModClsTra As Integer, ByRef nEleC As Integer, ByRef EleC() As Elemento, ByRef nEleNC As Integer, ByRef EleNC() As Elemento)

        ' Riporta allo stato iniziale le strisce di cls confinato e non confinato

        Dim i As Integer

        ' Confined and unconfined strips are reset with the same ModClsTra.
        For i = 1 To nEleNC
            ResetElemento(ModClsTra, EleNC(i))
        Next i
        For i = 1 To nEleC
            ResetElemento(ModClsTra, EleC(i))
        Next i
    End Sub

    Public Sub StatoInizialeStrisceAcc(ByRef nEleS As Integer, ByRef EleS() As Elemento)

        ' Riporta allo stato iniziale le barre di armatura

        Dim i As Integer

        For i = 1 To nEleS
            ' Bars are always reset with ModTra 1.
            ResetElemento(1, EleS(i))
        Next i
    End Sub

    Public Sub StrisceTriaToEle(ByVal Tria As StrTriangolo, ByRef nEle As Short, ByRef Ele() As Elemento)

        ' Copia le strisce del triangolo nel vettore degli elementi

        Dim i As Short

        ReDim Ele(Tria.nStrisce)
        nEle = Tria.nStrisce
        For i = 1 To nEle
            Ele(i).xG = Tria.xG(i)
            Ele(i).yG = Tria.yG(i)
            Ele(i).A = Tria.A(i)
            Ele(i).t = Tria.t(i)
        Next i
    End Sub

    Public Sub TrasformaCoordinate(ByVal Alfa As Single, ByVal x As Single, ByVal y As Single, ByRef x1 As Single, ByRef y1 As Single)

        ' Trasforma le coordinate x e y in x1 e y1 attraverso la matrice rotazione

        ' matrice di rotazione:
        '   (x1)  (  cos alfa    sin alfa  )* (x)
        '   (y1)= ( -sin alfa    cos alfa  )  (y)

        Dim alfaRad As Single
        Dim cosA As Single
        Dim sinA As Single

        ' Alfa is in degrees, and the result is the point expressed in axes turned
        ' counterclockwise by Alfa. Example: with Alfa 90, (1,0) becomes (0,-1).
        alfaRad = Alfa * Math.PI / 180
        cosA = Math.Cos(alfaRad)
        ' Only the right angle is snapped. The cosine of the rounded π/2 is not exactly zero, and
        ' the residual would leak x into x1.
        If QuasiUguale(alfaRad, Math.PI / 2) Then cosA = 0
        sinA = Math.Sin(alfaRad)
        x1 = x * cosA + y * sinA
        y1 = y * cosA - x * sinA

    End Sub

    Public Sub UnisciStrisce(ByVal nEle1 As Short, ByVal Ele1() As Elemento, ByVal nEle2 As Short, ByVal Ele2() As Elemento, ByRef nEle As Short, ByRef Ele() As Elemento)


        '---------------------------------------------------------------------------
        ' variables description of the "Input" parameters
        '   *)nEle1                           Number of Strs
        '   *)nEle2                           Number of Strs
        '   *)Sz1.A(i)                       Area Strs thickness constant
        '   *)Sz1.yG(i)                      Coordinate baricentric[y] Strs
        '   *)Sz1.t(i)                       Thickness Strs thickness constant
        '   *)Sz2.A(i)                       Area Strs thickness constant
        '   *)Sz2.yG(i)                      Coordinate baricentric[y] Strs
        '   *)Sz2.t(i)                       Thickness Strs thickness constant
        ' variables description of the "output" parameters
        '   *)Sz.A(i)                        Area Strs thickness constant
        '   *)Sz.yG(i)                       Coordinate baricentric[y] Strs
        '   *)Sz.t(i)                        Thickness Strs thickness constant
        '   *)nEle                           Number of Strs

#Region "Dichiarazione e inizializzazione"

        Dim Pr1 As Short
        Dim Pr2 As Short
        Dim Cr As Short
#End Region

        Pr1 = 1
        Pr2 = 1
        Cr = 0
        nEle = 0

        ' This merges two lists, each sorted by increasing yG as DiscretizzaTriangolo produces
        ' them, and the output stays sorted. Strips that match in yG and t within 0.01 become one
        ' strip. Any other pair is kept as two separate strips, even if they overlap.
        Do

            ' At least one list must be non-empty, because these inner loops read an element
            ' before testing their end condition.
            If Pr1 > nEle1 Then
                'Strisce di CLS rimaste non confrontate e non unite, passano allo
                '           stato 0

                Do
                    nEle = nEle + 1

                    ReDim Preserve Ele(nEle)
                    Ele(nEle).xG = Ele2(Pr2).xG
                    Ele(nEle).yG = Ele2(Pr2).yG
                    Ele(nEle).A = Ele2(Pr2).A
                    Ele(nEle).t = Ele2(Pr2).t
                    Pr2 = Pr2 + 1

                Loop Until Pr2 > nEle2
            Else

                If Pr2 > nEle2 Then
                    ' Strisce in Eccesso Rispetto l'altra (Sez1)
                    Do

                        nEle = nEle + 1

                        ReDim Preserve Ele(nEle)
                        Ele(nEle).xG = Ele1(Pr1).xG
                        Ele(nEle).yG = Ele1(Pr1).yG
                        Ele(nEle).A = Ele1(Pr1).A
                        Ele(nEle).t = Ele1(Pr1).t
                        Pr1 = Pr1 + 1

                    Loop Until Pr1 > nEle1
                Else
                    '   Condizione di Unione
                    If QuasiUgualeConTolleranza(Ele1(Pr1).yG, Ele2(Pr2).yG, 1.0E-02) _
                        And QuasiUgualeConTolleranza(Ele1(Pr1).t, Ele2(Pr2).t, 1.0E-02) Then
                        nEle = nEle + 1
                        ReDim Preserve Ele(nEle)
                        Ele(nEle).yG = Ele1(Pr1).yG
                        Ele(nEle).t = Ele1(Pr1).t
                        Ele(nEle).A = Ele1(Pr1).A + Ele2(Pr2).A
                        ' xG is the area-weighted mean of the two strips. If their areas cancel to
                        ' zero, this divides by zero.
                        Ele(nEle).xG = (Ele1(Pr1).A * Ele1(Pr1).xG + Ele2(Pr2).A * Ele2(Pr2).xG) / Ele(nEle).A
                        Pr1 = Pr1 + 1
                        Pr2 = Pr2 + 1
                    Else

                        If Ele1(Pr1).yG < Ele2(Pr2).yG Then
                            nEle = nEle + 1
                            ReDim Preserve Ele(nEle)
                            Ele(nEle).xG = Ele1(Pr1).xG
                            Ele(nEle).yG = Ele1(Pr1).yG
                            Ele(nEle).A = Ele1(Pr1).A
                            Ele(nEle).t = Ele1(Pr1).t
                            Pr1 = Pr1 + 1
                        Else
                            nEle = nEle + 1
                            ReDim Preserve Ele(nEle)
                            Ele(nEle).xG = Ele2(Pr2).xG
                            Ele(nEle).yG = Ele2(Pr2).yG
                            Ele(nEle).A = Ele2(Pr2).A
                            Ele(nEle).t = Ele2(Pr2).t
                            Pr2 = Pr2 + 1
                        End If
                    End If

                End If

            End If

        Loop Until Pr1 > nEle1 And Pr2 > nEle2


    End Sub

    Public Sub z_IntersecaContorno(ByVal nLati As Short, ByVal xP() As Single, ByVal yP() As Single, ByVal y As Single, ByRef x1 As Single, ByRef x2 As Single)


        '---------------------------------------------------------------------------
        ' Input parameters --> Variable Description
        '   *)Y                                  Intersection quota
        '-< *)nLati                           Quantity of lati
        '-< *)xP(0:nLati)                     Ascisse vertici contorno
        '-< *)yP(0:nLati)                     Ordinate vertici contorno
        ' Output parameters --> Variable Description
        '-< *)X1                              Intersection points side left
        '-< *)X2                              Intersection points side right
        '---------------------------------------------------------------------------

#Region "Inizializzazioni e Dichiarazioni"
        Dim Cr As Short
        Dim m As Single
        Dim n As Single
        Dim xx As Single
#End Region

        ' x1 > x2 on return means no side strictly straddles y. A y equal to a vertex height does
        ' not count. With a non-convex contour only the outermost crossings are kept. xP and yP
        ' run from 0 to nLati, with the last point closing the contour.
        x1 = Infinito
        x2 = -Infinito

        For Cr = 0 To nLati - 1
            If y > Math.Min(yP(Cr), yP(Cr + 1)) And y < Math.Max(yP(Cr), yP(Cr + 1)) Then
                RettaPer2punti(xP(Cr), yP(Cr), xP(Cr + 1), yP(Cr + 1), m, n)
                If m <> 0 Then
                    ' The exact comparison holds because m and the sentinel are both Single.
                    If m = 1.0E+20F Then
                        xx = n
                    Else
                        xx = (y - n) / m
                    End If
                Else
                    xx = Infinito
                End If
                x1 = Math.Min(x1, xx)
                x2 = Math.Max(x2, xx)
            End If
        Next Cr
    End Sub

#End Region

End Module
