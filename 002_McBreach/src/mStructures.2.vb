Imports System.Runtime.InteropServices

''' <summary>
''' Every type here is a Structure, so assigning one or passing it ByVal copies its fields, while
''' array fields in the copy still point at the same array.
''' </summary>
Module mStructures
    ''' <summary>
    ''' Array fields start as Nothing in a new instance and must be ReDim'd before any element is
    ''' read or written.
    ''' </summary>
    Structure McBreachStruct
        Dim McBreachProject As String
        Dim McBreachPath As String
        Dim McBreachPathProject As String
        Dim OutputName As String
        Dim OutputPath As String
        Dim OutputPathName As String
        Dim FailureMode As String
        Dim ExceedanceBase As String
        Dim ExceedanceTarget As Double
        Dim SampleSize As Integer
        Dim SampleMethod As Integer
        Dim SampleFileToRead As String
        Dim SampleInputFile As String
        Dim PreservePeakFlow As Boolean
        Dim WriteSampleFile As Boolean
        Dim UseMultBreachHeight As Boolean
        Dim DamCrestEl As Double
        Dim MonolithWidth As Double
        Dim InvProbType As ProbType
        Dim BProbType As ProbType
        Dim LSSProbType As ProbType
        Dim RSSProbType As ProbType
        Dim TfProbType As ProbType
        Dim InitProbType As ProbType
        Dim CdProbType As ProbType
        Dim ProgProbType As ProbType
        Dim CpipeProbType As ProbType
        Dim ElPipeProbType As ProbType
        Dim DischargeTol As Single
        Dim DepthTol As Single
        Dim UpDepthLimit As Single
        Dim Iterations As Integer
        'RAS variables
        Dim RASProjectName As String
        Dim RASProjectNameNoExt As String
        Dim RASProjectPath As String
        Dim RASProjectNamePath As String
        Dim RASprojectTitle As String
        Dim RASData As RASData
        Dim nPlans As Long
        Dim PlanSelectID As String ' Internal HEC-RAS plan short identified (used to call RAS)
        Dim PlanSelect As String ' HEC-RAS Plan Number as appears in the RAS interface E.g. P01, and V01
        Dim PlanSelectName As String ' HEC-RAS Plan short Identifier
        ''' <summary>
        ''' Nothing ties nPlans to the length of Plans; whoever resizes Plans has to set nPlans as
        ''' well.
        ''' </summary>
        Dim Plans() As RASPlans
        Dim RasDamID As String
        Dim RasDamType As String
        Dim RasUnitSystem As String
        Dim Flows As FlowDataStruct
        Dim Out As McBreachOutputStruct
    End Structure

    Structure RiverStations
        Dim Station As String
        Dim Type As Integer 'Type 1 = Inline structure, 2=Lateral structure
        Dim PeakStage() As Single
        Dim PeakTime() As Double
        Dim PeakQ() As Double
        ''' <summary>
        ''' One count, nPeakQ, is kept for PeakStage, PeakTime and PeakQ alike, so all three arrays
        ''' need to be sized together.
        ''' </summary>
        Dim nPeakQ As Integer
        Dim Q99 As Double
        Dim Q95 As Double
        Dim Q50 As Double
        Dim Q5 As Double
        Dim Q1 As Double
        Dim WS99 As Double
        Dim WS95 As Double
        Dim WS50 As Double
        Dim WS5 As Double
        Dim WS1 As Double
        Dim Time99 As Double
        Dim Time95 As Double
        Dim Time50 As Double
        Dim Time5 As Double
        Dim Time1 As Double
        Dim PeakProfileName As String
    End Structure
    Structure Reach
        Dim RS() As RiverStations
        Dim nRS As Integer
        Dim ReachName As String
    End Structure
    Structure River
        Dim Reach() As Reach
        Dim nReach As Integer
        Dim RiverName As String
        Dim RASID As Integer
    End Structure
    ''' <summary>
    ''' Each array here has its own count field that is never updated automatically; resize an array
    ''' and set its count in the same step.
    ''' </summary>
    Structure RASData
        Dim River() As River
        Dim nRiver As Integer
        Dim RS() As RiverStations
        Dim nRS As Integer
        Dim Inline() As InlineStructures
        Dim nInline As Integer
        ''' <summary>
        ''' The selected indexes default to 0, which names an element only once Inline or Lateral
        ''' holds at least one entry.
        ''' </summary>
        Dim InlineSelectedIndex As Integer
        Dim Lateral() As LateralStructures
        Dim nLateral As Integer
        Dim LateralSelectedIndex As Integer
        Dim SA2D() As Connections
        Dim nSA2D As Integer
    End Structure
    Structure InlineStructures
        Dim Station As String
        Dim River As String
        Dim Reach As String
        Dim DS_Station As String
    End Structure
    Structure LateralStructures
        Dim Station As String
        Dim River As String
        Dim Reach As String
    End Structure
    Structure Connections
        Dim Name As String
        Dim UpStoArea As String
        Dim DnStoArea As String
        Dim Inside2DArea As Boolean 'Set to True if the BP is Inside a 2D Area..
    End Structure

    Structure RASPlans
        Dim PlanName As String
        Dim ShortID As String
        Dim PlanTitle As String
        Dim GeomFile As String
        Dim GeomTitle As String
        Dim FlowFile As String
        Dim FlowTitle As String
        Dim HydrographOutputInterval As String
    End Structure

    Structure HydrographCollection
        Dim Hydrograph() As InflowHydrographStruct
        Dim nHydrograph As Integer
        ''' <summary>
        ''' PlottingName has no count of its own and is sized independently of Hydrograph.
        ''' </summary>
        Dim PlottingName() As String
    End Structure

    Structure InflowHydrographStruct
        Dim Name As String
        Dim Type As String
        Dim Interval As String
        Dim IntervalInSeconds As Double
        Dim Location As String
        Dim nFlows As Integer
        Dim Flows() As Double
    End Structure


    Structure FlowDataStruct
        Dim nInflowHydrographs As Integer
        Dim InflowHydrograph() As InflowHydrographStruct
        ''' <summary>
        ''' SelectedHydrograph defaults to 0 and is not checked against nInflowHydrographs here.
        ''' </summary>
        Dim SelectedHydrograph As Integer
        Dim TransformedHydrograph() As InflowHydrographStruct
        Dim SelectedHydrographName As String
        Dim FlowMode As Integer
        Dim FlowDist As Integer
        Dim DurationMode As Integer
        Dim DurationDist As Integer
        Dim FlowMin As Double
        Dim FlowMax As Double
        Dim FlowMean As Double
        Dim FlowStdDev As Double
        Dim FlowValue As Double
        Dim DurationMin As Double
        Dim DurationMax As Double
        Dim DurationMean As Double
        Dim DurationStdDev As Double
        Dim DurationValue As Double
        Dim UseFlowMultiplier As Boolean
        Dim UseDurationMultiplier As Boolean
    End Structure

    Structure BinStruct
        Dim BinSize As Integer
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim Values() As Double
        Dim nValues As Integer
    End Structure
    Structure StatsOutput
        Dim Name As String
        Dim Mean As Double
        Dim StdDev As Double
        Dim Skew As Double
        Dim SampleSize As Integer
        Dim Sample() As Double
    End Structure
    Structure McBreachOutputStruct
        'Summary output
        Dim InvOut As StatsOutput
        Dim BOut As StatsOutput
        Dim LSSOut As StatsOutput
        Dim RSSOut As StatsOutput
        Dim TfOut As StatsOutput
        Dim InitOut As StatsOutput
        Dim CdOut As StatsOutput
        Dim ProgOut As StatsOutput
        Dim CpipeOut As StatsOutput
        Dim ElPipeOut As StatsOutput
        Dim InflowMultOut As StatsOutput
        Dim InflowDurationOut As StatsOutput
        ' Running Stats
        Dim PeakQ() As Double
        Dim nPeakQ As Integer
        Dim RunningMean() As Double
        Dim RunningVariance() As Double
        Dim RunningStdDev() As Double
        Dim RunningMedian() As Double
        Dim RunningSkew() As Double
        Dim RunningKurtosis() As Double
        'Percentiles
        Dim MeanPerc() As Double
        Dim SDPerc() As Double
        Dim SkewPerc() As Double
        Dim KurtPerc() As Double
        'River and Reach  Information
        Dim nRiv As Integer
        Dim Riv() As River
        Dim SplitTime() As Single
        Dim FailureMode() As Integer
    End Structure

    Structure ProbType
        Dim Mode As String ' Normal, Lognormal, Multinomial
        Dim ProbFunc As String ' KM and others
        Dim MinRange As Double
        Dim MaxRange As Double
        Dim Truncate As Boolean
        Dim Mean As Double
        Dim StdDev As Double
        Dim Skew As Double
        Dim Value As Double
        Dim Type As Integer ' Type (Deterministic, probabilistic
        Dim nProbClasses As Integer
        Dim ProbClasses() As ProbabilityClasses
        Dim MultipleOfBreachHeight As Boolean
        Dim UseErosionRateForFormationTime As Boolean
        Dim CrestElevation As Double
        Dim MonolithWidth As Double
    End Structure
    Structure ProbabilityClasses
        Dim Value As Double
    End Structure

    ''' <summary>
    ''' McBreach lives at module level, so every form and routine shares this one project instance;
    ''' handing it to a ByVal parameter passes a copy.
    ''' </summary>
    Public McBreach As McBreachStruct
    Public McBreachType As String
    Public McBreachVersion As String
    Public ProjName As String
    Public Length As Integer
    Public ErrDesc As String
    Public DataLine As String
    Public EqualLoc As Integer
    Public ID As String
    Public McBreachSaved As Boolean
    Public OpenLastFile As Boolean
    Public LimitPipingEl As Boolean
    Public ShowRAS As Boolean
    Public ComputeSampleOnly As Boolean
    Public UndefinedSingle As Single
    Public UndefinedDouble As Double
    Public SIUnits As Boolean

    Public e As Single = 2.718282
    ''' <summary>
    ''' g stays 0 until PickUnits sets it from SIUnits.
    ''' </summary>
    Public g As Single
    Public Pi As Single
End Module
