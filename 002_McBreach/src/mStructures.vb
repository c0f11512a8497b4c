Module mStructures
#Region "Structures"
    ''' <summary>
    ''' This is the single shared project state. LoadMcBreachToMemory replaces it whole, and the
    ''' procedures read and write it directly.
    ''' </summary>
    Public McBreach As McBreachStruct

    Structure McBreachStruct
        ' Organized per input screen
        'Run Information
        Public McBreachProject As String
        Public McBreachPath As String
        ''' <summary>
        ''' This is the project path followed directly by the project name, so the path must end
        ''' with its own separator.
        ''' </summary>
        Public McBreachPathProject As String
        ''' <summary>
        ''' This is held as text. SetBreachData compares it with 0 for breach and 1 for piping
        ''' through implicit conversion, and the loader fills it from SingleVal.
        ''' </summary>
        Public FailureMode As String
        Public ExceedanceBase As String
        Public ExceedanceTarget As Double
        Public SampleSize As Integer
        Public SampleMethod As Integer  '0 off random, 1 off sample file
        Public SampleFileToRead As String
        Public SampleInputFile As String
        ''' <summary>
        ''' TransformInflowHydrographDurations reads this flag, not Flows.PreservePeakFlow.
        ''' </summary>
        Public PreservePeakFlow As Boolean
        Public WriteSampleFile As Boolean

        'Dam Information
        Public DamCrestEl As Double
        Public MonolithWidth As Double
        Public RasDamID As String

        'RAS Information
        Public RASProjectName As String
        Public RASProjectPath As String
        Public RASProjectNamePath As String
        Public RasFlowFile As String
        Public PlanSelect As String
        Public PlanSelectID As String
        Public RASFlowFileNum As String
        Public RASPlanFileNum As String
        ''' <summary>
        ''' DepthTol, DischargeTol and UpDepthLimit get their values only from SetVariableDefaults
        ''' and are not written to the project file.
        ''' </summary>
        Public DepthTol As Single
        Public DischargeTol As Single
        Public UpDepthLimit As Single
        Public Iterations As Integer

        Public Flows As FlowDataStruct

        ' Breach Parameters
        Public InvProbType As ProbType
        Public BProbType As ProbType
        Public LSSProbType As ProbType
        Public RSSProbType As ProbType
        Public TfProbType As ProbType
        Public InitProbType As ProbType
        Public CdProbType As ProbType
        Public ProgProbType As ProbType
        Public CpipeProbType As ProbType
        Public ElPipeProbType As ProbType

        'Outputs
        Public OutputName As String
        Public OutputPath As String
        Public OutputPathName As String
        Public Iter(,) As IterStruct
        Public Out As McBreachOutputStruct

        'RAS Data
        Public RASData As RASDataStruct

    End Structure
    'Failure mode: 0 is breach, 1 is piping

    Structure ProbType
        ''' <summary>
        ''' Mode and ProbFunc are text compared with numbers through implicit conversion. Sample
        ''' holds one value per realization from index 1, and index 0 is unused.
        ''' </summary>
        Public Mode As String
        Public ProbFunc As String
        Public MinRange As Double
        Public MaxRange As Double
        Public Mean As Double
        Public StdDev As Double
        Public Value As Double
        Public nProbClasses As Integer
        ''' <summary>
        ''' Only BProbType's copies of these three fields are saved and loaded.
        ''' </summary>
        Public MultipleOfBreachHeight As Boolean
        Public CrestElevation As Double
        Public MonolithWidth As Double

        ''' <summary>
        ''' In the project file this flag is stored under the key TfMultOfWidth.
        ''' </summary>
        Public UseErosionRateForFormationTime As Boolean '(Instead of CondMaxTime)
        ''' <summary>
        ''' For ProgProbType with Mode 0, 0 selects the two-point progression curve and any other
        ''' value selects the 21-point curve.
        ''' </summary>
        Public Type As Integer
        Public SampleSize As Integer
        Public Sample() As Double
    End Structure
    'Mode: 0 = evalute one value, 1 = compute probability
    'ProbFunc: 1 = uniform, 2 =triangular, 3 = normal, 4 = log normal
    ' BMultOfHeight:0 = false, 1= true

    ''Breach Parameters
    Structure IterStruct
        Public InvEl As Double
        Public Initials As Double
        Public Length As Double
        Public SurLength As Double
        Public SurWidth As Double
        Public CalcCur As Double
        Public MinStage As Double
        Public nSteps As Integer
    End Structure
    'InvEl-Ivert elevation
    '   Initials, Lenght, SurLength, SurWidth=Breach geometry parameters
    'CalcCur=Current piping computation
    'nSteps= number of computational steps

    Structure FlowDataStruct
        ''' <summary>
        ''' InflowHydrograph is filled from index 1, and SelectedHydrograph indexes it directly. The
        ''' project file stores only the count, the selection and the multiplier settings, not the
        ''' hydrographs themselves.
        ''' </summary>
        Public nInflowHydrographs As Integer
        Public InflowHydrograph() As InflowHydrographStruct
        Public SelectedHydrograph As Integer
        Public SelectedHydrographName As String
        Public UseFlowMultiplier As Boolean
        Public FlowMode As Integer
        Public FlowDist As Integer
        Public FlowMin As Double
        Public FlowMax As Double
        Public FlowMean As Double
        Public FlowStdDev As Double
        Public FlowValue As Double
        Public UseDurationMultiplier As Boolean
        Public DurationMode As Integer
        Public DurationDist As Integer
        Public DurationMin As Double
        Public DurationMax As Double
        Public DurationMean As Double
        Public DurationStdDev As Double
        Public DurationValue As Double

        Public PreservePeakFlow As Boolean
        Public FlowPeak As Double

    End Structure
    ''' <summary>
    ''' Flows is zero-based and holds nFlows values. After either Transform procedure, nFlows is a
    ''' multiple of ten. Location must match the text built in ReadFlowFile.
    ''' </summary>
    Structure InflowHydrographStruct
        Public nFlows As Integer
        Public Flows() As Double
        Public IntervalInSeconds As Double
        Public Name As String
        Public Location As String
        ''' <summary>
        ''' This is the interval text from the flow file. GetInflowIntervalInSeconds converts it and
        ''' returns 0 for text it does not list.
        ''' </summary>
        Public Interval As String
        Public Type As String   ' Cross section, Storage Area, 2D Hyd Conn, 2D Area
    End Structure

    ''' <summary>
    ''' PeakQ, PeakStage and PeakTime are indexed by sample number from 1. PeakTime holds the time
    ''' of peak stage.
    ''' </summary>
    Structure RiverStations
        Public Station As String
        Public nPeakQ As Integer
        Public PeakQ() As Double
        Public PeakStage() As Single
        Public PeakTime() As Double
    End Structure

    Structure Reach
        Public ReachName As String
        Public nRS As Integer
        Public RS() As RiverStations
    End Structure

    Structure River
        Public RiverName As String
        Public nReach As Integer
        Public Reach() As Reach
    End Structure

    ''' <summary>
    ''' PeakQ is indexed by sample number from 1. Each parameter's Sample array is also 1-based and
    ''' feeds WriteSampleFile.
    ''' </summary>
    Structure McBreachOutputStruct
        Public nRiv As Integer
        Public Riv() As River
        Public nPeakQ As Integer
        Public PeakQ() As Double
        Public PeakSorted() As Double
        Public nQSorted As Integer
        Public QSorted() As Double
        Public Title As String
        Public Tag As Short
        Public InvOut As ProbType
        Public BOut As ProbType
        Public LSSOut As ProbType
        Public RSSOut As ProbType
        Public TfOut As ProbType
        Public InitOut As ProbType
        Public CdOut As ProbType
        Public ProgOut As ProbType
        Public CpipeOut As ProbType
        Public ElPipeOut As ProbType
        Public InflowMultOut As ProbType
        Public InflowDurationOut As ProbType

    End Structure
    'Title = string to dimension title for array
    'Tag=1st short (|) to designate in which form data is to be entered

    Structure ChartType
        Public Name As String
        Public Chart As DataVisualization.Charting.Chart
        Public Serie As DataVisualization.Charting.Series
        Public Area As DataVisualization.Charting.ChartArea
        Public TitleFont As System.Drawing.Font
        Public VertAxisFont As System.Drawing.Font
        Public HorAxisFont As System.Drawing.Font
        Public VertTitleFont As System.Drawing.Font
        Public HorTitleFont As System.Drawing.Font
        Public MinX As Single
        Public MaxX As Single
        Public MinY As Single
        Public MaxY As Single
        Public LegendVert As Single
        Public LegendHorz As Single
        Public LegendShow As Boolean
    End Structure

    Structure ProfileToPlot
        Public Datasets As Integer
        Public WSElUp() As Double
        Public StationUp() As Double
    End Structure
#End Region
#Region "Enums"
    Public Enum Colors
        Green
        Red
        Black
        Blue
        Green2
        Year2
        Gray
        White
        Yellow
        Orange
        Purple
        Lime
        Brown
        Olive
        Silver
        Teal
        BabyPukeGreen
        Finsihed
        Magenta
    End Enum
#End Region
#Region "Variables"
    ''' <summary>
    ''' These sentinels mark values that were never entered. They are set in SetVariableDefaults and
    ''' compared by exact equality.
    ''' </summary>
    Public UndefinedSingle As Single
    Public UndefinedDouble As Double
    Public NoImpact As Double
    ''' <summary>
    ''' This is set to 32.2 alongside the default English units.
    ''' </summary>
    Public g As Single
    Public Pi As Single

    Public Title As String
    Public ProjName As String

    Public OpenLastFile As Boolean
    Public LimitPipingEl As Boolean
    Public ShowRAS As Boolean
    ''' <summary>
    ''' DataLine, ID and EqualLoc are scratch values for the loader. SaveMcBreachtoFile declares its
    ''' own local ID.
    ''' </summary>
    Public DataLine As String
    Public DataOut As String

    Public ID As String
    ''' <summary>
    ''' Both the loader and FileExists overwrite this global.
    ''' </summary>
    Public Length As Integer
    Public EqualLoc As Integer
    Public ParseStringLength As Integer 'number of substrings in parsed string

    Public ErrDesc As String

    Public nMcBreachTypes As Integer

    Public nColors As Integer
    Public nPlottingPropertiesSets As Integer
    ''' <summary>
    ''' This is set True after a project is loaded.
    ''' </summary>
    Public McBreachSaved As Boolean
    Public HydroPlot As ChartType
    Public FreqPlot As ChartType
    Public FlowPlot As ChartType
    Public FlowPlotArea As DataVisualization.Charting.ChartArea
    Public Profile As ProfileToPlot
    Public SIUnits As Boolean  'true = SI Units, false = English Units
#End Region
End Module
