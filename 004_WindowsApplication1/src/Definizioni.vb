''' <summary>
''' Holds the program's shared state as Public module members, so any form or routine reads and
''' writes them without passing arguments. It defines three Integer selectors valued 1 to 3 and the
''' Legame field. It also holds arrays of CoppieD, RispostaOsc, RispostaMax and Spettro records, the
''' single RispStat and SpettroStat statistics records, and scalar settings with defaults. Array
''' fields inside each structure stay Nothing until code sizes them. DatiSpoLim, for one, reads and
''' writes RispStat.SpoLim and hands RispStat with its Frag array to CurvaFragilità.
''' </summary>
Module Definizioni
   Public Const Vers = " 2.2.a del 02.16"
   Public Const Elastico As Integer = 1
   Public Const ElastoPlastico As Integer = 2
   Public Const Takeda As Integer = 3
   Public Legame As LegameCostitutivo.DatiLegame

   ''' <summary>
   ''' Pairs x and y arrays with a count nCop; when handed to OrdinataD, x must ascend over indices
   ''' 0 to nCop, so nCop is the last index, not the length.
   ''' </summary>
   Public Structure CoppieD
      Public Commento As String
      Public nCop As Integer
      Public x() As Double
      Public y() As Double
   End Structure
   Public nAcc As Short
   Public AccCorr As Short
   Public Accel() As CoppieD

   ''' <summary>
   ''' nVal is a plain field, not derived from the arrays, so it has to be kept equal to the filled
   ''' sample count; helpers such as MaxAbsD loop from 1 to a count like this and skip index 0.
   ''' </summary>
   Public Structure RispostaOsc
      Public Commento As String
      Public nVal As Integer
      Public t() As Double
      Public AccG() As Double
      Public Spo() As Double
      Public Vel() As Double
      Public AccR() As Double
      Public AccA() As Double
      Public ForR() As Double
      Public Eir() As Double
      Public Ekr() As Double
      Public Ev() As Double
      Public Eh() As Double
      Public Fy As Double
      Public dtInt As Double
      Public SpoMax As Double
      Public VelMax As Double
      Public AccAMax As Double
      Public ForRMax As Double
      Public dReq As Double
   End Structure
   Public RispOsc() As RispostaOsc

   Public Structure RispostaMax
      Public Commento As String
      Public nVal As Integer
      Public ag() As Double
      Public Spo() As Double
      Public Vel() As Double
      Public AccA() As Double
      Public ForR() As Double
      Public dReq() As Double

      Public ChiVaria As Short
   End Structure
   Public RispMax() As RispostaMax

   ''' <summary>
   ''' For each of Spo, Vel, Acc, For and dRq there are seven arrays with suffixes 16, 50, 84, Mu,
   ''' Sigma, Lambda and Zita, alongside ag, SpoLim and Frag.
   ''' </summary>
   Public Structure RispostaMax_statistiche
      Public nVal As Integer
      Public ag() As Double
      Public Spo16() As Double
      Public Spo50() As Double
      Public Spo84() As Double
      Public SpoMu() As Double
      Public SpoSigma() As Double
      Public SpoLambda() As Double
      Public SpoZita() As Double
      Public Vel16() As Double
      Public Vel50() As Double
      Public Vel84() As Double
      Public VelMu() As Double
      Public VelSigma() As Double
      Public VelLambda() As Double
      Public VelZita() As Double
      Public Acc16() As Double
      Public Acc50() As Double
      Public Acc84() As Double
      Public AccMu() As Double
      Public AccSigma() As Double
      Public AccLambda() As Double
      Public AccZita() As Double
      Public For16() As Double
      Public For50() As Double
      Public For84() As Double
      Public ForMu() As Double
      Public ForSigma() As Double
      Public ForLambda() As Double
      Public ForZita() As Double
      Public dRq16() As Double
      Public dRq50() As Double
      Public dRq84() As Double
      Public dRqMu() As Double
      Public dRqSigma() As Double
      Public dRqLambda() As Double
      Public dRqZita() As Double
      ''' <summary>
      ''' DatiSpoLim stores only values above 0 here; a 0 left here shows as an empty text box when
      ''' that dialog opens.
      ''' </summary>
      Public SpoLim As Double
      ''' <summary>
      ''' Passed with SpoLim and the whole RispStat to CurvaFragilità each time DatiSpoLim accepts a
      ''' new SpoLim.
      ''' </summary>
      Public Frag() As Double
   End Structure
   Public RispStat As RispostaMax_statistiche

   Public Structure DatiResistenzaNL
      Public UsaFy As Boolean
      Public Fy As Double
      Public q As Double
   End Structure
   Public DatiRes As DatiResistenzaNL

   Public Structure Spettro
      Public nT As Integer
      Public T() As Double
      Public Spo() As Double
      Public Vel() As Double
      Public Acc() As Double
      Public dutt As Double ' Duttilità corrisponde al fattore di Duttilità richiesta per ridurre lo spettro elastico a quello rappresentato
   End Structure   
   Public SpettroRisp() As Spettro
   ''' <summary>
   ''' Same seven-suffix layout as RispostaMax_statistiche, over periods T and only for Spo, Vel and
   ''' Acc.
   ''' </summary>
   Public Structure Spettro_statistiche
      Public nT As Integer
      Public T() As Double
      Public Spo16() As Double
      Public Spo50() As Double
      Public Spo84() As Double
      Public SpoMu() As Double
      Public SpoSigma() As Double
      Public SpoLambda() As Double
      Public SpoZita() As Double
      Public Vel16() As Double
      Public Vel50() As Double
      Public Vel84() As Double
      Public VelMu() As Double
      Public VelSigma() As Double
      Public VelLambda() As Double
      Public VelZita() As Double
      Public Acc16() As Double
      Public Acc50() As Double
      Public Acc84() As Double
      Public AccMu() As Double
      Public AccSigma() As Double
      Public AccLambda() As Double
      Public AccZita() As Double
   End Structure
   Public SpettroStat As Spettro_statistiche

   Public Structure PeriodiSpettro
      Public nT As Integer
      Public T() As Double
      '--- Struttura utile a graficare in scala lineare x gli spettri
      Public Tsep() As Integer
      Public DeltaT() As Integer
      Public Tmax As Double
      Public Auto As Short
   End Structure
   Public Periodi As PeriodiSpettro

   ''' <summary>
   ''' Single-precision module field, separate from the Double dutt inside each Spettro record.
   ''' </summary>
   Public dutt As Single

   ''' <summary>
   ''' The values 1, 100, 5 and True hold until code assigns new ones.
   ''' </summary>
   Public periodo As Single = 1
   Public m As Single = 100
   Public smorzPerc As Single = 5
   Public smorzFisso As Boolean = True

   ''' <summary>
   ''' Righe di testo per i file di uscita. AggiungiRiga e SalvaOutput (006_Tel2008/src/Testo.vb)
   ''' lavorano sul campo a.
   ''' </summary>
   Public Structure Testo
      Public NumRighe As Integer
      Public RigaCorr As Integer
      Public a() As String
   End Structure

   Public RappT As Double = 100
   ''' <summary>
   ''' Evaluated as Double division, so dtMin starts at 0.005.
   ''' </summary>
   Public dtMin As Double = 5 / 1000

End Module
