' Shared helpers for arrays, numbers and file paths. They cover linear search and range maximum or
' minimum over arrays used from index 1, number parsing that accepts a comma as the decimal mark,
' and splitting a path into folder, file name and extension. The path helpers reverse the string
' with RevStringa, so the first backslash in the reversed text is the last separator of the
' original. NomeFileSenzaEst builds on NomeFileConEst. The Windows folder comes from the Win32
' GetWindowsDirectory call through a fixed-size buffer.
Imports System.Runtime.InteropServices 'x calcolare il percorso di windows
Module Funzioni
    '========================================================================================================
    Public Function Cerca(ByVal V As Integer, ByVal Elenco() As Integer) As Integer

        'Cerca(V,Elenco)=0 se V non è contentuto in Elenco, altrimenti fornisce l'indice dell'elemento

        Dim I, H As Integer
        ' Index 0 is never checked, so 0 can serve as the not-found result, and a value present
        ' only at index 0 also gives 0. With duplicates the first index wins: V=5 in (x,5,7,5)
        ' gives 1.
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
            ' The Mid statement overwrites one character in place, so NTxt keeps the length of Txt
            ' and the positions line up. "3,75" becomes "3.75", which Val reads with its fixed
            ' period.
            If Mid(Txt, J, 1) = "," Then Mid(NTxt, J, 1) = "."
        Next J
        ' Val stops at the first character it cannot use, so "12,5 kN" gives 12.5 and text with no
        ' leading number gives 0.
        MyVal = Val(NTxt)
    End Function

    '========================================================================================================
    Public Function Massimo(ByRef A() As Double) As Double

        ' Short indices limit the array to 32767 elements. The array needs at least one element,
        ' because A(LBound) is read before the loop.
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

        ' Ini and Fin are both included. When Fin < Ini the loop does not run and V(Ini) is
        ' returned. Single values are widened to the Double result.
        Max1 = V(Ini)
        For I = Ini + 1 To Fin
            If V(I) > Max1 Then Max1 = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Max1D(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Double()) As Double
        Dim I As Short

        ' Same inclusive scan as Max1, over Double values.
        Max1D = V(Ini)
        For I = Ini + 1 To Fin
            If V(I) > Max1D Then Max1D = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Min1(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Single()) As Double
        Dim I As Short

        ' Mirror of Max1: it keeps the smallest of V(Ini) through V(Fin).
        Min1 = V(Ini)
        For I = Ini + 1 To Fin
            If V(I) < Min1 Then Min1 = V(I)
        Next
    End Function
    '========================================================================================================
    Public Function Min1D(ByVal Ini As Short, ByVal Fin As Short, ByVal V As Double()) As Double
        Dim I As Short

        Min1D = V(Ini)
        For I = Ini + 1 To Fin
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
            ' The scan runs from the end, so only the last dot counts: "report.old.txt" gives
            ' "report.old".
            For N = Len(File) To 1 Step -1
                If Mid(File, N, 1) = "." Then
                    NPunto = N
                    Exit For
                End If
            Next
            ' NPunto = 1 means the string starts with its only dot, as in ".cfg". Such a name is
            ' returned whole, like a name with no dot.
            If NPunto <= 1 Then
                NomeSenzaEstens = File
            Else
                NomeSenzaEstens = Left(File, NPunto - 1)
            End If
        End With

    End Function

    '========================================================================================================
    '========================================================================================================
    Public Function NomeFileConEst(ByVal NF As String) As String
        '
        ' funzione che restituisce il nome del file con estensione
        '

        With NF
            Dim NP, NI As Short
            Dim NFRev, Aus As String

            ' Slashes become backslashes only for the search. The result is cut from NF itself,
            ' which has the same length, so its original characters are kept.
            NFRev = RevStringa(Replace(NF, "/", "\"))
            NP = Len(NF)
            ' Searching the reversed string finds the last separator ("\" or "/"), and a path
            ' ending in one gives "".
            NI = InStr(NFRev, "\")
            Aus = ""
            If NI = 0 Then
                Aus = NF
            Else
                ' "C:\dir\f.txt" reverses to "txt.f\rid\:C", so NI=6 and Right takes the 5
                ' characters "f.txt".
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

            ' The extension is cut from the bare file name, so dots in folder names are ignored.
            NomeF = NomeFileConEst(NF)
            NP = Len(NomeF)
            ' InStr finds the first dot, unlike NomeSenzaEstens, which uses the last: "a.b.txt"
            ' gives "a". A name starting with a dot gives "".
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
        ' Folder of the running executable, not the current working folder.
        Return My.Application.Info.DirectoryPath
    End Function
    '========================================================================================================
    Public Function PercorsoFile(ByVal NF As String) As String

        ' funzione che restituisce il percorso del file
        '

        With NF
            Dim NP, NI As Short
            Dim NFRev, Aus As String

            ' As in NomeFileConEst, both separators are accepted, and the reversed string locates
            ' the last one.
            NFRev = RevStringa(Replace(NF, "/", "\"))
            NP = Len(NF)
            NI = InStr(NFRev, "\")

            Aus = ""
            ' NP-NI keeps everything before the last separator. "C:\dir\f.txt" gives 12-6=6
            ' characters, "C:\dir". With no separator the result is "".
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
            ' K=1 takes character Lun and K=Lun takes character 1. The Short counter limits the
            ' input to 32767 characters.
            RevStringa = RevStringa & Mid(Str, Lun + 1 - K, 1)
        Next
    End Function
    '========================================================================================================
    Private Function WindowsDirectory() As String
        'Chiama la API GetWindowsDirectory che restituisce il percorso di windows
        Dim RetLen As Short
        Dim Buf As String

        ' The buffer is prefilled with 145 null characters so the API has room to write the path.
        Buf = New String(Chr(0), 145)
        RetLen = GetWindowsDirectory(Buf, 145)
        ' The API returns the number of characters written. Left drops the unused nulls, and a
        ' return of 0 gives "".
        WindowsDirectory = Left(Buf, RetLen)
    End Function
    ''' <summary>
    ''' The ANSI entry point is bound, and Declare marshals the string as ANSI text by default.
    ''' </summary>
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" _
(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

End Module
