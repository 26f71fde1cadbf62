Module Statistica
    Private DNSC() As Double
    Private Const dx As Double = 0.01
    Private Const xMax As Double = 5
    Private DNSCcalcolato As Boolean = False

    Sub CurvaFragilità(ByVal SpoLim As Double, ByVal RispStat As Definizioni.RispostaMax_statistiche, ByRef Frag() As Double)
        'RETTA: richiede lo spostamento limite della curva di fragilità e 
        'restituisce due parametri della curva di fragilità
        ReDim Frag(RispStat.nVal)
        Dim i As Integer
        Dim Lam As Double = Math.Log(SpoLim)

        ' Index 0 has no fitted parameters and is fixed at zero probability.
        Frag(0) = 0
        For i = 1 To RispStat.nVal
            ' This is P[D > SpoLim] for a lognormal D, i.e. Phi((Lambda - ln SpoLim) / Zita). If
            ' Zita is 0 and the numerator is not, the ratio is infinite and ValDNSC returns 0 or
            ' 1; if the numerator is 0 too, it returns 0.
            Frag(i) = ValDNSC((RispStat.SpoLambda(i) - Lam) / RispStat.SpoZita(i))
        Next
    End Sub

    Sub PreparaDNS()
        'RETTA: genera la tabella che contiene l'integrale della densità normale standard
        'METODO: integrazione col metodo dei trapezi
        Dim i As Short
        Const nMax As Short = 500
        ReDim DNSC(nMax)
        Dim x, Pi2 As Double
        Dim y As Double
        Dim yLast As Double

        Pi2 = 1 / Math.Sqrt(2 * Math.PI)
        ' The trapezoid rule needs the density at x = 0 as the first left endpoint.
        yLast = Pi2
        DNSC(0) = 0.5          'P[X <= 0] = 0.5

        For i = 1 To nMax
            ' nMax * dx = 5 must equal xMax, or ValDNSC would read past the table or leave part of
            ' it unused.
            x = (i) * dx
            y = Pi2 * Math.Exp(-0.5 * x ^ 2)
            DNSC(i) = DNSC(i - 1) + (y + yLast) * dx / 2
            yLast = y
        Next
    End Sub

    Sub Statistiche(ByVal nVal As Integer, ByVal Var() As Double, ByRef Mu As Double, ByRef Sigma As Double, _
                     ByRef Lambda As Double, ByRef Zita As Double, ByRef Fratt16 As Double, _
                     ByRef Fratt50 As Double, ByRef Fratt84 As Double)
        'RETTA: Calcola media e deviazione standard delle variabili istantanee, e i parametri della
        'distribuzione lognormale
        Dim i As Integer
        Dim SommaErre As Double = 0
        Dim SommaErre2 As Double = 0

        ' Input arrays are 1-based; element 0 is ignored.
        For i = 1 To nVal
            SommaErre = SommaErre + Var(i)
            SommaErre2 = SommaErre2 + Var(i) ^ 2
        Next

        Mu = SommaErre / nVal
        ' Sample standard deviation (n - 1 divisor), so nVal must be at least 2. Equal values can
        ' round to a slightly negative difference, which counts as zero.
        Sigma = Math.Sqrt(Math.Max((SommaErre2 - nVal * Mu ^ 2) / (nVal - 1), 0))
        If Sigma = 0 Then
            Zita = 0
        Else
            ' Lognormal parameters come from the mean and standard deviation. For Mu = 2 and Sigma
            ' = 1: Zita = sqrt(ln 1.25) = 0.472, Lambda = ln 2 - 0.112 = 0.582, median = 1.79.
            Zita = Math.Sqrt(Math.Log(1 + Sigma ^ 2 / Mu ^ 2))
        End If
        If Mu = 0 Then
            ' A large negative Lambda makes all three percentiles evaluate to 0 instead of failing
            ' on Log(0).
            Lambda = -9999999999
        Else
            Lambda = Math.Log(Mu) - 0.5 * Zita ^ 2
        End If
        ' The 16th and 84th percentiles are one Zita either side of Lambda in log space.
        Fratt16 = Math.Exp(Lambda - Zita)
        Fratt50 = Math.Exp(Lambda)
        Fratt84 = Math.Exp(Lambda + Zita)
    End Sub

    Sub StatisticheRispMax(ByVal nAcc As Integer, ByVal RispMax() As Definizioni.RispostaMax, ByRef RispStat As Definizioni.RispostaMax_statistiche)
        'RETTA: Richiede la storia delle risposte massime a varie accelerazioni e ne calcola le statistiche
        Dim i, j As Integer
        Dim Vals(nAcc) As Double
        ' Record 1 sets the number of points and the ag grid, so all records must share that grid.
        Dim n As Integer = RispMax(1).nVal

        RispStat.nVal = n
        ReDim RispStat.ag(n), RispStat.SpoMu(n), RispStat.SpoSigma(n), RispStat.SpoLambda(n), RispStat.SpoZita(n)
        ReDim RispStat.Spo16(n), RispStat.Spo50(n), RispStat.Spo84(n), RispStat.VelMu(n), RispStat.VelSigma(n)
        ReDim RispStat.VelLambda(n), RispStat.VelZita(n), RispStat.Vel16(n), RispStat.Vel50(n), RispStat.Vel84(n)
        ReDim RispStat.AccMu(n), RispStat.AccSigma(n), RispStat.AccLambda(n), RispStat.AccZita(n)
        ReDim RispStat.Acc16(n), RispStat.Acc50(n), RispStat.Acc84(n), RispStat.ForMu(n), RispStat.ForSigma(n)
        ReDim RispStat.ForLambda(n), RispStat.ForZita(n), RispStat.For16(n), RispStat.For50(n), RispStat.For84(n)
        ReDim RispStat.dRqMu(n), RispStat.dRqSigma(n), RispStat.dRqLambda(n), RispStat.dRqZita(n), RispStat.dRq16(n)
        ReDim RispStat.dRq50(n), RispStat.dRq84(n)

        For i = 0 To n          'ciclo sui possibili valori degli spostamenti
            RispStat.ag(i) = RispMax(1).ag(i)
            ' Vals is reused for every quantity. Each fill overwrites entries 1..nAcc before the
            ' next call.
            For j = 1 To nAcc
                Vals(j) = RispMax(j).Spo(i)
            Next
            Statistiche(nAcc, Vals, RispStat.SpoMu(i), RispStat.SpoSigma(i), RispStat.SpoLambda(i), RispStat.SpoZita(i), RispStat.Spo16(i), RispStat.Spo50(i), RispStat.Spo84(i))

            For j = 1 To nAcc
                Vals(j) = RispMax(j).Vel(i)
            Next
            Statistiche(nAcc, Vals, RispStat.VelMu(i), RispStat.VelSigma(i), RispStat.VelLambda(i), RispStat.VelZita(i), RispStat.Vel16(i), RispStat.Vel50(i), RispStat.Vel84(i))

            For j = 1 To nAcc
                Vals(j) = RispMax(j).AccA(i)
            Next
            Statistiche(nAcc, Vals, RispStat.AccMu(i), RispStat.AccSigma(i), RispStat.AccLambda(i), RispStat.AccZita(i), RispStat.Acc16(i), RispStat.Acc50(i), RispStat.Acc84(i))

            For j = 1 To nAcc
                Vals(j) = RispMax(j).ForR(i)
            Next
            Statistiche(nAcc, Vals, RispStat.ForMu(i), RispStat.ForSigma(i), RispStat.ForLambda(i), RispStat.ForZita(i), RispStat.For16(i), RispStat.For50(i), RispStat.For84(i))

            For j = 1 To nAcc
                Vals(j) = RispMax(j).dReq(i)
            Next
            Statistiche(nAcc, Vals, RispStat.dRqMu(i), RispStat.dRqSigma(i), RispStat.dRqLambda(i), RispStat.dRqZita(i), RispStat.dRq16(i), RispStat.dRq50(i), RispStat.dRq84(i))
        Next
    End Sub

    Sub StatisticheSpettro(ByVal nAcc As Integer, ByVal SpettroRisp() As Definizioni.Spettro, ByRef SpettroStat As Definizioni.Spettro_statistiche)
        'RETTA: Richiede gli spettri di risposta a varie accelerazioni e ne calcola le statistiche
        Dim i, j As Integer
        Dim Vals(nAcc) As Double
        ' Record 1 sets the periods, so all spectra must use the same T grid.
        Dim n As Integer = SpettroRisp(1).nT

        SpettroStat.nT = n
        ReDim SpettroStat.T(n), SpettroStat.SpoMu(n), SpettroStat.SpoSigma(n), SpettroStat.SpoLambda(n), SpettroStat.SpoZita(n)
        ReDim SpettroStat.Spo16(n), SpettroStat.Spo50(n), SpettroStat.Spo84(n), SpettroStat.VelMu(n), SpettroStat.VelSigma(n)
        ReDim SpettroStat.VelLambda(n), SpettroStat.VelZita(n), SpettroStat.Vel16(n), SpettroStat.Vel50(n), SpettroStat.Vel84(n)
        ReDim SpettroStat.AccMu(n), SpettroStat.AccSigma(n), SpettroStat.AccLambda(n), SpettroStat.AccZita(n)
        ReDim SpettroStat.Acc16(n), SpettroStat.Acc50(n), SpettroStat.Acc84(n)

        For i = 0 To n          'ciclo sui periodi dello spettro
            SpettroStat.T(i) = SpettroRisp(1).T(i)
            For j = 1 To nAcc
                Vals(j) = SpettroRisp(j).Spo(i)
            Next
            Statistiche(nAcc, Vals, SpettroStat.SpoMu(i), SpettroStat.SpoSigma(i), SpettroStat.SpoLambda(i), SpettroStat.SpoZita(i), SpettroStat.Spo16(i), SpettroStat.Spo50(i), SpettroStat.Spo84(i))

            For j = 1 To nAcc
                Vals(j) = SpettroRisp(j).Vel(i)
            Next
            Statistiche(nAcc, Vals, SpettroStat.VelMu(i), SpettroStat.VelSigma(i), SpettroStat.VelLambda(i), SpettroStat.VelZita(i), SpettroStat.Vel16(i), SpettroStat.Vel50(i), SpettroStat.Vel84(i))

            For j = 1 To nAcc
                Vals(j) = SpettroRisp(j).Acc(i)
            Next
            Statistiche(nAcc, Vals, SpettroStat.AccMu(i), SpettroStat.AccSigma(i), SpettroStat.AccLambda(i), SpettroStat.AccZita(i), SpettroStat.Acc16(i), SpettroStat.Acc50(i), SpettroStat.Acc84(i))
        Next
    End Sub

    Public Function ValDNSC(ByVal x As Double) As Double
        'RETTA: Valuta la funzione di ripartizione di una normale standard
        If Not DNSCcalcolato Then
            ' The table is built on the first call and reused afterwards.
            PreparaDNS()
            DNSCcalcolato = True
        End If

        Dim xx As Double = Math.Abs(x)
        Dim xxx As Double
        Dim xInt As Int32
        Dim res As Double

        xxx = xx / dx
        ' NaN (Zita 0 and the limit at the common value, which no record exceeds) takes this branch
        ' too, and ends as 0 below since NaN <> NaN.
        If xx >= xMax Or Double.IsNaN(xx) Then
            res = 1
        Else
            xInt = CInt(Int(xxx))
            ' Outside the table's 0 to 5 range the value is taken as 1. Inside, it interpolates
            ' linearly between neighbouring entries: x = 1.234 gives xxx = 123.4, between
            ' DNSC(123) and DNSC(124). Since xx < 5, xInt + 1 stays within 500.
            res = Funzioni.InterpolaD(xxx, xInt, xInt + 1, DNSC(xInt), DNSC(xInt + 1))
        End If
        ' Negative arguments use symmetry, Phi(-x) = 1 - Phi(x), so the table only needs x >= 0.
        If xx <> x Then res = 1 - res
        ValDNSC = res
    End Function
End Module
