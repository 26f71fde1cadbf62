''' <summary>
''' Draws a plane frame and its result diagrams onto a Windows Forms Graphics surface. Every drawing
''' routine turns model coordinates into pixels through Punto, which uses the origin Op, the length
''' scale Scala.Ls and the pixel factors Info.ScalaPx and Info.ScalaPy. AutoScaleL chooses a length
''' scale so the nodes of TelCorr fit the area PixW by PixH, and AutoScale chooses a diagram scale.
''' Nodes and members are numbered from 1, and Estr(member,1) and Estr(member,2) give a member's end
''' nodes. DisegnaDiagramma walks the members, has DiagrammaAsta build each member's outline, and
''' joins its points with lines.
''' </summary>
Module Grafica
    '========================================================================================================
    Public Function AutoScale(ByVal JZ As Integer, ByVal CS1() As Double, ByVal CS2() As Double)

        Dim SC As Double

        ' Peak absolute value over both end arrays of members 1 to JZ.
        Dim PM11 As Double = Math.Max(Max1D(1, JZ, CS1), -Min1D(1, JZ, CS1))
        Dim PM22 As Double = Math.Max(Max1D(1, JZ, CS2), -Min1D(1, JZ, CS2))
        SC = Math.Max(PM11, PM22)

        ' The peak is drawn at about a tenth of PixH. With SC=50, PixH=500 and ScalaPy=0.2, the
        ' divisor is 10 and the scale is 5. DiagrammaAsta and Punto then draw a value CS as
        ' CS/scale/ScalaPy pixels, here 50/5/0.2 = 50.
        AutoScale = Int(SC / (PixH * Info.ScalaPy / 10.0!) + 0.5)

        ' A peak below half the divisor rounds to 0, so 1 is used instead, because the scale is a
        ' divisor in DiagrammaAsta.
        If AutoScale = 0 Then AutoScale = 1

    End Function

    '========================================================================================================
    Public Function AutoScaleL()

        Dim Lx, Ly, Lx1, Ly1 As Double
        ' Extent of the coordinates of nodes 1 to TelCorr.Nodi. The factor 1000 below matches the
        ' one in Punto.
        Dim XM As Double = Min1D(1, TelCorr.Nodi, TelCorr.X)
        Dim XM1 As Double = Max1D(1, TelCorr.Nodi, TelCorr.X)
        Dim YM As Double = Min1D(1, TelCorr.Nodi, TelCorr.Y)
        Dim YM1 As Double = Max1D(1, TelCorr.Nodi, TelCorr.Y)

        'Calcola la scala della carpenteria a partire dal massimo e minimo 
        ' delle ascise e ordinate.

        Lx = (XM1 - XM) * 1000.0#
        ' Lx/Lx1 is the smallest Scala.Ls for which Punto maps the X extent, Lx/Ls/ScalaPx pixels,
        ' within 0.8 of PixW.
        Lx1 = (0.8 * PixW) * Info.ScalaPx

        Ly = (YM1 - YM) * 1000.0#
        Ly1 = (0.8 * PixH) * Info.ScalaPy

        ' The larger ratio wins and is rounded up, so the frame fits within 80% of the drawing
        ' area in both directions. The result is at least 1, because Punto divides by this scale.
        AutoScaleL = Math.Ceiling(Math.Max(Lx / Lx1, Ly / Ly1))

        If AutoScaleL = 0 Then AutoScaleL = 1

    End Function
    '========================================================================================================
    Private Sub CoordinateP(ByVal Xi As Double, ByVal Yi As Double, ByVal Ang As Double, ByVal Dist As Double, ByRef XP As Double, ByRef YP As Double)

        'CoordinateP(Xi,Yi,Ang,Dist,XP,YP)
        'determina le coordinate di un punto a partire da quelle di un altro punto
        'date la distanza e l'angolo relativo fra i due punti.

        XP = Xi + Dist * Math.Cos(Ang)
        ' Ang is in radians, measured counter-clockwise from the model X axis.
        YP = Yi + Dist * Math.Sin(Ang)
    End Sub
    '========================================================================================================
    Public Sub DiagrammaAsta(ByVal X1 As Double, ByVal Y1 As Double, ByVal Lung As Double, ByVal Ang1 As Double, ByVal Ang2 As Double, ByVal CS1 As Double, ByVal CS2 As Double, ByVal Q As Double, ByVal ScalaLs As Single, ByVal ScalaCS As Single, ByRef D As Diagramma)

        Dim NP As Short
        Dim J As Short
        Dim XJ, YJ As Double
        Dim XP, YP As Double
        Dim Delta As Double

        ' With Q = 0 the diagram is straight, so one start sample plus the end value is enough.
        ' Otherwise there is one sample per 0.1 of length, kept between 20 and 50: Lung=3 gives
        ' 30, Lung=1 gives 20 and Lung=8 gives 50.
        If Q = 0 Then
            NP = 1
        Else
            NP = Math.Max(20, Math.Min(50, Int(Lung / 0.1)))
        End If

        ' Point 0 is the start node on the axis and points 1 to NP are the samples. Point nPun-1
        ' is the value at the far end and nPun is the end node, so the outline leaves the member
        ' axis and returns to it.
        D.nPun = NP + 2

        ReDim D.X(D.nPun), D.Y(D.nPun)

        D.X(0) = X1 : D.Y(0) = Y1
        CoordinateP(X1, Y1, Ang1, Lung, D.X(D.nPun), D.Y(D.nPun))

        With D
            ' Converts a diagram value to model length. Punto later multiplies by 1000/Ls, so the
            ' drawn offset is the value divided by ScalaCS and by the pixel factor.
            Delta = CS2 * ScalaLs / ScalaCS / 1000.0#
            CoordinateP(.X(.nPun), .Y(.nPun), Ang2, Delta, .X(.nPun - 1), .Y(.nPun - 1))

            ' H makes CS1 + H·x − Q·x²/2 equal CS1 at x=0 and CS2 at x=Lung, because the Q·Lung²/2
            ' terms cancel.
            Dim H As Double = Q * Lung / 2.0# + (CS2 - CS1) / Lung

            ' Samples stop at Lung·(NP−1)/NP. The value at Lung itself is the point set above.
            For J = 0 To NP - 1
                XJ = Lung * J / NP
                YJ = (CS1 + (H * XJ) - (Q * (XJ ^ 2) / 2.0#)) * ScalaLs / ScalaCS / 1000.0#
                CoordinateP(X1, Y1, Ang1, XJ, XP, YP)
                ' First step along the axis, then step sideways along Ang2 by the scaled diagram
                ' value.
                CoordinateP(XP, YP, Ang2, YJ, .X(J + 1), .Y(J + 1))
            Next
        End With
    End Sub
    '========================================================================================================
    Public Sub DisegnaDiagramma(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal QualeDiagr As Short, ByVal IZ As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal JZ As Integer, ByVal Estr(,) As Integer, ByVal P(,) As Double, ByVal Ris As RisultatiGen, ByVal Op As System.Drawing.Point)

        Dim Asta As Short
        Dim Ang1, Ang2, Lung, CS1 As Double
        Dim ScalaCS As Single
        Dim DI As Diagramma
        Dim J As Short
        Dim P1, P2 As Point
        Dim XJ1, YJ1 As Double
        Dim XJ2, YJ2 As Double

        Dim PenDiagr As New Pen(Color.Blue)

        For Asta = 1 To JZ
            XJ1 = X(Estr(Asta, 1))
            YJ1 = Y(Estr(Asta, 1))
            XJ2 = X(Estr(Asta, 2))
            YJ2 = Y(Estr(Asta, 2))

            ' angoli che forma l'asta con l'asse x
            Ang1 = Math.Atan2(YJ2 - YJ1, XJ2 - XJ1)

            'x disegnare il diagramma devo prima conoscere:
            '
            ' Ang2 (angolo ortogonale all'asse da cui disegnare i diagrammi)
            ' Lung (lunghezza dell'asta), e cs1,cs2 (i due valori dei contorno sui nodi)

            Lung = Math.Sqrt((YJ2 - YJ1) ^ 2 + (XJ2 - XJ1) ^ 2)
            ' Acos(0) is π/2. Diagram 1 is drawn at −90° from the member direction, and diagrams 2
            ' and 3 at +90°.
            If QualeDiagr = 1 Then
                Ang2 = Ang1 - Math.Acos(0) 'vado verso dx
                ' The automatic scale spans all JZ members, so every member shares it. It is
                ' stored back into Scala for later paints.
                If Scala.AutoM Or Scala.M = 0 Then Scala.M = AutoScale(JZ, Ris.M1, Ris.M2)
                ScalaCS = Scala.M
                ' For diagram 1, the difference of the end values of V over the length is passed
                ' as Q, so it can curve. Diagrams 2 and 3 pass Q=0 and stay straight.
                CS1 = (Ris.V1(Asta) - Ris.V2(Asta)) / Lung
                DiagrammaAsta(XJ1, YJ1, Lung, Ang1, Ang2, Ris.M1(Asta), Ris.M2(Asta), CS1, Scala.Ls, ScalaCS, DI)
            ElseIf QualeDiagr = 2 Then
                Ang2 = Ang1 + Math.Acos(0) 'vado verso sx
                If Scala.AutoV Or Scala.V = 0 Then Scala.V = AutoScale(JZ, Ris.V1, Ris.V2)
                ScalaCS = Scala.V
                CS1 = 0
                DiagrammaAsta(XJ1, YJ1, Lung, Ang1, Ang2, Ris.V1(Asta), Ris.V2(Asta), CS1, Scala.Ls, ScalaCS, DI)
            ElseIf QualeDiagr = 3 Then
                Ang2 = Ang1 + Math.Acos(0)  'vado verso sx
                If Scala.AutoN Or Scala.N = 0 Then Scala.N = AutoScale(JZ, Ris.N1, Ris.N2)
                ScalaCS = Scala.N
                CS1 = 0
                DiagrammaAsta(XJ1, YJ1, Lung, Ang1, Ang2, Ris.N1(Asta), Ris.N2(Asta), CS1, Scala.Ls, ScalaCS, DI)
            End If

            ' nPun segments join consecutive points 0 to nPun.
            For J = 1 To DI.nPun
                P1 = Punto(Op, DI.X(J - 1), DI.Y(J - 1))
                P2 = Punto(Op, DI.X(J), DI.Y(J))
                e.Graphics.DrawLine(PenDiagr, P1, P2)
            Next J

        Next Asta
        PenDiagr.Dispose()
    End Sub
    Public Sub DisegnaNodi(ByVal NodoEvid As Short, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IZ As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal Op As System.Drawing.Point)
        'Disegna i nodi
        Dim I As Integer
        Dim PP As Point
        For I = 1 To IZ
            ' A 6-pixel circle is centred on the node. The node numbered NodoEvid is red and the
            ' rest are blue.
            PP = Punto(Op, X(I), Y(I))
            If I = NodoEvid Then
                e.Graphics.DrawEllipse(Pens.Red, PP.X - 3, PP.Y - 3, 6, 6)
                e.Graphics.FillEllipse(Brushes.Red, PP.X - 3, PP.Y - 3, 6, 6)
            Else
                e.Graphics.DrawEllipse(Pens.Blue, PP.X - 3, PP.Y - 3, 6, 6)
                e.Graphics.FillEllipse(Brushes.Blue, PP.X - 3, PP.Y - 3, 6, 6)
            End If
        Next I
    End Sub
    Public Sub DisegnaSchema(ByVal AstaEvid As Short, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IZ As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal JZ As Integer, ByVal Estr(,) As Integer, ByVal Op As System.Drawing.Point)
        Dim I As Integer
        Dim PPI, PPJ As Point
        Dim PenStruttura As New Pen(Color.Black)
        Dim PenAstaEvid As New Pen(Color.Red)

        For I = 1 To JZ
            PPI = Punto(Op, X(Estr(I, 1)), Y(Estr(I, 1)))
            PPJ = Punto(Op, X(Estr(I, 2)), Y(Estr(I, 2)))
            ' Only the member whose number equals AstaEvid is drawn red.
            If I = AstaEvid Then
                e.Graphics.DrawLine(PenAstaEvid, PPI, PPJ)
            Else
                e.Graphics.DrawLine(PenStruttura, PPI, PPJ)
            End If
        Next I
        PenStruttura.Dispose() : PenAstaEvid.Dispose()
    End Sub
    '========================================================================================================
    Public Sub DisegnaVincoli(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IZ As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal V() As String, ByVal Op As System.Drawing.Point)

        Dim I As Integer
        Dim PP1, PP2 As Point
        Dim Font As New Font("Arial", 8, FontStyle.Bold)
        Dim PenVinc As New Pen(Color.Blue)

        PenVinc.Width = 2
        'Disegna la X ed il codice del vincolo ai nodi
        For I = 1 To IZ
            ' A code of "000" draws nothing. Any other code gets a 16-pixel cross and the code
            ' text 8 pixels to the right.
            If V(I) <> "000" Then
                PP1 = Punto(Op, X(I), Y(I))
                PP2.X = PP1.X + 8 : PP2.Y = PP1.Y
                e.Graphics.DrawLine(PenVinc, PP1.X - 8, PP1.Y - 8, PP1.X + 8, PP1.Y + 8)
                e.Graphics.DrawLine(PenVinc, PP1.X + 8, PP1.Y - 8, PP1.X - 8, PP1.Y + 8)
                e.Graphics.DrawString(V(I), Font, Brushes.Blue, PP2)
            End If
        Next I
        Font.Dispose() : PenVinc.Dispose()
    End Sub
    '========================================================================================================
    Public Sub DisegnaVincoliTraversi(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IZ As Integer, ByVal X() As Double, ByVal Y() As Double, ByVal KZ As Integer, ByVal NI() As Integer, ByVal Op As System.Drawing.Point)

        Dim PP1, PP2 As Point
        Dim K, J As Short

        If KZ = 0 Then Exit Sub

        K = 0
        Dim I As Short = 1
        Dim Font As New Font("Arial", 8, FontStyle.Bold)
        Dim PenVinc As New Pen(Color.Blue)

        PenVinc.Width = 2
        ' NI is one flat list from index 1, with each of the KZ groups ended by a 0.
        ' NI=(x,3,4,0,7,0) with KZ=2 puts nodes 3 and 4 in group 1 and node 7 in group 2. Each
        ' group needs its closing 0 for the While to stop.
        For J = 1 To KZ
            K = K + 1
            While NI(I) <> 0
                PP1 = Punto(Op, X(NI(I)), Y(NI(I)))
                PP2.X = PP1.X + 4 : PP2.Y = PP1.Y - 16
                e.Graphics.DrawLine(PenVinc, PP1.X - 8, PP1.Y, PP1.X + 8, PP1.Y)
                ' Str puts a leading space before a positive number, so the label reads "t 1".
                e.Graphics.DrawString("t" + Str(K), Font, Brushes.Blue, PP2)
                I = I + 1
            End While
            ' Steps over the 0 that closed the group.
            I = I + 1
        Next J
        Font.Dispose() : PenVinc.Dispose()

    End Sub
    Public Function Punto(ByVal Op As System.Drawing.Point, ByVal X As Double, ByVal Y As Double) As System.Drawing.Point
        ' X offset from the origin Op is X·1000/Ls/ScalaPx, rounded by CInt. Op=(50,400), X=2,
        ' Ls=100 and ScalaPx=0.2 give 50+100=150.
        Punto.X = CInt(Op.X + X * 1000.0# / Scala.Ls / Info.ScalaPx)
        ' Y is subtracted because screen Y grows downward while model Y grows upward.
        Punto.Y = CInt(Op.Y - Y * 1000.0# / Scala.Ls / Info.ScalaPy)
    End Function
End Module
