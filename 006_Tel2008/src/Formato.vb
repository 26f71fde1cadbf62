''' <summary>
''' Number formatting shared by 004, 005 and 006: NumFormat writes one value into a mask of # and .
''' </summary>
Module Formato
    ''' <summary>
    ''' Writes V1 into the layout F. Text before the first "#" or "." is copied as a prefix. The run
    ''' of "#" and "." that follows is the numeric field. "^^^^" right after the field adds a
    ''' two-digit exponent, and "^^^^^" a three-digit one. Any text after that is appended. For
    ''' example, "M=###.##" with 3.14159 gives "M=  3.14".
    ''' </summary>
    Public Function NumFormat(ByRef F As String, ByVal V1 As Double) As String

        'Converte un numero V nella stringa FORM secondo il formato fissato in F
        'Lo stringa F può essere del tipo:
        'XXLLLYYYP.PPPEZZ o XXLLLYYYEZZ

        'con XX Testosopra
        '    LLL lap descrittivo
        '    YYY campo descrittivo
        '      P pad (03)
        ' .PPP Decimals
        '    E Esp
        '   ZZ Lun. Esp.

        '#####.##
        '#####

        Dim Form As String

        Dim Root, FW, Fesp, FF, PF, Aus As String
        Dim NCar, K, Nint, NInipunt, NDec, Esponente, NumExp As Integer
        Dim AuxF As Double
        Dim Sgn As String
        Dim V As Double

        'Evito che il parametro di ingresso venga modificato
        Fesp = ""
        Form = ""
        Root = ""
        V = V1

        Dim PosP1, PosP2, PosPunto As Integer

        PosP1 = InStr(F, "#")
        PosP2 = InStr(F, ".")
        If PosP2 <> 0 And PosP2 < PosP1 Then
            PosPunto = PosP2
        Else
            PosPunto = PosP1
        End If

        If PosPunto = 0 Then
            Stop
        ElseIf PosPunto = 1 Then
            Root = ""
            Form = F
        Else
            Root = Left(F, PosPunto - 1)
            Form = Right(F, Len(F) - PosPunto + 1)
        End If

        ' With no dot in the field, NInipunt becomes NCar+1, so NDec is -1 and no decimal point is
        ' printed. A field like "###." gives NDec 0 and prints a trailing point, as in "  3.".
        NInipunt = 0 'x default la parte intera è quella del numero
        NCar = Len(Form)
        For K = 1 To Len(Form)
            Aus = Mid(Form, K, 1)
            If Aus = "." Then
                If NInipunt = 0 Then
                    NInipunt = K
                Else
                    NCar = K - 1
                    Exit For
                End If
            ElseIf Aus <> "#" Then
                NCar = K - 1
                Exit For
            End If
        Next K
        If NInipunt = 0 Then NInipunt = NCar + 1

        NumExp = 0
        NDec = NCar - NInipunt
        Nint = NInipunt - 1
        If InStr(Form, "^^^^") = NCar + 1 Then NumExp = 2
        ' Five carets also contain "^^^^", so this test must come after the four-caret one so that
        ' it can override it.
        If InStr(Form, "^^^^^") = NCar + 1 Then NumExp = 3

        If NumExp <> 0 Then
            Esponente = CalcEsponente(V, Nint)
            'ecrivo l'eponente
            Fesp = FormEsponente(Esponente, NumExp)
            ' Scales V so that its integer part fills Nint digits. For 12345 with one integer
            ' digit, the exponent is -4, V becomes 1.2345 and the printed text is "E+04".
            V = V * (10 ^ Esponente)
        End If
        FW = Left(Form, NCar)
        If NCar < Len(Form) Then
            FF = Right(Form, Len(Form) - NCar)
        Else
            FF = ""
        End If
        If NumExp <> 0 Then
            ' Drops the caret run, which is NumExp+2 characters wide, the same width as "E+04",
            ' and keeps only the trailing text.
            FF = Right(FF, Len(FF) - NumExp - 2)
        End If

        'FINO A QUI QUALSIasi numero di parte decimale identificata da ("....PP") va
        'convertito. In altre parole anche con l'opzione "#.###################E02"
        'funziona.

        'Separare parte prima e dec
        If NDec + Nint > 9 Then
            'il numero di cifre è superiore alla precisione richiesta
        End If

        Dim PP, PI As String

        If NDec <> -1 Then
            ' Int(x+0.5) rounds half up. For negative values Int rounds down, so -2.5 becomes -2.
            AuxF = Int(V * 10 ^ NDec + 0.5)
        Else
            AuxF = Int(V + 0.5)
        End If

        NumFormat = Str(AuxF)
        If Left(NumFormat, 1) = " " Then
            Sgn = ""
        Else
            Sgn = "-"
        End If
        ' Str puts a leading space before non-negative numbers and "-" before negative ones. The
        ' sign is kept in Sgn and this first character is dropped.
        NumFormat = Right(NumFormat, Len(NumFormat) - 1)

        With NumFormat
            If Len(NumFormat) < NDec Then
                ' Zero-pads so that the decimals can be split off. 0.05 with two decimals gives
                ' "5", then "05", then "0.05".
                NumFormat = New String("0", NDec - Len(NumFormat)) & NumFormat
            End If

            If NDec = -1 Then
                PP = ""
                PI = NumFormat
            ElseIf NDec = 0 Then
                PP = "."
                PI = NumFormat
            Else
                PP = "." & Right(NumFormat, NDec)
                PI = Left(NumFormat, Len(NumFormat) - NDec)
            End If
        End With

        If PI = "" And Nint > 0 Then
            PI = "0"
        End If

        'A differenza della FORTRAN non viene riempito con tanti asteristichi
        If Len(PI) + Len(Sgn) > Nint Then
            PP = New String("+", Len(PP))
            PI = New String("+", Nint)
        Else
            PF = Space(Nint - Len(Sgn) - Len(PI))
            PI = PF & Sgn & PI
        End If

        NumFormat = Root & PI & PP & Fesp & FF

    End Function
    Private Function CalcEsponente(ByRef V As Double, ByRef NumInt As Integer) As Short
        If Math.Sign(V) <> -1 Then
            ' The 1e-9 offset keeps exact powers of ten, such as 1000, from landing just below
            ' their integer logarithm. A negative value reserves one extra position for the sign.
            CalcEsponente = NumInt - Int(Math.Log(V) / Math.Log(10) + 0.000000001) - 1
        Else
            CalcEsponente = NumInt - Int(Math.Log(-V) / Math.Log(10)) - 2
        End If
    End Function
    Private Function FormEsponente(ByVal Esponente As Integer, ByVal NumExp As Integer) As String
        Dim Sgn As String
        Dim ESP, rel As String
        Dim LenEsp As Integer

        rel = ""
        ' The sign is inverted because Esponente is the scale that was applied, not the printed
        ' power.
        If Math.Sign(Esponente) <> 1 Then
            Sgn = "+"
        Else
            Sgn = "-"
        End If
        ESP = Right(Str(Esponente), Len(Str(Esponente)) - 1)
        LenEsp = Len(ESP)
        If LenEsp > NumExp Then
            ' An exponent with more digits than NumExp ends the whole application after the
            ' message.
            MsgBox("Errore in Numformat: Si stà cercando di stampare un numero troppo grande. Il programma è stato interrotto")
            End
        ElseIf LenEsp < NumExp Then
            rel = New String("0", NumExp - Len(ESP))
        End If
        FormEsponente = "E" & Sgn & rel & ESP
    End Function
End Module
