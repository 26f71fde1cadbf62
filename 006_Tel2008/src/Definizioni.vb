Option Explicit On
Option Strict On

Imports System.Drawing


''' <summary>
''' Members of a Module are shared and visible throughout the namespace without qualification. Each
''' global below therefore exists once per process, and any form or routine can change it.
''' </summary>
Module Definizioni

    Public Const NomeProgramma As String = "Tel2008"
    Public Const VersioneProgramma As String = "5.1.p"
    Public Const DataProgramma As String = "12.16"                          '-- Versione 5.1.p
    Public Const DefScalaP As Double = 0.2
    Public Const DefScalaLs As Integer = 100


    Public SceltaVis As Short = 0
    ''' <summary>
    ''' Info is a module-level variable, so its fields can be assigned in place, for example
    ''' Info.Oper = 1. That would not work on a structure returned by a property or function.
    ''' </summary>
    Public Info As InformazioniPerEsecuzione
    ''' <summary>
    ''' Every name in this list is a Testo, because a trailing As clause types each name before it.
    ''' Each one starts with NumRighe and RigaCorr at zero and its line array Nothing.
    ''' </summary>
    Public TxtInp, TxtEco, TxtOut, TxtInfo, TxtAST, TxtPIL, TxtRIG, TxtSPI, TxtSPN, TxtSPO, TxtTRA As Testo
    ''' <summary>
    ''' TelG and TelCorr are both TelaioGen and start with every array Nothing, every count zero and
    ''' Intest Nothing.
    ''' </summary>
    Public TelG, TelCorr As TelaioGen
    Public TelR As TelaioRet
    Public TelS As TelaioSpa
    Public RisCorr As RisultatiGen
    Public Diag As Diagramma
    Public MatCorr As Materiali
    Public SezCorr As Sezioni
    Public TmpProg As String
    ''' <summary>
    ''' PixW and PixH are both Integer under the same trailing-As rule.
    ''' </summary>
    Public PixW, PixH As Integer

    Public Structure InformazioniPerEsecuzione
        Public Oper As Short                                                '-- Stato iniziale (0=telaio retto, 1=telaio generico, 2=telaio spaziale)
        Public FI As String                                                 '-- Nome del file .INP con percorso completo
        Public FO As String                                                 '-- Nome del file .ECO o .OUT (base) con percorso completo
        Public DefEst As Boolean                                            '-- Specifica se definire le caratteristiche della struttura generale
        Public DefTag As Boolean                                            '-- Specifica se definire le caratteristiche dei tagli
        Public NoRotImp As Boolean                                          '-- Specifica se indicare il numero di rotazioni imposte
        Public SistInt As Boolean                                           '-- Specifica se definire in modo intuitivo il sistema
        Public CalcRig As Boolean                                           '-- Specifica se eseguire il calcolo delle matrici di rigidezza locali
        Public SovrCQC As Boolean                                           '-- Specifica se eseguire anche una sovrapposizione CQC
        Public OutMod As Single                                             '-- 1 o 0  indica se/come deve essere stampato l'output modale
        Public EseguiEChiudi As Boolean                                     '-- Esegui e chiudi il programma senza presentare all'utente le maschere iniziali
        Public Prog As String                                              '-- Informazioni sul programma (nome)
        Public Vers As String                                               '-- Informazioni sul programma (versione)
        Public PosForm As Point                                             '-- Coordinate globali del form principale
        Public FileDati As Boolean                                          '-- Specifica se è stato definito un file .INP
        ''' <summary>
        ''' ScalaPx and ScalaPy are pixels per metre along each axis, so a 6 m span at 50 px/m is
        ''' drawn 300 pixels long. The two scales can differ, in which case the drawing is stretched
        ''' along one axis.
        ''' </summary>
        Public ScalaPx As Single                                            '-- Scala in pixel per ogni m - asse x
        Public ScalaPy As Single                                            '-- Scala in pixel per ogni m - asse y

    End Structure

    ''' <summary>
    ''' Scala starts with every flag False and every value 0, not DefScalaLs or DefScalaP; those
    ''' defaults take effect only where code assigns them.
    ''' </summary>
    Public Scala As ParametriScala                                          '-- Parametri per il disegno del telaio
    Public Structure ParametriScala
        Public AutoLs, AutoM, AutoV, AutoN As Boolean
        Public Ls As Single
        Public M, V, N As Single
    End Structure

    ''' <summary>
    ''' Inside a Structure, Dim declares a Public member, so every field of this and the following
    ''' structures can be read and written by any caller.
    ''' </summary>
    Public Structure Diagramma
        ''' <summary>
        ''' nPun is stored apart from X and Y. A ReDim of the arrays does not update it, so the
        ''' count and the array bounds have to be set together.
        ''' </summary>
        Dim nPun As Short
        Dim X() As Double
        Dim Y() As Double
    End Structure

    Public Structure CorrispondenzaSpaziale
        Dim Etichetta As Integer
        Dim riga1 As Integer
        Dim riga2 As Integer
        Dim riga3 As Integer
        Dim ContaRotazioni As Integer
    End Structure

    Public Structure CorrispondenzaTelaio
        Dim Etichetta As Integer
        Dim Nodo As Integer
        Dim NumAbb As Integer                                               '-- Numero di abbassamenti bloccati sul nodo
        Dim NumRot As Integer                                               '-- Numero di rotazioni bloccate sul nodo
    End Structure

    Public Structure DatiSpettro
        Dim TipoSpettro As Short
        Dim Alfa As Double
        Dim Suolo As String
        Dim CatTop As String
        Dim CoeffS As Short
        Dim Beta As Double
        Dim I As Double
        Dim q As Double
        Dim Smorz As Double
        Dim Eta As Double
        Dim S As Double                                                     '-- Coefficiente del terreno
        Dim Fo As Double                                                    '-- Fattore maggiorazione spettro
        Dim TC_star As Double                                               '-- Periodo
        Dim TB As Double                                                    '-- Periodo
        Dim TC As Double                                                    '-- Periodo
        Dim TD As Double                                                    '-- Periodo
        Dim K1 As Double                                                    '-- Parametro spettro DM 1988
        Dim K2 As Double                                                    '-- Parametro spettro DM 1988
        Dim Rmin As Double                                                  '-- Parametro spettro DM 1988
        ''' <summary>
        ''' The pairs counted by nCop are spread over Tsp and Asp: the period at one index goes with
        ''' the acceleration at the same index, so both arrays need at least nCop entries.
        ''' </summary>
        Dim nCop As Short                                                   '-- Numero di coppie costituenti lo spettro
        Dim Tsp() As Double                                                 '-- Array dei periodi
        Dim Asp() As Double                                                 '-- Array delle accelerazioni
    End Structure

    Public Structure Materiali
        ''' <summary>
        ''' The E, G and Ni arrays start as Nothing. Setting NumMat allocates nothing, so indexing
        ''' them before a ReDim throws a NullReferenceException.
        ''' </summary>
        Dim NumMat As Short                                                     '-- Numero dei materiali definiti
        ''' <summary>
        ''' For an isotropic material G = E / (2·(1 + Ni)); for example E 30000 with Ni 0.2 gives G
        ''' 12500.
        ''' </summary>
        Dim E() As Double                                                       '-- Modulo di elasticità normale E
        Dim G() As Double                                                       '-- Modulo di elasticità tangenziale G
        Dim Ni() As Double                                                      '-- Coefficiente di Poisson Ni
    End Structure

    Public Structure Sezioni
        ''' <summary>
        ''' NumSez, like NumMat, nCar and the other Short counts, holds at most 32767. Assigning a
        ''' larger value raises an OverflowException under VB's default overflow checking.
        ''' </summary>
        Dim NumSez As Short                                                     '-- Numero delle sezioni definite
        Dim FS() As String                                                      '-- Indicazioni complementari sulle sezioni
        Dim B() As Double                                                       '-- Dimensione della faccia orizzontale
        Dim H() As Double                                                       '-- Dimensione della faccia verticale
        Dim A() As Double                                                       '-- Sezione (per elementi dotati di sola rigidezza assiale)
        Dim AT() As Double                                                      '-- Correzione sezione per taglio (a=1.0e6) 
        Dim I() As Double                                                       '-- Momento di inerzia
        Dim Sigla() As String                                                   '-- Sigla della corrispondente sezione (retto)
        Dim Mat() As Integer                                                    '-- Riferimento al materiale
    End Structure

#Region "Definizioni strutture telai generici"

    ''' <summary>
    ''' TelaioGen is a value type whose array fields are references. Assigning it, as in TelCorr =
    ''' TelG, copies the counts, flags and strings, but both copies then share the same array
    ''' contents. That lasts until one side is resized with ReDim, which gives it a new array of its
    ''' own.
    ''' </summary>
    Public Structure TelaioGen
        Dim Intest As String                                                    '-- Intestazione nel telaio generale
        Dim Nodi As Short                                                       '-- Numero di nodi del telaio al netto del nodo fondazione
        Dim Aste As Short                                                       '-- Numero di aste del telaio
        Dim Traversi As Short                                                   '-- Numero di traversi (elementi che collegano nodi)
        Dim NodFond As Short                                                    '-- Nodo della fondazione elastica (=0 se non presente)
        Dim VCed As Boolean                                                     '-- Specifica cedevolezza verticale delle fondazioni
        Dim Wnkl As Boolean                                                     '-- Specifica se analizzare una foundation reaction winkler (True) o guascio (False)
        Dim TraRig As Boolean                                                   '-- Specifica se esistono traslazioni rigide
        Dim X() As Double
        Dim Y() As Double
        Dim V() As String                                                       '-- Indicazioni complementari sui vincoli

        ''' <summary>
        ''' In KV and the other two-dimensional arrays of these structures, ReDim Preserve can
        ''' change only the last bound. The first bound must therefore be final when the array is
        ''' first sized, or the array must be rebuilt with a plain ReDim, which clears it.
        ''' </summary>
        Dim KV(,) As Double                                                     '-- Indicazioni complementari sui vincoli (solo parte comune, debolmente alterato)
        Dim NI() As Integer                                                     '-- Indicazione nodi imposti
        Dim N(,) As Integer                                                     '-- Indicazione del Nodo cui appartengono gli elementi
        Dim Ntr As Integer                                                      '-- Numero delle traslazioni rigide della struttura
        Dim Nlat As Integer                                                     '-- Numero dei lati che compongono il nodo
        Dim NZ As Integer                                                       '-- Numero dei lati effettivi che compongono il nodo
        Dim SB As Integer                                                       '-- Numero dei corrispondenti nodi smbellimento
        Dim PI() As Integer                                                     '-- Numero del pilastro cui appartengono i vari nodi
        Dim F_nodo() As Integer                                                 '-- Per ogni nodo fornisce l'ordine di immissione
        Dim F_pil() As Integer                                                  '-- Per ogni pilastro fornisce l'ordine di immissione
        Dim F_spo() As Integer                                                  '-- Per ogni spostamento complessivo fornisce l'ordine di immissione
        Dim CorTrImp() As Integer                                               '-- Corrispondenza vesusu traslazioni imposte
        Dim CorNoGra() As Integer                                               '-- Corrispondenza vesusu nodi da considerare non gradi di libertà
        Dim TipoAsta() As String                                                '-- Tipo di asta
        Dim Estr(,) As Integer                                                  '-- Numero o etichetta sezione-materiale
        Dim NT() As Integer                                                     '-- Numero totale delle componenti di spostamento
        Dim Easta() As Double                                                   '-- Modulo di elasticità normale dell'asta
        Dim Gasta() As Double                                                   '-- Modulo di elasticità tangenziale dell'asta
        Dim B() As Double                                                       '-- Lunghezza dell'asta
        Dim K() As Double                                                       '-- Rigidezza dell'asta
        Dim TrRig(,) As Double                                                  '-- Relazione tra traslazioni rigide ed atrazioni
        Dim nCar As Short                                                       '-- Numero dei casi di carico
        Dim IntestCar() As String                                               '-- Intestazione dei casi di carico
        ''' <summary>
        ''' nCar is not linked to the lengths of IntestCar, Car, Ris or FMod. A ReDim of those
        ''' arrays leaves nCar unchanged, so the count and the arrays have to be updated together.
        ''' </summary>
        Dim Car() As CarGen                                                     '-- Caratteristiche dei casi di carico
        Dim Ris() As RisultatiGen                                               '-- Risultati generali
        Dim FMod() As FormaModaleGen                                            '-- Aspetti connessi con le forme modali
        Dim KTT(,) As Double                                                    '-- Matrice di rigidezza 
        Dim KTA(,) As Double                                                    '-- Matrice di rigidezza
        Dim KAA(,) As Double                                                    '-- Matrice di rigidezza
        Dim Klat(,) As Double                                                   '-- Matrice di rigidezza
    End Structure
#End Region

#Region "Definizioni strutture telai retti"

    Public Structure TelaioRet
        Dim Intest As String                                                    '-- Intestazione nel telaio retto
        Dim Pilastri As Integer                                                 '-- Numero dei pilastri con base incastrata
        Dim Piani As Integer                                                    '-- Numero dei piani
        ''' <summary>
        ''' TraRig is Short here but Boolean in TelaioGen. Under Option Strict On, moving a value
        ''' between them needs an explicit conversion, and CShort(True) gives -1, not 1.
        ''' </summary>
        Dim TraRig As Short                                                     '-- Caratteristiche traslazioni rigide
        Dim Wnkl As Boolean                                                     '-- Specifica se analizzare una foundation reaction winkler (True) o guascio (False)
        Dim AltVar As Boolean                                                   '-- Specifica se alcuni tra i pilastri hanno quote d'interpiano differenti 
        Dim DL() As Double                                                      '-- Luce delle travate i-esime
        Dim H(,) As Double                                                      '-- Quota interpiano (base di e1 ° piano a testa dell'e1 ° piano)
        Dim HI() As Double                                                      '-- Dislivello tra le estremita degli incastri al piede
        Dim NP() As Integer                                                     '-- Numero del piano
        Dim NB(,) As Integer                                                    '-- Riferimento alle sezioni
        Dim NF() As Integer                                                     '-- Numero della fondazione
        Dim NR(,) As Integer                                                    '-- Numero delle rotazioni imposte i
        Dim BF() As Double                                                      '-- Ampiezza delle fondazioni
        Dim KF() As Double                                                      '-- Modulo di elasticita del terreno di fondaz.
        Dim TrRigFon(,) As Double                                               '-- Relazione tra traslazioni rigide ed atrazioni fondazioni
        ''' <summary>
        ''' The same rule holds for these three-dimensional arrays: ReDim Preserve can change only
        ''' the last dimension, and any other resize clears the contents.
        ''' </summary>
        Dim TrRigPil(,,) As Double                                              '-- Relazione tra traslazioni rigide ed atrazioni pilastri (Singoli pilastri)
        Dim TrRigTra(,,) As Double                                              '-- Relazione tra traslazioni rigide ed atrazioni traversi (Singoli pilastri)

        Dim nCar As Short                                                       '-- Numero dei casi di carico
        Dim IntestCar() As String                                               '-- Intestazione dei casi di carico
        Dim Car() As CarRet                                                     '-- Caratteristiche dei casi di carico
        Dim Ris() As RisultatiRet                                               '-- Risultati generali
        Dim FMod() As FormaModaleRet                                            '-- Aspetti connessi con le forme modali
    End Structure
#End Region

#Region "Definizioni strutture telai spaziali"
    
    ''' <summary>
    ''' TelaioSpa keeps its sub-frames inside arrays, so copying a TelaioSpa copies only the
    ''' references to those arrays, and the copy and the original see the same TelaioRet and
    ''' TelaioGen values.
    ''' </summary>
    Public Structure TelaioSpa
        Dim Intest As String                                                    '-- Intestazione nel telaio spaziale
        Dim TZ As Integer                                                       '-- Numero delle travate secondo la direzione Z
        Dim PSZ As Integer                                                      '-- Numero delle porzioni del sistema in esame secondo la direzione Z
        Dim PilZ As Integer                                                     '-- Numero dei pilastri secondo la direzione Z
        Dim ExistRet As Boolean                                                 '-- Specifica se esistono telai retti
        Dim TipoTel() As String                                                 '-- Tipologia del telaio dimensionato
        Dim X0() As Double                                                      '-- Ascissa del punto i -esimo della rete
        Dim Y0() As Double                                                      '-- Ordinata del punto i -esimo della rete
        Dim Alfa() As Double                                                    '-- Inclinazione rispetto alla direzione X
        Dim PilGr() As Integer                                                  '-- Identificatore dei vari pilastri singoli
        ''' <summary>
        ''' Reading TelR(i) or TelG(i) into a local gives a copy of that frame. A change to one of
        ''' its scalar fields is lost unless the copy is written back to the element, while a change
        ''' inside one of its arrays reaches the element directly.
        ''' </summary>
        Dim TelR() As TelaioRet                                                 '-- Telaio retto allineato secondo la direzione X
        Dim TelG() As TelaioGen                                                 '-- Telaio generico allineato secondo la direzione Z
        Dim nCar As Short                                                       '-- Numero dei casi di carico
        Dim IntestCar() As String                                               '-- Intestazione dei casi di carico
        Dim Car() As CarSpa                                                     '-- Caratteristiche dei casi di carico
        Dim Ris() As RisultatiSpa                                               '-- Risultati generali
        Dim FMod() As FormaModaleSpa                                            '-- Aspetti connessi con le forme modali
        Dim Kss(,) As Double                                                    '-- Matrice di rigidezza
        Dim Ksp(,) As Double                                                    '-- Matrice di rigidezza
        Dim Kpp(,) As Double                                                    '-- Matrice di rigidezza
        Dim Klat(,) As Double                                                   '-- Matrice di rigidezza
    End Structure

#End Region

#Region "Strutture definizione del carico"

    Public Structure CarGen
        Dim MoAn As Boolean                                                     '-- Determina se il caso di carico costituisce modo d'analisi
        Dim QN As Integer                                                       '-- Numero delle forze nodali
        Dim QA As Integer                                                       '-- Numero delle forze e/o coppie d'asta
        Dim F(,) As Double                                                      '-- Forza nodale (impostata a 0 se non presente)
        Dim P(,) As Double                                                      '-- Forze d'asta (impostate a 0 se non presenti)
        '-- Modi caratteristici della struttura -------------------------------------
        Dim nMod As Integer                                                     '-- Numero di modi da considerare nella sovrapposizione
        Dim Mas() As Double                                                     '-- Masse concentrate nei vari nodi (vettore)
        ''' <summary>
        ''' Spettro is embedded by value in each load case. Copying a CarGen duplicates the
        ''' spectrum's scalar parameters, but Tsp and Asp stay shared between the two copies.
        ''' </summary>
        Dim Spettro As DatiSpettro                                              '-- Spettro di risposta
        Dim EigVal() As Double                                                  '-- Autovalori
        Dim EigVet(,) As Double                                                 '-- Autovettori
        Dim T() As Double                                                       '-- Periodo
        Dim Beta() As Double                                                    '-- Parametro sollecitazione
        Dim Part() As Double                                                    '-- Fattore di partecipazione
        Dim MasMod() As Double                                                  '-- Massa modale
        Dim Forze(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim FX(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim RMod() As RisultatiGen                                              '-- Risultati legati agli autovettori (forme modali)
    End Structure


#Region "Telaio retto"
    Public Structure CarRet
        Dim MoAn As Boolean                                                     '-- Determina se il caso di carico costituisce modo d'analisi
        Dim IMom As Integer                                                     '-- Flag relativo ai momenti nodali      (ogni secondo valore determina il segno)
        Dim INod As Integer                                                     '-- Flag relativo ai momenti nodali      (ogni secondo valore determina il segno)
        Dim IOriz As Integer                                                    '-- Flag relativo alle forze orizzontali (impostato a 0 se non presente Q(E))
        Dim IVert As Integer                                                    '-- Flag relativo alle forze verticali   (impostato a 0 se non presente Q(E))
        Dim Q(,) As Double                                                      '-- Forze orizzontali (impostate a 0 se non presenti)
        Dim QF() As Double                                                      '-- Forze verticali (impostate a 0 se non presenti)
        Dim MN(,) As Double                                                     '-- Coppie nodali (impostate a 0 se non presenti)
        Dim MNF() As Double                                                     '-- Coppie nodali (impostate a 0 se non presenti)
        Dim FYN(,) As Double                                                    '-- Cedimenti nodali (impostate a 0 se non presenti)
        Dim FYF() As Double                                                     '-- Cedimenti nodali in fondazione (impostate a 0 se non presenti)
        Dim FX() As Double                                                      '-- Forze sismiche nelle direzioni degli spostamenti
        '-- Modi caratteristici della struttura -------------------------------------
        Dim nMod As Integer                                                     '-- Numero di modi da considerare nella sovrapposizione
        Dim Mas() As Double                                                     '-- Masse concentrate nei vari piani (vettore)
        Dim Spettro As DatiSpettro                                              '-- Spettro di risposta
    End Structure
#End Region


#Region "Telaio Spaziale"
    Public Structure CarSpa
        Dim MoAn As Boolean                                                     '-- Determina se il caso di carico costituisce modo d'analisi
        Dim ICS As Short                                                        '-- Flag relativo alla presenza di forze esterne
        Dim ICT As Short                                                        '-- Flag relativo alla presenza di sisma
        Dim Xm() As Double                                                      '-- Ascisse dei punti d'applicazione delle forze esterne
        Dim Ym() As Double                                                      '-- Ordinate dei punti d'applicazione delle forze esterne
        Dim Fsx() As Double                                                     '-- Forze d'asta (impostate a 0 se non presenti)
        Dim Fsy() As Double                                                     '-- Forze d'asta (impostate a 0 se non presenti)
        Dim Msz() As Double                                                     '-- Forze d'asta (impostate a 0 se non presenti)
        '-- Modi caratteristici della struttura -------------------------------------
        Dim nMod As Integer                                                     '-- Numero di modi da considerare nella sovrapposizione
        Dim AngSisma As Double                                                  '-- Angolo della direzione del sisma rispetto alla direzione X
        Dim Mas() As Double                                                     '-- Masse concentrate nei vari nodi (vettore)
        Dim Mro() As Double                                                     '-- Momento d'inerzia concentrato nei vari nodi (vettore)
        ''' <summary>
        ''' MassaTot is a stored field, not computed from Mas, so it has to be refreshed whenever
        ''' the masses change.
        ''' </summary>
        Dim MassaTot As Double                                                  '-- Massa totale della struttura 
        Dim Spettro As DatiSpettro                                              '-- Spettro di risposta
    End Structure
#End Region

#End Region

#Region "Strutture della forma modale"

    Public Structure FormaModaleGen
        Dim ModPrinc As Short                                                   '-- Numero del modo principale (nel caso di alta densità spettrale)
        Dim EigVal() As Double                                                  '-- Autovalori
        Dim EigVet(,) As Double                                                 '-- Autovettori
        Dim T() As Double                                                       '-- Periodo
        ''' <summary>
        ''' Omega and T describe the same mode, with T = 2π / Omega; for example an Omega of 12.57
        ''' rad/s gives a period of 0.5 s.
        ''' </summary>
        Dim Omega() As Double                                                   '-- Pulsazione
        Dim Beta() As Double                                                    '-- Parametro sollecitazione
        Dim Part() As Double                                                    '-- Fattore di partecipazione
        Dim MasMod() As Double                                                  '-- Massa modale
        Dim Forze(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim FX(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim RMod() As RisultatiGen                                              '-- Risultati legati agli autovettori (forme modali)
        Dim zita As Double                                                      '-- Fattore coefficiente di smorzamento per le diverse modali
        Dim Rgrec(,) As Double                                                  '-- Coefficiente per il peso della correlaz. dei diversi modi
    End Structure

    Public Structure FormaModaleRet
        Dim ModPrinc As Short                                                   '-- Numero del modo principale (nel caso di alta densità spettrale)
        Dim EigVal() As Double                                                  '-- Autovalori
        Dim EigVet(,) As Double                                                 '-- Autovettori
        Dim T() As Double                                                       '-- Periodo
        Dim Beta() As Double                                                    '-- Parametro sollecitazione
        Dim Part() As Double                                                    '-- Fattore di partecipazione
        Dim MasMod() As Double                                                  '-- Massa modale
        Dim Forze(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim FX(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim Rmod() As RisultatiRet                                              '-- Risultati legati agli autovettori (forme modali)
    End Structure

    Public Structure FormaModaleSpa
        Dim ModPrinc As Short                                                   '-- Numero del modo principale (nel caso di alta densità spettrale)
        Dim EigVal() As Double                                                  '-- Autovalori
        Dim EigVet(,) As Double                                                 '-- Autovettori
        Dim T() As Double                                                       '-- Periodo
        ''' <summary>
        ''' As in FormaModaleGen, each mode's period follows from its pulsation as T = 2π / Omega.
        ''' </summary>
        Dim Omega() As Double                                                   '-- Pulsazione
        Dim Beta() As Double                                                    '-- Parametro sollecitazione
        Dim Part() As Double                                                    '-- Fattore di partecipazione
        Dim MasMod() As Double                                                  '-- Massa modale
        Dim Forze(,) As Double                                                  '-- Forze sismiche nelle direzioni degli spostamenti
        Dim Fsx(,) As Double                                                    '-- Forze d'asta (impostate a 0 se non presenti)
        Dim Fsy(,) As Double                                                    '-- Forze d'asta (impostate a 0 se non presenti)
        Dim Msz(,) As Double                                                    '-- Forze d'asta (impostate a 0 se non presenti)
        Dim Rs(,) As Double
        Dim zita As Double                                                      '-- Fattore coefficiente di smorzamento per le diverse modali
        Dim Rgrec(,) As Double                                                  '-- Coefficiente per il peso della correlaz. dei diversi modi
    End Structure

#End Region

#Region "Strutture dei risultati"

    ''' <summary>
    ''' No count field is kept in this structure, so the bounds of each array are the only record of
    ''' its size.
    ''' </summary>
    Public Structure RisultatiRet
        Dim SpAs() As Double                                                    '-- Spostamento orizzontale nodale
        Dim SpRe() As Double                                                    '-- Spostamento verticale nodale
        Dim SqF(,,) As Double                                                   '-- Sforzo normale negli elementi tipo F
        Dim SqTrav() As Double                                                  '-- Sforzo normale negli elementi traversio
        Dim vy(,) As Double                                                     '-- Spostamenti e rotazioni nodali
        Dim rot(,) As Double                                                    '-- Spostamenti e rotazioni nodali
        Dim MD(,) As Double                                                     '-- Momenti d'estremita superiore
        Dim MS(,) As Double                                                     '-- Momenti d'estremita inferiore
        Dim VD(,) As Double                                                     '-- Tagli d'estremita superiore
        Dim VS(,) As Double                                                     '-- Tagli d'estremita inferiore
        Dim MP(,) As Double                                                     '-- Valori della funzione momento
        Dim MT(,) As Double                                                     '-- Valori della funzione momento
        Dim VR(,) As Double                                                     '-- Valori della funzione tagliante
        Dim SN(,) As Double                                                     '-- Sforzo normale negli elementi normali tra i nodi
        Dim MFD() As Double                                                     '-- Momenti d'estremita superiore agli elementi di fondazione
        Dim MFS() As Double                                                     '-- Momenti d'estremita inferiore agli elementi di fondazione
        Dim VFD() As Double                                                     '-- Tagli d'estremita superiore agli elementi di fondazione
        Dim VFS() As Double                                                     '-- Tagli d'estremita inferiore agli elementi di fondazione
    End Structure

    ''' <summary>
    ''' As in RisultatiRet, none of these arrays has a separate count, and each stays Nothing until
    ''' it is sized.
    ''' </summary>
    Public Structure RisultatiGen
        Dim R() As Double                                                       '-- Risultati generali
        Dim SpAs() As Double                                                    '-- Spostamento orizzontale nodale
        Dim SpRe() As Double                                                    '-- Spostamento verticale nodale
        Dim SqF(,) As Double                                                    '-- Sforzo normale negli elementi
        Dim Forza() As Double                                                   '-- Forza massima in ciascun nodo

        Dim vx() As Double                                                      '-- Spostamento orizzontale nodale
        Dim vy() As Double                                                      '-- Spostamento verticale nodale
        Dim rot() As Double                                                     '-- Rotazione in ciascun nodo
        Dim M1() As Double                                                      '-- Momento agli estremi
        Dim M2() As Double                                                      '-- Momento agli estremi
        Dim V1() As Double                                                      '-- Taglio agli estremi
        Dim V2() As Double                                                      '-- Taglio agli estremi
        Dim N1() As Double                                                      '-- Sforzo normale agli estremi
        Dim N2() As Double                                                      '-- Sforzo normale agli estremi
    End Structure

    Public Structure RisultatiSpa
        Dim Rs() As Double                                                      '-- Risultati generali
    End Structure

#End Region

#Region "Strutture testo su file"
    ''' <summary>
    ''' NumRighe and RigaCorr are plain counters, not bound to the length of a. Code that adds or
    ''' reads lines has to keep them in step with the array itself.
    ''' </summary>
    Public Structure Testo
        Dim NumRighe As Integer                                                 '-- Numero di righe
        Dim RigaCorr As Integer                                                 '-- Riga corrente
        Dim a() As String                                                       '-- Righe memorizzate
    End Structure
#End Region

End Module
