''' <summary>
''' Computes the seismic response of a single-degree-of-freedom oscillator to ground-acceleration
''' records and writes the results as fixed-column text. A record is read from a fixed-width text
''' file and resampled to a uniform step by averaging over each interval. It is then integrated step
''' by step with Newmark's linear-acceleration scheme, iterating on the restoring force given by the
''' constitutive model. Results come out as time histories with energies, as peak responses over a
''' sweep of scaled peak ground acceleration or of strength reduction q, and as elastic or
''' constant-ductility spectra. The constitutive data Legame is passed by reference everywhere and
''' is reset at the start of each analysis, but several routines overwrite its kEl, ySn, kIncr or
''' TipoLegame, and the caller sees those changes.
''' </summary>
Module Oscill

    Public Sub Main()


    End Sub



    ' NON LINEAR RESPONSE HISTORY ANALYSIS USING NEWMARK'S METHOD


    Public Sub AnalisiAlPasso(ByVal nPassi As Integer, ByVal dt As Single, ByVal u2g() As Double, ByVal Molt As Single, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByRef Legame As DatiLegame, _
                              ByRef u() As Double, ByRef u1() As Double, ByRef u2() As Double, ByRef u2_ass() As Double, ByRef fs() As Double, _
                              ByRef uMax As Double, ByRef u1Max As Double, ByRef u2_assMax As Double, ByRef fsMax As Double, ByRef duttReq As Double, _
                              ByRef Er As Boolean)

        ' gamma = 1/2 with beta = 1/6 is the linear-acceleration form of Newmark's method. Both
        ' values are passed into every step and also fix the velocity and acceleration update
        ' formulas in PassoIntegrazione.
        Const gamma As Double = 0.5
        Const beta As Single = 1.0 / 6

        Dim i As Integer
        Dim Fy As Single

        ' The arrays run from 0 to nPassi+1. Index 0 is never written and stays zero, and entries
        ' 1 to nPassi+1 hold the nPassi+1 states. u2g must therefore have valid entries up to
        ' index nPassi+1.
        ReDim u(nPassi + 1), u1(nPassi + 1), u2(nPassi + 1), u2_ass(nPassi + 1), fs(nPassi + 1)

        ' azzera il legame costitutivo - fondamentale!
        ResetLegame(Legame)

        u(1) = 0
        u1(1) = 0
        ' At rest with zero displacement, velocity and restoring force, equilibrium m*u2 = -m*u2g
        ' gives the relative acceleration as minus the scaled ground acceleration. This makes the
        ' absolute acceleration on the next line exactly 0, which matches ground plus relative.
        u2(1) = -u2g(1) * Molt
        u2_ass(1) = 0
        fs(1) = 0

        ' Step i goes from state i to state i+1 using the scaled ground acceleration at both ends
        ' of the interval.
        For i = 1 To nPassi


            PassoIntegrazione(dt, u(i), u1(i), u2(i), fs(i), u2g(i) * Molt, u2g(i + 1) * Molt, _
                            gamma, beta, m, smorzPerc, smorzFisso, Legame, _
                            u(i + 1), u1(i + 1), u2(i + 1), fs(i + 1), Er)

            ' On a convergence failure the routine returns at once. The later entries, the peak
            ' outputs and duttReq then keep whatever values they held before the call.
            If Er = True Then Exit Sub

            ' Absolute acceleration is the scaled ground acceleration plus the relative
            ' acceleration of the new state.
            u2_ass(i + 1) = u2g(i + 1) * Molt + u2(i + 1)

        Next i


        ' The peaks are taken over the nPassi+1 stored states. Because each is an absolute value,
        ' duttReq below is non-negative.
        uMax = MaxAbsD(nPassi + 1, u)
        u1Max = MaxAbsD(nPassi + 1, u1)
        u2_assMax = MaxAbsD(nPassi + 1, u2_ass)
        fsMax = MaxAbsD(nPassi + 1, fs)


        ' attenzione: l'input potrebbe avere variato la resistenza !
        If Legame.TipoLegame = Elastico Then

            duttReq = 0

        Else

            ' Fy here holds ySn/kEl, a displacement rather than a force, so duttReq is peak
            ' displacement over that ratio. For example, ySn = 50 and kEl = 1000 give 0.05, and
            ' uMax = 0.2 then gives a ductility of 4.
            Fy = Legame.ySn / Legame.kEl
            duttReq = uMax / Fy

        End If


    End Sub


    ''' <summary>
    ''' Builds cumulative energy histories from a finished response using trapezoids over each
    ''' displacement increment. Eir is the input energy from the ground motion, Ekr the current
    ''' kinetic energy, Ev the energy dissipated by viscous damping and Eh the work of the restoring
    ''' force.
    ''' </summary>
    Public Sub CalcolaEnergia(ByVal m As Single, ByVal smorzPerc As Single, ByRef R As RispostaOsc)

        ' Index 0 is the zero-energy starting point that every running sum builds on.
        ReDim R.Eir(R.nVal), R.Ekr(R.nVal), R.Ev(R.nVal), R.Eh(R.nVal)

        R.Eir(0) = 0
        R.Ekr(0) = 0
        R.Ev(0) = 0
        R.Eh(0) = 0

        Dim Keq As Double

        ' Each interval reads index i-1. At i = 1 this uses index 0 of Spo, Vel, ForR and AccG,
        ' which the solver and the resampling leave at zero, so the first interval starts from
        ' rest.
        For i = 1 To R.nVal

            Dim Du As Double = R.Spo(i) - R.Spo(i - 1)
            ' Keq is the secant slope of force against displacement over this interval. When Du is
            ' 0 it keeps the previous interval's value, which is 0 if nothing has moved yet,
            ' because Keq is declared outside the loop. For example, a force change of 3.95 over
            ' Du = 0.1 gives Keq = 39.5.
            If Du <> 0 Then Keq = (R.ForR(i) - R.ForR(i - 1)) / Du
            ' This follows the same 2*xi*sqrt(m*k) rule as PassoIntegrazione_CalcolaCoeff. For
            ' example, smorzPerc = 5, m = 1 and Keq = 39.48 give Ci = 0.1*6.283 = 0.628.
            Dim Ci As Double = 2 * smorzPerc / 100 * Math.Sqrt(m * Keq)


            ' The effective earthquake force is -m times the ground acceleration. Its average over
            ' the interval times Du adds the interval's input energy.
            R.Eir(i) = R.Eir(i - 1) - m * (R.AccG(i) + R.AccG(i - 1)) / 2 * Du
            ' Kinetic energy is a state value from the current velocity, not a running sum.
            R.Ekr(i) = m * R.Vel(i) ^ 2 / 2
            ' The damping force Ci*velocity is averaged over the interval and multiplied by Du. Ci
            ' comes from this interval's Keq, so the damping follows the secant stiffness.
            R.Ev(i) = R.Ev(i - 1) + Ci * (R.Vel(i) + R.Vel(i - 1)) / 2 * Du
            ' The trapezoidal work of the restoring force includes both recoverable elastic strain
            ' energy and hysteretic dissipation.
            R.Eh(i) = R.Eh(i - 1) + (R.ForR(i) + R.ForR(i - 1)) / 2 * Du

        Next i

    End Sub


    ''' <summary>
    ''' Runs one full time-history analysis. The record is resampled at dtInt, integrated with the
    ''' shared Legame, cleared of pre-event samples with t &lt; 0, and then its energy histories are
    ''' added.
    ''' </summary>
    Public Sub CalcolaRisposta(ByVal Accel As CoppieD, ByVal Molt As Double, ByVal dtInt As Double, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByRef Legame As DatiLegame, ByRef RispOsc As RispostaOsc)

        Dim nPassi As Integer
        Dim Er As Boolean = False


        'messo solo per salvare messaggio
        ReDim RispOsc.t(0), RispOsc.AccG(0), RispOsc.Spo(0), RispOsc.Vel(0), RispOsc.AccR(0), RispOsc.AccA(0), RispOsc.ForR(0)

        ' A multiplier of 0 is treated as 1, so 0 means the record is used unscaled.
        If Molt = 0 Then Molt = 1
        ' A non-positive step would make the resampling count meaningless, so execution halts here
        ' at Stop.
        If dtInt <= 0 Then Stop

        ' The resampled record can start before t = 0, with two extra steps leading in from zero.
        ' Those samples are removed later by CalcolaRisposta_Skip_tNeg.
        PreparaAccelerogramma(Accel.nCop, Accel.x, Accel.y, dtInt, RispOsc.nVal, RispOsc.t, RispOsc.AccG)
        RispOsc.Commento = Accel.Commento
        ' AnalisiAlPasso stores nPassi+1 states, so nPassi = nVal-1 makes the response arrays line
        ' up one-to-one with RispOsc.t and RispOsc.AccG.
        nPassi = RispOsc.nVal - 1
        AnalisiAlPasso(nPassi, dtInt, RispOsc.AccG, Molt, m, smorzPerc, smorzFisso, Legame, RispOsc.Spo, RispOsc.Vel, RispOsc.AccR, RispOsc.AccA, RispOsc.ForR, _
                       RispOsc.SpoMax, RispOsc.VelMax, RispOsc.AccAMax, RispOsc.ForRMax, RispOsc.dReq, Er)


        If Er = True Then

            Stop

        End If

        ' Removing the pre-event samples before computing energies makes the energy histories
        ' cover only the retained samples.
        CalcolaRisposta_Skip_tNeg(RispOsc)

        CalcolaEnergia(m, smorzPerc, RispOsc)


    End Sub


    ''' <summary>
    ''' Removes the leading samples with t &lt; 0 from all seven time-history arrays together, so
    ''' the arrays stay aligned.
    ''' </summary>
    Private Sub CalcolaRisposta_Skip_tNeg(ByRef RispOsc As RispostaOsc)
        '
        'modifica i valore nelle liste, cancellando gli esed in cui t<0
        '

        Dim i As Integer
        Dim n As Integer

        ' conta quanti punti messo nel pre-evento del sisma devono essere buttati via
        n = 0
        ' Only leading negative times are counted, and the scan stops at the first t >= 0. For
        ' example, t = -0.02, -0.01, 0, 0.01 gives n = 2, and nVal goes from 4 to 2. If every
        ' sample is negative, nVal becomes 0.
        For i = 1 To RispOsc.nVal
            If RispOsc.t(i) >= 0 Then Exit For
            n = n + 1
        Next i

        If n > 0 Then

            ' aggiusta gli arrei
            RispOsc.nVal = RispOsc.nVal - n

            ' Each kept sample moves down by n places. Index 0 is not touched.
            For i = 1 To RispOsc.nVal

                RispOsc.t(i) = RispOsc.t(i + n)
                RispOsc.AccG(i) = RispOsc.AccG(i + n)
                RispOsc.Spo(i) = RispOsc.Spo(i + n)
                RispOsc.Vel(i) = RispOsc.Vel(i + n)
                RispOsc.AccR(i) = RispOsc.AccR(i + n)
                RispOsc.AccA(i) = RispOsc.AccA(i + n)
                RispOsc.ForR(i) = RispOsc.ForR(i + n)

            Next i

            ' Trimming to the new nVal discards the stale tail that the shift left behind.
            ReDim Preserve RispOsc.t(RispOsc.nVal)
            ReDim Preserve RispOsc.AccG(RispOsc.nVal)
            ReDim Preserve RispOsc.Spo(RispOsc.nVal)
            ReDim Preserve RispOsc.Vel(RispOsc.nVal)
            ReDim Preserve RispOsc.AccR(RispOsc.nVal)
            ReDim Preserve RispOsc.AccA(RispOsc.nVal)
            ReDim Preserve RispOsc.ForR(RispOsc.nVal)

        End If
    End Sub

    ''' <summary>
    ''' Computes peak response as the peak ground acceleration rises from 0.01 g to 1.00 g in 100
    ''' steps. The same constitutive data is used each time and is reset inside AnalisiAlPasso, so
    ''' only the load level changes between runs.
    ''' </summary>
    Public Sub CalcolaRispostaMax_ag(ByVal Accel As CoppieD, ByVal dtInt As Double, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByRef Legame As DatiLegame, ByRef RispMax As RispostaMax)

        Dim i As Integer
        Dim n As Integer
        Dim Molt As Single
        Dim Ug2gMax As Double
        Dim Er As Boolean
        Dim AccelC As CoppieD

        ReDim AccelC.x(0), AccelC.y(0)
        Er = False

        Dim ug2() As Double = {}
        Dim uut2() As Double = {}
        Dim u12() As Double = {}
        Dim u22() As Double = {}
        Dim fs2() As Double = {}

        ReDim ug2(0), uut2(0), u12(0), u22(0), fs2(0)

        ' The scaling reference is the peak of the raw record, not of the resampled one. Averaging
        ' can lower the peak of the resampled record.
        Ug2gMax = MaxAbsD(Accel.nCop, Accel.y)
        PreparaAccelerogramma(Accel.nCop, Accel.x, Accel.y, dtInt, AccelC.nCop, AccelC.x, AccelC.y)
        AccelC.Commento = Accel.Commento
        RispMax.Commento = Accel.Commento
        n = AccelC.nCop - 1

        RispMax.nVal = 100
        ReDim RispMax.ag(RispMax.nVal), RispMax.Spo(RispMax.nVal), RispMax.Vel(RispMax.nVal), RispMax.AccA(RispMax.nVal), RispMax.ForR(RispMax.nVal), RispMax.dReq(RispMax.nVal)

        For i = 1 To RispMax.nVal

            ' ag(i) is i percent of g, and Molt scales the record so its raw peak equals ag. For
            ' example, i = 30 gives ag = 2.943, and a raw peak of 1.5 gives Molt = 1.962.
            RispMax.ag(i) = 0.01 * i * 9.81
            Molt = RispMax.ag(i) / Ug2gMax


            ' The five scratch arrays receive the full histories and are overwritten on every
            ' pass. Only the peaks are kept. Index 0 of every RispMax array stays 0.
            AnalisiAlPasso(n, dtInt, AccelC.y, Molt, m, smorzPerc, smorzFisso, Legame, ug2, uut2, u12, u22, fs2, _
                           RispMax.Spo(i), RispMax.Vel(i), RispMax.AccA(i), RispMax.ForR(i), RispMax.dReq(i), Er)

            If Er Then Stop

        Next i

    End Sub


    ''' <summary>
    ''' Computes peak response as the strength reduction factor q rises. Run 1 is elastic and gives
    ''' the elastic peak force. Runs 2 to 61 set the strength to that force divided by q, using the
    ''' record unscaled each time.
    ''' </summary>
    Public Sub CalcolaRispostaMax_q(ByVal Accel As CoppieD, ByVal dtInt As Double, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByRef Legame As DatiLegame, ByRef RispMax As RispostaMax)

        Dim n As Integer
        Dim i As Integer
        Dim Ug2gMax As Double
        Dim Molt As Double
        Dim Er As Boolean
        Dim AccelC As CoppieD

        ReDim AccelC.x(0), AccelC.y(0)
        Er = False

        Ug2gMax = MaxAbsD(Accel.nCop, Accel.y)
        PreparaAccelerogramma(Accel.nCop, Accel.x, Accel.y, dtInt, AccelC.nCop, AccelC.x, AccelC.y)
        AccelC.Commento = Accel.Commento
        RispMax.Commento = Accel.Commento

        n = AccelC.nCop - 1

        RispMax.nVal = 61
        ReDim RispMax.ag(RispMax.nVal), RispMax.Spo(RispMax.nVal), RispMax.Vel(RispMax.nVal), RispMax.AccA(RispMax.nVal), RispMax.ForR(RispMax.nVal), RispMax.dReq(RispMax.nVal)

        ' This writes to the caller's Legame. After the loop it is left nonlinear, with the
        ' strength of the last q.
        Legame.TipoLegame = Elastico
        i = 1

        Dim ug2() As Double = {}
        Dim uut2() As Double = {}
        Dim u12() As Double = {}
        Dim u22() As Double = {}
        Dim fs2() As Double = {}

        ReDim ug2(0), uut2(0), u12(0), u22(0), fs2(0)

        ' This elastic, unscaled run fills index 1. Its ForR(1) is the elastic peak force that
        ' every later strength is derived from.
        AnalisiAlPasso(n, dtInt, AccelC.y, 1, m, smorzPerc, smorzFisso, Legame, ug2, uut2, u12, u22, fs2, _
               RispMax.Spo(i), RispMax.Vel(i), RispMax.AccA(i), RispMax.ForR(i), RispMax.dReq(i), Er)
        If Er Then Stop

        ' ag holds q in this routine, so row 1 records the elastic case as q = 1 with a ductility
        ' of 1.
        RispMax.ag(1) = 1
        RispMax.dReq(1) = 1


        ' Row 0 repeats the elastic peaks but with ductility 0.
        RispMax.ag(0) = 0
        RispMax.Spo(0) = RispMax.Spo(1)
        RispMax.Vel(0) = RispMax.Vel(1)
        RispMax.AccA(0) = RispMax.AccA(1)
        RispMax.ForR(0) = RispMax.ForR(1)
        RispMax.dReq(0) = 0

        For i = 2 To RispMax.nVal

            ' q = 0.1*(i+9) runs from 1.1 at i = 2 to 7.0 at i = 61 in steps of 0.1.
            Molt = 0.1 * (i + 9)
            RispMax.ag(i) = Molt

            ' For example, an elastic peak force of 100 and i = 11 (q = 2.0) give ySn = 50. The
            ' behaviour switches to the caller's nonlinear type held in TipoNL.
            Legame.ySn = RispMax.ForR(1) / Molt
            Legame.TipoLegame = Legame.TipoNL

            AnalisiAlPasso(n, dtInt, AccelC.y, 1, m, smorzPerc, smorzFisso, Legame, ug2, uut2, u12, u22, fs2, _
                           RispMax.Spo(i), RispMax.Vel(i), RispMax.AccA(i), RispMax.ForR(i), RispMax.dReq(i), Er)

            If Er Then Stop

        Next i


    End Sub


    ''' <summary>
    ''' For each period in Periodi, sets a unit-mass oscillator to that period, resamples the record
    ''' at a step tied to the period and stores the peak displacement, velocity and absolute
    ''' acceleration. The behaviour type is whatever Legame already holds. Only kEl is set here.
    ''' </summary>
    Public Sub CalcolaSpettroElastico(ByVal Accel As CoppieD, ByVal smorzPerc As Single, ByRef Legame As DatiLegame, ByRef SpettroRisp As Spettro)

        Dim iT As Integer
        Dim dt As Single
        Dim SpoMax As Double
        Dim VelMax As Double
        Dim AccaMax As Double
        Dim nPassi As Integer
        Dim Er As Boolean
        Dim m0 As Single = 1
        Dim AccelC As CoppieD

        Dim ug2() As Double = {}
        Dim uut2() As Double = {}
        Dim u12() As Double = {}
        Dim u22() As Double = {}
        Dim fs2() As Double = {}

        ReDim ug2(0), uut2(0), u12(0), u22(0), fs2(0)

        Er = False

        ReDim AccelC.x(0), AccelC.y(0)

        AccaMax = MaxAbsD(Accel.nCop, Accel.y)


        ' Array assignment copies the reference, so SpettroRisp.T and Periodi.T are the same
        ' array.
        SpettroRisp.nT = Periodi.nT : SpettroRisp.T = Periodi.T

        iT = SpettroRisp.nT

        ReDim SpettroRisp.Spo(iT), SpettroRisp.Vel(iT), SpettroRisp.Acc(iT)

        For i = 1 To iT

            SpoMax = 0
            VelMax = 0

            ' The step is the period divided by RappT but never larger than dtMin, so short
            ' periods are integrated more finely.
            dt = Math.Min(SpettroRisp.T(i) / RappT, dtMin)

            ' The record is resampled again for every period because dt changes with the period.
            PreparaAccelerogramma(Accel.nCop, Accel.x, Accel.y, dt, AccelC.nCop, AccelC.x, AccelC.y)
            nPassi = AccelC.nCop - 1


            ' With unit mass, kEl = omega squared. For example, T = 0.5 s gives omega = 12.566 and
            ' kEl = 157.9.
            Legame.kEl = (2 * Math.PI / SpettroRisp.T(i)) ^ 2 * m0


            ' The peak displacement, velocity and absolute acceleration go into the spectrum. The
            ' peak force and the ductility land in the local VelMax and SpoMax and are not used.
            AnalisiAlPasso(nPassi, dt, AccelC.y, 1, m0, smorzPerc, smorzFisso, Legame, ug2, uut2, u12, u22, fs2, _
                           SpettroRisp.Spo(i), SpettroRisp.Vel(i), SpettroRisp.Acc(i), VelMax, SpoMax, Er)

            If Er Then Stop

        Next i

        ' The period-0 ordinate is the peak of the record as resampled for the last period, that
        ' is, the peak ground acceleration.
        SpettroRisp.Acc(0) = MaxAbsD(AccelC.nCop, AccelC.y)

    End Sub

    ''' <summary>
    ''' Builds a constant-ductility spectrum. For each period an elastic run gives the peak absolute
    ''' acceleration. Then the yield acceleration is searched from below, first in coarse steps of
    ''' 0.2 and then in fine steps of 0.01, until the achieved ductility falls below the target.
    ''' </summary>
    Public Sub CalcolaSpettroDuttAss(ByVal Accel As CoppieD, ByVal smorzPerc As Single, ByVal dutt As Single, ByRef Legame As DatiLegame, ByRef SpettroRisp As Spettro)

        Dim i As Integer
        Dim m As Single = 1

        Dim dt As Single
        Dim nPassi As Integer

        Dim SpoMax As Double
        Dim VelMax As Double
        Dim SpoAssMax As Double
        Dim fsMax As Double
        Dim u1Max As Double
        Dim dutt1 As Double
        Dim y1 As Double
        Dim duttMin As Double
        Dim dy As Double
        Dim iMax As Integer
        Dim raF As Double

        Dim LegameW As DatiLegame
        Dim AccelC As CoppieD


        Dim Ug2gMax As Double
        Dim iT As Integer

        Dim Er As Boolean
        Dim Fine As Boolean

        Er = False

        ReDim AccelC.x(0), AccelC.y(0)

        nPassi = AccelC.nCop - 1

        Ug2gMax = MaxAbsD(AccelC.nCop, AccelC.y)

        Dim SpoAss() As Double = {}
        Dim VelAss() As Double = {}
        Dim u12() As Double = {}
        Dim u22() As Double = {}
        Dim fs2() As Double = {}

        ReDim SpoAss(0), VelAss(0), u12(0), u22(0), fs2(0)


        SpettroRisp.nT = Periodi.nT : SpettroRisp.T = Periodi.T

        iT = SpettroRisp.nT

        ReDim SpettroRisp.Spo(iT), SpettroRisp.Vel(iT), SpettroRisp.Acc(iT)

        ' LegameW is a separate elastic oscillator used only for the reference run. Only its type
        ' and stiffness are set.
        LegameW.TipoLegame = Elastico

        For i = 1 To iT

            dutt1 = 0

            dt = Math.Min(SpettroRisp.T(i) / RappT, dtMin)

            PreparaAccelerogramma(Accel.nCop, Accel.x, Accel.y, dt, AccelC.nCop, AccelC.x, AccelC.y)

            nPassi = AccelC.nCop - 1


            LegameW.kEl = (2 * Math.PI / SpettroRisp.T(i)) ^ 2 * m
            ' Legame needs the same stiffness as the elastic run, because kIncr below is derived
            ' from it.
            Legame.kEl = LegameW.kEl


            ' The argument order maps displacement to SpoAss, velocity to VelAss, relative
            ' acceleration to fs2, absolute acceleration to u12 and restoring force to u22.
            AnalisiAlPasso(nPassi, dt, AccelC.y, 1, m, smorzPerc, smorzFisso, LegameW, SpoAss, VelAss, fs2, u12, u22, _
                        SpoMax, VelMax, SpoAssMax, fsMax, dutt1, Er)

            ' With unit mass, the peak absolute acceleration of the elastic run is also its peak
            ' elastic force per unit mass.
            u1Max = MaxAbsD(AccelC.nCop, u12)


            If dutt > 1 Then

                ' The start is the smaller of half the elastic demand divided by the target
                ' ductility and that demand minus 1, but not below 0.02. For example, u1Max = 6
                ' and dutt = 4 give min(0.75, 0.5) = 0.5.
                duttMin = u1Max / dutt / 2
                duttMin = Math.Max(Math.Min(duttMin, u1Max / dutt - 1), 0.02)
                y1 = duttMin
                dy = 0.2

                iMax = 0
                Fine = False
                Er = False

                Do

                    iMax = iMax + 1

                    ' The search is capped at 1000 analyses for one period.
                    If iMax > 1000 Then Stop

                    ' y1 acts as a yield acceleration, so the yield force is m*y1. The post-yield
                    ' stiffness is r times the elastic stiffness.
                    Legame.ySn = m * y1
                    Legame.kIncr = Legame.r * Legame.kEl

                    AnalisiAlPasso(nPassi, dt, AccelC.y, 1, m, smorzPerc, smorzFisso, Legame, SpoAss, VelAss, fs2, u12, u22, _
                    SpoMax, VelMax, SpoAssMax, fsMax, dutt1, Er)


                    If Er Then Stop

                    u1Max = MaxAbsD(AccelC.nCop, SpoAss)
                    ' raF takes Legame.xSn as it stands after the run.
                    raF = Legame.xSn


                    ' The achieved ductility is peak displacement divided by raF.
                    dutt1 = u1Max / raF


                    If dutt1 < dutt Then

                        ' For example, starting at y1 = 0.5: a ductility of 6 moves y1 to 0.7. A
                        ' ductility of 3.5 there backs off to 0.51. Steps of 0.01 then continue
                        ' until the ductility first drops below the target.
                        If dy = 0.2 Then

                            y1 = y1 - dy
                            dy = 0.01
                            y1 = y1 + dy

                        Else

                            Fine = True 'avevamo gia fatto tornare indietro il y (0.2), per rinfinare bisognava andare avanti

                        End If

                    Else

                        ' Ductility at or above the target means the strength is too low, so the
                        ' yield acceleration is raised by the current step.
                        y1 = y1 + dy

                    End If

                Loop Until Fine

            End If

            ' The stored peaks come from the last analysis. That is the converged nonlinear run,
            ' or the elastic run when dutt <= 1.
            SpettroRisp.Spo(i) = MaxAbsD(AccelC.nCop, SpoAss)
            SpettroRisp.Vel(i) = MaxAbsD(AccelC.nCop, VelAss)
            SpettroRisp.Acc(i) = MaxAbsD(AccelC.nCop, u12)

        Next i

        ' As in the elastic spectrum, the period-0 value is the peak of the last resampled record.
        SpettroRisp.Acc(0) = MaxAbsD(AccelC.nCop, AccelC.y)

    End Sub


    ''' <summary>
    ''' Builds the period list in four bands, each with its own step in milliseconds. Auto 1 and
    ''' Auto 2 fill in default steps and band edges. Any other value uses the Tsep and DeltaT
    ''' already in Periodi.
    ''' </summary>
    Public Sub DefinisciPeriodi(ByRef Periodi As PeriodiSpettro)
        '
        'definisce i periodi (in s) degli spettri (T) separati da Tsep (in ms)
        '

        Dim i As Integer
        Dim j As Integer
        Dim t As Integer
        Dim tMax As Integer

        ' Periods are handled as whole milliseconds so that band edges can be hit exactly.
        tMax = CInt(Periodi.Tmax * 1000)

        If Periodi.Auto = 1 Then

            ReDim Periodi.Tsep(4), Periodi.DeltaT(4)

            Periodi.DeltaT(1) = 25
            Periodi.DeltaT(2) = 50
            Periodi.DeltaT(3) = 100
            Periodi.DeltaT(4) = 200

            ' For example, Tmax = 3 s with Auto 1 gives edges 600, 1000, 2000 and 3000 ms. Each
            ' edge is rounded down to a multiple of its band's step.
            Periodi.Tsep(1) = Int(tMax / 5 / Periodi.DeltaT(1)) * Periodi.DeltaT(1)
            Periodi.Tsep(2) = Int(tMax / 3 / Periodi.DeltaT(2)) * Periodi.DeltaT(2)
            Periodi.Tsep(3) = Int(tMax * 2 / 3 / Periodi.DeltaT(3)) * Periodi.DeltaT(3)
            Periodi.Tsep(4) = tMax

        ElseIf Periodi.Auto = 2 Then

            ReDim Periodi.Tsep(4), Periodi.DeltaT(4)

            Periodi.DeltaT(1) = 10
            Periodi.DeltaT(2) = 25
            Periodi.DeltaT(3) = 50
            Periodi.DeltaT(4) = 100

            Periodi.Tsep(1) = Int(tMax / 5 / Periodi.DeltaT(1)) * Periodi.DeltaT(1)
            Periodi.Tsep(2) = Int(tMax / 3 / Periodi.DeltaT(2)) * Periodi.DeltaT(2)
            Periodi.Tsep(3) = Int(tMax * 2 / 3 / Periodi.DeltaT(3)) * Periodi.DeltaT(3)
            Periodi.Tsep(4) = tMax

        End If

        j = 0
        ' t starts at DeltaT(1), and the first pass adds DeltaT(1) again. The first period is
        ' therefore twice the first step, for example 50 ms with Auto 1. Periodi.T(0) stays 0.
        t = Periodi.DeltaT(1)
        ReDim Periodi.T(0)
        i = 1

        Do

            j = j + 1
            ReDim Preserve Periodi.T(j)

            ' Clamping to the band edge makes every edge appear exactly, even when it is not a
            ' multiple of the step.
            t = Math.Min(t + Periodi.DeltaT(i), Periodi.Tsep(i))

            Periodi.T(j) = t / 1000

            ' Reaching an edge moves on to the next band, and the loop ends after band 4. A band
            ' with a non-positive step and t below its edge would never reach the edge. With Tmax
            ' = 3 s and Auto 1 this gives 23+8+10+5 = 46 periods.
            If t = Periodi.Tsep(i) Then

                i = i + 1

                If i > 4 Then Exit Do

            End If

        Loop

        Periodi.nT = j

    End Sub


    ''' <summary>
    ''' Fills a fixed grid from 0.025 s to 3.0 s: steps of 25 ms up to 600, 50 ms up to 1000, 100 ms
    ''' up to 2000 and 200 ms up to 3000. That makes 47 periods. T(0) is left as the caller's array
    ''' had it.
    ''' </summary>
    Public Sub DefinisciT(ByRef nT As Int16, ByRef T As Double())
        '
        'diventa una sub per il calcolo dello spettro
        ' definisce i periodi dello spettro di risposta
        '

        Dim i As Int16 = 0
        Dim tMs As Integer

        Do

            i = i + 1
            ReDim Preserve T(i)

            Select Case tMs

                Case Is < 600 : tMs = tMs + 25
                Case Is < 1000 : tMs = tMs + 50
                Case Is < 2000 : tMs = tMs + 100
                Case Else : tMs = tMs + 200

            End Select

            ' Each band edge is a multiple of the next band's step, so tMs lands exactly on 3000
            ' and the loop ends.
            T(i) = tMs / 1000

        Loop Until tMs = 3000

        nT = i

    End Sub

    ''' <summary>
    ''' Reads one record from a text file with fixed-width numeric fields. LeggiDt 0 reads time and
    ''' acceleration pairs, 1 builds times from dt and 2 reads dt from line RigaDt. nRigS lines are
    ''' skipped first, or, when nRigS is negative, every line up to the first one not starting with
    ''' "*".
    ''' </summary>
    Public Sub LeggiAccelerogramma(ByVal Facc As String, ByVal RigaSito As Int16, ByVal IniSito As Int16, ByVal LeggiDt As Int16, ByVal dt As Single, ByVal RigaDt As Int16 _
                                   , ByVal nRigS As Int16, ByVal nCarC As Int16, ByVal u2scale As Single, ByRef Sito As String, ByRef nCop As Int16, ByRef tg() As Double, ByRef u2g() As Double)

        '==========================================================================
        'Legge il file dell'accelerogramma
        '==========================================================================


        Const nCop_max As Integer = 40000

        Dim i As Int16
        Dim ky As Int16
        Dim riga As String
        Dim j As Int16
        Dim ni As Int16
        Dim nj As Int16
        Dim primadt As Single
        Dim nVrig As Int16
        Dim dtLetto As Double

        ' Buffers for up to nCop_max points are allocated first and trimmed to the count read at
        ' the end.
        ReDim tg(nCop_max), u2g(nCop_max)


        i = FreeFile()


        ' Only the open is routed to the error label. Failures after it are not handled here.
        On Error GoTo 1000

        FileOpen(i, Facc, OpenMode.Input)

        On Error GoTo 0


        nVrig = nRigS
        nCop = 0
        primadt = 0
        If u2scale = 0 Then u2scale = 1
        j = 0
        Sito = ""

        ' LeggiDt = 1 uses the dt argument. LeggiDt = 2 replaces it with the number parsed from
        ' line RigaDt.
        If LeggiDt = 1 Then dtLetto = dt

        Do

            riga = LineInput(i)
            j = j + 1

            'legge i dati
            If j = RigaSito Then

                ' The site text runs from character IniSito to the end of the line. For example,
                ' IniSito = 10 on a 12-character line keeps the last 3 characters. Line numbers
                ' count every line, header lines included.
                If IniSito > 0 And IniSito <= Len(riga) Then

                    Sito = Right(riga, Len(riga) - IniSito + 1)

                End If

            End If

            If LeggiDt = 2 And j = RigaDt Then dtLetto = Val(riga)

            ' A negative nRigS turns into 0 at the first line not starting with "*", and that line
            ' is read as data. The "*" lines before it fall through both branches below and are
            ' skipped.
            If nVrig < 0 And Left(riga, 1) <> "*" Then nVrig = 0

            If nVrig > 0 Then

                nVrig = nVrig - 1

            ElseIf nVrig = 0 Then

                ky = Len(riga)

                If LeggiDt = 0 Then

                    ' Paired fields need 2*nCarC characters, and a partial last field still
                    ' counts. For example, nCarC = 10 and a 45-character line give 3 pairs, and an
                    ' empty line gives none.
                    ni = Int(ky / nCarC / 2)

                    If ni * nCarC * 2 < ky Then ni = ni + 1

                Else

                    ni = Int(ky / nCarC)

                    If ni * nCarC < ky Then ni = ni + 1

                End If

                nj = 1

                For k = 1 To ni

                    nCop = nCop + 1

                    If LeggiDt = 0 Then

                        tg(nCop) = Val(Mid(riga, nj, nCarC))

                        nj = nj + nCarC

                    Else

                        ' Generated times start at 0 and advance by dtLetto for each value, across
                        ' line breaks.
                        tg(nCop) = primadt

                        primadt = primadt + dtLetto

                    End If

                    u2g(nCop) = Val(Mid(riga, nj, nCarC)) * u2scale

                    nj = nj + nCarC

                Next k

            End If

        Loop Until EOF(i)

        ' Index 0 of both arrays is left at 0.
        ReDim Preserve tg(nCop), u2g(nCop)

        FileClose(i)

        Exit Sub

1000:

        ' A missing file shows the message and End terminates the application.
        MsgBox("Il file che contiene l'accelerogramma non è stato trovato")
        End

    End Sub


    ''' <summary>
    ''' Advances the oscillator over one step. The displacement increment is first estimated with
    ''' the elastic stiffness, then refined by fixed-point iteration, with the restoring force taken
    ''' from the constitutive model each pass. Velocity and acceleration follow from the Newmark
    ''' relations.
    ''' </summary>
    Public Sub PassoIntegrazione(ByVal dt As Double, ByVal u_i As Double, ByVal u1_i As Double, ByVal u2_i As Double, ByVal fs_i As Double, ByVal u2g_i As Double, ByVal u2g_f As Double, ByVal gamma As Double, ByVal beta As Double, ByVal m As Double, ByVal smorzPerc As Double, ByVal smorzFisso As Boolean, ByRef Legame As DatiLegame,
                                 ByRef u_f As Double, ByRef u1_f As Double, ByRef u2_f As Double, ByRef fs_f As Double, ByRef Er As Boolean)
        '
        '  Obtains response quantities at the end of a Newmark time step
        '


        Dim epsPrec As Double
        Dim dU As Double
        Dim eps As Double
        Dim a As Double
        Dim numer As Double

        Dim i As Integer


        ' dU is the increment of ground acceleration over the step, not a displacement.
        dU = u2g_f - u2g_i

        PassoIntegrazione_CalcolaCoeff(dt, u1_i, u2_i, dU, beta, gamma, m, smorzPerc, Legame.kEl, a, numer)

        ' a/dt equals m/(beta*dt^2) + c*gamma/(beta*dt), so this divides by the usual effective
        ' stiffness built with kEl.
        eps = numer / (Legame.kEl + a / dt)

        i = 0
        Do

            i = i + 1

            ' After 1000 passes without convergence the step reports failure and leaves u_f, u1_f
            ' and u2_f unset.
            If i > 1000 Then

                Er = True

                Exit Sub

            End If

            epsPrec = eps

            'verifica legame costitutivo
            fs_f = OrdinataLegame(u_i, fs_i, epsPrec, Legame)

            If Not smorzFisso And eps <> 0 Then

                ' With non-fixed damping the damping coefficient follows the stiffness of the
                ' current increment, |fs_f - fs_i|/eps, so a and numer are rebuilt on every pass. A
                ' zero increment has no stiffness of its own and keeps the previous a and numer.
                PassoIntegrazione_CalcolaCoeff(dt, u1_i, u2_i, dU, beta, gamma, m, smorzPerc, Math.Abs((fs_f - fs_i) / eps), a, numer)

            End If

            ' The actual force increment fs_f - fs_i is moved to the right-hand side. Each pass
            ' shrinks the error by about (tangent stiffness)/(a/dt). For example, m = 1, dt = 0.01
            ' and beta = 1/6 give a/dt of about 60000, against 3948 for a 0.1 s period.
            eps = (numer + fs_i - fs_f) / (a / dt)

            ' Iteration stops when two successive estimates agree, as judged by QuasiUguale.
            If QuasiUguale(eps, epsPrec) Then Exit Do

        Loop

        u_f = u_i + eps
        ' With gamma = 1/2 and beta = 1/6 this is 3*eps/dt - 2*u1_i - 0.5*dt*u2_i.
        u1_f = eps * gamma / dt / beta + u1_i * (1 - gamma / beta) - u2_i * dt * (gamma / 2 / beta - 1)
        ' With beta = 1/6 this is 6*eps/dt^2 - 6*u1_i/dt - 2*u2_i.
        u2_f = eps / dt ^ 2 / beta - u1_i / dt / beta + u2_i * (1 - 0.5 / beta)


    End Sub


    ''' <summary>
    ''' Builds the Newmark coefficients for a stiffness k. a multiplies the starting velocity and b
    ''' the starting acceleration, and numer is the effective load increment for the step.
    ''' </summary>
    Private Sub PassoIntegrazione_CalcolaCoeff(ByVal dt As Double, ByVal u1_i As Double, ByVal u2_i As Double, ByVal du2g As Double, ByVal beta As Double, ByVal gamma As Double, ByVal m As Double, ByVal SmorzPerc As Double, ByVal k As Double, ByRef a As Double, ByRef numer As Double)

        Dim ci As Double

        ' Read value of viscous damping factor 
        ci = 2 * SmorzPerc / 100 * Math.Sqrt(m * k)

        ' a = m/(beta*dt) + c*gamma/beta. Divided by dt, it is the mass and damping share of the
        ' effective stiffness.
        a = m / dt / beta + ci * gamma / beta
        Dim b As Double = m / 2 / beta + ci * dt * (gamma / 2 / beta - 1)

        ' The effective load is the ground-motion force increment plus the terms from the starting
        ' velocity and acceleration.
        numer = -m * du2g + a * u1_i + b * u2_i


    End Sub


    ''' <summary>
    ''' Resamples a record to a uniform step dt. Each output value is the average of the linearly
    ''' interpolated signal over a window of width dt centred on its sample time. The first sample
    ''' uses the half-window after it.
    ''' </summary>
    Public Sub PreparaAccelerogramma(ByRef nCop As Int16, ByRef tg As Double(), ByRef u2g As Double(), ByRef dt As Double, ByRef nCopC As Integer, ByRef tgC As Double(), ByRef u2gC As Double())

        'modificando questa routine ottengo il dt delle interpolazioni

        Dim i As Integer
        Dim j As Integer

        ' Execution halts at Stop when the first time is negative.
        If tg(1) < 0 Then Stop 'non deve accettare argomenti negativi


        Dim ug2ta As Double
        Dim ug2m As Double
        Dim ug2Med As Double
        Dim ug2 As Double
        Dim tta As Double


        Dim t As Double
        Dim y As Double

        ' When the record does not start from zero, the resampling starts up to two steps earlier,
        ' with a ramp from 0 to the first value. This creates the t < 0 samples that
        ' CalcolaRisposta later drops.
        If u2g(1) = 0 Then

            y = 0

        Else

            y = Math.Min(0, tg(1) - 2 * dt)

        End If

        ug2m = 0
        j = 1
        i = 0


        ' The count is rounded. For example, times from 0 to 10 s with dt = 0.01 and y = 0 give
        ' 1000.
        nCopC = Int((tg(nCop) - y) / dt + 0.5)


        ReDim tgC(nCopC), u2gC(nCopC)

        ' The first window ends dt/2 after y. Later windows end at t = y + dt/2 + k*dt.
        t = y + dt / 2

        Do While t <= tg(nCop) And i < nCopC

            tta = y
            ug2ta = ug2m
            ug2Med = 0

            ' Whole original segments that end before t are added to the integral by trapezoids.
            Do While tg(j) < t

                ug2Med = ug2Med + (u2g(j) + ug2ta) * (tg(j) - tta) / 2
                tta = tg(j)
                ug2ta = u2g(j)
                j = j + 1

            Loop

            ' The signal at t is linearly interpolated, and the partial trapezoid from the last
            ' original time up to t completes the window.
            ug2 = ug2ta + (u2g(j) - ug2ta) * (t - tta) / (tg(j) - tta)
            ug2Med = ug2Med + (ug2 + ug2ta) * (t - tta) / 2
            i = i + 1
            tgC(i) = t - dt / 2
            u2gC(i) = ug2Med / dt
            ' The first window is only dt/2 wide, so dividing by dt halves its average. For
            ' example, points (0,0), (0.01,1), (0.02,0) with dt = 0.02 integrate to 0.005, giving
            ' 0.25, which is doubled to 0.5.
            If i = 1 Then u2gC(i) = 2 * u2gC(i)

            y = t
            ug2m = ug2
            t = y + dt

        Loop

        ' The final count may be below the estimate. The arrays keep their estimated size.
        nCopC = i

    End Sub

    ''' <summary>
    ''' Writes the block of parameter lines that opens every report. periodo = 0 selects the
    ''' spectrum layout, where m carries the ductility. The announced counts of 7 and 10 lines hold
    ''' when analisi and the behaviour type match one of the cases.
    ''' </summary>
    Public Sub SalvaDescrizioneOscillatore(ByVal analisi As Int16, ByVal periodo As Single, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByVal DatiRes As DatiResistenzaNL, ByVal Legame As DatiLegame, ByVal dtInt As Double, ByRef TxtOut As Testo)


        Dim sNonLinOpp As String = ""

        If periodo = 0 Then

            AggiungiRiga(TxtOut, "------------------------ dati (7 righe) --------------------------------")

            If m = 1 Then

                AggiungiRiga(TxtOut, "Risposta di risposta elastico")

            Else

                AggiungiRiga(TxtOut, FormatPlus("Risposta di risposta con duttilità ##.###", m, "", "", "", "", "", "", ""))

            End If

            ' sNonLinOpp is placed in front of the behaviour-parameter line below, so the strength
            ' description shares that line.
            sNonLinOpp = "   Fy varia col periodo, "

        Else

            AggiungiRiga(TxtOut, "------------------------ dati (10 righe) -------------------------------")

            Select Case analisi

                Case 1 : AggiungiRiga(TxtOut, "Risposta al passo di oscillatore lineare")

                Case 2 : AggiungiRiga(TxtOut, "Risposta al passo di oscillatore non lineare")
                    If DatiRes.UsaFy Then

                        sNonLinOpp = FormatPlus("   Fy =####.### kN, ", DatiRes.Fy, "", "", "", "", "", "", "")

                    Else

                        sNonLinOpp = FormatPlus("   Fy calcolato con q =###.###, ", DatiRes.q, "", "", "", "", "", "", "")

                    End If

                Case 3 : AggiungiRiga(TxtOut, "Risposta massima al crescere di ag")
                    If DatiRes.UsaFy Then

                        sNonLinOpp = FormatPlus("   Fy =####.### kN, ", DatiRes.Fy, "", "", "", "", "", "", "")

                    Else

                        sNonLinOpp = FormatPlus("   Fy calcolato con q =###.###, ", DatiRes.q, "", "", "", "", "", "", "")

                    End If

                Case 4 : AggiungiRiga(TxtOut, "Risposta massima al crescere di q")

                    sNonLinOpp = "   Fy varia in funzione di q, "

            End Select

            AggiungiRiga(TxtOut, "Periodo = " & periodo & " s")

            AggiungiRiga(TxtOut, "Massa = " & m & " t")

        End If

        AggiungiRiga(TxtOut, "Smorzamento = " & smorzPerc & " %")

        ' One line is always added here, either text or blank, so the block keeps its announced
        ' line count.
        If Not smorzFisso And Legame.TipoLegame <> Elastico Then AggiungiRiga(TxtOut, "   lo smorzamento varia in funzione della rigidezza secante") Else AggiungiRiga(TxtOut, "")

        Select Case Legame.TipoLegame

            Case Elastico : AggiungiRiga(TxtOut, "Comportamento = elastico")

                AggiungiRiga(TxtOut, "")

            Case ElastoPlastico : AggiungiRiga(TxtOut, "Comportamento = elasto-plastico")

                AggiungiRiga(TxtOut, sNonLinOpp & FormatPlus("kincr/kel = #.###", Legame.r, "", "", "", "", "", "", ""))

            Case Takeda : AggiungiRiga(TxtOut, "Comportamento = Takeda-Otani")

                AggiungiRiga(TxtOut, sNonLinOpp & FormatPlus("kincr/kel = #.###, alfa = #.###, beta = #.###", Legame.r, Legame.alfa, Legame.beta, "", "", "", "", ""))

        End Select


        ' The integration step is written only in the time-history layouts.
        If periodo <> 0 Then AggiungiRiga(TxtOut, FormatPlus("Passo di integrazione =##.#### s", dtInt, "", "", "", "", "", "", ""))

        AggiungiRiga(TxtOut, "------------------------------------------------------------------------")


    End Sub


    ''' <summary>
    ''' Writes the time histories of nAcc records side by side, one fixed-width column block per
    ''' record. Accelerations are converted to g by dividing by 9.81.
    ''' </summary>
    Public Sub SalvaRisposta(ByVal Fout As String, ByVal periodo As Single, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByVal DatiRes As DatiResistenzaNL, ByVal Legame As DatiLegame, ByVal nAcc As Int16, ByRef RispOs() As RispostaOsc)

        Dim j As Integer
        Dim analisi As Int16
        Dim sa As String
        Dim ss As String
        Dim sv As String
        Dim riga As String
        Dim i As Integer
        Dim k As Integer

        Dim TxtOut As Testo
        ReDim TxtOut.a(0)

        If Legame.TipoLegame = Elastico Then analisi = 1 Else analisi = 2

        TxtOut.NumRighe = 0 : TxtOut.RigaCorr = 0

        SalvaDescrizioneOscillatore(analisi, periodo, m, smorzPerc, smorzFisso, DatiRes, Legame, RispOsc(1).dtInt, TxtOut)


        ' k is the longest record, so rows run from 0 to k. Row 0 prints the index-0 values.
        k = 0
        For i = 1 To nAcc
            If RispOsc(i).nVal > k Then k = RispOsc(i).nVal
        Next i

        sa = "" : ss = "" : sv = ""

        For j = 0 To k

            riga = ""

            For i = 1 To nAcc

                ' The three header lines are built across all records and written only once the
                ' last record has been added.
                If j = 0 Then

                    sa = sa & "      " & StringaLungFissa(RispOsc(i).Commento, 18)

                    If Legame.TipoLegame = Elastico Then

                        sa = sa & "                                                "

                    Else

                        sa = sa & FormatPlus("        Fy = ####.### kN     duttR = ####.######", RispOsc(i).Fy, RispOsc(i).dReq, "", "", "", "", "", "")

                    End If

                    ss = ss & FormatPlus("         max ####.###### ####.###### ####.###### ####.###### ####.######", MaxAbsD(RispOsc(i).nVal, RispOsc(i).Spo), MaxAbsD(RispOsc(i).nVal, RispOsc(i).Vel), MaxAbsD(RispOsc(i).nVal, RispOsc(i).AccR) / 9.81, MaxAbsD(RispOsc(i).nVal, RispOsc(i).AccA) / 9.81, MaxAbsD(RispOsc(i).nVal, RispOsc(i).ForR), "", "", "")
                    sv = sv & "        t[s]      spo[m]    vel[m/s]     accR[g]     accA[g]    forR[kN]"

                    If i = nAcc Then

                        AggiungiRiga(TxtOut, sa)
                        AggiungiRiga(TxtOut, ss)
                        AggiungiRiga(TxtOut, sv)

                    End If

                End If

                ' A shorter record is padded with a blank block as wide as a data block, so later
                ' columns stay aligned.
                If j <= RispOsc(i).nVal Then

                    riga = riga & FormatPlus("    ###.#### ####.###### ####.###### ####.###### ####.###### ####.######", RispOsc(i).t(j), RispOsc(i).Spo(j), RispOsc(i).Vel(j), RispOsc(i).AccR(j) / 9.81, RispOsc(i).AccA(j) / 9.81, RispOsc(i).ForR(j), "", "")

                Else

                    riga = riga & "                                                                        "

                End If

                If i = nAcc Then AggiungiRiga(TxtOut, riga)

            Next i

        Next j

        SalvaOutput(TxtOut, Fout)


    End Sub


    ''' <summary>
    ''' Writes the peak-response sweeps of nAcc records side by side. When there is more than one
    ''' record, statistics columns are appended to each row.
    ''' </summary>
    Public Sub SalvaRispostaMax(ByVal Fout As String, ByVal periodo As Single, ByVal m As Single, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByVal DatiRes As DatiResistenzaNL, ByVal Legame As DatiLegame, ByVal dtInt As Double, ByVal nAcc As Int16, ByVal RispOsc() As RispostaOsc, ByVal RispMax() As RispostaMax, ByVal RispStat As RispostaMax_statistiche)

        Dim j As Integer
        Dim i As Int16
        Dim sa As String
        Dim ss As String
        Dim sv As String
        Dim riga As String
        Dim alfa As Double
        Dim ng As Int16

        Dim TxtOut As Testo
        ReDim TxtOut.a(0)

        TxtOut.NumRighe = 0 : TxtOut.RigaCorr = 0

        SalvaDescrizioneOscillatore(RispMax(1).ChiVaria, periodo, m, smorzPerc, smorzFisso, DatiRes, Legame, dtInt, TxtOut)

        ' Every record is read up to RispMax(1).nVal, so all records need at least that many
        ' entries.
        ng = RispMax(1).nVal

        If RispMax(1).ChiVaria = 3 Then

            sv = "       ag[g]"

        Else

            sv = "           q"

        End If


        sa = ""
        ss = ""

        For j = 0 To ng

            riga = ""

            For i = 1 To nAcc


                If j = 0 Then

                    sa = sa & "      " & StringaLungFissa(RispMax(i).Commento, 30)

                    If RispMax(1).ChiVaria = 3 Then

                        sa = sa & FormatPlus("        Fy = ####.### kN", RispOsc(i).Fy, "", "", "", "", "", "", "")

                    End If

                    ss = ss & sv & "      spo[m]    vel[m/s]     accA[g]       duttR"

                    If i = nAcc Then

                        If nAcc > 1 Then

                            ss = ss & "   spo[m]-mu       sigma   fratt 16%   fratt 50%    fratt84%"
                            ss = ss & " vel[m/s]-mu       sigma   fratt 16%   fratt 50%    fratt84%"
                            ss = ss & "  accA[g]-mu       sigma   fratt 16%   fratt 50%    fratt84%"
                            ss = ss & "    duttR-mu       sigma   fratt 16%   fratt 50%    fratt84%"

                        End If

                        AggiungiRiga(TxtOut, sa)
                        AggiungiRiga(TxtOut, ss)

                    End If

                End If

                ' For a peak-acceleration sweep (ChiVaria = 3), ag is converted to g. Otherwise it
                ' is q and printed as is.
                If RispMax(1).ChiVaria = 3 Then alfa = RispMax(i).ag(j) / 9.81 Else alfa = RispMax(i).ag(j)
                riga = riga & FormatPlus("    ###.#### ####.###### ####.###### ####.###### ####.######", alfa, RispMax(i).Spo(j), RispMax(i).Vel(j), RispMax(i).AccA(j) / 9.81, RispMax(i).dReq(j), "", "", "")

                If i = nAcc Then

                    If nAcc > 1 Then

                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", RispStat.SpoMu(j), RispStat.SpoSigma(j), RispStat.Spo16(j), RispStat.Spo50(j), RispStat.Spo84(j), "", "", "")
                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", RispStat.VelMu(j), RispStat.VelSigma(j), RispStat.Vel16(j), RispStat.Vel50(j), RispStat.Vel84(j), "", "", "")
                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", RispStat.AccMu(j) / 9.81, RispStat.AccSigma(j) / 9.81, RispStat.Acc16(j) / 9.81, RispStat.Acc50(j) / 9.81, RispStat.Acc84(j) / 9.81, "", "", "")
                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", RispStat.dRqMu(j), RispStat.dRqSigma(j), RispStat.dRq16(j), RispStat.dRq50(j), RispStat.dRq84(j), "", "", "")

                    End If

                    AggiungiRiga(TxtOut, riga)

                End If


            Next

        Next j

        SalvaOutput(TxtOut, Fout)


    End Sub

    ''' <summary>
    ''' Writes the spectra of nAcc records side by side, with statistics columns when there is more
    ''' than one record.
    ''' </summary>
    Public Sub SalvaSpettro(ByVal Fout As String, ByVal smorzPerc As Single, ByVal smorzFisso As Boolean, ByVal DatiRes As DatiResistenzaNL, ByVal Legame As DatiLegame, ByVal nAcc As Int16, ByVal SpettroRisp() As Spettro, ByVal SpettroStat As Spettro_statistiche)


        Dim j As Integer
        Dim i As Integer
        Dim sa As String
        Dim ss As String
        Dim riga As String
        Dim nT As Integer

        Dim TxtOut As Testo
        ReDim TxtOut.a(0)

        TxtOut.NumRighe = 0 : TxtOut.RigaCorr = 0

        ' analisi 5 with periodo 0 selects the spectrum header, and the ductility of the first
        ' spectrum takes the place of m.
        SalvaDescrizioneOscillatore(5, 0, SpettroRisp(1).dutt, smorzPerc, smorzFisso, DatiRes, Legame, 0, TxtOut)

        ' Rows run from 0 to the first spectrum's nT, so row 0 holds period 0 with the peak ground
        ' acceleration.
        nT = SpettroRisp(1).nT

        sa = "" : ss = ""

        For j = 0 To nT

            riga = ""

            For i = 1 To nAcc


                If j = 0 Then

                    sa = sa & "        " & StringaLungFissa(Accel(i).Commento, 40)
                    ss = ss & "        T[s]      spo[m]    vel[m/s]     accA[g]"

                    If i = nAcc Then

                        If nAcc > 1 Then

                            ss = ss & "   spo[m]-mu       sigma   fratt 16%   fratt 50%   fratt84%"
                            ss = ss & " vel[m/s]-mu       sigma   fratt 16%   fratt 50%   fratt84%"
                            ss = ss & "  accA[g]-mu       sigma   fratt 16%   fratt 50%   fratt84%"

                        End If

                        AggiungiRiga(TxtOut, sa)
                        AggiungiRiga(TxtOut, ss)

                    End If

                End If

                riga = riga & FormatPlus("    ###.#### ####.###### ####.###### ####.######", SpettroRisp(i).T(j), SpettroRisp(i).Spo(j), SpettroRisp(i).Vel(j), SpettroRisp(i).Acc(j) / 9.81, "", "", "", "")

                If i = nAcc Then

                    If nAcc > 1 Then

                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", SpettroStat.SpoMu(j), SpettroStat.SpoSigma(j), SpettroStat.Spo16(j), SpettroStat.Spo50(j), SpettroStat.Spo84(j), "", "", "")
                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", SpettroStat.VelMu(j), SpettroStat.VelSigma(j), SpettroStat.Vel16(j), SpettroStat.Vel50(j), SpettroStat.Vel84(j), "", "", "")
                        riga = riga & FormatPlus(" ####.###### ####.###### ####.###### ####.###### ####.######", SpettroStat.AccMu(j) / 9.81, SpettroStat.AccSigma(j) / 9.81, SpettroStat.Acc16(j) / 9.81, SpettroStat.Acc50(j) / 9.81, SpettroStat.Acc84(j) / 9.81, "", "", "")

                    End If

                    AggiungiRiga(TxtOut, riga)

                End If


            Next

        Next j

        SalvaOutput(TxtOut, Fout)


    End Sub

End Module
