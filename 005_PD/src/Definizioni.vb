''' <summary>
''' Holds the program-wide state shared by the forms and the calculations: material parameters, the
''' rectangular section and its reinforcement, the resistance domains, the values entered through
''' ChiediValoriFrm, file names and flags for which input groups have been assigned. The structures
''' describe section geometry, bars and the per-element data used by other modules. All fields are
''' public and mutable, so any module may read or overwrite them, and RichiestaValori must be set
''' before ChiediValoriFrm opens.
''' </summary>
Module Definizioni

    Public Const VersioneProgramma = "3.0.a"
    Public Const DataVersione = "Gennaio 2018"

    Public Const Infinito As Double = 100000000000000000000.0

    Public Const PI As Double = 3.141592654#

    Public Const Integro = 0
    Public Const Fessurato = 1

    Public EpsC2 As Single = 0.002
    Public EpsCu As Single = 0.0035
    Public fyd As Single = 391.3        'tensione acciaio [N/mm2]; per acciaio B450c => fyd=450/1.15 [N/mm2]
    Public fcd As Single = 14.17        'resistenza cls compresso [N/mm2]
    Public Es As Single = 200000        'modulo elastico acciaio; = 200000 (cfr Par 4.1.2.1.1.2 N.T.C. 2008)

    Public TipoSez As String = "R"

    Public Rett1 As Rettangolo
    Public Armatura As ArmaturaRettangolo

    Public DominioMNN As DominioResistenzaMMN
    Public DominioMxMy As DominioResistenzaMxMy

    ''' <summary>
    ''' ChiediValoriFrm writes these in mode 2, in kNm for the moments and kN for N, as its labels
    ''' show.
    ''' </summary>
    Public ChkMx, ChkMy, ChkN As Single

    ''' <summary>
    ''' 1 makes ChiediValoriFrm edit Nass, 2 makes it edit the Chk values, and any other value
    ''' closes that form at once.
    ''' </summary>
    Public RichiestaValori As Short

    ''' <summary>
    ''' In VB.NET one As clause types every name in the list, so all four are String.
    ''' </summary>
    Public FileInp, FileOut, FileDominio, FileDiagr As String

    Public Assegnato As DatiAssegnati

    ''' <summary>
    ''' Nass(3) has indices 0 to 3, and ChiediValoriFrm uses only 1 to 3, so Nass(0) stays 0 unless
    ''' other code sets it.
    ''' </summary>
    Public Nass(3) As Single
    Public Structure DatiAssegnati
        Dim Sezione As Boolean
        Dim Armature As Boolean
        Dim ClsAcc As Boolean
        Dim Dominio As Boolean
    End Structure

    Public Structure Testo
        Dim NumRighe As Short
        Dim RigaCorr As Short
        Dim a() As String
    End Structure

    Public Structure SezioneRett
        Dim B As Single
        Dim H As Single
    End Structure

    Public Structure Barra
        Dim Db As Short
        Dim A As Single
        Dim x As Single
        Dim y As Single
        Dim x1 As Single
        Dim y1 As Single
    End Structure

    ''' <summary>
    ''' b, h and c are all Single because they share one As clause.
    ''' </summary>
    Public Structure Rettangolo
        Dim b, h, c As Single
        Dim xG As Single
        Dim yG As Single
        Dim Ac As Single
    End Structure

    Public Structure ArmaturaRettangolo
        Dim DbSpiSup As Integer
        Dim NbSup As Integer
        Dim DbSup As Integer
        Dim DbSpiInf As Integer
        Dim NbInf As Integer
        Dim DbInf As Integer
        Dim NbPar As Integer
        Dim DbPar As Integer
    End Structure

    ''' <summary>
    ''' A new instance holds Nothing in its array fields, which must be ReDim'd before any element
    ''' is used.
    ''' </summary>
    Public Structure ArmaturaGenerica
        Dim nBarre As Integer
        Dim xB() As Single
        Dim yB() As Single
        Dim A() As Single
        Dim fi() As Single
    End Structure

    Public Structure SezioneGen
        Dim nP As Integer
        Dim xP() As Single
        Dim yP() As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim Prop As ProprSez
    End Structure

    Public Structure ProprSez
        Public Altezza As Double
        Public Larghezza As Double
        Public Area As Double
        Public xG As Double
        Public yG As Double
        Public Ix As Double
        Public Iy As Double
        Public InerzX As Double
        Public InerzY As Double
    End Structure

    Public Structure DominioResistenzaMMN
        Dim nAlfa, nPun As Short
        Dim Mxcls(,), Mycls(,), Ncls(,), Mxacc(,), Myacc(,), Nacc(,), Mx(,), My(,), N(,) As Single
    End Structure

    Public Structure DominioResistenzaMxMy
        Dim nAlfa As Short
        Dim Mx() As Single
        Dim My() As Single
        Dim N As Single
    End Structure

    Public Structure StrTriangolo
        Dim xP() As Double
        Dim yP() As Double
        Dim nStrisce As Integer
        Dim xG() As Double
        Dim yG() As Double
        Dim A() As Double
        Dim t() As Double
    End Structure

    Public Structure StrisciaCls
        Dim xC As Single
        Dim yC As Single
        Dim x1 As Single
        Dim x2 As Single
        Dim x1C As Single
        Dim y1C As Single
        Dim Dy As Single
        Dim A As Single
    End Structure

    ''' <summary>
    ''' Elemento is a value type, so changing a copy taken from an array leaves the stored element
    ''' unchanged until the copy is written back.
    ''' </summary>
    Public Structure Elemento
        Dim xG As Single
        Dim yG As Single
        Dim A As Single
        Dim t As Single
        Dim EpsCorr As Double
        Dim SigCorr As Double
        Dim Aeff As Single
        Dim TmpRottoCs As Single
        Dim TmpRottoCi As Single
        Dim TmpRottoTs As Single
        Dim TmpRottoTi As Single
        Dim EpsCp As Double
        Dim Ec_scC As Double
        Dim Ec_scT As Double
        Dim EpsPrec As Double
        Dim SigPrec As Double
        Dim EpsMin As Double
        Dim EpsMax As Double
        Dim EpsMaxR As Double
        Dim StatoC As Short
        Dim StatoT As Short
        Dim RottoCs As Single
        Dim RottoCi As Single
        Dim ResC As Single
        Dim RottoTs As Single
        Dim RottoTi As Single
        Dim ResT As Single
        Dim N0 As Double
    End Structure

End Module
