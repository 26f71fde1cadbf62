''' <summary>
''' Provides shared numeric and text helpers: extremes over an index range, peak absolute value over
''' indices 1 to n, tolerance-based equality, piecewise linear interpolation on paired arrays,
''' comma-to-point conversion and fixed-width formatting. OrdinataD relies on InterpolaD for each
''' segment, and FormatPlus relies on NumFormat for each numeric field. DatiSpoLim pairs Val_Null to
''' display a stored number with VirgPunt before Val to read it back.
''' </summary>
Module Funzioni

   ''' <summary>
   ''' Scans V(Ini) through V(Fin) inclusive and widens the Single result to Double; if Fin &lt; Ini
   ''' the loop is skipped and V(Ini) comes back, so Ini must always be a valid index.
   ''' </summary>
   Public Function Max1(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Single) As Double
      Dim i As Integer
      Max1 = V(Ini)
      For i = Ini + 1 To Fin
         If V(i) > Max1 Then Max1 = V(i)
      Next i
   End Function

   Public Function Max1D(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Double) As Double
      Dim i As Integer
      Max1D = V(Ini)
      For i = Ini + 1 To Fin
         If V(i) > Max1D Then Max1D = V(i)
      Next i
   End Function

   ''' <summary>
   ''' Mirrors Max1 with the comparison reversed; Min1D and Max1D do the same on Double arrays.
   ''' </summary>
   Public Function Min1(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Single) As Double
      Dim i As Integer
      Min1 = V(Ini)
      For i = Ini + 1 To Fin
         If V(i) < Min1 Then Min1 = V(i)
      Next i
   End Function

   Public Function Min1D(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Double) As Double
      Dim i As Integer
      Min1D = V(Ini)
      For i = Ini + 1 To Fin
         If V(i) < Min1D Then Min1D = V(i)
      Next i
   End Function

   ''' <summary>
   ''' Values are equal if they differ by less than 1e-6 in absolute terms, otherwise relative to
   ''' V2. For example, V1=1000000 and V2=1000000.5 differ by 0.5, the relative gap is 5e-7, so the
   ''' result is True. With V2=0, only a V1 already caught by the absolute test passes.
   ''' </summary>
   Public Function QuasiUguale(ByVal V1 As Double, ByVal V2 As Double) As Boolean
      Dim diff As Double
      diff = Math.Abs(V1 - V2)
      If diff < 10 ^ -6 Then
         Return True
      Else
         If V2 = 0 Then
            If System.Math.Abs(V1) < 10 ^ -6 Then
               Return True
            Else
               Return False
            End If
         End If
         If (System.Math.Abs((V1 - V2) / V2) < 10 ^ -6) Then
            Return True
         Else
            Return False
         End If
      End If

   End Function

   ''' <summary>
   ''' Any V that Val reads as 0, including text not starting with a digit, becomes "", so a stored
   ''' zero shows as an empty box.
   ''' </summary>
   Public Function Val_Null(ByVal V) As String
      If Val(V) = 0 Then
         Val_Null = ""
      Else
         Val_Null = Format(V, "")
      End If
   End Function

   ''' <summary>
   ''' Val accepts only a point as decimal separator, so "3,5" becomes "3.5" and Val then gives 3.5;
   ''' empty input returns "0".
   ''' </summary>
   Public Function VirgPunt(ByVal S As String) As String
      Dim i As Short
      Dim Car As String
      Dim S2 As String
      If Len(S) = 0 Then
         VirgPunt = CStr(0)
         Exit Function
      End If
      S2 = ""
      For i = 1 To Len(S)
         Car = Mid(S, i, 1)
         If Car = "," Then Car = "."
         S2 = S2 & Car
      Next i
      VirgPunt = S2
   End Function

   ''' <summary>
   ''' Assigns and flags only when the value differs, and never clears Modificato, so one flag can
   ''' gather changes across many calls.
   ''' </summary>
   Public Sub Assegna(ByRef Var, ByVal TmpVar, ByRef Modificato)
      If Var = TmpVar Then Exit Sub
      Var = TmpVar
      Modificato = True
   End Sub

   ''' <summary>
   ''' Index 0 is skipped and the result starts at 0: {_, 2, -5, 3} with nVal 3 gives 5, and nVal 0
   ''' gives 0.
   ''' </summary>
   Public Function MaxAbsS(ByRef nVal As Integer, ByRef Val() As Single) As Single
      Dim i As Integer
      Dim Max As Single = 0
      For i = 1 To nVal
         Max = Math.Max(Max, System.Math.Abs(Val(i)))
      Next i
      MaxAbsS = Max
   End Function
   Public Function MaxAbsD(ByRef nVal As Integer, ByRef Val() As Double) As Double
      Dim i As Integer
      Dim Max As Double = 0
      For i = 1 To nVal
         Max = Math.Max(Max, System.Math.Abs(Val(i)))
      Next i
      MaxAbsD = Max
   End Function

   ''' <summary>
   ''' Finds the first x(i) above x0 from index 1 and interpolates on segment i-1 to i,
   ''' extrapolating along the first or last segment outside the range. For example, x={0,1,2},
   ''' y={0,10,30}, nCop=2, x0=1.5: the result is 10+20*0.5=20.
   ''' </summary>
   Public Function OrdinataD(ByVal x0 As Double, ByVal nCop As Integer, ByVal x() As Double, ByVal y() As Double) As Double
      Dim i As Integer
      OrdinataD = 0
      If x0 < x(1) Then
         OrdinataD = InterpolaD(x0, x(0), x(1), y(0), y(1))
         Exit Function
      End If
      For i = 2 To nCop
         If x0 < x(i) Then
            OrdinataD = InterpolaD(x0, x(i - 1), x(i), y(i - 1), y(i))
            Exit Function
         End If
      Next i
      OrdinataD = InterpolaD(x0, x(nCop - 1), x(nCop), y(nCop - 1), y(nCop))
   End Function

   ''' <summary>
   ''' Evaluates the line through both points at x0, also outside the interval; coincident abscissas
   ''' reach Stop before the division.
   ''' </summary>
   Public Function InterpolaD(ByVal x0 As Double, ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double) As Double
      If x1 = x2 Then
         Stop
      End If
      InterpolaD = y1 + (y2 - y1) * (x0 - x1) / (x2 - x1)
   End Function

   ''' <summary>
   ''' Ogni gruppo di # e . in F è un campo riempito col valore successivo secondo NumFormat; il
   ''' resto di F è copiato. I valori sono numeri, CStr di numeri (nella cultura corrente) o "".
   ''' </summary>
   Public Function FormatPlus(ByVal F As String, ByVal v1 As Object, ByVal v2 As Object, ByVal v3 As Object, ByVal v4 As Object, _
                              ByVal v5 As Object, ByVal v6 As Object, ByVal v7 As Object, ByVal v8 As Object) As String
      ' Values are consumed in order, one per run of # and ., so F may hold at most eight runs;
      ' for example, "x=##.## m" yields "x=", NumFormat("##.##", v1) and " m".
      Dim V() As Object = {v1, v2, v3, v4, v5, v6, v7, v8}
      Dim i As Integer = 1, j As Integer, k As Integer = 0
      FormatPlus = ""
      Do While i <= Len(F)
         If InStr("#.", Mid(F, i, 1)) = 0 Then
            FormatPlus = FormatPlus & Mid(F, i, 1)
            i = i + 1
         Else
            j = i
            Do While j <= Len(F) AndAlso InStr("#.", Mid(F, j, 1)) > 0
               j = j + 1
            Loop
            ' An empty value, and Nothing, which VB compares equal to "", pads with spaces as wide
            ' as the run.
            If CStr(V(k)) = "" Then
               FormatPlus = FormatPlus & Space(j - i)
            Else
               FormatPlus = FormatPlus & NumFormat(Mid(F, i, j - i), CDbl(V(k)))
            End If
            k = k + 1
            i = j
         End If
      Loop
   End Function

   ''' <summary>
   ''' Pads S with n spaces and cuts to n characters: ("abc",5) gives "abc  " and ("abcdef",3) gives
   ''' "abc".
   ''' </summary>
   Public Function StringaLungFissa(ByVal S As String, ByVal n As Integer) As String
      StringaLungFissa = Left(S & Space(n), n)
   End Function
End Module
