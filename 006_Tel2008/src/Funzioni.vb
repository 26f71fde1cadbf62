Imports System.Runtime.InteropServices 'x calcolare il percorso di windows
''' <summary>
''' Helper routines for number formatting, file-name and path splitting, and array searches. Arrays
''' are treated as 1-based unless a routine reads the lower bound itself.
''' </summary>
Module Funzioni
    '========================================================================================================
    Public Function Cerca(ByVal V As Integer, ByVal Elenco() As Integer) As Integer

        'Cerca(V,Elenco)=0 se V non è contentuto in Elenco, altrimenti fornisce l'indice dell'elemento

        Dim I, H As Integer
        H = UBound(Elenco)
        Cerca = 0
        For I = 1 To H
            If Elenco(I) = V Then
                Cerca = I
                Exit For
            End If
        Next

    End Function
    '========================================================================================================
    Public Function Distanza(ByVal P1 As Point, ByVal P2 As Point) As Double
        Return Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
    End Function
    '========================================================================================================
    Public Function MyVal(ByVal Txt As String) As Double

        ' come la funzione VAL di VB tranne che riconosce con la virgola
        ' x cui deve è solo Val(StrA a parte che substitusce i caratteri , in .

        Dim NTxt As String
        Dim J, Ni As Integer

        NTxt = Txt
        Ni = Len(Txt)
        For J = 1 To Ni
            If Mid(Txt, J, 1) = "," Then Mid(NTxt, J, 1) = "."
        Next J
        MyVal = Val(NTxt)
    End Function

    '========================================================================================================
    Public Function Massimo(ByRef A() As Double) As Double

        ' Short indices limit the array to 32767 elements. The lower bound is read from the array,
        ' so 0- and 1-based arrays both work.
        Dim I, H As Short

        H = UBound(A)
        Massimo = A(LBound(A))

        For I = LBound(A) + 1 To H
            If A(I) > Massimo Then Massimo = A(I)
        Next I
    End Function
    '========================================================================================================
    Public Function Max1(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Single()) As Double
        Dim I As Short

        ' Ini and Fin are inclusive. If Fin < Ini, V(Ini) is returned.
        Max1 = V(CShort(Ini))
        For I = CShort(Ini + 1) To CShort(Fin)
            If V(I) > Max1 Then Max1 = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Max1D(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Double()) As Double
        Dim I As Short

        Max1D = V(CShort(Ini))
        For I = CShort(Ini + 1) To CShort(Fin)
            If V(I) > Max1D Then Max1D = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Min1(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Single()) As Double
        Dim I As Short

        Min1 = V(CShort(Ini))
        For I = CShort(Ini + 1) To CShort(Fin)
            If V(I) < Min1 Then Min1 = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Min1D(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Double()) As Double
        Dim I As Short

        Min1D = V(CShort(Ini))
        For I = CShort(Ini + 1) To CShort(Fin)
            If V(I) < Min1D Then Min1D = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function NomeSenzaEstens(ByVal File As String) As String

        '
        ' funzione che restituisce il nome del file senza estensione
        '

        With File
            Dim NPunto, N As Short

            NPunto = 0
            ' Cuts at the last dot. A name with no dot, or one starting with a dot, is returned
            ' unchanged.
            For N = Len(File) To 1 Step -1
                If Mid(File, N, 1) = "." Then
                    NPunto = N
                    Exit For
                End If
            Next
            If NPunto <= 1 Then
                NomeSenzaEstens = File
            Else
                NomeSenzaEstens = Left(File, NPunto - 1)
            End If
        End With

    End Function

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
    '========================================================================================================
    '========================================================================================================
    Public Function NomeFileConEst(ByVal NF As String) As String
        '
        ' funzione che restituisce il nome del file con estensione
        '

        With NF
            Dim NP, NI As Short
            Dim NF2AM, Aus As String

            NF2AM = RevStringa(NF)
            NP = Len(NF)
            ' Searching the reversed string finds the last backslash. Only "\" separates folders,
            ' and a path ending in "\" gives "".
            NI = InStr(NF2AM, "\")
            Aus = ""
            If NI = 0 Then
                Aus = NF
            Else
                If NI > 1 Then Aus = Right(NF, NI - 1)
            End If

            NomeFileConEst = Aus
        End With
    End Function

    Public Function NomeFileSenzaEst(ByVal NF As String) As String
        '
        ' funzione che restituisce il nome del file senza estensione
        '

        With NF
            Dim NomeF As String
            Dim NP, NI As Short
            Dim Aus As String

            NomeF = NomeFileConEst(NF)
            NP = Len(NomeF)
            ' Cuts at the first dot of the name, so "a.b.txt" gives "a". A name starting with a
            ' dot gives "".
            NI = InStr(NomeF, ".")
            Aus = ""
            If NI = 0 Then
                Aus = NomeF
            Else
                If NI > 1 Then Aus = Left(NomeF, NI - 1)
            End If

            NomeFileSenzaEst = Aus
        End With

    End Function
    '========================================================================================================
    Public Function PercorsoDiWindows() As String
        Return WindowsDirectory()
    End Function
    '========================================================================================================
    Public Function ProgramPath() As String
        Return My.Application.Info.DirectoryPath
    End Function
    '========================================================================================================
    Public Function PercorsoFile(ByVal NF As String) As String

        ' funzione che restituisce il percorso del file
        '

        With NF
            Dim NP, NI As Short
            Dim NF2AM, Aus As String

            NF2AM = RevStringa(NF)
            NP = Len(NF)
            NI = InStr(NF2AM, "\")

            Aus = ""
            ' NP-NI keeps everything before the last backslash. "C:\dir\f.txt" gives 12-6=6
            ' characters, "C:\dir". With no backslash the result is "".
            If NI > 0 Then Aus = Left(NF, NP - NI)

            PercorsoFile = Aus
        End With

    End Function
    '========================================================================================================
    Public Function RevStringa(ByVal Str As String) As String
        Dim Lun, K As Short

        Lun = Len(Str)
        RevStringa = ""
        For K = 1 To Lun
            RevStringa = RevStringa & Mid(Str, Lun + 1 - K, 1)
        Next
    End Function
    '========================================================================================================
    Private Function WindowsDirectory() As String
        'Chiama la API GetWindowsDirectory che restituisce il percorso di windows
        Dim RetLen As Short
        Dim Buf As String

        Buf = New String(Chr(0), 145)
        RetLen = GetWindowsDirectory(Buf, 145)
        ' The API returns the length of the path it wrote, or 0 on failure. Left drops the padding
        ' of Chr(0).
        WindowsDirectory = Left(Buf, RetLen)
    End Function
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" _
(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

End Module
