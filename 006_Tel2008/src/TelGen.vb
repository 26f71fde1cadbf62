''' <summary>
''' Reads a plane frame problem from the input text, solves it for each load case, and writes a text
''' report. LeggiDatiGen fills the shared TelG, MatCorr and SezCorr in a fixed order, sizing each
''' array from counts read earlier. It then reads load cases until the input runs out and copies the
''' result into TelCorr. EseguiCalcoloGen numbers the unknowns and assembles and triangularises the
''' stiffness once, then fills Ris and FMod for each case, either by a static solve or by a spectral
''' modal analysis combined with SRSS or CQC. StampaGen prints from those arrays, so it needs
''' EseguiCalcoloGen to have run on the same TelaioGen.
''' </summary>
Module TelGen

    ''' <summary>
    ''' ER is the single failure flag. Each input step returns at the first error, so arrays after
    ''' that point stay unsized and TelCorr keeps its previous value, because it is assigned only at
    ''' the very end.
    ''' </summary>
    Public Sub LeggiDatiGen(ByRef ER As Boolean)


        'Richiede i dati del problema
        'input Txinp --> output Txeco
        InputIntestaz(TxtInp, TxtEco, Info.Prog, Info.Vers, TelG.Intest, ER)

        If ER Then Return
        ' The node, bar and traverse counts read here size every TelG array below, so the routine
        ' must stop before the ReDims if this step fails.
        InputIndGen(TxtInp, TxtEco, TelG.Nodi, TelG.Aste, TelG.Traversi, ER)

        If ER Then Return
        ' Only the counts of materials and sections are read here. A material count of zero
        ' selects the single E/G path further down.
        InputIndMatSez(TxtInp, TxtEco, Info.Vers, MatCorr.NumMat, SezCorr.NumSez, ER)

        If ER Then Return
        ' All loops below run from 1, so index 0 of every array sized from these counts is left
        ' unused.
        Dim nnod, nast, ntrav, nsez, nmat As Integer
        nnod = TelG.Nodi : nast = TelG.Aste : ntrav = TelG.Traversi
        nsez = SezCorr.NumSez : nmat = MatCorr.NumMat

        ReDim TelG.X(nnod), TelG.Y(nnod), TelG.V(nnod), TelG.KV(nnod, 3)
        ' NI holds, for each traverse, a group of node numbers closed by a zero. Sizing it nnod +
        ' ntrav leaves room for each node once plus one terminator per traverse, which is the
        ' layout walked in EseguiCalcoloGen.
        ReDim TelG.NI(nnod + ntrav)

        ReDim TelG.TipoAsta(nast)
        ReDim TelG.Estr(nast, 2), TelG.NT(nast), TelG.B(nast), TelG.K(nast)
        ReDim TelG.TrRig(nast, 2), TelG.Easta(nast), TelG.Gasta(nast)

        ReDim MatCorr.E(nmat), MatCorr.G(nmat), MatCorr.Ni(nmat)

        ReDim SezCorr.FS(nsez), _
              SezCorr.B(nsez), SezCorr.H(nsez), SezCorr.A(nsez), _
              SezCorr.AT(nsez), SezCorr.I(nsez), SezCorr.Sigla(nsez), SezCorr.Mat(nsez)

        ' Nodes are read before traverses and bars because both of those refer to node numbers.
        InputNodiGen(TxtInp, TxtEco, TelG.Nodi, TelG.X, TelG.Y, TelG.V, TelG.VCed, TelG.KV, ER)

        If ER Then Return

        InputTraversiGen(TxtInp, TxtEco, ntrav, nnod, TelG.NI, ER)

        If ER Then Return

        InputSistMisura(TxtInp, TxtEco, Info.SistInt, ER)
        If ER Then Return
        Dim E, G, L, QT As Double
        ' With no material table, a single E and G pair is read and stored at index 1, and
        ' Poisson's ratio is fixed at 0.1. The arrays are resized to 1 so that index 1 exists even
        ' though nmat is 0.
        If nmat = 0 Then
            InputModElast(TxtInp, TxtEco, Info.SistInt, L, QT, E, G, ER)

            If ER Then Return
            ReDim MatCorr.E(1), MatCorr.G(1), MatCorr.Ni(1)
            MatCorr.E(1) = E : MatCorr.G(1) = G
            MatCorr.Ni(1) = 1 / 10
        Else
            ' With a material table, E, G and Ni are read into the arrays sized from NumMat above.
            InputMateriali(TxtInp, TxtEco, Info.SistInt, MatCorr.NumMat, _
                        MatCorr.E, MatCorr.G, MatCorr.Ni, ER)
            If ER Then Return
        End If

        ' Sections are read after materials because each section carries a material index in
        ' SezCorr.Mat.
        InputSezioni(TxtInp, TxtEco, MatCorr.NumMat, SezCorr.NumSez, _
                         SezCorr.FS, _
                         SezCorr.B, SezCorr.H, _
                         SezCorr.A, SezCorr.I, _
                         SezCorr.AT, SezCorr.Sigla, _
                         SezCorr.Mat, ER)

        If ER Then Return

        ' Bars come last among the geometry because they reference nodes (Estr) and sections (NT).
        InputAsteGen(TxtInp, TxtEco, nnod, nast, nsez, _
                    TelG.Estr, TelG.NT, TelG.TipoAsta, TelG.Wnkl, _
                    TelG.B, TelG.K, TelG.TraRig, TelG.TrRig, ER)

        If ER Then Return
        Dim i, isez As Integer

        ' Each bar takes E and G from its section's material. For example, a bar with NT = 2 and
        ' SezCorr.Mat(2) = 1 gets E(1) and G(1). NT values must lie in 1..nsez and material
        ' indices must lie within the material arrays, or the lookup throws.
        For i = 1 To nast
            isez = TelG.NT(i)
            TelG.Easta(i) = MatCorr.E(SezCorr.Mat(isez))
            TelG.Gasta(i) = MatCorr.G(SezCorr.Mat(isez))
        Next

        TelG.nCar = 0

        ' The number of load cases is not known in advance. The count grows by one on each pass
        ' while AncoraDati reports more data, and ReDim Preserve keeps the cases already read.
        Do Until AncoraDati(TxtInp, 1) = False
            TelG.nCar = TelG.nCar + 1
            EcoDati(TxtEco, "    Schema di carico n. " & TelG.nCar, ER)

            ReDim Preserve TelG.Car(TelG.nCar), TelG.IntestCar(TelG.nCar)
            Dim ncar As Integer

            ncar = TelG.nCar
            ' Each case gets fresh zeroed arrays: three nodal load components per node and two
            ' distributed-load values per bar.
            ReDim TelG.Car(ncar).F(nnod, 3)
            ReDim TelG.Car(ncar).P(nast, 2)
            InputIntestCar(TxtInp, TxtEco, TelG.IntestCar(ncar), ER)

            InputTipoAnalisi(TxtInp, TxtEco, TelG.Car(ncar).MoAn, TelG.Car(ncar).nMod, ER)

            ' Masses, one per traverse, are allocated only for modal cases. Static cases leave Mas
            ' unsized.
            If TelG.Car(ncar).MoAn Then ReDim TelG.Car(ncar).Mas(ntrav)

            InputCarGen(TxtInp, TxtEco, TelG.Car(ncar).MoAn, nnod, nast, ntrav, Info.SistInt, _
                        TelG.Car(ncar).QN, TelG.Car(ncar).QA, TelG.Car(ncar).F, TelG.Car(ncar).P, _
                        TelG.Car(ncar).Mas, TelG.Car(ncar).Spettro, ER)

            If ER Then Return
        Loop

        ' TelCorr is updated only after every step and every load case has been read without
        ' error.
        TelCorr = TelG


    End Sub

    ''' <summary>
    ''' Results go into TelG.Ris and TelG.FMod, one entry per load case. Any solver error sets ER
    ''' and leaves the routine at once, so later cases keep unallocated results and TelCorr is not
    ''' updated.
    ''' </summary>
    Public Sub EseguiCalcoloGen(ByRef TelG As TelaioGen, ByRef ER As Boolean)


        Dim i, RigSol, NlatSol, gdls, mss As Integer
        Dim nnod, nast, ntrav, nsez, nmat As Integer
        Dim Err As Integer


        ' Klat is reset to empty here and only resized further down when RigSol > 0.
        ReDim TelG.Klat(0, 0)

        nnod = TelG.Nodi : nast = TelG.Aste : ntrav = TelG.Traversi
        nsez = SezCorr.NumSez : nmat = MatCorr.NumMat

        ' One result slot and one modal container per load case, indexed from 1 like Car.
        ReDim TelG.FMod(TelG.nCar), TelG.Ris(TelG.nCar)


        Dim CurrP() As Double

        Dim Mas() As Double
        Dim j As Integer
        Dim Sist, DefTag As Boolean
        With Info
            ' Mas is a working copy of the case masses, converted by the unit flag before the
            ' modal analysis.
            ReDim Mas(ntrav)


            Sist = .SistInt
            DefTag = .DefTag

        End With

        ReDim TelG.N(nnod, 3)
        ' PI starts as the identity order 1..ntrav and is passed to Incognite with the node
        ' numbering arrays.
        ReDim TelG.PI(ntrav)
        For i = 1 To ntrav
            TelG.PI(i) = i
        Next i

        ' Incognite returns the counts that size the stiffness partitions: RigSol, NlatSol, gdls
        ' and mss. They are kept in TelG as Ntr, Nlat, NZ and SB for later use.
        Incognite(nnod, nast, ntrav, TelG.TipoAsta, TelG.Estr, _
                  TelG.V, TelG.NI, TelG.PI, _
                  TelG.NodFond, TelG.F_nodo, _
                  TelG.N, TelG.F_spo, _
                  RigSol, NlatSol, gdls, mss)

        TelG.Ntr = RigSol
        TelG.Nlat = NlatSol
        TelG.NZ = gdls
        TelG.SB = mss

        ' The two counts are expected to match. Klat and the displacement copies below are sized
        ' from RigSol, while the modal Forza uses NlatSol.
        If RigSol <> NlatSol Then System.Diagnostics.Debugger.Break()
        ' The stiffness is split into blocks. KTT is RigSol by RigSol, KTA is RigSol by the
        ' remaining gdls - RigSol dofs, and KAA has one row per remaining dof and mss columns. For
        ' example, gdls = 30 and RigSol = 3 give KTT 3x3, KTA 3x27 and KAA 27 x mss.
        If RigSol = 0 Then
            ReDim TelG.KTT(0, 0), TelG.KTA(0, gdls - RigSol)
        Else
            ReDim TelG.KTT(RigSol, RigSol), TelG.KTA(RigSol, gdls - RigSol)
            ReDim TelG.Klat(RigSol, RigSol)
        End If
        ReDim TelG.KAA(gdls - RigSol, mss)

        MatRigStruttura(Info.DefTag, _
                        TelG.VCed, nnod, nast, _
                        TelG.Estr, TelG.TipoAsta, _
                        TelG.NT, TelG.TrRig, _
                        TelG.X, TelG.Y, TelG.KV, _
                        SezCorr.A, SezCorr.AT, SezCorr.I, _
                        TelG.K, TelG.B, _
                        TelG.Easta, TelG.Gasta, _
                        TelG.N, _
                        RigSol, mss, _
                        TelG.KTT, TelG.KTA, TelG.KAA)

        ' Triangularisation runs once for all load cases and also fills Klat, which the modal
        ' branch needs. Any error stops before any case is solved.
        Triangolarizza(RigSol, mss, TelG.KTT, TelG.KTA, TelG.KAA, TelG.Klat, Err)
        If Err > 0 Then
            ER = True
            Exit Sub
        End If


        Dim Debug As Boolean
        ' Debug is fixed to False. Setting it to True dumps Klat row by row to file number 99.
        Debug = False
        If Debug Then
            FileOpen(99, "\MatLat.txt", OpenMode.Output)
            Dim k As Integer

            For i = 1 To RigSol
                For k = 1 To RigSol
                    Print(99, TelG.Klat(i, k))
                Next
            Next
            FileClose(99)
        End If

        'Inizio ciclo sui casi di carico
        For i = 1 To TelG.nCar

            With TelG.Car(i)

                ' A case with any nodal or bar load (QN or QA > 0) is solved statically. Otherwise
                ' it is analysed modally only if MoAn is set, and a case with neither gets no
                ' result arrays.
                If .QN > 0 Or .QA > 0 Then

                    ' CurrP has gdls + 1 slots. Index 0 is never written and stays zero, which
                    ' makes SpRe(1) equal SpAs(1).
                    ReDim TelG.Ris(i).vx(nnod), TelG.Ris(i).vy(nnod), TelG.Ris(i).rot(nnod), _
                          TelG.Ris(i).M1(nast), TelG.Ris(i).M2(nast), _
                          TelG.Ris(i).V1(nast), TelG.Ris(i).V2(nast), _
                          TelG.Ris(i).N1(nast), TelG.Ris(i).N2(nast), _
                          TelG.Ris(i).Forza(RigSol), _
                          TelG.Ris(i).SpAs(RigSol), TelG.Ris(i).SpRe(RigSol), _
                          TelG.Ris(i).SqF(nnod, 3), _
                          TelG.Ris(i).R(gdls), CurrP(gdls)

                    ' TermNoto builds the load vector in CurrP from the case's F and P. RisolveK2
                    ' with flag 0 then solves in place against the already triangularised blocks,
                    ' so afterwards CurrP holds displacements.
                    TermNoto(TelG.TraRig, _
                             nnod, nast, _
                             TelG.X, TelG.Y, _
                             SezCorr.A, SezCorr.I, TelG.Easta, _
                             TelG.TipoAsta, TelG.Estr, TelG.NT, TelG.K, TelG.B, TelG.TrRig, _
                             TelG.N, .P, .F, CurrP)


                    RisolveK2(TelG.KTT, TelG.KTA, TelG.KAA, mss, 0, CurrP, Err)

                    If Err > 0 Then
                        ER = True
                        Exit Sub
                    End If

                    'Inserisce gli spostamenti nel vettore degli spost. mozzi e relativi
                    For j = 1 To RigSol
                        ' The first RigSol entries of CurrP are the traverse displacements. SpRe
                        ' is the difference from the traverse below. For example, CurrP(1) = 0.002
                        ' and CurrP(2) = 0.005 give SpRe(1) = 0.002 and SpRe(2) = 0.003.
                        TelG.Ris(i).SpAs(j) = CurrP(j)
                        TelG.Ris(i).SpRe(j) = CurrP(j) - CurrP(j - 1)
                    Next

                    For j = 1 To nnod
                        ' The applied nodal forces are copied element by element into the result's
                        ' own SqF, which is then handed to CarSoll.
                        TelG.Ris(i).SqF(j, 1) = .F(j, 1)
                        TelG.Ris(i).SqF(j, 2) = .F(j, 2)
                        TelG.Ris(i).SqF(j, 3) = .F(j, 3)
                    Next

                    ' CarSoll turns the displacements in CurrP into axial, shear and moment values
                    ' at both ends of every bar (N1/V1/M1 and N2/V2/M2).
                    CarSoll(Info.DefTag, TelG.TraRig, nnod, TelG.V, TelG.KV, nast, _
                                TelG.X, TelG.Y, SezCorr.A, SezCorr.AT, SezCorr.I, TelG.Easta, TelG.Gasta, _
                                TelG.TipoAsta, _
                                TelG.Estr, TelG.NT, TelG.K, TelG.B, TelG.TrRig, _
                                TelG.N, .P, TelG.Ris(i).SqF, _
                                CurrP, _
                                TelG.Ris(i).N1, TelG.Ris(i).V1, TelG.Ris(i).M1, _
                                TelG.Ris(i).N2, TelG.Ris(i).V2, TelG.Ris(i).M2)


                    'copia il vettore degli spostamenti della struttura nella
                    'variabile dei risultati grafici
                    TelG.Ris(i).R = CurrP

                    ' The nodal translations and rotations are read out of CurrP through the dof
                    ' numbering in TelG.N.
                    SpostamentiNodiGen(nnod, TelG.N, CurrP, TelG.Ris(i).vx, TelG.Ris(i).vy, TelG.Ris(i).rot)

                Else

                    If .MoAn Then

                        Dim ModalGen As FormaModaleGen
                        Dim nMod As Integer

                        nMod = .nMod


                        ' ModalGen holds everything for this case's modal analysis and ends up in
                        ' FMod(i). CurrP is temporarily nMod-sized for AnalisiModale.
                        ReDim ModalGen.EigVal(ntrav), ModalGen.EigVet(ntrav, ntrav), _
                              ModalGen.T(nMod), ModalGen.Beta(nMod), ModalGen.Part(nMod), ModalGen.MasMod(nMod), _
                              ModalGen.Forze(ntrav, nMod), ModalGen.FX(ntrav, nMod), ModalGen.RMod(nMod), _
                              CurrP(nMod)

                        Dim Mast As Double

                        Mast = 0
                        For j = 1 To ntrav
                            ' Masses are taken as given when SistInt is set and divided by 10
                            ' otherwise, so 50 becomes 5. Mast accumulates their total.
                            If Sist Then
                                Mas(j) = .Mas(j)
                            Else
                                Mas(j) = .Mas(j) / 10
                            End If
                            Mast = Mast + Mas(j)
                        Next


                        ' The eigenproblem uses the lateral stiffness Klat and one mass per
                        ' traverse, and it fills periods, participation, modal mass and
                        ' per-traverse mode forces.
                        AnalisiModale(TelG.Klat, Mas, Mast, _
                        ntrav, nMod, ModalGen.EigVal, ModalGen.EigVet, ModalGen.T, ModalGen.Part, ModalGen.MasMod, ModalGen.Forze, _
                        CurrP, ER)
                        If ER Then
                            Exit Sub
                        End If
                        Dim Fx, MaxMass As Double
                        Dim Rno As Integer
                        MaxMass = 0
                        For j = 1 To nMod
                            'Calcola le forze massime per ogni modo
                            ModalGen.Beta(j) = Risposta(ModalGen.T(j), .Spettro)
                            Fx = ModalGen.Beta(j) * ModalGen.Part(j) * 9.81
                            For Rno = 1 To ntrav
                                ModalGen.FX(Rno, j) = Fx * ModalGen.Forze(Rno, j)
                            Next
                            ' ModPrinc is the mode with the largest modal mass. The strict
                            ' comparison keeps the earliest mode on ties, and ModPrinc keeps its
                            ' initial value if no MasMod exceeds 0.
                            If ModalGen.MasMod(j) > MaxMass Then ModalGen.ModPrinc = j : MaxMass = ModalGen.MasMod(j)
                        Next

                        For j = 1 To nMod

                            ' Fresh zeroed arrays for every mode. CurrP is resized to gdls,
                            ' replacing the nMod-sized vector used by AnalisiModale.
                            ReDim TelG.Ris(i).vx(nnod), TelG.Ris(i).vy(nnod), TelG.Ris(i).rot(nnod), _
                                  TelG.Ris(i).M1(nast), TelG.Ris(i).M2(nast), _
                                  TelG.Ris(i).V1(nast), TelG.Ris(i).V2(nast), _
                                  TelG.Ris(i).N1(nast), TelG.Ris(i).N2(nast), _
                                  TelG.Ris(i).Forza(NlatSol), _
                                  TelG.Ris(i).SpAs(RigSol), TelG.Ris(i).SpRe(RigSol), _
                                  TelG.Ris(i).SqF(nnod, 3), _
                                  TelG.Ris(i).R(gdls), CurrP(gdls)

                            Dim SpostRT As Double

                            ' P and F are cleared so that only this mode's floor forces remain in
                            ' the case. After the loop, .F holds the forces of the last mode.
                            Call AzzeraMat(.P)
                            Call AzzeraMat(.F)

                            ' EigVal is the squared circular frequency (Omega is its square root
                            ' below), so dividing the spectral acceleration by it gives the
                            ' spectral displacement. For example, 29.43 / 100 = 0.2943.
                            SpostRT = (ModalGen.Beta(j) * ModalGen.Part(j) * 9.81 / ModalGen.EigVal(j))

                            Dim k1 As Integer
                            k1 = 0
                            ' For each traverse, its displacement is the spectral displacement
                            ' times the eigenvector entry, and its force is applied as component 1
                            ' at the first node of its NI group. k1 then skips to that group's
                            ' zero. For example, with NI = 4,5,0,7,8,0 the forces go to nodes 4
                            ' and 7. A group without a closing zero makes k1 run past the array.
                            For Rno = 1 To ntrav
                                CurrP(Rno) = SpostRT * ModalGen.EigVet(Rno, j)
                                k1 = k1 + 1
                                .F(TelG.NI(k1), 1) = ModalGen.FX(Rno, j)
                                Do
                                    k1 = k1 + 1
                                Loop While TelG.NI(k1) <> 0
                            Next

                            ' Here the lateral matrix Klat is passed with flag 2, starting from
                            ' the traverse displacements set just above. CurrP is read afterwards
                            ' as the full displacement vector.
                            RisolveK2(TelG.Klat, TelG.KTA, TelG.KAA, mss, 2, CurrP, Err)
                            If Err > 0 Then
                                ER = True
                                Exit Sub
                            End If
                            'Inserisce gli spostamenti nel vettore degli spost. mozzi e relativi
                            For Rno = 1 To RigSol
                                TelG.Ris(i).SpAs(Rno) = CurrP(Rno)
                                TelG.Ris(i).SpRe(Rno) = CurrP(Rno) - CurrP(Rno - 1)
                            Next

                            ' Clone gives SqF its own array of forces, so clearing .F for the next
                            ' mode does not change this mode's stored forces.
                            TelG.Ris(i).SqF = .F.Clone()

                            CarSoll(Info.DefTag, TelG.TraRig, nnod, TelG.V, TelG.KV, nast, _
                                        TelG.X, TelG.Y, SezCorr.A, SezCorr.AT, SezCorr.I, TelG.Easta, TelG.Gasta, _
                                        TelG.TipoAsta, _
                                        TelG.Estr, TelG.NT, TelG.K, TelG.B, TelG.TrRig, _
                                        TelG.N, .P, TelG.Ris(i).SqF, _
                                        CurrP, _
                                        TelG.Ris(i).N1, TelG.Ris(i).V1, TelG.Ris(i).M1, _
                                        TelG.Ris(i).N2, TelG.Ris(i).V2, TelG.Ris(i).M2)


                            'copia il vettore degli spostamenti della struttura nella
                            'variabile dei risultati grafici
                            TelG.Ris(i).R = CurrP

                            SpostamentiNodiGen(nnod, TelG.N, CurrP, TelG.Ris(i).vx, TelG.Ris(i).vy, TelG.Ris(i).rot)


                            ' Storing Ris(i) keeps this mode's arrays. The ReDim at the top of the
                            ' next pass allocates new arrays for Ris(i), and the ReDim of CurrP
                            ' detaches it from the array just stored in R.
                            ModalGen.RMod(j) = TelG.Ris(i)
                            ReDim CurrP(gdls)

                        Next

                        'Sovrapposizione dei modi: SRSS oppure CQC
                        If Info.SovrCQC = False Then
                            ' The modal results are combined by SRSS unless SovrCQC is set, and
                            ' the combined result replaces Ris(i).
                            TelG.Ris(i) = SovrapposizioneSRSS(ModalGen.RMod, nnod, nast, RigSol, NlatSol, gdls, nMod, ModalGen.ModPrinc)
                        Else

                            Dim W As Short

                            ReDim ModalGen.Omega(nMod), ModalGen.Rgrec(nMod, nMod)
                            ' Damping is fixed at 5% for every mode. Omega is the square root of
                            ' each eigenvalue, so 100 gives 10, and CoeffInvMod builds the nMod by
                            ' nMod coefficients that SovrapposizioneCQC uses.
                            ModalGen.zita = 0.05

                            For W = 1 To nMod
                                ModalGen.Omega(W) = Math.Sqrt(ModalGen.EigVal(W))
                            Next

                            CoeffInvMod(nMod, ModalGen.Omega, ModalGen.zita, ModalGen.Rgrec)

                            TelG.Ris(i) = SovrapposizioneCQC(ModalGen.RMod, nnod, nast, RigSol, NlatSol, gdls, nMod, ModalGen.ModPrinc, ModalGen.Rgrec)

                        End If

                        ' The whole modal container is kept per case so that StampaGen can print
                        ' each mode.
                        TelG.FMod(i) = ModalGen


                    End If

                End If
            End With

        Next i

        ' TelCorr receives the computed frame only when every case finished without error.
        TelCorr = TelG
    End Sub

    ''' <summary>
    ''' TelG is passed ByVal, but sections, materials and the output flags still come from the
    ''' shared SezCorr, MatCorr and Info.
    ''' </summary>
    Public Sub StampaGen(ByRef TxtOut As Testo, ByVal TelG As TelaioGen)

        ResetTesto(TxtOut)

        Dim nnod, nast, ntrav, nsez, nmat As Integer
        Dim j As Short


        nnod = TelG.Nodi : nast = TelG.Aste : ntrav = TelG.Traversi
        nsez = SezCorr.NumSez : nmat = MatCorr.NumMat

        OutputIntestaz(TxtOut, "TELGEN " & VersioneProgramma, Info.FI, TelG.Intest)
        OutputNodiGen(TxtOut, nnod, TelG.X, TelG.Y, _
                      TelG.V, TelG.VCed, _
                      TelG.KV)

        OutputAsteGen(TxtOut, Info.SistInt, Info.DefTag, TelG.Wnkl, TelG.TraRig, _
                        nast, TelG.NT, TelG.TipoAsta, _
                        TelG.Estr, SezCorr.FS, SezCorr.B, SezCorr.H, SezCorr.A, SezCorr.AT, _
                         SezCorr.I, SezCorr.Sigla, SezCorr.Mat, _
                        TelG.B, TelG.K, TelG.TrRig)

        ' With no material table, LeggiDatiGen stored the single E and G at index 1, so only those
        ' are printed.
        If nmat = 0 Then
            OutputModElast(TxtOut, Info.SistInt, Info.DefTag, MatCorr.E(1), MatCorr.G(1))
        Else
            OutputMateriali(TxtOut, Info.SistInt, nmat, MatCorr.E, MatCorr.G, MatCorr.Ni)
        End If

        Dim ncar As Integer
        With TelG

            For ncar = 1 To .nCar

                With .Car(ncar)
                    Dim RisGen As RisultatiGen
                    ' The same test order as in EseguiCalcoloGen: loads present means static,
                    ' otherwise modal if MoAn is set. A case with neither prints nothing.
                    If .QN > 0 Or .QA > 0 Then
                        RisGen = TelG.Ris(ncar)

                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "SCHEMA DI CARICO N." & ncar)

                        AggiungiRiga(TxtOut, "")
                        OutputCarGen(TxtOut, Info.SistInt, _
                         TelG.nCar, nnod, nast, _
                         .QN, .QA, _
                         .F, .P)

                        OutputRisGen(TxtOut, Info.SistInt, nnod, nast, ntrav, TelG.Nlat, _
                            TelG.V, TelG.KV, TelG.NI, TelG.N, _
                            RisGen.R, _
                            RisGen.vx, RisGen.vy, RisGen.rot, _
                            RisGen.M1, RisGen.M2, _
                            RisGen.V1, RisGen.V2, _
                            RisGen.N1, RisGen.N2)

                        OutputSquilGen(TxtOut, Info.SistInt, nnod, nast, ntrav, TelG.Nlat, _
                            TelG.V, TelG.KV, TelG.NI, TelG.PI, TelG.N, _
                            RisGen.R, _
                            RisGen.vx, RisGen.vy, RisGen.rot, _
                            RisGen.M1, RisGen.M2, _
                            RisGen.V1, RisGen.V2, _
                            RisGen.N1, RisGen.N2, _
                            RisGen.SqF)

                        OutputIpotesiGen(TxtOut, Info.DefTag, TelG.Wnkl)

                    ElseIf .MoAn Then
                        Dim ModalGen As FormaModaleGen
                        Dim RModale As RisultatiGen
                        Dim nMod As Integer


                        ModalGen = TelG.FMod(ncar)

                        nMod = .nMod

                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "SCHEMA DI CARICO N." & ncar & " - ANALISI MODALE")

                        OutputMasseGen(TxtOut, ntrav, .Mas)

                        OutputSpettro(TxtOut, .Spettro)

                        For j = 1 To nMod
                            RModale = ModalGen.RMod(j)

                            OutputModi(TxtOut, Info.SistInt, ntrav, j, ModalGen.EigVal, ModalGen.EigVet, ModalGen.T, ModalGen.Beta, ModalGen.Part, ModalGen.MasMod, ModalGen.FX)

                            ' A mode is printed in detail only when its modal mass reaches OutMod
                            ' * 100. For example, OutMod = 0.05 prints modes whose MasMod is 5 or
                            ' more, and the others are only noted.
                            If ModalGen.MasMod(j) >= Info.OutMod * 100 Then
                                ' The nodal displacements are rebuilt from this mode's stored R
                                ' before printing.
                                SpostamentiNodiGen(nnod, TelG.N, RModale.R, RModale.vx, RModale.vy, RModale.rot)
                                OutputRisGen(TxtOut, Info.SistInt, nnod, nast, ntrav, TelG.Nlat, _
                                    TelG.V, TelG.KV, TelG.NI, TelG.N, _
                                    RModale.R, _
                                    RModale.vx, RModale.vy, RModale.rot, _
                                    RModale.M1, RModale.M2, _
                                    RModale.V1, RModale.V2, _
                                    RModale.N1, RModale.N2)

                                OutputSquilGen(TxtOut, Info.SistInt, nnod, nast, ntrav, TelG.Nlat, _
                               TelG.V, TelG.KV, TelG.NI, TelG.PI, TelG.N, _
                               RModale.R, _
                               RModale.vx, RModale.vy, RModale.rot, _
                               RModale.M1, RModale.M2, _
                               RModale.V1, RModale.V2, _
                               RModale.N1, RModale.N2, _
                               RModale.SqF)
                            Else
                                AggiungiRiga(TxtOut, "")
                                AggiungiRiga(TxtOut, "Spostamenti e caratteristiche di sollecitazione presi in considerazione ma non stampati")
                            End If

                        Next

                        'Inviluppo dei modi

                        RisGen = TelG.Ris(ncar)

                        ' The combined result from SRSS or CQC is printed last, through
                        ' OutputRisGen only, with no equilibrium table.
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "")
                        AggiungiRiga(TxtOut, "ANALISI MODALE - inviluppo dei modi")

                        OutputRisGen(TxtOut, Info.SistInt, nnod, nast, ntrav, TelG.Nlat, _
                            TelG.V, TelG.KV, TelG.NI, TelG.N, _
                            RisGen.R, _
                            RisGen.vx, RisGen.vy, RisGen.rot, _
                            RisGen.M1, RisGen.M2, _
                            RisGen.V1, RisGen.V2, _
                            RisGen.N1, RisGen.N2)

                        ' The same hypotheses footer as for static cases closes the modal section.
                        OutputIpotesiGen(TxtOut, Info.DefTag, TelG.Wnkl)

                    End If
                End With
            Next
        End With
    End Sub
End Module
