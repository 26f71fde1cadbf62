''' <summary>
''' Leggi costitutive dell'oscillatore: 1 lineare, 2 elasto-plastica incrudente, 3 Takeda-Otani.
''' Lo scheletro è bilineare: kEl fino a (xSn, ySn), poi kIncr.
''' </summary>
Module LegameCostitutivo

    ''' <summary>
    ''' Storia del legame di Takeda. Ramo: 0 vergine, 1 scheletro, 2 scarico, 3 ricarico; Verso è il
    ''' lato (+1 o -1) dello scheletro verso cui si carica o da cui si scarica.
    ''' </summary>
    Public Structure StatoLegame
        Public Ramo As Short
        Public Verso As Short
        Public dpP As Double, dpN As Double     ' escursioni massime positiva e negativa
        Public ur As Double, fr As Double       ' punto di inversione da cui parte lo scarico
        Public ua As Double, fa As Double       ' inizio della retta di ricarico
        Public ub As Double, fb As Double       ' punto obiettivo del ricarico
    End Structure

    Public Structure DatiLegame
        Public TipoLegame As Integer
        Public TipoNL As Integer
        Public r As Double
        Public alfa As Double
        Public beta As Double
        Public kEl As Double
        Public kIncr As Double
        Public ySn As Double
        Public xSn As Double
        ' Stato è la storia dei passi chiusi; StatoProva quella dell'ultima prova, che diventa
        ' storia quando arriva una chiamata con un nuovo u_i
        Public Stato As StatoLegame
        Public StatoProva As StatoLegame
        Public uIni As Double
    End Structure

    Public Sub ResetLegame(ByRef Legame As DatiLegame)

        Legame.xSn = Legame.ySn / Legame.kEl
        Legame.Stato.Ramo = 0
        Legame.Stato.dpP = Legame.xSn
        Legame.Stato.dpN = -Legame.xSn
        Legame.StatoProva = Legame.Stato
        Legame.uIni = 0

    End Sub

    ''' <summary>
    ''' Forza di richiamo in u_i + eps partendo dallo stato (u_i, fs_i) di inizio passo.
    ''' </summary>
    Public Function OrdinataLegame(ByVal u_i As Double, ByVal fs_i As Double, ByVal eps As Double, ByRef Legame As DatiLegame) As Double

        Dim u As Double = u_i + eps
        Dim fs As Double

        Select Case Legame.TipoLegame

            Case Elastico

                OrdinataLegame = fs_i + Legame.kEl * eps

            Case ElastoPlastico

                fs = fs_i + Legame.kEl * eps
                fs = Math.Min(fs, Legame.kIncr * u + (1 - Legame.r) * Legame.ySn)
                OrdinataLegame = Math.Max(fs, Legame.kIncr * u - (1 - Legame.r) * Legame.ySn)

            Case Definizioni.Takeda

                ' un nuovo u_i vuol dire che il passo precedente è chiuso
                If u_i <> Legame.uIni Then
                    Legame.Stato = Legame.StatoProva
                    Legame.uIni = u_i
                End If
                Legame.StatoProva = Legame.Stato
                OrdinataLegame = Takeda(u_i, fs_i, u, Legame, Legame.StatoProva)

        End Select

    End Function

    ''' <summary>
    ''' Scheletro bilineare simmetrico.
    ''' </summary>
    Private Function Scheletro(ByVal u As Double, ByRef L As DatiLegame) As Double

        If Math.Abs(u) <= L.xSn Then
            Scheletro = L.kEl * u
        Else
            Scheletro = Math.Sign(u) * (L.ySn + L.kIncr * (Math.Abs(u) - L.xSn))
        End If

    End Function

    ''' <summary>
    ''' Percorre i rami di Takeda-Otani da (u, f) fino a uf, aggiornando S.
    ''' </summary>
    Private Function Takeda(ByVal u As Double, ByVal f As Double, ByVal uf As Double, ByRef L As DatiLegame, ByRef S As StatoLegame) As Double

        Dim s1 As Short = Math.Sign(uf - u)
        Dim v As Short, dp As Double, Ku As Double, fLin As Double

        If s1 = 0 Then Return f

        Do

            v = S.Verso
            If v > 0 Then dp = S.dpP Else dp = S.dpN

            Select Case S.Ramo

                Case 0      ' vergine: elastico fino al primo snervamento
                    If Math.Abs(uf) > L.xSn Then
                        S.Ramo = 1
                        S.Verso = Math.Sign(uf)
                    Else
                        Return L.kEl * uf
                    End If

                Case 1      ' scheletro
                    If s1 = v Then
                        If uf > S.dpP Then S.dpP = uf
                        If uf < S.dpN Then S.dpN = uf
                        Return Scheletro(uf, L)
                    End If
                    S.Ramo = 2
                    S.ur = u : S.fr = f
                    S.ub = u : S.fb = f

                Case 2      ' scarico con rigidezza kEl (xSn/dmax)^alfa
                    Ku = L.kEl * (L.xSn / Math.Abs(dp)) ^ L.alfa
                    fLin = S.fr + Ku * (uf - S.ur)
                    If s1 = v Then
                        ' torna sulla retta di scarico fino al punto di inversione
                        If v * (uf - S.ur) <= 0 Then Return fLin
                        S.Ramo = 3
                        S.ua = S.ur : S.fa = S.fr
                        u = S.ur : f = S.fr
                    Else
                        If v * fLin >= 0 Then Return fLin
                        ' la forza passa per zero: ricarico verso l'obiettivo dell'altro lato
                        S.Ramo = 3
                        S.Verso = -v
                        S.ua = S.ur - S.fr / Ku : S.fa = 0
                        If v > 0 Then dp = S.dpN Else dp = S.dpP
                        S.ub = dp - L.beta * (dp + v * L.xSn)
                        S.fb = Scheletro(S.ub, L)
                        u = S.ua : f = 0
                    End If

                Case 3      ' ricarico sulla retta da (ua, fa) a (ub, fb)
                    If s1 <> v Then
                        S.Ramo = 2
                        S.ur = u : S.fr = f
                    ElseIf v * (uf - S.ub) < 0 Then
                        Return S.fa + (S.fb - S.fa) * (uf - S.ua) / (S.ub - S.ua)
                    Else
                        S.Ramo = 1
                    End If

            End Select

        Loop

    End Function

End Module
