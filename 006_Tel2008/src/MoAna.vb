''' <summary>
''' Reads, prints and evaluates seismic response spectra, and computes the vibration modes of a
''' frame for a spectral analysis. InputSpettro fills a DatiSpettro record from the input text,
''' either with tabulated period–response pairs or with the shape parameters of one of several code
''' spectra, and echoes what it reads. Risposta later turns that record into a spectral ordinate for
''' any period, and OutputSpettro prints it. AnalisiModale (one degree of freedom per level) and
''' AnalisiModale3D (three per level) both call Jacobi for the generalized eigenproblem, then derive
''' periods, participation factors, modal mass percentages and modal forces, which OutputModi and
''' OutputModi3D print. Arrays are used from index 1 throughout.
''' </summary>
Module MoAna

    ''' <summary>
    ''' Used only to turn the seismic angle from degrees into radians in AnalisiModale3D; the
    ''' periods elsewhere use Math.PI.
    ''' </summary>
    Const PiGr = 3.14159265358979

    ''' <summary>
    ''' Reads the spectrum type and then, in the fixed order of each case, the values that type
    ''' needs, each through PrelevaStringa, which also sets ER; the ER &lt;&gt; 0 flag goes to every
    ''' echo line. Every code spectrum (types 2 to 8) ends up in one common form (Alfa, S, Fo, Eta,
    ''' q, TB, TC, TD, K1, K2, Rmin), so Risposta can evaluate all of them with one formula. A
    ''' rejected type, count, soil or topographic category shows a message, sets ER = 1 and returns
    ''' with the record only partly filled.
    ''' </summary>
    Public Sub InputSpettro(ByRef tInp As Testo, ByRef tEco As Testo,
            ByRef S As DatiSpettro, ByRef ER As Integer)

        Dim i As Short, nc As Short, [iS] As Short

        ' .......................................... scelta del tipo di Spettro
        With S
            ' The type chosen here also drives Risposta and OutputSpettro, which branch on the
            ' same TipoSpettro values.
            .TipoSpettro = Val(PrelevaStringa(tInp, ER))
            AggiungiRiga(TxtEco, "'--- tipo di spettro " & CStr(S.TipoSpettro))

            Select Case .TipoSpettro

                '.............................................. spettro definito con coppie di valori T-R
                Case 1
                    EcoDati(tEco, "'--- spettro di risposta assegnato con coppie T-R", ER <> 0)
                    .nCop = Val(PrelevaStringa(tInp, ER))
                    EcoDati(tEco, "'--- numero coppie = " & CStr(S.nCop), ER <> 0)
                    ' Zero or a negative count stops here; a count of one is accepted, and
                    ' Risposta2 then returns that single R for every period.
                    If .nCop < 1 Then
                        MsgBox("Esecuzione interrotta: numero di coppie T-R non ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    End If

                    ' Arrays are sized 0..nCop and filled from index 1, the base Risposta2 and
                    ' OutputSpettro also use. Pairs must come in increasing T, since Risposta2
                    ' picks the first tabulated period above T.
                    ReDim .Tsp(.nCop), .Asp(.nCop)
                    For i = 1 To .nCop
                        .Tsp(i) = Val(PrelevaStringa(tInp, ER))
                        .Asp(i) = Val(PrelevaStringa(tInp, ER))
                        EcoDati(tEco, "'--- T = " & CStr(S.Tsp(i)) & "     R = " & CStr(S.Asp(i)), ER <> 0)
                    Next i

                '.............................................. EC8 generalizzato 
                Case 2
                    EcoDati(tEco, "'--- spettro tipo EC8 generalizzato", ER <> 0)
                    ' The eleven values are read in this fixed order; Smorz is a percentage and is
                    ' used only for Eta below.
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .q = Val(PrelevaStringa(tInp, ER))
                    .S = Val(PrelevaStringa(tInp, ER))
                    .Fo = Val(PrelevaStringa(tInp, ER))
                    .TB = Val(PrelevaStringa(tInp, ER))
                    .TC = Val(PrelevaStringa(tInp, ER))
                    .TD = Val(PrelevaStringa(tInp, ER))
                    .K1 = Val(PrelevaStringa(tInp, ER))
                    .K2 = Val(PrelevaStringa(tInp, ER))
                    .Rmin = Val(PrelevaStringa(tInp, ER))
                    .Smorz = Val(PrelevaStringa(tInp, ER))
                    EcoDati(tEco, "'--- alfa = " & CStr(S.Alfa) & "     q = " & CStr(S.q), ER <> 0)
                    EcoDati(tEco, "'--- S = " & CStr(S.S) & "     beta0 = " & CStr(S.Fo), ER <> 0)
                    EcoDati(tEco, "'--- periodi    TB = " & CStr(S.TB) & "     TC = " & CStr(S.TC) _
                                        & "     TD = " & CStr(S.TD), ER <> 0)
                    EcoDati(tEco, "'--- esponenti  k1 = " & CStr(S.K1) & "     k2 = " & CStr(S.K2), ER <> 0)
                    EcoDati(tEco, "'--- R minimo = " & CStr(S.Rmin), ER <> 0)
                    EcoDati(tEco, "'--- smorzamento del telaio = " & CStr(S.Smorz) & " %", ER <> 0)

                    ' Damping correction from the percentage: Smorz = 5 gives sqrt(7/7) = 1, Smorz
                    ' = 20 gives sqrt(7/22) ≈ 0.56, which the next line raises to the 0.7 floor.
                    .Eta = Math.Sqrt(7 / (2 + S.Smorz))
                    If .Eta < 0.7 Then .Eta = 0.7

                '.............................................. EC8 progetto 
                Case 3
                    EcoDati(tEco, "'--- EC8 (ottobre 1993) - spettro di progetto", ER <> 0)
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .q = Val(PrelevaStringa(tInp, ER))
                    .Suolo = UCase(PrelevaStringa(tInp, ER))
                    ' Only the first letter counts and the text was upper-cased above, so "b" and
                    ' "B2" both give iS = 2; any other first letter gives 0 and is rejected below.
                    [iS] = InStr("ABC", Left(S.Suolo, 1))
                    EcoDati(tEco, "'--- alfa = " & CStr(S.Alfa) & "     q = " & CStr(S.q), ER <> 0)
                    EcoDati(tEco, "'--- tipo di suolo: " & S.Suolo, ER <> 0)

                    If [iS] = 0 Then
                        MsgBox("Esecuzione interrotta: il tipo di suolo """ & S.Suolo & """ non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    ElseIf [iS] = 1 Then
                        .S = 1.0 : .TB = 0.1 : .TC = 0.4
                    ElseIf [iS] = 2 Then
                        .S = 1.0 : .TB = 0.15 : .TC = 0.6
                    Else
                        .S = 0.9 : .TB = 0.2 : .TC = 0.8
                    End If
                    ' Shape constants shared by all three soils of this type; K1 and K2 are stored
                    ' as decimals close to 2/3 and 5/3.
                    .Fo = 2.5 : .Eta = 1.0 : .TD = 3.0 : .K1 = 0.6666667 : .K2 = 1.6666667 : .Rmin = 0.2

                '.............................................. DM 86 
                Case 4
                    EcoDati(tEco, "'--- DM 1986 - spettro di progetto", ER <> 0)
                    ' CShort rounds the value read, and Alfa below derives from this integer:
                    ' CoeffS = 12 gives (12 - 2) / 100 = 0.10.
                    .CoeffS = CShort(Val(PrelevaStringa(tInp, ER)))
                    .S = Val(PrelevaStringa(tInp, ER))
                    .Beta = Val(PrelevaStringa(tInp, ER))
                    .I = Val(PrelevaStringa(tInp, ER))
                    EcoDati(tEco, "'--- grado di sismicita' S = " & CStr(S.CoeffS), ER <> 0)
                    EcoDati(tEco, "'--- coefficiente di fondazione epsilon = " & CStr(S.S), ER <> 0)
                    EcoDati(tEco, "'--- coefficiente di struttura beta = " & CStr(S.Beta), ER <> 0)
                    EcoDati(tEco, "'--- coefficiente di destinazione I = " & CStr(S.I), ER <> 0)

                    ' TB = 0 means the rising branch of Risposta is never taken for T ≥ 0, so its
                    ' division by TB never runs, and TD = 100 keeps the last branch away from
                    ' periods below 100 s. With q = Eta = 1 the ordinate is Alfa·S·Fo up to TC =
                    ' 0.8 and then falls as (0.8/T)^(2/3).
                    .Alfa = (S.CoeffS - 2) / 100 : .q = 1 : .Eta = 1
                    .Fo = S.Beta * S.I : .TB = 0 : .TC = 0.8 : .TD = 100
                    .K1 = 0.6666667 : .K2 = 1.6666667 : .Rmin = 0

                '.............................................. DM 2005 SLU 
                Case 5
                    EcoDati(tEco, "'--- DM 2005 - spettro di progetto per stato limite ultimo", ER <> 0)
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .q = Val(PrelevaStringa(tInp, ER))
                    .Suolo = UCase(PrelevaStringa(tInp, ER))
                    ' Soils B, C and E (positions 2, 3 and 5) share one set of values in the
                    ' Select below.
                    [iS] = InStr("ABCDE", Left(S.Suolo, 1))
                    EcoDati(tEco, "'--- ag = " & CStr(S.Alfa) & "     q = " & CStr(S.q), ER <> 0)
                    EcoDati(tEco, "'--- tipo di suolo: " & S.Suolo, ER <> 0)
                    Select Case [iS]
                        Case 0
                            MsgBox("Esecuzione interrotta: il tipo di suolo """ & S.Suolo & """ non è ammissibile",
                            MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                            ER = 1 : Exit Sub
                        Case 1
                            .S = 1.0 : .TB = 0.15 : .TC = 0.4
                        Case 2, 3, 5
                            .S = 1.25 : .TB = 0.15 : .TC = 0.5
                        Case 4
                            .S = 1.35 : .TB = 0.2 : .TC = 0.8
                    End Select
                    ' K1 = 1 and K2 = 2 make the ordinate in Risposta fall as 1/T up to TD and as
                    ' 1/T² beyond.
                    .Fo = 2.5 : .Eta = 1.0 : .TD = 2.0 : .K1 = 1 : .K2 = 2.0 : .Rmin = 0.2

                '.............................................. DM 2005 SLD 
                Case 6
                    EcoDati(tEco, "'--- DM 2005 - spettro per stato limite di danno", ER <> 0)
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .Smorz = Val(PrelevaStringa(tInp, ER))
                    .Suolo = UCase(PrelevaStringa(tInp, ER))
                    [iS] = InStr("ABCDE", Left(S.Suolo, 1))
                    EcoDati(tEco, "'--- ag = " & CStr(S.Alfa) & "     smorzamento = " & CStr(S.Smorz), ER <> 0)
                    EcoDati(tEco, "'--- tipo di suolo: " & S.Suolo, ER <> 0)
                    Select Case [iS]
                        Case 0
                            MsgBox("Esecuzione interrotta: il tipo di suolo """ & S.Suolo & """ non è ammissibile",
                            MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                            ER = 1 : Exit Sub
                        Case 1
                            .S = 1.0 : .TB = 0.05 : .TC = 0.25
                        Case 2, 3, 5
                            .S = 1.5 : .TB = 0.05 : .TC = 0.25
                        Case 4
                            .S = 1.8 : .TB = 0.1 : .TC = 0.3
                    End Select
                    ' Damping correction from the percentage read above: Smorz = 5 gives 1, and
                    ' Smorz = 15 gives sqrt(10/20) ≈ 0.71.
                    .Eta = Math.Sqrt(10 / (5 + S.Smorz)) : .q = 1 : .Fo = 2.5 : .TD = 2.0
                    .K1 = 1 : .K2 = 2.0 : .Rmin = 0

                '.............................................. DM 2008 SLU 
                Case 7
                    EcoDati(tEco, "'--- DM 2008 - spettro di progetto per stato limite ultimo", ER <> 0)
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .Fo = Val(PrelevaStringa(tInp, ER))
                    ' Input order here is ag, Fo, TC*, q, soil, topographic category; the damage
                    ' case below reads Smorz in place of q.
                    .TC_star = Val(PrelevaStringa(tInp, ER))
                    .q = Val(PrelevaStringa(tInp, ER))
                    .Suolo = UCase(PrelevaStringa(tInp, ER))
                    .CatTop = UCase(PrelevaStringa(tInp, ER))
                    [iS] = InStr("ABCDE", Left(S.Suolo, 1))
                    ' nc is the position of the last character in "1234" when the text starts with
                    ' T: "T1" gives 1 and "T3" gives 3, while "T" alone or "T5" gives 0 and is
                    ' rejected below.
                    If Left(S.CatTop, 1) <> "T" Then nc = 0 Else nc = InStr("1234", Right(S.CatTop, 1))
                    EcoDati(tEco, "'--- ag = " & CStr(S.Alfa) & "     Fo = " & CStr(S.Fo) _
                                     & "     TC* = " & CStr(S.TC_star) & "     q = " & CStr(S.q), ER <> 0)
                    EcoDati(tEco, "'--- tipo di suolo: """ & S.Suolo & """", ER <> 0)
                    EcoDati(tEco, "'--- categoria topografica: """ & S.CatTop & """", ER <> 0)

                    ' Both checks run before Parametro_Ss and Parametro_Cc, which return 0 for a
                    ' soil whose first letter they do not match.
                    If [iS] = 0 Then
                        MsgBox("Esecuzione interrotta: il tipo di suolo """ & S.Suolo & """ non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    End If

                    If nc = 0 Then
                        MsgBox("Esecuzione interrotta: la categoria topografica """ & S.CatTop & """ non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    End If

                    ' Soil amplification from Parametro_Ss, then the topographic factor: 1 for T1,
                    ' 1.2 for T2 and T3, 1.4 for T4. Example: soil B with ag = 0.25 and Fo = 2.5
                    ' gives 1.4 - 0.25 = 1.15, and with T4 1.15 × 1.4 = 1.61.
                    .S = Parametro_Ss(S.Suolo, S.Alfa, S.Fo)
                    If nc = 2 Or nc = 3 Then
                        .S *= 1.2
                    ElseIf nc = 4 Then
                        .S *= 1.4
                    End If

                    ' TC is TC* scaled by Parametro_Cc, TB is a third of TC, and TD grows with ag.
                    ' Soil B with TC* = 0.3 gives Cc = 1.1 × 0.3^-0.2 ≈ 1.40, TC ≈ 0.42 s and TB ≈
                    ' 0.14 s; ag = 0.25 gives TD = 2.6 s.
                    .Smorz = 0 : .Eta = 1 : .TC = .TC_star * Parametro_Cc(S.Suolo, S.TC_star)
                    .TB = .TC / 3 : .TD = 4.0 * .Alfa + 1.6 : .K1 = 1 : .K2 = 2 : .Rmin = 0.2

                '.............................................. DM 2008 SLD 
                Case 8
                    EcoDati(tEco, "'--- DM 2008 - spettro di progetto per stato limite di danno", ER <> 0)
                    .Alfa = Val(PrelevaStringa(tInp, ER))
                    .Fo = Val(PrelevaStringa(tInp, ER))
                    .TC_star = Val(PrelevaStringa(tInp, ER))
                    .Smorz = Val(PrelevaStringa(tInp, ER))
                    .Suolo = UCase(PrelevaStringa(tInp, ER))
                    .CatTop = UCase(PrelevaStringa(tInp, ER))
                    [iS] = InStr("ABCDE", Left(S.Suolo, 1))
                    If Left(S.CatTop, 1) <> "T" Then nc = 0 Else nc = InStr("1234", Right(S.CatTop, 1))
                    EcoDati(tEco, "'--- ag = " & CStr(S.Alfa) & "     Fo = " & CStr(S.Fo) _
                                     & "     TC* = " & CStr(S.TC_star) & "     smorz = " & CStr(S.Smorz) & " %", ER <> 0)
                    EcoDati(tEco, "'--- tipo di suolo: """ & S.Suolo & """", ER <> 0)
                    EcoDati(tEco, "'--- categoria topografica: """ & S.CatTop & """", ER <> 0)

                    If [iS] = 0 Then
                        MsgBox("Esecuzione interrotta: il tipo di suolo """ & S.Suolo & """ non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    End If

                    If nc = 0 Then
                        MsgBox("Esecuzione interrotta: la categoria topografica """ & S.CatTop & """ non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                        ER = 1 : Exit Sub
                    End If

                    ' Same soil and topographic amplification as in type 7 above.
                    .S = Parametro_Ss(S.Suolo, S.Alfa, S.Fo)
                    If nc = 2 Or nc = 3 Then
                        .S *= 1.2
                    ElseIf nc = 4 Then
                        .S *= 1.4
                    End If

                    ' q = 1 leaves the ordinate unreduced; for high damping the floor holds: Smorz
                    ' = 30 gives sqrt(10/35) ≈ 0.53, raised to 0.55 on the next line.
                    .q = 1 : .Eta = Math.Sqrt(10 / (5 + S.Smorz))
                    If .Eta < 0.55 Then .Eta = 0.55
                    .TC = .TC_star * Parametro_Cc(S.Suolo, S.TC_star)
                    .TB = .TC / 3 : .TD = 4.0 * .Alfa + 1.6 : .K1 = 1 : .K2 = 2 : .Rmin = 0

                Case Else
                    ' Any type outside 1 to 8 stops the run, including the 0 that Val returns for
                    ' text that is not a number.
                    MsgBox("Esecuzione interrotta: il tipo di spettro " & CStr(S.TipoSpettro) & " non è ammissibile",
                        MsgBoxStyle.Exclamation, "Errore durante la lettura dei dati")
                    ER = 1 : Exit Sub
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The soil is taken by its first letter A–E, as InputSpettro checks it, otherwise the result is 0.
    ''' TC_star must be positive because of the negative exponents.
    ''' </summary>
    Private Function Parametro_Cc(ByVal suolo As String, ByVal TC_star As Double) As Double
        ' Only the first character is tested. The negative exponents make Cc fall as TC* grows:
        ' soil D with TC* = 0.25 gives 1.25 × 0.25^-0.5 = 2.5.
        Select Case Left(suolo, 1)
            Case "A" : Parametro_Cc = 1.0
            Case "B" : Parametro_Cc = 1.1 * TC_star ^ -0.2
            Case "C" : Parametro_Cc = 1.05 * TC_star ^ -0.33
            Case "D" : Parametro_Cc = 1.25 * TC_star ^ -0.5
            Case "E" : Parametro_Cc = 1.15 * TC_star ^ -0.4
        End Select
    End Function

    ''' <summary>
    ''' Linear in Fo·ag and clamped to a range for each soil. The soil is taken by its first letter
    ''' A–E, otherwise the result is 0. Example: soil D with Fo·ag = 0.75 gives 2.4 - 1.125 = 1.275.
    ''' </summary>
    Private Function Parametro_Ss(ByVal suolo As String, ByVal ag As Double, ByVal Fo As Double) As Double
        Select Case Left(suolo, 1)
            Case "A" : Parametro_Ss = 1.0
            Case "B"
                ' The clamps bound the result whatever the product is: Fo·ag = 0 gives 1.4, which
                ' is cut to 1.2.
                Parametro_Ss = 1.4 - 0.4 * Fo * ag
                If Parametro_Ss < 1 Then Parametro_Ss = 1
                If Parametro_Ss > 1.2 Then Parametro_Ss = 1.2
            Case "C"
                Parametro_Ss = 1.7 - 0.6 * Fo * ag
                If Parametro_Ss < 1 Then Parametro_Ss = 1
                If Parametro_Ss > 1.5 Then Parametro_Ss = 1.5
            Case "D"
                Parametro_Ss = 2.4 - 1.5 * Fo * ag
                If Parametro_Ss < 0.9 Then Parametro_Ss = 0.9
                If Parametro_Ss > 1.8 Then Parametro_Ss = 1.8
            Case "E"
                Parametro_Ss = 2.0 - 1.1 * Fo * ag
                If Parametro_Ss < 1 Then Parametro_Ss = 1
                If Parametro_Ss > 1.6 Then Parametro_Ss = 1.6
        End Select
    End Function

    ''' <summary>
    ''' Tabulated spectra go to Risposta2. All other types use the piecewise shape filled in by
    ''' InputSpettro: a linear rise from Alfa·S at T = 0 up to TB, a plateau up to TC, a fall as
    ''' (TC/T)^K1 up to TD and as (TD/T)^K2 beyond, with Alfa·Rmin as the lower bound. The branches
    ''' meet without jumps at TB, TC and TD.
    ''' </summary>
    Public Function Risposta(ByRef T As Double, ByRef S As DatiSpettro) As Double

        ' ........................................ ordinata spettrale per il periodo T
        If S.TipoSpettro = 1 Then
            Risposta = Risposta2(T, S.nCop, S.Tsp, S.Asp)
        Else
            If T < S.TB Then
                ' Worked case, type 3 soil A with Alfa = 0.25 and q = 2: T = 0 gives 0.25, T = 0.2
                ' (plateau) gives 0.25 × 2.5 / 2 = 0.3125, and T = 0.8 gives 0.3125 × 0.5^0.667 ≈
                ' 0.197.
                Risposta = S.Alfa * S.S * (1 + T / S.TB * (S.Eta * S.Fo / S.q - 1))
            ElseIf T < S.TC Then
                Risposta = S.Alfa * S.Eta * S.S * S.Fo / S.q
            ElseIf T < S.TD Then
                Risposta = S.Alfa * S.Eta * S.S * S.Fo / S.q * (S.TC / T) ^ S.K1
            Else
                Risposta = S.Alfa * S.Eta * S.S * S.Fo / S.q * (S.TC / S.TD) ^ S.K1 * (S.TD / T) ^ S.K2
            End If
            ' The floor applies to every non-tabulated type; with Rmin = 0 it only keeps the
            ' ordinate from going negative.
            If Risposta < S.Rmin * S.Alfa Then Risposta = S.Rmin * S.Alfa
        End If

    End Function

    ''' <summary>
    ''' Linear interpolation on the segment that ends at the first tabulated period greater than T.
    ''' A T below the first period therefore extrapolates along the first segment, and a T at or
    ''' beyond the last period returns the last R. With pairs (0, 0.2), (0.5, 0.6), (2, 0.3) and T =
    ''' 1 the segment is 0.5–2, and R = 0.6 - 0.3 × 0.5 / 1.5 = 0.5.
    ''' </summary>
    Public Function Risposta2(ByVal T As Double, ByVal nCop As Integer, ByVal SpeT() As Double, ByVal SpeR() As Double) As Double

        ' ........................................ interpolazione lineare tra le coppie T-R
        Dim i As Integer, Trovato As Integer = 0
        Dim T1 As Double, R1 As Double, T2 As Double, R2 As Double

        For i = 2 To nCop
            If T < SpeT(i) Then
                T1 = SpeT(i - 1) : R1 = SpeR(i - 1) : T2 = SpeT(i) : R2 = SpeR(i)
                ' Trovato is an Integer, so True stores -1, which the If below reads as true.
                Trovato = True : Exit For
            End If
        Next i

        If Trovato Then
            Return R1 + (R2 - R1) * (T - T1) / (T2 - T1)
        Else
            Return SpeR(nCop)
        End If

    End Function

    ''' <summary>
    ''' Prints the spectrum record, taken by value; each type has its own layout. Types 7 and 8
    ''' print the derived S, TB, TC and TD after their inputs. Types 4, 7 and 8 print no exponents
    ''' or Rmin, and any other type prints only the three blank lines.
    ''' </summary>
    Public Sub OutputSpettro(ByRef Txt As Testo, ByVal S As DatiSpettro)

        Dim i As Short, [iS] As Short

        ' ................................... dichiarazione iniziale del tipo dello Spettro
        ' .......................................... scelta del tipo di Spettro
        AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "")
        Select Case S.TipoSpettro

            '.............................................. spettro definito con coppie di valori T-R
            Case 1
                AggiungiRiga(Txt, "SPETTRO DI RISPOSTA DEFINITO CON COPPIE T-R")
                AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "  T (s)   R (a meno di g)")
                AggiungiRiga(Txt, "")
                ' Same index base 1..nCop as in InputSpettro.
                For i = 1 To S.nCop
                    AggiungiRiga(Txt, NumFormat("###.###     ", S.Tsp(i)) _
                                & NumFormat("##.####", S.Asp(i)))
                Next i

                '.............................................. EC8 generalizzato 
            Case 2
                AggiungiRiga(Txt, "SPETTRO TIPO EC8 GENERALIZZATO") : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("alfa =##.### g           ", S.Alfa) _
                                & NumFormat("q =##.##", S.q)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S) _
                                & NumFormat("beta0 =##.##", S.Fo)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                               & NumFormat("TC =##.## s       ", S.TC) _
                               & NumFormat("TD =##.## s", S.TD)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("k1 =##.######     ", S.K1) _
                               & NumFormat("k2 =##.######     ", S.K2) _
                               & NumFormat("Rmin =##.###", S.Rmin)) : AggiungiRiga(Txt, "")

                AggiungiRiga(Txt, NumFormat("smorzamento del telaio =###.## %", S.Smorz))

                '.............................................. EC8 progetto 
            Case 3
                AggiungiRiga(Txt, "SPETTRO DI PROGETTO DELL'EC8 (1993)") : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, "suolo """ & S.Suolo & """" _
                                & NumFormat("           alfa =##.### g           ", S.Alfa) _
                                & NumFormat("q =##.##", S.q)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S) _
                                & NumFormat("beta0 =##.##", S.Fo)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                               & NumFormat("TC =##.## s       ", S.TC) _
                               & NumFormat("TD =##.## s", S.TD)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("kd1 =##.######    ", S.K1) _
                               & NumFormat("kd2 =##.######    ", S.K2) _
                               & NumFormat("Rmin =##.###", S.Rmin))

                '.............................................. DM 86 
            Case 4
                AggiungiRiga(Txt, "SPETTRO DI PROGETTO DELLA NORMA ITALIANA (DM 86)")
                AggiungiRiga(Txt, "") : AggiungiRiga(Txt, NumFormat("grado di sismicita'  S =###", S.CoeffS))
                AggiungiRiga(Txt, "") : AggiungiRiga(Txt, NumFormat("epsilon =##.##     ", S.S) _
                                                   & NumFormat("beta =##.##     ", S.Beta) _
                                                   & NumFormat("I =##.##", S.I))

                '.............................................. DM 2005 SLU 
            Case 5
                AggiungiRiga(Txt, "SPETTRO DI PROGETTO PER SLU, DM 2005")
                AggiungiRiga(Txt, "") : AggiungiRiga(Txt, NumFormat("ag =##.### g           ", S.Alfa) _
                                                   & NumFormat("q =##.##", S.q)) : AggiungiRiga(Txt, "suolo = """ _
                                      & S.Suolo & """") : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S) _
                                   & NumFormat("molt =##.##", S.Fo)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                               & NumFormat("TC =##.## s       ", S.TC) _
                               & NumFormat("TD =##.## s", S.TD)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("esp1 =##.######     ", S.K1) _
                               & NumFormat("esp2 =##.######     ", S.K2) _
                               & NumFormat("Rmin =##.###", S.Rmin))

                '.............................................. DM 2005 SLD 
            Case 6
                AggiungiRiga(Txt, "SPETTRO PER SLD, DM 2005") : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("ag =##.### g           ", S.Alfa) _
                                 & NumFormat("smorzamento del telaio =###.## %", S.Smorz)) : AggiungiRiga(Txt, "suolo = """ _
                                 & S.Suolo & """") : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S) _
                               & NumFormat("molt =##.##", S.Fo)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                               & NumFormat("TC =##.## s       ", S.TC) _
                               & NumFormat("TD =##.## s", S.TD)) : AggiungiRiga(Txt, "")
                AggiungiRiga(Txt, NumFormat("esp1 =##.######     ", S.K1) _
                               & NumFormat("esp2 =##.######     ", S.K2) _
                               & NumFormat("Rmin =##.###", S.Rmin))

            '.............................................. DM 2008 SLU 
            Case 7
                AggiungiRiga(Txt, "SPETTRO DI PROGETTO PER SLU, DM 2008")
                AggiungiRiga(Txt, "") : AggiungiRiga(Txt, NumFormat("ag =##.### g           ", S.Alfa) _
                                                   & NumFormat("q =##.##", S.q))
                AggiungiRiga(Txt, "suolo = """ & S.Suolo & """    categoria topografica = """ & S.CatTop & """")
                AggiungiRiga(Txt, NumFormat("Fo =##.###         ", S.Fo) _
                                   & NumFormat("TC* =##.###", S.TC_star))
                AggiungiRiga(Txt, "dati derivati:")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S))
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                   & NumFormat("TC =##.## s       ", S.TC) _
                   & NumFormat("TD =##.## s", S.TD))

                '.............................................. DM 2008 SLD 
            Case 8
                AggiungiRiga(Txt, "SPETTRO ELASTICO PER SLD, DM 2008")
                AggiungiRiga(Txt, "") : AggiungiRiga(Txt, NumFormat("ag =##.### g           ", S.Alfa) _
                                                   & NumFormat("smorzamento del telaio =###.## %", S.Smorz))
                AggiungiRiga(Txt, "suolo = """ & S.Suolo & """    categoria topografica = """ & S.CatTop & """")
                AggiungiRiga(Txt, NumFormat("Fo =##.###         ", S.Fo) _
                                   & NumFormat("TC* =##.###", S.TC_star))
                AggiungiRiga(Txt, "dati derivati:")
                AggiungiRiga(Txt, NumFormat("s =##.###         ", S.S))
                AggiungiRiga(Txt, NumFormat("TB =##.## s       ", S.TB) _
                   & NumFormat("TC =##.## s       ", S.TC) _
                   & NumFormat("TD =##.## s", S.TD))

        End Select

    End Sub

    Public Sub CoeffInvMod(ByRef nMod As Integer, ByRef Omega() As Double, ByRef zita As Double, ByRef Rgrec(,) As Double)

        ' ............................................ Calcolo dei coefficienti di correlazione modale

        Dim p As Double, num As Double, den As Double, J As Integer, I As Integer

        For J = 1 To nMod
            For I = 1 To nMod
                p = Omega(J) / Omega(I) : num = 8 * zita ^ 2 * (1 + p) * p ^ 1.5
                den = (1 - p ^ 2) ^ 2 + 4 * zita ^ 2 * p * (1 + p) ^ 2 : Rgrec(J, I) = num / den
            Next I
        Next J

    End Sub

    ''' <summary>
    ''' Plane analysis with one degree of freedom per level (KZ levels). It builds a diagonal mass
    ''' matrix from MA and solves with Jacobi. Then, for each of the first nMod modes, it derives
    ''' the period, the participation factor Part = Σmφ / Σmφ², the modal mass as a percentage of
    ''' MassaTot and the modal forces m·φ. Example: MA = (2, 1) and φ = (0.5, 0.7) give num = 1.7,
    ''' den = 0.99, Part ≈ 1.717 and MasMod ≈ 1.717 × 1.7 / 3 × 100 ≈ 97.3 %.
    ''' </summary>
    Public Sub AnalisiModale(ByRef Klat(,) As Double, ByRef MA() As Double, ByVal MassaTot As Double,
                        ByVal KZ As Integer, ByVal nMod As Integer, ByRef EigVal() As Double,
                        ByRef EigVet(,) As Double, ByRef Periodo() As Double, ByRef Part() As Double,
                        ByRef MasMod() As Double, ByRef Forze(,) As Double, ByRef Energia() As Double,
                        ByRef ER As Boolean)

        ' --- Calcolo dei modi principali

        Dim j As Integer, I As Integer, num As Double, den As Double
        ' Declared 0..KZ and zero-filled, so only the diagonal set below is nonzero.
        Dim Mas(KZ, KZ) As Double

        ' ........................................ Diagonalizzazione della matrice di massa e calcolo della stessa

        ' ........................................ Ricerca degli autovalori e degli autovettori
        For I = 1 To KZ : Mas(I, I) = MA(I) : Next I
        ' The three zeros select Jacobi's default tolerance and iteration limit and turn its trace
        ' off. Modes come back sorted by increasing eigenvalue, so indices 1..nMod are the longest
        ' periods.
        Call Jacobi(Klat, Mas, KZ, 0, 0, 0, EigVet, EigVal, ER)

        ' EigVal holds ω², so T = 2π/ω: ω² = 100 gives T ≈ 0.628 s.
        For I = 1 To nMod

            ' ....................................... Ricerca dei periodi principali
            Periodo(I) = 2 * Math.PI / Math.Sqrt(EigVal(I))

            ' ....................................... Ricerca dei coefficienti di partecipazione modale
            num = 0 : den = 0
            For j = 1 To KZ
                ' Forze is mass times mode shape; num sums it, and den sums m·φ², which Energia
                ' keeps.
                Forze(j, I) = MA(j) * EigVet(j, I)
                num += Forze(j, I) : den += Forze(j, I) * EigVet(j, I)
            Next j
            ' With the mass-normalised vectors from Jacobi, den = φᵀMφ is close to 1, so Part is
            ' close to num.
            Part(I) = num / den : MasMod(I) = Part(I) * num / MassaTot * 100 : Energia(I) = den
        Next I

    End Sub

    ''' <summary>
    ''' Three degrees of freedom per level (Ngdl = 3·PSZ), laid out in blocks 1..PSZ, PSZ+1..2·PSZ
    ''' and 2·PSZ+1..3·PSZ, the layout OutputModi3D prints as Vx, Vy and rotation. The earthquake
    ''' direction AngSisma, in degrees, becomes a unit load vector r. For each mode the
    ''' participation factor is uᵀ·Mas·r / uᵀ·Mas·u with the full mass matrix Mas.
    ''' </summary>
    Public Sub AnalisiModale3D(ByRef Klat(,) As Double, ByRef Mas(,) As Double, ByVal MassaTot As Double,
                        ByVal PSZ As Integer, ByVal nMod As Integer, ByVal AngSisma As Double,
                        ByRef EigVal() As Double, ByRef EigVet(,) As Double, ByRef Periodo() As Double,
                        ByRef Part() As Double, ByRef MasMod() As Double, ByRef Forze(,) As Double,
                        ByRef Energia() As Double, ByRef ER As Boolean)

        ' --- Calcolo dei modi principali tridimensionali

        Dim I As Integer, j As Integer
        Dim Traslaz As Double, Rotaz As Double, ER1 As Integer
        Dim Ngdl As Integer = 3 * PSZ, VetSisY(Ngdl, 1) As Double
        Dim u(1, Ngdl) As Double, Num(1, 1) As Double, Den(1, 1) As Double, UT(Ngdl, 1) As Double
        Dim SisY(1, Ngdl) As Double

        ' ..................................... vettore per il sisma unitario
        Traslaz = Math.Cos(AngSisma / 180 * PiGr)
        Rotaz = Math.Sin(AngSisma / 180 * PiGr)
        For I = 1 To PSZ : VetSisY(I, 1) = Traslaz : VetSisY(I + PSZ, 1) = Rotaz : Next I

        ' ........................................ Ricerca degli autovalori e degli autovettori
        Call Jacobi(Klat, Mas, Ngdl, 0, 0, 0, EigVet, EigVal, ER)

        For I = 1 To nMod

            ' ....................................... Ricerca dei periodi principali
            Periodo(I) = 2 * Math.PI / Math.Sqrt(EigVal(I))

            ' Re-dimensioning clears the work arrays for each mode; u holds the mode as a 1×Ngdl
            ' row and UT the same values as a column.
            ReDim u(1, Ngdl), UT(Ngdl, 1), SisY(1, Ngdl), Num(1, 1), Den(1, 1)

            For j = 1 To Ngdl : u(1, j) = EigVet(j, I) : UT(j, 1) = u(1, j) : Next j
            ' SisY = u·Mas (a row), Num = SisY·r and Den = SisY·uᵀ, both 1×1. Any ER1 > 0 from
            ' ProdottoMat sets ER and leaves the remaining modes uncomputed.
            Call ProdottoMat(u, Mas, SisY, ER1)
            If ER1 > 0 Then ER = True : Exit Sub
            Call ProdottoMat(SisY, VetSisY, Num, ER1)
            If ER1 > 0 Then ER = True : Exit Sub
            Call ProdottoMat(SisY, UT, Den, ER1)
            If ER1 > 0 Then ER = True : Exit Sub
            ' Same percentage form as the plane case; Forze takes the row Mas·u and Energia the
            ' term uᵀ·Mas·u.
            Part(I) = Num(1, 1) / Den(1, 1) : MasMod(I) = Part(I) * Num(1, 1) / MassaTot * 100
            For j = 1 To Ngdl : Forze(j, I) = SisY(1, j) : Next j
            Energia(I) = Den(1, 1)

        Next I

    End Sub

    ''' <summary>
    ''' Generalized Jacobi solution of Rig·φ = λ·Mas·φ: working copies A and B are rotated pair by
    ''' pair until both are diagonal. The accumulated rotations in P1 give the eigenvectors and the
    ''' ratios A(i,i)/B(i,i) the eigenvalues. RTol = 0 and ItMax = 0 take the defaults 1e-12 and 15;
    ''' both are ByRef, so the defaults are written back to the caller's variables. F is a file
    ''' number for a trace, 0 for none. A nonpositive diagonal or a negative discriminant shows a
    ''' message and sets ER.
    ''' </summary>
    Public Sub Jacobi(ByRef Rig(,) As Double, ByRef Mas(,) As Double, ByRef N As Integer,
                ByRef RTol As Double, ByRef ItMax As Integer, ByRef F As Integer,
                ByRef EigVet(,) As Double, ByRef EigVal() As Double, ByRef ER As Boolean)

        Dim Per As Double, Converg As Integer, Melem As Double, Gelem As Double, Ir As Integer, c As Double, X2 As Double, Y2 As Double, XY As Double, Sqrtrad As Double, g As Double, Soglia As Double
        Dim dnk As Double, dmk As Double, dnm As Double, rnk As Double, rmk As Double, akk As Double, ApXm As Double
        Dim It As Integer, D() As Double, EIGV() As Double, ER1 As Integer, Scam As Integer, i As Integer, ks As Integer, k As Integer
        Dim A(,) As Double, B(,) As Double, P1(,) As Double, m As Integer

        ' --- Vedi Bathe-Wilson, pag.344

        ' ..................................... valori di default
        If ItMax = 0 Then ItMax = 15
        If RTol = 0 Then RTol = 0.000000000001

        ' Sized N+1 in each direction so that indices 1..N can be used.
        ReDim A(N, N), B(N, N), P1(N, N), D(N), EIGV(N)

        ' ----- A = K , B = M
        Call DuplicaMat(Rig, A, ER1) : If ER1 > 0 Then ER = True : Exit Sub
        Call DuplicaMat(Mas, B, ER1) : If ER1 > 0 Then ER = True : Exit Sub

        For I = 1 To N
            If A(I, I) <= 0 Or B(I, I) <= 0 Then
                MsgBox("ERRORE - le matrici non sono definite positive") : ER = True : Exit Sub
            End If
            ' D keeps the previous sweep's estimates for the convergence test; both start as the
            ' diagonal ratios.
            EIGV(I) = A(I, I) / B(I, I) : D(I) = EIGV(I)
        Next I

        ' ..................................... inizializzazione della matrice modale
        For I = 1 To N : P1(I, I) = 1 : Next I
        ' One degree of freedom needs no rotation: the eigenvalue is A(1,1)/B(1,1) and the
        ' eigenvector is 1/sqrt(B(1,1)), mass-normalized as below.
        If N = 1 Then
            EigVal(1) = D(1) : EigVet(1, 1) = P1(1, 1) / Math.Sqrt(B(1, 1)) : Exit Sub
        End If

        ' ..................................... inizio delle iterazioni di Jacobi
        It = 0
        ' The loop stops on convergence or after ItMax + 1 sweeps (16 by default), in which case
        ' the latest estimates are returned as they are.
        Do
            It = It + 1
            If F <> 0 Then PrintLine(F, "Procedura Jacobi - iterazione" & CStr(It))

            '           ' --- Barrature su K e M per determinare se deve essere applicata la rotazione
            Soglia = 0.01 ^ (2 * It)
            ' The threshold tightens each sweep as 0.01^(2·It): 1e-4 in the first and 1e-8 in the
            ' second, so early sweeps skip weakly coupled pairs. Coupling is measured as
            ' A(i,m)²/(A(i,i)·A(m,m)), and likewise for B.
            For Ir = 1 To N - 1
            For m = Ir + 1 To N
                Melem = A(Ir, m) ^ 2 / (A(Ir, Ir) * A(m, m))
                Gelem = B(Ir, m) ^ 2 / (B(Ir, Ir) * B(m, m))
                If Melem >= Soglia Or Gelem >= Soglia Then
                    ' --  Rotazione
                    ' --- Calcolo dei coefficienti diagonali della matrice di rotazione
                    dnk = A(m, m) * B(Ir, m) - B(m, m) * A(Ir, m)
                    dmk = A(Ir, Ir) * B(Ir, m) - B(Ir, Ir) * A(Ir, m)
                    dnm = A(Ir, Ir) * B(m, m) - A(m, m) * B(Ir, Ir)
                    ' The factors c and g come from a quadratic whose discriminant is Sqrtrad; a
                    ' negative value means the matrices are not positive definite, and the run
                    ' aborts.
                    Sqrtrad = dnm ^ 2 / 4 + dnk * dmk
                    If Sqrtrad < 0 Then
                        MsgBox("ERRORE - le matrici non sono definite positive") : ER = True : Exit Sub
                    End If
                    ApXm = Math.Sqrt(Sqrtrad)
                    X2 = dnm / 2 + ApXm
                    Y2 = dnm / 2 - ApXm
                    ' The root of larger magnitude is the divisor, which keeps c and g bounded
                    ' when one root is near zero. Both roots are zero only when dnm and Sqrtrad
                    ' are, and that case is handled next with c = 0.
                    XY = X2 : If Math.Abs(Y2) > Math.Abs(X2) Then XY = Y2
                    If XY = 0 Then
                        c = 0 : g = -A(Ir, m) / A(m, m)
                    Else
                        c = dnk / XY : g = -dmk / XY
                    End If

                    ' ------- Rotazione della matrice K
                    If N <> 2 Then
                        ' Only the upper triangle is kept current. The three loops update columns
                        ' Ir and m above row Ir, rows Ir and m right of column m, and the entries
                        ' between Ir and m, each saving the old values before overwriting. With N
                        ' = 2 all three ranges are empty.
                        If Ir - 1 >= 1 Then
                            For k = 1 To Ir - 1
                                rnk = A(k, Ir) : rmk = B(k, Ir) : dnk = A(k, m) : dmk = B(k, m)
                                A(k, Ir) = rnk + g * dnk : B(k, Ir) = rmk + g * dmk
                                A(k, m) = dnk + c * rnk : B(k, m) = dmk + c * rmk
                            Next k
                        End If
                        If m + 1 <= N Then
                            For k = m + 1 To N
                                rnk = A(Ir, k) : rmk = B(Ir, k) : dnk = A(m, k) : dmk = B(m, k)
                                A(Ir, k) = rnk + g * dnk : B(Ir, k) = rmk + g * dmk
                                A(m, k) = dnk + c * rnk : B(m, k) = dmk + c * rmk
                            Next k
                        End If
                        If Ir + 1 <= m - 1 Then
                            For k = Ir + 1 To m - 1
                                rnk = A(Ir, k) : rmk = B(Ir, k) : dnk = A(k, m) : dmk = B(k, m)
                                A(Ir, k) = rnk + g * dnk : B(Ir, k) = rmk + g * dmk
                                A(k, m) = dnk + c * rnk : B(k, m) = dmk + c * rmk
                            Next k
                        End If
                    End If

                    ' ------- Rotazione della matrice M
                    dnk = A(m, m) : dmk = B(m, m)
                    ' The new diagonals use the old A(m,m) and B(m,m) saved in dnk and dmk, and
                    ' they must be computed before A(Ir,m) and B(Ir,m) are zeroed, since they read
                    ' them.
                    A(m, m) = dnk + 2 * c * A(Ir, m) + (c ^ 2) * A(Ir, Ir)
                    B(m, m) = dmk + 2 * c * B(Ir, m) + (c ^ 2) * B(Ir, Ir)
                    A(Ir, Ir) = A(Ir, Ir) + 2 * g * A(Ir, m) + (g ^ 2) * dnk
                    B(Ir, Ir) = B(Ir, Ir) + 2 * g * B(Ir, m) + (g ^ 2) * dmk
                    ' The rotated pair is now uncoupled in both matrices.
                    A(Ir, m) = 0 : B(Ir, m) = 0
                    ' P1 accumulates the product of all rotations, so its columns become the
                    ' eigenvectors.
                    For k = 1 To N
                        rnk = P1(k, Ir) : rmk = P1(k, m) : P1(k, Ir) = rnk + g * rmk : P1(k, m) = rmk + c * rnk
                    Next k
                End If

            Next m
            Next Ir

            ' --- Fine della fase di rotazione
            For i = 1 To N
                ' Eigenvalue estimates after the sweep; a nonpositive pivot here stops the run as
                ' well.
                If A(i, i) <= 0 Or B(i, i) <= 0 Then
                    MsgBox("ERRORE - le matrici non sono definite positive") : ER = True : Exit Sub
                End If
                EIGV(i) = A(i, i) / B(i, i)
            Next i
            If F <> 0 Then
                PrintLine(F, "I correnti autovalori sono:")
                For i = 1 To N : Print(F, EIGV(i), TAB()) : Next i
                PrintLine(F) : PrintLine(F)
            End If
            ' Converg becomes nonzero only when every eigenvalue has moved by at most RTol
            ' relative to the last sweep and all couplings are below RTol².
            Call CheckConverg(N, RTol, D, EIGV, A, B, Converg)

            ' D is refreshed only after a failed test, ready for the next comparison.
            If Converg = 0 Then
                For i = 1 To N : D(i) = EIGV(i) : Next i
            End If
        Loop Until Converg <> 0 Or It > ItMax

        ' Copies the upper triangle into the lower one, so A and B are symmetric again.
        For i = 1 To N
            For Scam = 1 To N
                A(Scam, i) = A(i, Scam)
                B(Scam, i) = B(i, Scam)
            Next Scam
        Next i

        ' ----------------------------------- matrice degli autovettori
        For i = 1 To N
            ' Dividing each column by sqrt(B(i,i)) makes φᵀ·Mas·φ = 1 for every mode: B(i,i) = 4
            ' halves the column.
            akk = Math.Sqrt(B(i, i))
            For m = 1 To N : P1(m, i) = P1(m, i) / akk : Next m
        Next i

        ' ----------------------------------- matrice modale e vettore degli autovalori
        For i = 1 To N
            For k = 1 To N : EigVet(i, k) = P1(i, k) : Next k
            EigVal(i) = EIGV(i)
        Next i

        ' ... ordinamento degli autovalori e dei corrispondenti autovettori in senso crescente
        For I = 1 To N - 1

            ' Selection sort: each pass finds the smallest remaining eigenvalue and swaps it,
            ' together with its whole eigenvector column, into place. Index 1 ends with the lowest
            ' frequency and the longest period.
            Per = EigVal(I) : ks = I
            For m = I + 1 To N
                If EigVal(m) < Per Then Per = EigVal(m) : ks = m
            Next m

            If ks <> I Then

                ' ... scambio delle coppie di autovalori
                Swap(EigVal(I), EigVal(ks))

                ' ... scambio dell'autovettore di indice I associato con l'autovalore 
                ' ... inizialmente preso in esame con quello associato al piu piccolo autovalore
                For k = 1 To N
                    Swap(EigVet(k, I), EigVet(k, ks))
                Next k

            End If

        Next I


    End Sub

    ''' <summary>
    ''' Sets Converg to -1 only if every estimate differs from the previous one by at most RTol·D(i)
    ''' and every coupling ratio of A and B is below RTol² (1e-24 with the default); otherwise it
    ''' sets 0 at the first failure.
    ''' </summary>
    Private Sub CheckConverg(ByRef N As Integer, ByRef RTol As Double, ByRef D() As Double,
                    ByRef EIGV() As Double, ByRef A(,) As Double, ByRef B(,) As Double,
                    ByRef Converg As Integer)

        Dim i As Integer, Toll As Double, X As Double, Y As Double, j As Integer, SqTol As Double

        For i = 1 To N
            Toll = RTol * D(i) : X = Math.Abs(EIGV(i) - D(i))
            If X > Toll Then Converg = 0 : Exit Sub
        Next i

        ' ..... analisi delle barrature da applicare
        SqTol = RTol ^ 2

        For i = 1 To N - 1
            For j = i + 1 To N
                X = A(i, j) ^ 2 / (A(i, i) * A(j, j)) : Y = B(i, j) ^ 2 / (B(i, i) * B(j, j))
                If X >= SqTol Or Y >= SqTol Then Converg = 0 : Exit Sub
            Next j
        Next i

        Converg = -1

    End Sub

    ''' <summary>
    ''' Prints mode J of the plane analysis: period, ω², participation factor, modal mass and the
    ''' spectral ordinate Beta(J), then one row per level with mode shape and force. SistInt chooses
    ''' between kN with two decimals and t with three.
    ''' </summary>
    Public Sub OutputModi(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef KZ As Integer, ByRef J As Integer, ByRef EigVal() As Double, ByRef EigVet(,) As Double, ByRef Periodo() As Double, ByRef Beta() As Double, ByRef Part() As Double, ByRef MasMod() As Double, ByRef Forza(,) As Double)

        Dim Riga As String, unMis As String
        Dim k As Integer

        ' --- Stampa dell'analisi strutturale

        ' ................................... stampa dei risultati modali
        AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "ANALISI MODALE - modo " & CStr(J))
        AggiungiRiga(Txt, "") : Riga = NumFormat("T =##.#### s          ", Periodo(J)) _
                & NumFormat("omega2 =#####.####         ", EigVal(J)) _
                & NumFormat("p =####.####", Part(J))
        AggiungiRiga(Txt, Riga)
        AggiungiRiga(Txt, NumFormat("Massa modale =#####.#### %", MasMod(J)))
        AggiungiRiga(Txt, "")
        If SistInt Then
            unMis = "kNm     "
        Else
            unMis = "tm      "
        End If
        AggiungiRiga(Txt, NumFormat("ordinata spettrale  beta =##.####       ", Beta(J)))
        AggiungiRiga(Txt, "")
        If SistInt Then
            AggiungiRiga(Txt, " traverso       def.modale    forze (kN)")
        Else
            AggiungiRiga(Txt, " traverso       def.modale     forze (t)")
        End If
        AggiungiRiga(Txt, "")
        ' Levels are listed from the top one, KZ, down to 1.
        For k = KZ To 1 Step -1
            Riga = NumFormat("   ##          ", k) _
                & NumFormat("###.######     ", EigVet(k, J))
            If SistInt Then
                Riga += NumFormat("#####.##", Forza(k, J))
            Else
                Riga += NumFormat("####.###", Forza(k, J))
            End If
            AggiungiRiga(Txt, Riga)
        Next k

    End Sub

    ''' <summary>
    ''' Prints mode J of the 3D analysis; each level shows the three components read at k, k + PSZ
    ''' and k + 2·PSZ, the block layout of AnalisiModale3D.
    ''' </summary>
    Public Sub OutputModi3D(ByRef Txt As Testo, ByRef SistInt As Boolean, ByRef PSZ As Integer, ByRef J As Integer, ByRef EigVal() As Double, ByRef EigVet(,) As Double, ByRef Periodo() As Double, ByRef Beta() As Double, ByRef Part() As Double, ByRef MasMod() As Double, ByRef EnIso As Double, ByRef EnTot As Double, ByRef Smorz As Double)

        Dim Riga As String, unMis As String
        Dim k As Integer

        ' --- Stampa dell'analisi strutturale

        ' ................................... stampa dei risultati modali
        AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "ANALISI MODALE - modo" & CStr(J))
        AggiungiRiga(Txt, "") : Riga = NumFormat("T =##.#### s          ", Periodo(J)) _
                & NumFormat("omega2 =#####.####         ", EigVal(J)) _
                & NumFormat("p =####.####", Part(J))
        AggiungiRiga(Txt, Riga)
        AggiungiRiga(Txt, NumFormat("Massa modale =#####.#### %", MasMod(J)))
        AggiungiRiga(Txt, "")
        If SistInt Then
            unMis = "kNm     "
        Else
            unMis = "tm      "
        End If
        ' The energy line appears only when EnTot is nonzero, which keeps EnIso / EnTot defined;
        ' the damping appears only when Smorz is nonzero.
        If EnTot <> 0 Then
            Riga = NumFormat("energia - isol. ##.####^^^^ ", EnIso) & unMis _
                    & NumFormat("tot. ##.####^^^^ ", EnTot) & unMis _
                    & NumFormat("rapporto ##.####", EnIso / EnTot)
            AggiungiRiga(Txt, Riga) : AggiungiRiga(Txt, "")
        End If
        Riga = ""
        If Smorz <> 0 Then Riga = Riga & NumFormat("smorzamento   ##.### %              ", Smorz)
        AggiungiRiga(Txt, Riga & NumFormat("ordinata spettrale  beta =##.####       ", Beta(J)))
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "impalcato                deformata modale")
        AggiungiRiga(Txt, "                   Vx            Vy          rotaz.")
        AggiungiRiga(Txt, "")
        ' Levels are listed from the top one, PSZ, down to 1.
        For k = PSZ To 1 Step -1
            Riga = NumFormat("   ##          ", k) _
                & NumFormat("###.######    ", EigVet(k, J)) _
                & NumFormat("###.######    ", EigVet(k + PSZ, J)) _
                & NumFormat("###.######", EigVet(k + 2 * PSZ, J))
            AggiungiRiga(Txt, Riga)
        Next k

    End Sub


End Module
