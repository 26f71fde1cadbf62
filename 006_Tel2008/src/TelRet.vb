''' <summary>
''' Telaio piano a maglie rettangolari o trapezie (TELRET). Il lettore riempie TelR e ne ricava il
''' telaio generico equivalente TelG, che EseguiCalcoloGen risolve; ConvRisultatiRet riporta i
''' risultati di TelG sulla disposizione per piani e pilastri di TelR, StampaRet li stampa.
''' </summary>
Module TelRet

    ' Numerazione del telaio equivalente, ricavata da TelR (e SezCorr) con NumeraRet.
    ' Livelli i = 0 (piede dei pilastri / trave di fondazione) .. Piani; colonne j = 0 .. Pilastri+1,
    ' dove 0 e Pilastri+1 sono gli estremi degli sbalzi della trave di fondazione.
    Dim NodoR(,) As Integer                     '-- nodo di TelG nel punto (i, j), 0 se non esiste
    Dim AstaT(,) As Integer                     '-- asta di TelG della trave (i, j) tra le colonne j e j+1 (i = 0: fondazione)
    Dim AstaP(,) As Integer                     '-- asta di TelG del pilastro j dell'interpiano i
    Dim TravN(,) As Integer                     '-- traverso cui appartiene il nodo (i, j)
    Dim PianoTr() As Integer                    '-- piano di ciascun traverso
    Dim NumNod, NumAst, NumTrav As Integer

    ''' <summary>
    ''' Legge il file TELRET (formato dell'help) da TxtInp in TelR, con eco in TxtEco, e costruisce TelG.
    ''' </summary>
    Public Sub LeggiDatiRet(ByRef ER As Boolean)

        Dim np, npi, nsez, nmat, cod, i, j, k, n, nc As Integer
        Dim Hs() As Double, riga As String

        InputIntestaz(TxtInp, TxtEco, Info.Prog, Info.Vers, TelR.Intest, ER)
        If ER Then Return
        TelR.Pilastri = Val(PrelevaStringa(TxtInp, ER))
        TelR.Piani = Val(PrelevaStringa(TxtInp, ER))
        np = TelR.Pilastri : npi = TelR.Piani
        EcoDati(TxtEco, "'--- numero di pilastri: " & np, ER)
        EcoDati(TxtEco, "'--- numero di piani: " & npi, ER)
        If np < 1 Or npi < 1 Then
            MsgBox("Esecuzione interrotta: numero di pilastri o piani non ammissibile", vbExclamation, "Errore nel file dati")
            ER = True
            Return
        End If
        InputIndMatSez(TxtInp, TxtEco, Info.Vers, MatCorr.NumMat, SezCorr.NumSez, ER)
        If ER Then Return
        nsez = SezCorr.NumSez : nmat = MatCorr.NumMat

        ' 0 = niente, 1 = trave di fondazione, 10 = tratti rigidi, 11 = tratti rigidi in elevazione e
        ' trave di fondazione, 21 = tratti rigidi ovunque e trave di fondazione
        cod = Val(PrelevaStringa(TxtInp, ER))
        TelR.Wnkl = (cod Mod 10 = 1)
        TelR.TraRig = cod \ 10
        EcoDati(TxtEco, "'--- trave di fondazione e tratti rigidi: " & cod, ER)

        ' la riga 0 di NB e TrRigTra e' la trave di fondazione (tratto j tra le colonne j e j+1)
        ReDim TelR.NP(np), TelR.DL(np), TelR.H(npi, np), TelR.HI(np), Hs(npi)
        ReDim TelR.NB(npi, np), TelR.NR(npi, np), TelR.BF(np), TelR.KF(np)
        ReDim TelR.TrRigTra(npi, np, 2), TelR.TrRigPil(npi, np, 2)

        riga = ""
        For j = 1 To np
            TelR.NP(j) = Val(PrelevaStringa(TxtInp, ER))
            riga = riga & "  " & TelR.NP(j)
        Next
        EcoDati(TxtEco, "'--- numerazione dei pilastri:" & riga, ER)

        ' altezze degli interpiani dall'alto; 0 = ritti di altezza diversa, -1 (primo interpiano) =
        ' piano di posa non orizzontale
        For i = npi To 1 Step -1
            Hs(i) = Val(PrelevaStringa(TxtInp, ER))
            EcoDati(TxtEco, "'--- altezza dell'interpiano " & i & ": " & Hs(i), ER)
        Next
        For i = npi To 1 Step -1
            For j = 1 To np
                If Hs(i) > 0 Then TelR.H(i, j) = Hs(i) Else TelR.H(i, j) = Val(PrelevaStringa(TxtInp, ER))
            Next
            If Hs(i) <= 0 Then EcoDati(TxtEco, "'--- altezze dei ritti dell'interpiano " & i & ":" & RigaValori(TelR.H, i, 1, np), ER)
        Next
        If Hs(1) = -1 Then
            riga = ""
            For j = 1 To np
                TelR.HI(j) = Val(PrelevaStringa(TxtInp, ER))
                riga = riga & "  " & TelR.HI(j)
            Next
            EcoDati(TxtEco, "'--- quote del piede dei ritti:" & riga, ER)
        End If

        ' DL(0) e DL(np) sono gli sbalzi della trave di fondazione
        If TelR.Wnkl Then TelR.DL(0) = Val(PrelevaStringa(TxtInp, ER))
        riga = ""
        For j = 1 To np - 1
            TelR.DL(j) = Val(PrelevaStringa(TxtInp, ER))
            riga = riga & "  " & TelR.DL(j)
        Next
        If TelR.Wnkl Then TelR.DL(np) = Val(PrelevaStringa(TxtInp, ER))
        EcoDati(TxtEco, "'--- luci delle campate:" & riga, ER)
        If TelR.Wnkl Then EcoDati(TxtEco, "'--- sbalzi della trave di fondazione: " & TelR.DL(0) & "  " & TelR.DL(np), ER)
        If ER Then Return

        InputSistMisura(TxtInp, TxtEco, Info.SistInt, ER)
        If ER Then Return
        ReDim SezCorr.FS(nsez), SezCorr.B(nsez), SezCorr.H(nsez), SezCorr.A(nsez), _
              SezCorr.AT(nsez), SezCorr.I(nsez), SezCorr.Sigla(nsez), SezCorr.Mat(nsez)
        If nmat = 0 Then
            ' un solo materiale, con ni = 0.1 (versioni precedenti alla 4.1)
            Dim E, G, L, QT As Double
            InputModElast(TxtInp, TxtEco, Info.SistInt, L, QT, E, G, ER)
            ReDim MatCorr.E(1), MatCorr.G(1), MatCorr.Ni(1)
            MatCorr.E(1) = E : MatCorr.G(1) = G : MatCorr.Ni(1) = 0.1
        Else
            ReDim MatCorr.E(nmat), MatCorr.G(nmat), MatCorr.Ni(nmat)
            InputMateriali(TxtInp, TxtEco, Info.SistInt, MatCorr.NumMat, MatCorr.E, MatCorr.G, MatCorr.Ni, ER)
        End If
        If ER Then Return
        InputSezioni(TxtInp, TxtEco, MatCorr.NumMat, SezCorr.NumSez, SezCorr.FS, SezCorr.B, SezCorr.H, _
                     SezCorr.A, SezCorr.I, SezCorr.AT, SezCorr.Sigla, SezCorr.Mat, ER)
        If ER Then Return

        For i = npi To 1 Step -1
            LeggiAsteRet("travi del piano " & i, i, 1, np - 1, TelR.NB, TelR.TrRigTra, TelR.TraRig >= 1, ER)
            If ER Then Return
        Next
        For i = npi To 1 Step -1
            LeggiAsteRet("pilastri dell'interpiano " & i, i, 1, np, TelR.NR, TelR.TrRigPil, TelR.TraRig >= 1, ER)
            If ER Then Return
        Next
        If TelR.Wnkl Then LeggiAsteRet("trave di fondazione", 0, 0, np, TelR.NB, TelR.TrRigTra, TelR.TraRig = 2, ER)
        If ER Then Return

        ' trascurando la deformabilita' estensionale i nodi sono bloccati in verticale: un ritto
        ' mancante non puo' avere sopra di se' ritti esistenti
        If Not Info.DefEst Then
            For i = 2 To npi
                For j = 1 To np
                    If TelR.NR(i, j) <> 0 And TelR.NR(i - 1, j) = 0 Then
                        MsgBox("Esecuzione interrotta: il pilastro " & TelR.NP(j) & " manca all'interpiano " & (i - 1) & _
                               " ma non a quelli superiori", vbExclamation, "Errore nel file dati")
                        ER = True
                        Return
                    End If
                Next
            Next
        End If

        CostruisciTelG(TelR)

        ' Schemi di carico: quattro indici (carichi sulle travi, momenti nei nodi, forze verticali
        ' nei nodi, forze orizzontali o numero di modi / M=n), poi i gruppi indicati
        TelR.nCar = 0
        Do Until AncoraDati(TxtInp, 1) = False
            nc = TelR.nCar + 1
            TelR.nCar = nc
            ReDim Preserve TelR.Car(nc), TelR.IntestCar(nc)
            TelR.Car(nc) = New CarRet
            TelR.IntestCar(nc) = ""
            EcoDati(TxtEco, "    Schema di carico n. " & nc, ER)
            With TelR.Car(nc)
                .IVert = Val(PrelevaStringa(TxtInp, ER))
                .IMom = Val(PrelevaStringa(TxtInp, ER))
                .INod = Val(PrelevaStringa(TxtInp, ER))
                InputTipoAnalisi(TxtInp, TxtEco, .MoAn, .nMod, ER)
                If Not .MoAn Then
                    .IOriz = Val(PrelevaStringa(TxtInp, ER))
                    If .IOriz > 1 Then .MoAn = True : .nMod = .IOriz : .IOriz = 0
                End If
                EcoDati(TxtEco, "'--- carichi sulle travi " & .IVert & ", momenti nodali " & .IMom & _
                        ", forze verticali " & .INod & ", forze orizzontali " & .IOriz & ", modi " & .nMod, ER)
                If ER Then Return
                ReDim .Q(npi, np), .MN(npi, np + 1), .FYN(npi, np + 1), .FX(NumTrav), .Mas(NumTrav)
                If .IVert = 1 Then LeggiValoriRet("carichi sulle travi,", AstaT, .Q, ER)
                If .IMom = 1 Then LeggiValoriRet("momenti nei nodi,", NodoR, .MN, ER)
                If .INod = 1 Then LeggiValoriRet("forze verticali nei nodi,", NodoR, .FYN, ER)
                If .IOriz = 1 Then LeggiTraversiRet("forza orizzontale", .FX, ER)
                If .MoAn Then
                    LeggiTraversiRet("massa", .Mas, ER)
                    If ER Then Return
                    InputSpettro(TxtInp, TxtEco, .Spettro, ER)
                End If
                If ER Then Return
            End With
            ' analisi modale e carichi nella stessa condizione: i risultati sono dati separatamente,
            ' come due schemi di carico
            If TelR.Car(nc).MoAn And TelR.Car(nc).IVert + TelR.Car(nc).IMom + TelR.Car(nc).INod > 0 Then
                TelR.nCar = nc + 1
                ReDim Preserve TelR.Car(nc + 1), TelR.IntestCar(nc + 1)
                TelR.IntestCar(nc + 1) = ""
                TelR.Car(nc + 1) = TelR.Car(nc)
                TelR.Car(nc + 1).IVert = 0 : TelR.Car(nc + 1).IMom = 0 : TelR.Car(nc + 1).INod = 0
                TelR.Car(nc).MoAn = False : TelR.Car(nc).nMod = 0
                EcoDati(TxtEco, "    Schema di carico n. " & nc + 1 & ": analisi modale dello schema " & nc, ER)
            End If
        Loop

        ' carichi di TelG: q verticale sulle aste, momenti e forze verticali nei nodi, forza
        ' orizzontale sul primo nodo (a sinistra) del traverso
        TelG.nCar = TelR.nCar
        ReDim TelG.Car(TelG.nCar), TelG.IntestCar(TelG.nCar)
        For nc = 1 To TelR.nCar
            TelG.IntestCar(nc) = ""
            With TelG.Car(nc)
                ReDim .F(NumNod, 3), .P(NumAst, 2)
                .MoAn = TelR.Car(nc).MoAn : .nMod = TelR.Car(nc).nMod
                .Mas = TelR.Car(nc).Mas : .Spettro = TelR.Car(nc).Spettro
                If TelR.Car(nc).IVert = 1 Then .QA = NumAst
                If TelR.Car(nc).IMom + TelR.Car(nc).INod + TelR.Car(nc).IOriz > 0 Then .QN = NumNod
                For i = 0 To npi
                    For j = 0 To np + 1
                        If j <= np Then k = AstaT(i, j) Else k = 0
                        If k > 0 And .QA > 0 Then .P(k, 2) = TelR.Car(nc).Q(i, j)
                        n = NodoR(i, j)
                        If n > 0 And .QN > 0 Then
                            .F(n, 2) = TelR.Car(nc).FYN(i, j)
                            .F(n, 3) = TelR.Car(nc).MN(i, j)
                            If TravN(i, j) > 0 AndAlso TravN(i, j) <> TravN(i, j - 1) Then .F(n, 1) = TelR.Car(nc).FX(TravN(i, j))
                        End If
                    Next
                Next
            End With
        Next

        TelCorr = TelG

    End Sub

    ''' <summary>
    ''' Numera nodi, aste e traversi del telaio equivalente. Un'asta esiste se il suo tipo di sezione
    ''' non e' 0 e la sezione non ha area e inerzia nulle; un nodo esiste se vi converge un'asta.
    ''' Aste e nodi sono numerati dall'alto verso il basso, i traversi dal basso verso l'alto
    ''' (da sinistra verso destra nello stesso piano). Una trave di sezione nulla non e' un'asta ma
    ''' non interrompe il traverso.
    ''' </summary>
    Private Sub NumeraRet(ByRef TelR As TelaioRet)
        Dim i, j, np, npi As Integer
        np = TelR.Pilastri : npi = TelR.Piani
        ReDim NodoR(npi, np + 1), AstaT(npi, np), AstaP(npi, np), TravN(npi, np + 1), PianoTr(npi * np)
        NumAst = 0 : NumNod = 0 : NumTrav = 0
        For i = npi To 0 Step -1
            For j = 0 To np
                If AstaReale(TelR.NB(i, j)) And TelR.DL(j) > 0 Then
                    NumAst = NumAst + 1 : AstaT(i, j) = NumAst
                    NodoR(i, j) = 1 : NodoR(i, j + 1) = 1
                End If
            Next
            For j = 1 To np
                If i > 0 AndAlso AstaReale(TelR.NR(i, j)) Then
                    NumAst = NumAst + 1 : AstaP(i, j) = NumAst
                    NodoR(i, j) = 1 : NodoR(i - 1, j) = 1
                End If
            Next
        Next
        For i = npi To 0 Step -1
            For j = 0 To np + 1
                If NodoR(i, j) > 0 Then NumNod = NumNod + 1 : NodoR(i, j) = NumNod
            Next
        Next
        For i = 1 To npi
            For j = 1 To np
                If NodoR(i, j) > 0 Then
                    If TravN(i, j - 1) > 0 And TelR.NB(i, j - 1) <> 0 Then
                        TravN(i, j) = TravN(i, j - 1)
                    Else
                        NumTrav = NumTrav + 1 : TravN(i, j) = NumTrav : PianoTr(NumTrav) = i
                    End If
                End If
            Next
        Next
    End Sub

    Private Function AstaReale(ByVal Sez As Integer) As Boolean
        If Sez = 0 Then Return False
        Return SezCorr.A(Sez) <> 0 Or SezCorr.I(Sez) <> 0
    End Function

    ''' <summary>
    ''' Telaio generico equivalente: nodi dalle luci e dalle altezze, travi da sinistra a destra,
    ''' pilastri dal basso verso l'alto, trave di fondazione alla Winkler (W), tratti rigidi (TR, WR).
    ''' I piedi sono incastrati (111) o, con la trave di fondazione, bloccati in orizzontale (100); i
    ''' nodi in elevazione sono liberi (000) o, trascurando la deformabilita' estensionale dei
    ''' pilastri, bloccati in verticale (010) sopra i pilastri che poggiano su piedi incastrati.
    ''' </summary>
    Private Sub CostruisciTelG(ByRef TelR As TelaioRet)
        Dim i, j, k, n, np, npi As Integer
        Dim x, y As Double
        NumeraRet(TelR)
        np = TelR.Pilastri : npi = TelR.Piani
        With TelG
            .Intest = TelR.Intest
            .Nodi = NumNod : .Aste = NumAst : .Traversi = NumTrav
            .Wnkl = TelR.Wnkl : .TraRig = TelR.TraRig > 0 : .VCed = False
            ReDim .X(NumNod), .Y(NumNod), .V(NumNod), .KV(NumNod, 3), .NI(NumNod + NumTrav)
            ReDim .TipoAsta(NumAst), .Estr(NumAst, 2), .NT(NumAst), .B(NumAst), .K(NumAst)
            ReDim .TrRig(NumAst, 2), .Easta(NumAst), .Gasta(NumAst)
        End With
        x = -TelR.DL(0)
        For j = 0 To np + 1
            If j > 0 Then x = x + TelR.DL(j - 1)
            y = TelR.HI(Math.Min(Math.Max(j, 1), np))
            For i = 0 To npi
                If i > 0 And j <= np Then y = y + TelR.H(i, j)
                n = NodoR(i, j)
                If n > 0 Then
                    TelG.X(n) = x : TelG.Y(n) = y
                    If i = 0 And TelR.Wnkl Then
                        TelG.V(n) = "100"
                    ElseIf i = 0 Then
                        TelG.V(n) = "111"
                    ElseIf Info.DefEst Or TelR.Wnkl Or TelR.NR(i, j) = 0 Then
                        TelG.V(n) = "000"
                    Else
                        TelG.V(n) = "010"
                    End If
                End If
                If j <= np Then
                    If i > 0 Then ImpostaAsta(AstaP(i, j), NodoR(i - 1, j), NodoR(i, j), TelR.NR(i, j), "T", TelR.TraRig >= 1, TelR.TrRigPil, i, j)
                    If i = 0 Then
                        ImpostaAsta(AstaT(i, j), NodoR(i, j), NodoR(i, j + 1), TelR.NB(i, j), "W", TelR.TraRig = 2, TelR.TrRigTra, i, j)
                        If AstaT(i, j) > 0 Then TelG.B(AstaT(i, j)) = TelR.BF(j) : TelG.K(AstaT(i, j)) = TelR.KF(j)
                    Else
                        ImpostaAsta(AstaT(i, j), NodoR(i, j), NodoR(i, j + 1), TelR.NB(i, j), "T", TelR.TraRig >= 1, TelR.TrRigTra, i, j)
                    End If
                End If
            Next
        Next
        n = 0
        For k = 1 To NumTrav
            For j = 1 To np
                If TravN(PianoTr(k), j) = k Then n = n + 1 : TelG.NI(n) = NodoR(PianoTr(k), j)
            Next
            n = n + 1 : TelG.NI(n) = 0
        Next
    End Sub

    Private Sub ImpostaAsta(ByVal m As Integer, ByVal n1 As Integer, ByVal n2 As Integer, ByVal Sez As Integer, ByVal Tipo As String, _
                            ByVal Rig As Boolean, ByRef TrR(,,) As Double, ByVal i As Integer, ByVal j As Integer)
        If m = 0 Then Return
        If Rig Then Tipo = Tipo & "R"
        TelG.TipoAsta(m) = Tipo
        TelG.Estr(m, 1) = n1 : TelG.Estr(m, 2) = n2 : TelG.NT(m) = Sez
        TelG.TrRig(m, 1) = TrR(i, j, 1) : TelG.TrRig(m, 2) = TrR(i, j, 2)
        TelG.Easta(m) = MatCorr.E(SezCorr.Mat(Sez))
        TelG.Gasta(m) = MatCorr.G(SezCorr.Mat(Sez))
    End Sub

    ''' <summary>
    ''' Tipi di sezione di una fila di aste (i, j1..j2), con i tratti rigidi se richiesti; per la
    ''' trave di fondazione (i = 0) anche larghezza della sottobase e costante di sottofondo.
    ''' </summary>
    Private Sub LeggiAsteRet(ByVal Nome As String, ByVal i As Integer, ByVal j1 As Integer, ByVal j2 As Integer, _
                             ByRef NS(,) As Integer, ByRef TrR(,,) As Double, ByVal Rig As Boolean, ByRef ER As Boolean)
        Dim j As Integer, riga As String = "", Errato As Boolean = False
        For j = j1 To j2
            NS(i, j) = Val(PrelevaStringa(TxtInp, ER))
            riga = riga & "  " & NS(i, j)
            If NS(i, j) < 0 Or NS(i, j) > SezCorr.NumSez Then Errato = True
            If i = 0 Then
                TelR.BF(j) = Val(PrelevaStringa(TxtInp, ER))
                TelR.KF(j) = Val(PrelevaStringa(TxtInp, ER))
                riga = riga & " (B = " & TelR.BF(j) & " K = " & TelR.KF(j) & ")"
            End If
            If Rig And NS(i, j) <> 0 Then
                TrR(i, j, 1) = Val(PrelevaStringa(TxtInp, ER))
                TrR(i, j, 2) = Val(PrelevaStringa(TxtInp, ER))
                riga = riga & " (tr. rig. " & TrR(i, j, 1) & " " & TrR(i, j, 2) & ")"
            End If
        Next
        EcoDati(TxtEco, "'--- " & Nome & ", sezioni:" & riga, ER)
        If Errato Then
            MsgBox("Esecuzione interrotta: tipo di sezione inaccettabile (" & Nome & ")", vbExclamation, "Errore durante l'esecuzione del calcolo")
            ER = True
        End If
    End Sub

    ''' <summary>
    ''' Un valore per ogni elemento esistente della mappa (aste o nodi), piani dall'alto verso il
    ''' basso, da sinistra verso destra.
    ''' </summary>
    Private Sub LeggiValoriRet(ByVal Nome As String, ByRef Mappa(,) As Integer, ByRef Valori(,) As Double, ByRef ER As Boolean)
        Dim i, j As Integer
        ' il livello 0 (trave di fondazione) solo se la trave di fondazione esiste
        For i = UBound(Mappa, 1) To IIf(TelR.Wnkl, 0, 1) Step -1
            For j = 0 To UBound(Mappa, 2)
                If Mappa(i, j) > 0 Then Valori(i, j) = Val(PrelevaStringa(TxtInp, ER))
            Next
            EcoDati(TxtEco, "'--- " & Nome & " piano " & i & ":" & RigaValori(Valori, i, 0, UBound(Mappa, 2), Mappa), ER)
        Next
    End Sub

    ''' <summary>
    ''' Un valore per traverso, dall'alto verso il basso e da sinistra verso destra.
    ''' </summary>
    Private Sub LeggiTraversiRet(ByVal Nome As String, ByRef Valori() As Double, ByRef ER As Boolean)
        Dim i, k As Integer
        For i = UBound(NodoR, 1) To 1 Step -1
            For k = 1 To NumTrav
                If PianoTr(k) = i Then
                    Valori(k) = Val(PrelevaStringa(TxtInp, ER))
                    EcoDati(TxtEco, "'--- traverso " & k & " (piano " & i & "): " & Nome & " = " & Valori(k), ER)
                End If
            Next
        Next
    End Sub

    Private Function RigaValori(ByRef V(,) As Double, ByVal i As Integer, ByVal j1 As Integer, ByVal j2 As Integer, Optional ByVal Mappa(,) As Integer = Nothing) As String
        Dim j As Integer
        RigaValori = ""
        For j = j1 To j2
            If Mappa Is Nothing OrElse Mappa(i, j) > 0 Then RigaValori = RigaValori & "  " & V(i, j)
        Next
    End Function

    ''' <summary>
    ''' Risultati di TelG (casi statici, modi e inviluppo) sulla disposizione di TelR.
    ''' </summary>
    Public Sub ConvRisultatiRet(ByRef TelG As TelaioGen, ByRef TelR As TelaioRet)
        Dim c, m As Integer
        NumeraRet(TelR)
        ReDim TelR.Ris(TelR.nCar), TelR.FMod(TelR.nCar)
        For c = 1 To TelR.nCar
            If TelG.Car(c).QN > 0 Or TelG.Car(c).QA > 0 Then
                TelR.Ris(c) = ConvRis(TelR, TelG.Ris(c), True)
            ElseIf TelG.Car(c).MoAn Then
                ReDim TelR.FMod(c).Rmod(TelG.Car(c).nMod)
                With TelG.FMod(c)
                    For m = 1 To TelG.Car(c).nMod
                        TelR.FMod(c).Rmod(m) = ConvRis(TelR, .RMod(m), True)
                    Next
                    ' con N dei pilastri cambiato nei modi (vedi ConvRis), di nuovo l'inviluppo
                    If Not Info.DefEst And Info.SovrCQC Then
                        TelG.Ris(c) = SovrapposizioneCQC(.RMod, 0, 0, 0, 0, 0, TelG.Car(c).nMod, .ModPrinc, .Rgrec)
                    ElseIf Not Info.DefEst Then
                        TelG.Ris(c) = SovrapposizioneSRSS(.RMod, 0, 0, 0, 0, 0, TelG.Car(c).nMod, .ModPrinc)
                    End If
                End With
                TelR.Ris(c) = ConvRis(TelR, TelG.Ris(c), False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Spostamenti dei traversi (mm), spostamenti verticali (mm) e rotazioni (x1000) dei nodi,
    ''' squilibri; M e V agli estremi sinistro (S) e destro (D) delle travi (riga 0: fondazione), M al
    ''' piede (P) e in testa (T), V e N dei pilastri. Trascurando la deformabilita' estensionale i
    ''' nodi sui pilastri a piedi incastrati sono bloccati in verticale: con NPil ciascun pilastro
    ''' porta (e N in RG diventa) la somma delle azioni sui vincoli verticali dei nodi sopra di esso.
    ''' </summary>
    Private Function ConvRis(ByRef TelR As TelaioRet, ByRef RG As RisultatiGen, ByVal NPil As Boolean) As RisultatiRet
        Dim RR As RisultatiRet
        Dim i, j, k, n, m, np, npi As Integer, S As Double
        np = TelR.Pilastri : npi = TelR.Piani
        If Not (Info.DefEst Or TelR.Wnkl) And NPil Then
            For j = 1 To np
                S = 0
                For i = npi To 1 Step -1
                    If NodoR(i, j) > 0 Then S = S + RG.SqF(NodoR(i, j), 2)
                    If AstaP(i, j) > 0 Then RG.N1(AstaP(i, j)) = S : RG.N2(AstaP(i, j)) = S
                Next
            Next
        End If
        ReDim RR.SpAs(NumTrav), RR.SpRe(NumTrav), RR.SqTrav(NumTrav)
        ReDim RR.SqF(npi, np + 1, 3), RR.vy(npi, np + 1), RR.rot(npi, np + 1)
        ReDim RR.MS(npi, np), RR.MD(npi, np), RR.VS(npi, np), RR.VD(npi, np)
        ReDim RR.MP(npi, np), RR.MT(npi, np), RR.VR(npi, np), RR.SN(npi, np)
        For k = 1 To NumTrav
            RR.SpAs(k) = RG.SpAs(k) * 1000
            RR.SpRe(k) = RG.SpRe(k) * 1000
        Next
        For i = 0 To npi
            For j = 0 To np + 1
                n = NodoR(i, j)
                If n > 0 Then
                    RR.vy(i, j) = RG.vy(n) : RR.rot(i, j) = RG.rot(n)
                    For k = 1 To 3
                        RR.SqF(i, j, k) = RG.SqF(n, k)
                    Next
                    If TravN(i, j) > 0 Then RR.SqTrav(TravN(i, j)) = RR.SqTrav(TravN(i, j)) + RG.SqF(n, 1)
                End If
                If j <= np Then
                    m = AstaT(i, j)
                    If m > 0 Then RR.MS(i, j) = RG.M1(m) : RR.MD(i, j) = RG.M2(m) : RR.VS(i, j) = RG.V1(m) : RR.VD(i, j) = RG.V2(m)
                    m = AstaP(i, j)
                    If m > 0 Then RR.MP(i, j) = RG.M1(m) : RR.MT(i, j) = RG.M2(m) : RR.VR(i, j) = RG.V1(m) : RR.SN(i, j) = RG.N1(m)
                End If
            Next
        Next
        Return RR
    End Function

    ''' <summary>
    ''' Relazione di calcolo TELRET: dati (pilastri con la numerazione in carpenteria, travi con i
    ''' pilastri di estremita'), per ogni schema i carichi, gli spostamenti dei traversi, gli
    ''' spostamenti verticali e le rotazioni dei nodi, M V N agli estremi delle aste, gli squilibri;
    ''' per l'analisi modale masse, spettro, modi e inviluppo come in TELGEN.
    ''' </summary>
    Public Sub StampaRet(ByRef TxtOut As Testo, ByVal TelG As TelaioGen, ByVal TelR As TelaioRet)
        Dim c, m As Integer
        ResetTesto(TxtOut)
        NumeraRet(TelR)
        OutputIntestaz(TxtOut, "TELRET " & VersioneProgramma, Info.FI, TelR.Intest)
        StampaDatiRet(TxtOut, TelR)
        If MatCorr.NumMat = 0 Then
            OutputModElast(TxtOut, Info.SistInt, Info.DefTag, MatCorr.E(1), MatCorr.G(1))
        Else
            OutputMateriali(TxtOut, Info.SistInt, MatCorr.NumMat, MatCorr.E, MatCorr.G, MatCorr.Ni)
        End If
        For c = 1 To TelR.nCar
            With TelG.Car(c)
                If .QN > 0 Or .QA > 0 Then
                    Titolo(TxtOut, "SCHEMA DI CARICO N." & c)
                    StampaValoriRet(TxtOut, TelR, TelR.Car(c).IVert, "CARICHI VERTICALI SULLE TRAVI", "/m", AstaT, TelR.Car(c).Q)
                    StampaValoriRet(TxtOut, TelR, TelR.Car(c).IMom, "MOMENTI CONCENTRATI NEI NODI", "m", NodoR, TelR.Car(c).MN)
                    StampaValoriRet(TxtOut, TelR, TelR.Car(c).INod, "FORZE VERTICALI CONCENTRATE NEI NODI", "", NodoR, TelR.Car(c).FYN)
                    If TelR.Car(c).IOriz = 1 Then
                        Titolo(TxtOut, "FORZE ORIZZONTALI SUI TRAVERSI")
                        AggiungiRiga(TxtOut, "traverso  piano      F (" & Unita("") & ")")
                        For m = NumTrav To 1 Step -1
                            AggiungiRiga(TxtOut, NumFormat("   ###    ", m) & NumFormat("###   ", PianoTr(m)) & NumFormat(" #######.##", TelR.Car(c).FX(m)))
                        Next
                    End If
                    StampaRisRet(TxtOut, TelR, TelG, TelG.Ris(c), TelR.Ris(c), True)
                    OutputIpotesiGen(TxtOut, Info.DefTag, TelG.Wnkl)
                ElseIf .MoAn Then
                    Titolo(TxtOut, "SCHEMA DI CARICO N." & c & " - ANALISI MODALE")
                    OutputMasseGen(TxtOut, NumTrav, .Mas)
                    OutputSpettro(TxtOut, .Spettro)
                    For m = 1 To .nMod
                        With TelG.FMod(c)
                            OutputModi(TxtOut, Info.SistInt, NumTrav, m, .EigVal, .EigVet, .T, .Beta, .Part, .MasMod, .FX)
                            ' come in TELGEN: i modi con massa modale minore di OutMod non sono stampati
                            If .MasMod(m) >= Info.OutMod * 100 Then
                                StampaRisRet(TxtOut, TelR, TelG, .RMod(m), TelR.FMod(c).Rmod(m), True)
                            Else
                                AggiungiRiga(TxtOut, "")
                                AggiungiRiga(TxtOut, "Spostamenti e caratteristiche di sollecitazione presi in considerazione ma non stampati")
                            End If
                        End With
                    Next
                    Titolo(TxtOut, "ANALISI MODALE - inviluppo dei modi")
                    StampaRisRet(TxtOut, TelR, TelG, TelG.Ris(c), TelR.Ris(c), False)
                    OutputIpotesiGen(TxtOut, Info.DefTag, TelG.Wnkl)
                End If
            End With
        Next
    End Sub

    Private Sub Titolo(ByRef Txt As Testo, ByVal T As String)
        AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "") : AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, T)
        AggiungiRiga(Txt, "")
    End Sub

    ' kN, kNm, kN/m oppure t, tm, t/m
    Private Function Unita(ByVal Suff As String) As String
        If Info.SistInt Then Return "kN" & Suff
        Return "t" & Suff
    End Function

    Private Function NomePil(ByRef TelR As TelaioRet, ByVal j As Integer) As String
        If j = 0 Then Return "sx"
        If j > TelR.Pilastri Then Return "dx"
        Return CStr(TelR.NP(j))
    End Function

    Private Function NomeTrave(ByRef TelR As TelaioRet, ByVal j As Integer) As String
        Return NomePil(TelR, j) & "-" & NomePil(TelR, j + 1)
    End Function

    ' piano (fond. per il livello 0) e pilastro o pilastri di estremita'
    Private Function Etichetta(ByVal i As Integer, ByVal Pil As String) As String
        If i = 0 Then Return " fond.  " & Pil.PadLeft(8) & "  "
        Return CStr(i).PadLeft(5) & "   " & Pil.PadLeft(8) & "  "
    End Function

    Private Sub StampaDatiRet(ByRef Txt As Testo, ByRef TelR As TelaioRet)
        Dim i, j, k, s As Integer, riga As String
        Titolo(Txt, "GEOMETRIA DEL TELAIO")
        riga = "pilastri (numerazione in carpenteria):"
        For j = 1 To TelR.Pilastri
            riga = riga & " " & TelR.NP(j)
        Next
        AggiungiRiga(Txt, riga)
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "campata        luce (m)")
        For j = 0 To TelR.Pilastri
            If TelR.DL(j) > 0 Then AggiungiRiga(Txt, NomeTrave(TelR, j).PadLeft(8) & NumFormat("     ###.###", TelR.DL(j)))
        Next
        AggiungiRiga(Txt, "")
        AggiungiRiga(Txt, "altezza dei ritti (m), da sinistra verso destra")
        For i = TelR.Piani To 1 Step -1
            riga = "interpiano" & NumFormat(" ##  ", i)
            For j = 1 To TelR.Pilastri
                riga = riga & NumFormat(" ##.###", TelR.H(i, j))
            Next
            AggiungiRiga(Txt, riga)
        Next
        riga = "quota piede   "
        For j = 1 To TelR.Pilastri
            riga = riga & NumFormat(" ##.###", TelR.HI(j))
        Next
        AggiungiRiga(Txt, riga)

        Titolo(Txt, "TIPI DI SEZIONE")
        riga = "tipo  forma       b     h     area "
        If Info.DefTag Then riga = riga & "   A/Chi "
        AggiungiRiga(Txt, riga & "   inerzia    materiale")
        AggiungiRiga(Txt, "")
        For s = 1 To SezCorr.NumSez
            riga = NumFormat("###     ", s) & SezCorr.FS(s) & "  " & OutputBhSigla(SezCorr.FS(s), SezCorr.B(s), SezCorr.H(s), SezCorr.Sigla(s))
            riga = riga & NumFormat(" ###.####", SezCorr.A(s))
            If Info.DefTag Then riga = riga & NumFormat(" ###.####", SezCorr.AT(s))
            AggiungiRiga(Txt, riga & NumFormat(" ###.######", SezCorr.I(s)) & NumFormat("      ##", SezCorr.Mat(s)))
        Next

        For k = 0 To 1
            If k = 0 Then
                Titolo(Txt, "DATI RELATIVI ALLE TRAVI")
                riga = "piano   pilastri  sezione"
                If TelR.TraRig > 0 Then riga = riga & "   tr.rig. sin. des. (m)"
                If TelR.Wnkl Then riga = riga & "    B (m)   K"
            Else
                Titolo(Txt, "DATI RELATIVI AI PILASTRI")
                riga = "interp. pilastro  sezione"
                If TelR.TraRig > 0 Then riga = riga & "   tr.rig. inf. sup. (m)"
            End If
            AggiungiRiga(Txt, riga)
            AggiungiRiga(Txt, "")
            For i = TelR.Piani To 0 Step -1
                For j = 0 To TelR.Pilastri
                    If k = 0 AndAlso AstaT(i, j) > 0 Then
                        riga = DatiAsta(TelR, Etichetta(i, NomeTrave(TelR, j)), TelR.NB, TelR.TrRigTra, i, j)
                        If i = 0 Then riga = riga & NumFormat("     ##.##", TelR.BF(j)) & NumFormat("  ####.##", TelR.KF(j))
                        AggiungiRiga(Txt, riga)
                    End If
                    If k = 1 AndAlso AstaP(i, j) > 0 Then AggiungiRiga(Txt, DatiAsta(TelR, Etichetta(i, NomePil(TelR, j)), TelR.NR, TelR.TrRigPil, i, j))
                Next
            Next
        Next
    End Sub

    ' tipo di sezione ed eventuali tratti rigidi di un'asta
    Private Function DatiAsta(ByRef TelR As TelaioRet, ByVal Et As String, ByRef NS(,) As Integer, ByRef TrR(,,) As Double, ByVal i As Integer, ByVal j As Integer) As String
        DatiAsta = Et & NumFormat("   ##", NS(i, j))
        If TelR.TraRig > 0 Then DatiAsta = DatiAsta & NumFormat("       ##.##", TrR(i, j, 1)) & NumFormat("  ##.##", TrR(i, j, 2))
    End Function

    ' carichi sulle travi (Mappa = AstaT) o nei nodi (Mappa = NodoR); si stampano i valori non nulli
    Private Sub StampaValoriRet(ByRef Txt As Testo, ByRef TelR As TelaioRet, ByVal Indice As Integer, ByVal T As String, ByVal Suff As String, ByRef Mappa(,) As Integer, ByRef Valori(,) As Double)
        Dim i, j As Integer, Pil As String
        If Indice <> 1 Then Return
        Titolo(Txt, T)
        If Mappa Is AstaT Then Pil = "pilastri" Else Pil = "pilastro"
        AggiungiRiga(Txt, "piano   " & Pil & "   valore (" & Unita(Suff) & ")")
        For i = TelR.Piani To 0 Step -1
            For j = 0 To UBound(Mappa, 2)
                If Mappa(i, j) > 0 AndAlso Valori(i, j) <> 0 Then
                    If Mappa Is AstaT Then Pil = NomeTrave(TelR, j) Else Pil = NomePil(TelR, j)
                    AggiungiRiga(Txt, Etichetta(i, Pil) & NumFormat(" #######.##", Valori(i, j)))
                End If
            Next
        Next
    End Sub

    Private Function RigaSoll(ByRef RG As RisultatiGen, ByVal m As Integer) As String
        Dim FF2 As String
        If Info.SistInt Then FF2 = " #######.##" Else FF2 = " ######.###"
        Return NumFormat(FF2, RG.M1(m)) & NumFormat(FF2, RG.M2(m)) & NumFormat(FF2, RG.V1(m)) & _
               NumFormat(FF2, RG.V2(m)) & NumFormat(FF2, RG.N1(m)) & NumFormat(FF2, RG.N2(m))
    End Function

    ''' <summary>
    ''' Spostamenti e sollecitazioni di uno schema, di un modo o dell'inviluppo; con Squil anche gli
    ''' squilibri nei nodi liberi e nei traversi (oltre 0.01).
    ''' </summary>
    Private Sub StampaRisRet(ByRef Txt As Testo, ByRef TelR As TelaioRet, ByRef TelG As TelaioGen, ByRef RG As RisultatiGen, ByRef RR As RisultatiRet, ByVal Squil As Boolean)
        Dim i, j, k, n As Integer, Intest As String, Trovato As Boolean = False
        Intest = "M1 (" & Unita("m") & ")   M2 (" & Unita("m") & ")    V1 (" & Unita("") & ")    V2 (" & Unita("") & ")    N1 (" & Unita("") & ")    N2 (" & Unita("") & ")"
        Titolo(Txt, "SPOSTAMENTI ORIZZONTALI DEI TRAVERSI")
        AggiungiRiga(Txt, "traverso  piano   assoluto (mm)   relativo (mm)")
        AggiungiRiga(Txt, "")
        For k = NumTrav To 1 Step -1
            AggiungiRiga(Txt, NumFormat("   ###    ", k) & NumFormat("###   ", PianoTr(k)) & NumFormat("   #####.###    ", RR.SpAs(k)) & NumFormat("   #####.###", RR.SpRe(k)))
        Next
        Titolo(Txt, "SPOSTAMENTI VERTICALI E ROTAZIONI DEI NODI")
        AggiungiRiga(Txt, "piano   pilastro     vy (mm)   rotaz.x1000")
        AggiungiRiga(Txt, "")
        For i = TelR.Piani To 0 Step -1
            For j = 0 To TelR.Pilastri + 1
                If NodoR(i, j) > 0 Then AggiungiRiga(Txt, Etichetta(i, NomePil(TelR, j)) & NumFormat("#####.###   ", RR.vy(i, j)) & NumFormat("#####.###", RR.rot(i, j)))
            Next
        Next
        For k = 0 To 1
            If k = 0 Then
                Titolo(Txt, "CARATTERISTICHE DI SOLLECITAZIONE NELLE TRAVI")
                AggiungiRiga(Txt, "piano   pilastri   " & Intest)
            Else
                Titolo(Txt, "CARATTERISTICHE DI SOLLECITAZIONE NEI PILASTRI (1 = piede, 2 = testa)")
                AggiungiRiga(Txt, "interp. pilastro  " & Intest)
            End If
            AggiungiRiga(Txt, "")
            For i = TelR.Piani To 0 Step -1
                For j = 0 To TelR.Pilastri
                    If k = 0 AndAlso AstaT(i, j) > 0 Then AggiungiRiga(Txt, Etichetta(i, NomeTrave(TelR, j)) & RigaSoll(RG, AstaT(i, j)))
                    If k = 1 AndAlso AstaP(i, j) > 0 Then AggiungiRiga(Txt, Etichetta(i, NomePil(TelR, j)) & RigaSoll(RG, AstaP(i, j)))
                Next
            Next
        Next
        If Not Squil Then Return
        ' squilibri: nei gradi di liberta' liberi dei nodi (vy, rotazione) e nei traversi
        For i = TelR.Piani To 0 Step -1
            For j = 0 To TelR.Pilastri + 1
                n = NodoR(i, j)
                For k = 2 To 3
                    If n > 0 AndAlso Mid(TelG.V(n), k, 1) = "0" And Math.Abs(RR.SqF(i, j, k)) > 0.01 Then
                        If Not Trovato Then Titolo(Txt, "SQUILIBRI") : Trovato = True
                        AggiungiRiga(Txt, Etichetta(i, NomePil(TelR, j)) & IIf(k = 2, "forza verticale ", "momento         ") & NumFormat(" #######.##", RR.SqF(i, j, k)))
                    End If
                Next
            Next
        Next
        For k = NumTrav To 1 Step -1
            If Math.Abs(RR.SqTrav(k)) > 0.01 Then
                If Not Trovato Then Titolo(Txt, "SQUILIBRI") : Trovato = True
                AggiungiRiga(Txt, NumFormat("traverso ###  ", k) & "forza orizzontale" & NumFormat(" #######.##", RR.SqTrav(k)))
            End If
        Next
    End Sub

    ' ------------------------------------------------------------------------------------------
    ' Tabelle per Excel: una riga per asta e caso di carico, separatori di tabulazione;
    ' l'intestazione solo se First. z e' il numero del telaio (0 per il telaio piano).

    Private Function Cella(ByVal V As Double) As String
        Return vbTab & Str(V)
    End Function

    Public Sub OutputExcel_Travi(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef TelR As TelaioRet, ByRef Sez As Sezioni)
        If First Then AggiungiRiga(Txt, "telaio" & vbTab & "carico" & vbTab & "piano" & vbTab & "pilastri" & vbTab & "sezione" & vbTab & _
                                   "M sin" & vbTab & "M des" & vbTab & "V sin" & vbTab & "V des")
        RigheAste(Txt, z, TelR, Sez, False, TelR.Piani, 1)
    End Sub

    ' righe della trave di fondazione (piano 0) nella stessa tabella delle travi
    Public Sub OutputExcel_TraviFon(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef TelR As TelaioRet, ByRef Sez As Sezioni)
        RigheAste(Txt, z, TelR, Sez, False, 0, 0)
    End Sub

    Public Sub OutputExcel_Pilastri(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef TelR As TelaioRet, ByRef Sez As Sezioni)
        If First Then AggiungiRiga(Txt, "telaio" & vbTab & "carico" & vbTab & "interpiano" & vbTab & "pilastro" & vbTab & "sezione" & vbTab & _
                                   "M piede" & vbTab & "M testa" & vbTab & "V" & vbTab & "N")
        RigheAste(Txt, z, TelR, Sez, True, TelR.Piani, 1)
    End Sub

    ' righe delle travi o dei pilastri (Pil) dei piani da i1 a i2, per ogni schema calcolato
    Private Sub RigheAste(ByRef Txt As Testo, ByVal z As Integer, ByRef TelR As TelaioRet, ByRef Sez As Sezioni, ByVal Pil As Boolean, ByVal i1 As Integer, ByVal i2 As Integer)
        Dim c, i, j As Integer
        NumeraRet(TelR)
        For c = 1 To TelR.nCar
            If TelR.Ris(c).MS IsNot Nothing Then
                For i = i1 To i2 Step -1
                    For j = 0 To TelR.Pilastri
                        With TelR.Ris(c)
                            If Pil AndAlso AstaP(i, j) > 0 Then
                                AggiungiRiga(Txt, z & vbTab & c & vbTab & i & vbTab & NomePil(TelR, j) & vbTab & Sez.Sigla(TelR.NR(i, j)) & _
                                             Cella(.MP(i, j)) & Cella(.MT(i, j)) & Cella(.VR(i, j)) & Cella(.SN(i, j)))
                            ElseIf Not Pil AndAlso AstaT(i, j) > 0 Then
                                AggiungiRiga(Txt, z & vbTab & c & vbTab & i & vbTab & NomeTrave(TelR, j) & vbTab & Sez.Sigla(TelR.NB(i, j)) & _
                                             Cella(.MS(i, j)) & Cella(.MD(i, j)) & Cella(.VS(i, j)) & Cella(.VD(i, j)))
                            End If
                        End With
                    Next
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rigidezza laterale dei pilastri (incastrati agli estremi) 12 E I / l^3, con l la parte
    ''' deformabile dell'altezza (al netto dei tratti rigidi), e la somma per interpiano.
    ''' </summary>
    Public Sub OutputExcel_Rigidezze(ByRef Txt As Testo, ByVal First As Boolean, ByVal z As Integer, ByRef TelR As TelaioRet, ByRef Sez As Sezioni)
        Dim i, j, s As Integer, L, EI, Somma, fE As Double
        ' E da N/mm2 (kg/cm2) a kN/m2 (t/m2), come nel calcolo
        If Info.SistInt Then fE = 1000 Else fE = 10
        If First Then AggiungiRiga(Txt, "telaio" & vbTab & "interpiano" & vbTab & "pilastro" & vbTab & "sezione" & vbTab & _
                                   "l (m)" & vbTab & "E I" & vbTab & "12 E I / l^3")
        NumeraRet(TelR)
        For i = TelR.Piani To 1 Step -1
            Somma = 0
            For j = 1 To TelR.Pilastri
                s = TelR.NR(i, j)
                If AstaP(i, j) > 0 Then
                    L = TelR.H(i, j) - TelR.TrRigPil(i, j, 1) - TelR.TrRigPil(i, j, 2)
                    EI = MatCorr.E(Sez.Mat(s)) * fE * Sez.I(s)
                    Somma = Somma + 12 * EI / L ^ 3
                    AggiungiRiga(Txt, z & vbTab & i & vbTab & NomePil(TelR, j) & vbTab & Sez.Sigla(s) & Cella(L) & Cella(EI) & Cella(12 * EI / L ^ 3))
                End If
            Next
            AggiungiRiga(Txt, z & vbTab & i & vbTab & "totale" & vbTab & vbTab & vbTab & Cella(Somma))
        Next
    End Sub

End Module
