' Holds module-wide state shared by the program and small helpers: path splitting by reversing the
' string to find the last backslash, decimal-comma conversion, grid row removal, min/max scans
' over index ranges, and near-equality tests. The path functions chain together, with
' NomeFileSenzaEst calling NomeFileConEst and both that function and Percorso calling RevStringa.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Module Utility
    Public Formatta As Boolean = True
    Public CaricoLineare As Boolean = False
    Public Const nTraMax As Integer = 50
    Public nDiagr As Short
    ''' <summary>
    ''' The arrays here are declared without bounds, so they are Nothing until ReDim'd elsewhere,
    ''' and any indexing before that fails.
    ''' </summary>
    Public nTra As Short, nCC As Short, Ltra() As Single
    Public Q1(,) As Single, Q2(,) As Single, Ms(,) As Single, Md(,) As Single
    Public ScalaL As Single, ScalaM As Single, DisegnaV As Boolean, ScalaV As Single, DistV As Single
    Public TmpQ(,) As Single, TmpMs(,) As Single, TmpMd(,) As Single
    Public DatiDaSalvare As Boolean

    ''' <summary>
    ''' Modificato is only ever set to True, never reset, so callers must clear it themselves and
    ''' can pass one flag through several calls to learn whether any value changed.
    ''' </summary>
    Sub Assegna(ByRef Var As Object, ByVal TmpVar As Object, ByRef Modificato As Object)
        If (Var = TmpVar) Then Return
        Var = TmpVar : Modificato = True
    End Sub
    ''' <summary>
    ''' Reversing the path turns the last backslash into the first one InStr finds. For
    ''' "C:\dati\prova.txt" it is found at position 10, so Right takes 9 characters and gives
    ''' "prova.txt". A path with no backslash comes back whole, and one ending in a backslash gives
    ''' "".
    ''' </summary>
    Public Function NomeFileConEst(ByVal NF As String) As String
        Dim i As Short, NFRev As String, Dotpos As Short, lung As Short
        NFRev = RevStringa(NF)
        lung = Len(NF)
        Dotpos = InStr(NFRev, "\")
        NomeFileConEst = "" : If Dotpos = 0 Then NomeFileConEst = NF : Exit Function
        If (Dotpos > 1) Then NomeFileConEst = Right(NF, (Dotpos - 1))
    End Function
    ''' <summary>
    ''' Cuts at the first dot of the file name, so "a.b.txt" gives "a", a name starting with a dot
    ''' gives "", and a name with no dot comes back unchanged.
    ''' </summary>
    Public Function NomeFileSenzaEst(ByVal NF As String) As String
        Dim i As Short, strtmp As String, Dotpos As Short, lung As Short
        strtmp = NomeFileConEst(NF)
        lung = Len(strtmp)
        Dotpos = InStr(strtmp, ".")
        NomeFileSenzaEst = "" : If Dotpos = 0 Then NomeFileSenzaEst = strtmp : Exit Function
        If (Dotpos > 1) Then NomeFileSenzaEst = Left(strtmp, (Dotpos - 1))
    End Function
    ''' <summary>
    ''' Keeps the trailing backslash: for "C:\dati\prova.txt", lung=17 and Dotpos=10, so Left takes
    ''' 8 characters and gives "C:\dati\". The result is "" when there is no backslash or when the
    ''' path ends in one.
    ''' </summary>
    Public Function Percorso(ByVal NF As String) As String
        Dim i As Short, NFRev As String, Dotpos As Short, lung As Short
        NFRev = RevStringa(NF)
        lung = Len(NF)
        Dotpos = InStr(NFRev, "\")
        Percorso = "" : If Dotpos = 0 Then Percorso = "" : Exit Function
        If (Dotpos > 1) Then Percorso = Left(NF, (lung - Dotpos) + 1)
    End Function
    Public Function RevStringa(ByVal Str As String) As String
        Dim i As Short, l As Short
        l = Len(Str) : RevStringa = "" : For i = 1 To l : RevStringa = RevStringa & Mid(Str, l + 1 - i, 1) : Next
    End Function
    Public Function Val_Null(ByVal V) As String 'impedisce che Null produca errore
        ' Val gives 0 for zero and for text that does not start with a number, so both produce an
        ' empty string.
        If Val(V) = 0 Then Val_Null = "" Else Val_Null = Format(V, "")
    End Function
    Public Function VirgPunt(ByVal S As String) As String
        'Utilizzata per convertire una stringa (con ',' o '.') in una stringa con '.'
        Dim i As Short, strdum As String : If Len(S) = 0 Then VirgPunt = 0 : Exit Function
        VirgPunt = "" : For i = 1 To Len(S) : strdum = Mid(S, i, 1) : If strdum = "," Then strdum = "."
            VirgPunt = VirgPunt + strdum
        Next
    End Function
    Public Function VirgPuntN(ByVal V) As String
        '  Utilizzata per convertire un num con ',' o '.' in una stringa con '.'
        VirgPuntN = VirgPunt(Str(V))
    End Function
    ''' <summary>
    ''' Always removes from the top, so the first nRighe rows go; asking for more rows than the grid
    ''' has makes RemoveAt throw.
    ''' </summary>
    Public Sub EliminaRighe(ByRef DGV As DataGridView, ByVal nRighe As Short)
        Dim i As Short
        For i = 0 To nRighe - 1
            DGV.Rows.RemoveAt(0)
        Next
    End Sub

#Region "Calcolo dei min e max"
    ''' <summary>
    ''' Ini and Fin are inclusive; if Fin &lt; Ini the loop does not run and V(Ini) is returned.
    ''' </summary>
    Public Function Max1(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Single) As Double
        Dim i As Integer
        Max1 = V(Ini)
        For i = Ini + 1 To Fin : If V(i) > Max1 Then Max1 = V(i)
        Next
    End Function
    Public Function Max1D(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Double) As Double
        Dim i As Integer
        Max1D = V(Ini)
        For i = Ini + 1 To Fin : If V(i) > Max1D Then Max1D = V(i)
        Next
    End Function
    Public Function Min1(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Single) As Double
        Dim i As Integer
        Min1 = V(Ini)
        For i = Ini + 1 To Fin : If V(i) < Min1 Then Min1 = V(i)
        Next
    End Function
    Public Function Min1D(ByVal Ini As Integer, ByVal Fin As Integer, ByVal V() As Double) As Double
        Dim i As Integer
        Min1D = V(Ini)
        For i = Ini + 1 To Fin : If V(i) < Min1D Then Min1D = V(i)
        Next
    End Function
    ''' <summary>
    ''' Scans the inclusive rectangle of rows Ini1..Fin1 and columns Ini2..Fin2, seeded with its
    ''' corner cell.
    ''' </summary>
    Public Function Max2(ByVal Ini1 As Integer, ByVal Fin1 As Integer, ByVal Ini2 As Integer, ByVal Fin2 As Integer, ByVal V(,) As Single) As Double
        Dim i As Integer, j As Integer
        Max2 = V(Ini1, Ini2)
        For i = Ini1 To Fin1
            For j = Ini2 To Fin2
                If V(i, j) > Max2 Then Max2 = V(i, j)
            Next
        Next
    End Function
    Public Function Max2D(ByVal Ini1 As Integer, ByVal Fin1 As Integer, ByVal Ini2 As Integer, ByVal Fin2 As Integer, ByVal V(,) As Double) As Double
        Dim i As Integer, j As Integer
        Max2D = V(Ini1, Ini2)
        For i = Ini1 To Fin1
            For j = Ini2 To Fin2
                If V(i, j) > Max2D Then Max2D = V(i, j)
            Next
        Next
    End Function
    Public Function Min2(ByVal Ini1 As Integer, ByVal Fin1 As Integer, ByVal Ini2 As Integer, ByVal Fin2 As Integer, ByVal V(,) As Single) As Double
        Dim i As Integer, j As Integer
        Min2 = V(Ini1, Ini2)
        For i = Ini1 To Fin1
            For j = Ini2 To Fin2
                If V(i, j) < Min2 Then Min2 = V(i, j)
            Next
        Next
    End Function
    Public Function Min2D(ByVal Ini1 As Integer, ByVal Fin1 As Integer, ByVal Ini2 As Integer, ByVal Fin2 As Integer, ByVal V(,) As Double) As Double
        Dim i As Integer, j As Integer
        Min2D = V(Ini1, Ini2)
        For i = Ini1 To Fin1
            For j = Ini2 To Fin2
                If V(i, j) < Min2D Then Min2D = V(i, j)
            Next
        Next
    End Function
#End Region
#Region "Per i TEST"
    ''' <summary>
    ''' Relative test: Vrif=100 and V=100.05 give 0.0005 &lt; 0.001, so True. A zero Vrif makes the
    ''' ratio infinite or NaN, so the result is False.
    ''' </summary>
    Public Function QuasiUguale(ByVal Vrif, ByVal V) As Boolean
        Dim epsilon As Single = 0.001
        If (Math.Abs(V - Vrif) / Math.Abs(Vrif)) < epsilon Then QuasiUguale = True : Exit Function
        QuasiUguale = False
    End Function
    Public Function QuasiUgualeConTolleranza(ByVal Vrif As Double, ByVal V As Double, ByVal Tolleranza As Single) As Boolean
        ' Absolute test with a strict bound, so a difference exactly equal to Tolleranza returns
        ' False.
        If Math.Abs(V - Vrif) < Tolleranza Then QuasiUgualeConTolleranza = True : Exit Function
        QuasiUgualeConTolleranza = False
    End Function
#End Region
End Module
