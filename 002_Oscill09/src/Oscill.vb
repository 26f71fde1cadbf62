' Computes the time history and the response spectra of a single-degree-of-freedom oscillator,
' either elastic or elastic–perfectly-plastic, under a recorded ground acceleration. Main asks for
' the record file, LeggiAccelerogramma parses its fixed-width fields, and PreparaAccelerogramma
' resamples the record to a constant 0.01 s step. AnalisiAlPasso then integrates the motion step
' by step with Newmark's linear-acceleration method through Analisi_Passo_1. The results go to a
' text file beside the input: full histories through SalvaRisposta, or peak values per period
' found with PGA. All arrays are 1-based and passed by reference, and each AnalisiAlPasso call
' overwrites ut, ug1, ug2 and fs, so a run's results must be read before the next call.
Option Explicit On

Imports System.Math
Imports System.Windows.Forms

'***********************************************************************
'***********************************************************************

Module Oscill
    ''' <summary>
    ''' Behaviour codes passed as Comp; Analisi_Passo_1 runs its plastic branch only when Comp
    ''' equals 1.
    ''' </summary>
    Public Const Elastico As Int16 = 0
    Public Const ElastoPlastico As Int16 = 1
    Public Const PI As Double = 3.141592654

    ''' <summary>
    ''' Job codes: each one selects a branch of Main and a suffix for the output file name.
    ''' </summary>
    Public Const RispElast As Int16 = 11
    Public Const RispEP As Int16 = 12
    Public Const SpettroElast As Int16 = 2
    Public Const SpettroEP As Int16 = 3

    <STAThread()>
    Sub Main()
        Dim nStep As Int16, nPassi As Int16
        Dim smorz As Single, kvs As Single
        Dim Comp As Int16
        Dim e As Int16
        Dim dt As Single
        Dim F As Int16 'dichiarazione numero di file (Free file)
        Dim i As Int16
        Dim nMax As Single
        Dim deltad As Double
        Dim amax As Double
        Dim tMs As Int16

        ' Job is fixed to SpettroEP here. wb is used as the period in seconds, xi as the damping
        ' ratio and mu as the target ductility. The starting fy matters only for RispEP, because
        ' SpettroEP reassigns fy.
        Dim Job As Int16 = SpettroEP
        Dim wb As Single = 1, xi As Single = 0.05, fy As Single = 32264.0, mu As Single = 2.0
        Dim tg(10000) As Single, u2g(10000) As Single 'dichiarazione array tempo e accelerazione del suolo
        ' These arrays receive the resampled record and the responses; at dt = 0.01 they hold up
        ' to 200 s.
        Dim ug(20000) As Single, ut(20000) As Single, ug1(20000) As Single, ug2(20000) As Single, fs(20000) As Single, Spa1(20000) As Single
        Dim mas As Single = 257.49

        'Apri finestra per dichiarare nome file di input
        Dim ofdInput As New OpenFileDialog
        Dim Fin As String = "", Fout As String = "" 'dichiarazione File Input e Output
        ofdInput.Filter = "File che contiene l'accelerogramma|*.*"
        ofdInput.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, and End then stops the program.
        If ofdInput.FileName = "" Then
            MsgBox("Il file che contiene l'accelerogramma non è stato stato indicato")
            End
        Else
            Fin = ofdInput.FileName
            Select Case Job
                Case RispElast : Fout = Fin & "_1-1.out"
                Case RispEP : Fout = Fin & "_1-2.out"
                Case SpettroElast : Fout = Fin & "_2.out"
                Case SpettroEP : Fout = Fin & "_3.out"
            End Select
        End If

        'lettura dati da file che contiene accelerogramma
        F = FreeFile()
        ' Only the open is trapped: a failure jumps to errorino, which reports that the file was
        ' not found and ends.
        On Error GoTo errorino
        FileOpen(F, Fin, OpenMode.Input)
        On Error GoTo 0

        MsgBox("I risultati vengono messi nel file " & Fout)

        Dim dtNew As Single, nRigSkip As Int16, nCampi As Int16, nCarC As Int16, u2Scale As Single

        ' dtNew = 0 means each line alternates time and acceleration fields; two header lines are
        ' skipped, fields are 6 characters wide and accelerations are multiplied by 100.
        dtNew = 0
        nRigSkip = 2
        nCampi = 6
        nCarC = 6
        u2Scale = 100
        LeggiAccelerogramma(F, dtNew, nRigSkip, nCampi, nCarC, u2Scale, nPassi, tg, u2g)

        'Chiudi file che contiene accelerogramma
        FileClose(F)

        'Preparazione accelerogramma con passo costante dt
        dt = 0.01
        ' nStep comes back as the number of resampled values in ug.
        PreparaAccelerogramma(nPassi, tg, u2g, dt, nStep, ug)

        ' Each step goes from sample i to i+1, so nStep samples give nStep - 1 steps.
        nMax = nStep - 1
        'Fine preparazione accelerogramma

        Dim Sup(120) As Single, Svp(120) As Single, Spa(120) As Single

        Select Case Job

            Case RispElast, RispEP
                If Job = RispElast Then
                    Comp = Elastico
                Else
                    Comp = ElastoPlastico
                End If
                'calcola coeff costanti oscillatore
                smorz = xi * 4 * PI / wb * mas
                kvs = System.Math.Pow(2 * PI / wb, 2) * mas
                'svolgi ciclo per determinare risposte
                AnalisiAlPasso(nMax, dt, ug, mas, smorz, kvs, Comp, fy, ut, ug1, ug2, fs)
                'scrivi risposta su file
                SalvaRisposta(Fout, nStep, dt, ug, ut, ug1, ug2, fs)

            Case SpettroElast
                Comp = Elastico
                e = 0
                tMs = 10

                ' The T = 0 row: a rigid oscillator moves with the ground, so its peak absolute
                ' acceleration equals the ground peak.
                amax = PGA(nStep, ug)
                F = FreeFile()
                FileOpen(F, Fout, OpenMode.Output)
                WriteLine(F, "   T", "spostamento", "velocità", "accelerazione")
                WriteLine(F, 0, 0, "_", amax)

                Do
                    e = e + 1

                    ' tMs is the period in milliseconds: 20..600 by 10, then by 25 to 1000, by
                    ' 50 to 2000 and by 100 to 3000. That gives 105 periods, within Sup(120).
                    ' Every grid lands exactly on 3000, which the exit test needs.
                    If tMs < 600 Then
                        tMs += 10
                    ElseIf tMs < 1000 Then
                        tMs += 25
                    ElseIf tMs < 2000 Then
                        tMs += 50
                    Else
                        tMs += 100
                    End If
                    wb = tMs / 1000

                    smorz = xi * 4 * PI / wb * mas
                    kvs = System.Math.Pow(2 * PI / wb, 2) * mas

                    AnalisiAlPasso(nMax, dt, ug, mas, smorz, kvs, Comp, fy, ut, ug1, ug2, fs)
                    For i = 1 To nStep
                        ' ug2 is relative to the ground, so adding the ground acceleration gives
                        ' the absolute value.
                        Spa1(i) = ug2(i) + ug(i) 'accelerazione assoluta
                    Next i
                    ' PGA is a generic peak-absolute-value helper, so it also gives the peak
                    ' displacement and velocity.
                    Sup(e) = PGA(nStep, ut)
                    Svp(e) = PGA(nStep, ug1)
                    Spa(e) = PGA(nStep, Spa1)

                    WriteLine(F, wb, Sup(e), Svp(e), Spa(e))
                Loop Until tMs = 3000

                FileClose(F)

            Case SpettroEP
                e = 0
                tMs = 10

                amax = PGA(nStep, ug)
                F = FreeFile()
                FileOpen(F, Fout, OpenMode.Output)
                WriteLine(F, "   T", "spostamento", "velocità", "accelerazione", "u2y")
                WriteLine(F, 0, 0, "_", amax, amax)

                Do
                    e = e + 1
                    If tMs < 600 Then
                        tMs += 10
                    ElseIf tMs < 1000 Then
                        tMs += 25
                    ElseIf tMs < 2000 Then
                        tMs += 50
                    Else
                        tMs += 100
                    End If
                    wb = tMs / 1000
                    smorz = xi * 4 * PI / wb * mas

                    kvs = System.Math.Pow(2 * PI / wb, 2) * mas
                    'calcola u2y

                    Dim u2y As Double, u2ya As Double, umax As Double
                    Dim N3 As Double, N4 As Double, Nres As Double

                    u2y = PGA(nStep, ug)
                    Comp = Elastico
                    ' The elastic run at this period gives the peak absolute acceleration, which
                    ' caps the strength search below.
                    AnalisiAlPasso(nMax, dt, ug, mas, smorz, kvs, Comp, fy, ut, ug1, ug2, fs)
                    For i = 1 To nStep
                        Spa1(i) = ug2(i) + ug(i)
                    Next i
                    ' Int truncates toward zero, so the search bound is a whole number of
                    ' acceleration units.
                    u2ya = Int(PGA(nStep, Spa1))
                    Comp = ElastoPlastico
                    ' The search starts at the smaller of u2ya/(2·mu) and u2ya/mu − 100, but never
                    ' below 2; e.g. u2ya = 500 and mu = 2 give min(125, 150) = 125.
                    N3 = Int(System.Math.Max(System.Math.Min(u2ya / mu / 2, u2ya / mu - 100), 2))
                    ' Coarser steps of 2 for large elastic peaks halve the number of elastoplastic
                    ' runs.
                    If u2ya > 100 Then
                        N4 = 2
                    Else
                        N4 = 1
                    End If

                    ' Nres is the yield strength per unit mass. It rises until the first value
                    ' whose peak displacement stays under mu times the yield displacement.
                    For Nres = N3 To u2ya Step N4
                        fy = mas * Nres
                        AnalisiAlPasso(nMax, dt, ug, mas, smorz, kvs, Comp, fy, ut, ug1, ug2, fs)
                        umax = PGA(nStep, ut)
                        ' deltad is the yield displacement fy/k, so the test below compares the
                        ' ductility demand umax/deltad with mu.
                        deltad = fy / kvs
                        If umax < mu * deltad Then
                            Exit For
                        End If
                    Next Nres
                    ' Recomputed because the elastoplastic runs replaced the ug2 used earlier for
                    ' Spa1.
                    For i = 1 To nStep
                        Spa1(i) = ug2(i) + ug(i)
                    Next i
                    ' Sup, Svp and Spa come from the last elastoplastic run.
                    Sup(e) = PGA(nStep, ut)
                    Svp(e) = PGA(nStep, ug1)
                    Spa(e) = PGA(nStep, Spa1)
                    WriteLine(F, wb, Sup(e), Svp(e), Spa(e), Nres)
                Loop Until tMs = 3000

                FileClose(F)
        End Select

        End

errorino:

        MsgBox("Il file che contiene l'accelerogramma non è stato trovato")
        End

    End Sub

    ''' <summary>
    ''' Each call starts from rest. The state at the start of step i is stored at index i, and the
    ''' state after the last step is stored at index nPassi + 1.
    ''' </summary>
    Sub AnalisiAlPasso(ByRef nPassi As Integer, ByRef dt As Double, ByRef u2g() As Single, ByRef m As Single, ByRef c As Single, ByRef k As Single, ByRef Comp As Object, ByRef fy As Single, ByRef u() As Single, ByRef u1() As Single, ByRef u2() As Single, ByRef fs() As Single)
        'analisi sistema oscillante con m massa, c smorzamento e k rigidezza sottoposto all'accelerogramma u2g
        'comportamento elastico (Comp=0) o elastoplastico (Comp=1; soglia fy)
        'in output u() spostamenti relativi al suolo, u1() velocità, u2() accelerazioni, fs() forze di richiamo
        Const beta As Single = 1 / 6, gamma As Single = 1 / 2
        Dim Pos As Boolean
        Dim i As Int16
        Dim um As Single, u1m As Single, u2m As Single, fsm As Single
        Dim up As Single, u1p As Single, u2p As Single, fsp As Single
        Dim a As Double, b As Double

        Pos = True
        If Pos Then
            ' a and b are the incremental Newmark coefficients: the effective stiffness is k +
            ' a/dt and the effective load increment is −m·Δüg + a·u̇ + b·ü.
            a = m / dt / beta + c * gamma / beta
            b = m / 2 / beta + c * dt * (gamma / 2 / beta - 1)
        End If

        up = 0
        u1p = 0
        ' At rest, the equation of motion m·ü + c·u̇ + fs = −m·üg reduces to ü = −üg(1).
        u2p = -u2g(1)
        fsp = 0

        For i = 1 To nPassi
            um = up
            u1m = u1p
            u2m = u2p
            fsm = fsp
            u(i) = um
            u1(i) = u1m
            u2(i) = u2m
            fs(i) = fsm
            Pos = True
            If Pos Then

                ' Reads u2g(i + 1), so the ground record must hold at least nPassi + 1 samples.
                Analisi_Passo_1(m, c, k, Comp, fy, beta, gamma, a, b, dt, u2g(i), um, u1m, u2m, fsm, u2g(i + 1), up, u1p, u2p, fsp)

            Else
                Analisi_Passo_2(m, c, k, Comp, fy, beta, gamma, dt, u2g(i), um, u1m, u2m, fsm, u2g(i + 1), up, u1p, u2p, fsp)

            End If
        Next i

        i = nPassi + 1
        u(i) = up
        u1(i) = u1p
        u2(i) = u2p
        fs(i) = fsp
    End Sub

    ''' <summary>
    ''' One Newmark step in incremental form from state _i to state _f. For Comp = 1 the restoring
    ''' force is clipped to ±fy, which models elastic–perfectly-plastic behaviour.
    ''' </summary>
    Private Sub Analisi_Passo_1(ByRef m As Single, ByRef c As Single, ByRef k As Single, ByRef Comp As Int16, ByRef fy As Single, ByRef beta As Single, ByRef gamma As Single, ByRef a As Single, ByRef b As Single, ByRef dt As Single, ByRef u2g_i As Single, ByRef u_i As Single, ByRef u1_i As Single, ByRef u2_i As Single, ByRef fs_i As Single, ByRef u2g_f As Single, ByRef u_f As Single, ByRef u1_f As Single, ByRef u2_f As Single, ByRef fs_f As Single)
        Dim Deltau_id As Single, Dufc As Single, Duf As Single, Deltafs_i As Single

        Deltau_id = u2g_f - u2g_i
        ' Elastic trial increment: the effective load divided by the effective stiffness k + a/dt.
        Dufc = (-m * Deltau_id + a * u1_i + b * u2_i) / (k + a / dt) 'incremento di spostamento
        fs_f = fs_i + k * Dufc
        If Comp = 1 Then
            ' Clipping the trial force to ±fy gives the force reached on the yield plateau.
            Deltafs_i = Max(Min(fs_f, fy), -fy)
            Do
                fs_f = Deltafs_i
                ' The force change fs_f − fs_i replaces the stiffness term, so only a/dt remains
                ' as stiffness. When the force is not clipped, this returns exactly Dufc, because
                ' Dufc·(k + a/dt) equals the effective load. At the plateau (fs_i = fs_f = fy) it
                ' gives Δp̂·dt/a.
                Duf = (-m * Deltau_id + a * u1_i + b * u2_i + fs_i - fs_f) / (a / dt)
                Deltafs_i = Max(Min(fs_i + k * Dufc, fy), -fy)
            Loop Until QuasiUguale(fs_f, Deltafs_i)
            fs_f = Deltafs_i
            Dufc = Duf
        End If

        u_f = u_i + Dufc
        ' Newmark velocity update from the displacement increment; with beta = 1/6 and gamma = 1/2
        ' the factors are 3/dt, −2 and dt/2.
        u1_f = Dufc * gamma / dt / beta + u1_i * (1 - gamma / beta) - u2_i * dt * (gamma / 2 / beta - 1)
        ' Newmark acceleration update; with beta = 1/6 the last factor 1 − 1/(2·beta) equals −2.
        u2_f = Dufc / System.Math.Pow(dt, 2) / beta - u1_i / dt / beta + u2_i * (1 - 1 / 2 / beta)
    End Sub

    ''' <summary>
    ''' A total-form Newmark step: it solves the end-of-step equilibrium directly for the
    ''' acceleration, then updates velocity and displacement.
    ''' </summary>
    Private Sub Analisi_Passo_2(ByRef m As Object, ByRef c As Object, ByRef k As Object, ByRef Comp As Object, ByRef fy As Object, ByRef beta As Object, ByRef gamma As Object, ByRef dt As Object, ByRef u2g_i As Object, ByRef u_i As Object, ByRef u1_i As Object, ByRef u2_i As Object, ByRef fs_i As Object, ByRef u2g_f As Object, ByRef u_f As Object, ByRef u1_f As Object, ByRef u2_f As Object, ByRef fs_f As Object)
        Dim Deltau_id, Deltafs_i, dk As Single
        Dim nIter As Int16

        ' The numerator is the effective load using the start-of-step force and kinematics; the
        ' next line divides it by the effective mass m + c·gamma·dt + k·beta·dt².
        u2_f = (-m * u2g_f - fs_i - (c + k * dt) * u1_i) - ((c * dt * (1 - gamma) + k * dt ^ 2 * (0.5 - beta)) * u2_i)
        u2_f = u2_f / (m + c * dt * gamma + k * dt ^ 2 * beta)
        u1_f = u1_i + (1 - gamma) * dt * u2_i + gamma * dt * u2_f
        u_f = u_i + dt * u1_i + (0.5 - beta) * dt ^ 2 * u2_i + beta * dt ^ 2 * u2_f

        fs_f = fs_i + k * (u_f - u_i)
        ' Iterates on the clipped force until the equilibrium residual dk is within 0.01; the
        ' 100th iteration halts execution through Stop.
        If Comp = ElastoPlastico Then
            Deltafs_i = Max(Min(fs_f, fy), -fy)
            nIter = 0
            Do
                nIter = nIter + 1
                fs_f = Deltafs_i
                Deltau_id = (-m * u2g_f - fs_f - c * u1_f) / m
                u1_f = u1_i + (1 - gamma) * dt * u2_i + gamma * dt * u2_f
                u_f = u_i + dt * u1_i + (0.5 - beta) * dt ^ 2 * u2_i + beta * dt ^ 2 * u2_f
                Deltafs_i = Max(Min(fs_i + k * (u_f - u_i), fy), -fy)
                dk = m * (u2g_f + Deltau_id) + c * u1_f + Deltafs_i
                If nIter = 100 Then Stop
            Loop Until Math.Abs(dk) <= 0.01
            fs_f = Deltafs_i
            u2_f = Deltau_id
        End If

    End Sub

    ''' <summary>
    ''' Reads lines to end of file and cuts each one into nCarC-character fields. Times are either
    ''' read from alternate fields (dt = 0) or generated as 0, dt, 2dt and so on. nCop returns the
    ''' number of samples.
    ''' </summary>
    Sub LeggiAccelerogramma(ByRef F As Int16, ByRef dt As Single, ByRef nRigS As Int16, ByRef nCampi As Int16, ByRef nCarC As Int16, ByRef u2scale As Single, ByRef nCop As Int16, ByRef tg() As Single, ByRef u2g() As Single)
        Dim i As Int16, tt As Double, Liv As String, Ncar As Int16, NCar1 As Int16, Npc As Int16
        Dim j As Int16

        Dim nSkip = nRigS
        'Lettura accelerogramma
        i = 0
        tt = 0
        ' A zero scale is treated as 1, so the values are left unscaled.
        If u2scale = 0 Then
            u2scale = 1
        End If

        Do
            Liv = LineInput(F)

            ' A negative skip count skips leading lines that start with "*" and switches to
            ' reading at the first line that does not.
            If (nSkip < 0) And (Left(Liv, 1) <> "*") Then nSkip = 0
            If nSkip > 0 Then
                nSkip = nSkip - 1
            ElseIf nSkip = 0 Then
                Ncar = Len(Liv)
                If dt = 0 Then
                    ' With times read from the file, each sample takes two fields; e.g. a
                    ' 36-character line with 6-character fields holds 3 pairs. Int drops any
                    ' partial trailing field.
                    Npc = Int(Ncar / nCarC / 2)
                Else
                    Npc = Int(Ncar / nCarC)
                End If
                NCar1 = 1

                For j = 1 To Npc
                    i = i + 1
                    If dt = 0 Then
                        tg(i) = Val(Mid(Liv, NCar1, nCarC))
                        NCar1 = NCar1 + nCarC
                    Else
                        tg(i) = tt
                        tt += dt
                    End If

                    ' Val reads the leading number of the field, so a blank field gives 0.
                    u2g(i) = Val(Mid(Liv, NCar1, nCarC)) * u2scale
                    NCar1 = NCar1 + nCarC
                Next

            End If

        Loop Until EOF(F)

        nCop = i

    End Sub

    ''' <summary>
    ''' Returns the largest absolute value among u2(1..nAcc), or 0 when nAcc is below 1.
    ''' </summary>
    Function PGA(ByRef nAcc As Int16, ByRef u2() As Single) As Double
        'calcola accelerazione di picco
        Dim i As Int16
        PGA = 0
        For i = 1 To nAcc
            PGA = Max(PGA, System.Math.Abs(u2(i)))
        Next i

    End Function

    ''' <summary>
    ''' Treats the record as piecewise linear and averages it by the trapezoid rule over consecutive
    ''' windows. The first window is dt/2 wide and later ones are dt wide, so sample nc stands for
    ''' time (nc − 1)·dt when ta1 = 0.
    ''' </summary>
    Sub PreparaAccelerogramma(ByRef nCop As Int16, ByRef tg() As Single, ByRef u2g() As Single, ByRef dt As Single, ByRef nAcc As Int16, ByRef u2gC() As Single)
        'dall'accelerogramma registrato viene prodotto un accelerogramma avente passo costante dt
        Dim uc As Object, u1 As Object, u2gc2 As Object, nc As Int16
        Dim u2gca As Double, aa As Object, i As Int16
        Dim tc As Object, ta1 As Object, ta2 As Object, t1 As Double

        If tg(1) < 0 Then Stop
        ' When the record does not start at zero, the windows begin up to 0.02 s earlier from a
        ' value of 0, giving a ramp into the first sample.
        If u2g(1) = 0 Then
            ta1 = 0
        Else
            ta1 = Min(0, tg(1) - 0.02)
        End If
        u1 = 0
        i = 1
        t1 = tg(i)
        u2gca = u2g(i)
        ta2 = ta1 + dt / 2
        nc = 0
        Do

            tc = ta1
            uc = u1
            aa = 0

            Do
                ' Record points inside the window add whole trapezoids. At the window end the
                ' value is interpolated linearly and the partial trapezoid is added.
                If t1 < ta2 Then

                    aa = aa + (uc + u2gca) * (t1 - tc) / 2
                    tc = t1
                    uc = u2gca
                    If i = nCop Then Exit Do
                    i = i + 1
                    t1 = tg(i)

                    u2gca = u2g(i)

                Else
                    ' Example: points (0, 0) and (0.02, 2.0) with ta2 = 0.005 give 0.5 here and an
                    ' area of 0.00125.
                    u2gc2 = uc + (u2gca - uc) * (ta2 - tc) / (t1 - tc)
                    aa = aa + (uc + u2gc2) * (ta2 - tc) / 2
                    Exit Do

                End If

            Loop

            ' Reaching the last record point ends resampling, and the window in progress is not
            ' stored.
            If i = nCop Then Exit Do

            nc = nc + 1
            u2gC(nc) = aa / dt
            ' The first window is only dt/2 wide, so doubling turns area/dt into its average; in
            ' the example above 0.125 becomes 0.25.
            If nc = 1 Then u2gC(nc) = 2 * u2gC(nc)
            ta1 = ta2
            u1 = u2gc2
            ta2 = ta1 + dt

        Loop
        nAcc = nc
    End Sub

    ''' <summary>
    ''' Writes one comma-separated row per sample. The absolute acceleration is the relative value
    ''' plus the ground value.
    ''' </summary>
    Sub SalvaRisposta(ByRef Fout As String, ByRef nAcc As Int16, ByRef dt As Single, ByRef u2gC() As Single, ByRef u() As Single, ByRef u1() As Single, ByRef u2() As Single, ByRef fs() As Single)
        Dim i As Int16, f As Int16

        f = FreeFile()
        FileOpen(f, Fout, OpenMode.Output)
        WriteLine(f, "  t", "acc.g", "spost", "veloc", "acc.ass", "fs")
        For i = 1 To nAcc
            WriteLine(f, (i - 1) * dt, u2gC(i), u(i), u1(i), u2(i) + u2gC(i), fs(i))
        Next i

        FileClose(f)

    End Sub

    ''' <summary>
    ''' Compares with a relative tolerance of 1e-5, or an absolute one when V2 is 0; e.g. V2 = 32264
    ''' accepts V1 within about 0.32.
    ''' </summary>
    Function QuasiUguale(ByRef V1 As Double, ByRef V2 As Double) As Boolean
        If V2 = 0 Then
            If (System.Math.Abs(V1)) < 10.0E-6 Then
                Return True
            Else
                Return False
            End If
        Else
            If (System.Math.Abs((V1 - V2) / V2)) < 10.0E-6 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Module

'***********************************************************************
'***********************************************************************
