' Defines the data model the procedures share: the module-level McBreach record, with nested
' structures for each uncertain parameter, the flows and hydrographs, the geometry read from
' HEC-RAS and the realization outputs. It also declares chart and plotting records, a color list
' and global variables. All records are structures, so assigning one copies its fields, but the
' arrays inside are references and stay shared until one side is ReDimmed. Count fields such as
' nRiver or nFlows track how much of each array is used. Most arrays are 0-based, while
' InflowHydrograph and the per-sample arrays are filled from index 1.
Imports System.Runtime.InteropServices

Module mStructures
#Region "Structures"
    ''' <summary>
    ''' This is the single shared project state. LoadMcBreachToMemory replaces it whole, and the
    ''' procedures read and write it directly.
    ''' McBreach lives at module level, so every form and routine shares this one project instance;
    ''' handing it to a ByVal parameter passes a copy.
    ''' </summary>
    Public McBreach As McBreachStruct

    ''' <summary>
    ''' Members declared with Dim inside a Structure are Public, just like those marked Public. Only
    ''' part of this record is stored in the project file; RASData, Out, Plans and the tolerances
    ''' are rebuilt or set at run time.
    ''' </summary>
    Structure McBreachStruct
        ' Organized per input screen
        'Run Information
        Public McBreachProject As String
        Public McBreachPath As String
        Public McBreachPathProject As String
        ''' <summary>
        ''' Holds text, though it is loaded through SingleVal and compared with 0 and 1; VB converts
        ''' between the two at each comparison.
        ''' </summary>
        Public FailureMode As String
        Public ExceedanceBase As String
        Public ExceedanceTarget As Double
        Public SampleSize As Integer
        Public SampleMethod As Integer  '0 off random, 1 off sample file
        Public SampleFileToRead As String
        Public SampleInputFile As String
        ''' <summary>
        ''' This flag, not Flows.PreservePeakFlow, is what TransformInflowHydrographDurations
        ''' checks.
        ''' </summary>
        Public PreservePeakFlow As Boolean
        Public WriteSampleFile As Boolean
        Dim UseMultBreachHeight As Boolean

        'Dam Information
        Public DamCrestEl As Double
        Public MonolithWidth As Double
        Public RasDamID As String
        Dim RasDamType As String

        'RAS Information
        Public RASProjectName As String
        ''' <summary>
        ''' Names the geometry file in ReadRASGeometry and is not stored in the project file.
        ''' </summary>
        Dim RASProjectNameNoExt As String
        Public RASProjectPath As String
        Public RASProjectNamePath As String
        Dim RASprojectTitle As String
        Dim RasUnitSystem As String
        Public RasFlowFile As String
        Dim nPlans As Long
        ''' <summary>
        ''' Used as the index into Plans when the geometry file is looked up, so it must convert to
        ''' a number within that array.
        ''' </summary>
        Dim PlanSelectID As String ' Internal HEC-RAS plan short identified (used to call RAS)
        Dim PlanSelect As String ' HEC-RAS Plan Number as appears in the RAS interface E.g. P01, and V01
        Dim PlanSelectName As String ' HEC-RAS Plan short Identifier
        Dim Plans() As RASPlans
        Public RASFlowFileNum As String
        Public RASPlanFileNum As String
        Public DepthTol As Single
        Public DischargeTol As Single
        Public UpDepthLimit As Single
        Public Iterations As Integer

        ''' <summary>
        ''' Only the selection and multiplier settings of Flows are stored in the project file; its
        ''' hydrographs come from ReadFlowFile.
        ''' </summary>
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
        ''' <summary>
        ''' Collects the per-parameter samples and the peak results of each realization.
        ''' </summary>
        Public Out As McBreachOutputStruct

        'RAS Data
        Public RASData As RASDataStruct

    End Structure
    'Failure mode: 0 is breach, 1 is piping

    Structure ProbType
        ''' <summary>
        ''' Mode and ProbFunc are strings that the procedures compare with numbers through VB's
        ''' conversion. SetVariableDefaults sets both to Nothing and the range ends to
        ''' UndefinedDouble.
        ''' </summary>
        Public Mode As String
        Public ProbFunc As String
        Public MinRange As Double
        Public MaxRange As Double
        Dim Truncate As Boolean
        Public Mean As Double
        Public StdDev As Double
        Dim Skew As Double
        Public Value As Double
        Public nProbClasses As Integer
        Dim ProbClasses() As ProbabilityClasses
        ''' <summary>
        ''' These three fields are saved and loaded only for the breach width parameter.
        ''' </summary>
        Public MultipleOfBreachHeight As Boolean
        Public CrestElevation As Double
        Public MonolithWidth As Double

        Public UseErosionRateForFormationTime As Boolean '(Instead of CondMaxTime)
        ''' <summary>
        ''' Used only for progression: with Mode 0, a value of 0 makes SetBreachData write the
        ''' 2-point curve, and any other value the 21-point curve.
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
        ''' Equals the highest used index of InflowHydrograph, because ReadFlowFile leaves element 0
        ''' empty.
        ''' </summary>
        Public nInflowHydrographs As Integer
        Public InflowHydrograph() As InflowHydrographStruct
        Public SelectedHydrograph As Integer
        Dim TransformedHydrograph() As InflowHydrographStruct
        ''' <summary>
        ''' Compared with the location text built from the flow file: "river, reach, station" for a
        ''' cross section, or an area name, optionally followed by ", " and a connection name.
        ''' </summary>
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
    ''' Flows is 0-based with nFlows values in use. Interval holds the HEC-RAS code, and
    ''' IntervalInSeconds its value from GetInflowIntervalInSeconds, which the duration transform
    ''' refreshes before use.
    ''' </summary>
    Structure InflowHydrographStruct
        Public nFlows As Integer
        Public Flows() As Double
        Public IntervalInSeconds As Double
        Public Name As String
        Public Location As String
        Public Interval As String
        Public Type As String   ' Cross section, Storage Area, 2D Hyd Conn, 2D Area
    End Structure

    ''' <summary>
    ''' PeakQ, PeakStage and PeakTime are indexed by sample number from 1 and grown one sample at a
    ''' time by GetTheArrayOfPeakValues; nPeakQ holds the last sample number stored.
    ''' </summary>
    Structure RiverStations
        Public Station As String
        Public nPeakQ As Integer
        Public PeakQ() As Double
        Public PeakStage() As Single
        Public PeakTime() As Double
        Dim Type As Integer 'Type 1 = Inline structure, 2=Lateral structure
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

    ''' <summary>
    ''' RS holds the stations in the order the geometry file lists them, and nRS counts them.
    ''' </summary>
    Structure Reach
        Public ReachName As String
        Public nRS As Integer
        Public RS() As RiverStations
    End Structure

    Structure River
        Public RiverName As String
        Public nReach As Integer
        Public Reach() As Reach
        Dim RASID As Integer
    End Structure
    ''' <summary>
    ''' Filled by ReadRASGeometry, with each array grown to its count. InlineSelectedIndex picks the
    ''' inline structure whose DS_Station GetPeakValuesAtAllCrossSections uses.
    ''' </summary>
    Structure RASDataStruct
        Dim River() As River
        Dim nRiver As Integer
        Dim RS() As RiverStations
        Dim nRS As Integer
        Dim Inline() As InlineStructures
        Dim nInline As Integer
        Dim InlineSelectedIndex As Integer
        Dim Lateral() As LateralStructures
        Dim nLateral As Integer
        Dim LateralSelectedIndex As Integer
        Dim SA2D() As Connections
        Dim nSA2D As Integer
    End Structure
    ''' <summary>
    ''' DS_Station is the next station line in the same reach; it stays empty when the structure is
    ''' the last station of its reach.
    ''' </summary>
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

    ''' <summary>
    ''' GeomFile is appended after a dot to the project path and name to locate the geometry file.
    ''' </summary>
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
        Dim PlottingName() As String
    End Structure

    ''' <summary>
    ''' Each StatsOutput Sample array holds one value per realization from index 1 and is written to
    ''' and read from the .smp file. PeakQ is indexed by sample number as well and holds the flow at
    ''' the selected inline structure's downstream station.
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
        Dim SplitTime() As Single
        Dim FailureMode() As Integer

    End Structure
    'Title = string to dimension title for array
    'Tag=1st short (|) to designate in which form data is to be entered

    Structure BinStruct
        Dim BinSize As Integer
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim Values() As Double
        Dim nValues As Integer
    End Structure
    ''' <summary>
    ''' When filled by ReadFromSampleFile, Sample element 0 is unused and SampleSize counts the rows
    ''' from 1.
    ''' </summary>
    Structure StatsOutput
        Dim Name As String
        Dim Mean As Double
        Dim StdDev As Double
        Dim Skew As Double
        Dim SampleSize As Integer
        Dim Sample() As Double
    End Structure
    Structure ProbabilityClasses
        Dim Value As Double
    End Structure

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
    ''' Both sentinels are 0 until SetVariableDefaults assigns them.
    ''' </summary>
    Public UndefinedSingle As Single
    Public UndefinedDouble As Double
    Public NoImpact As Double
    ''' <summary>
    ''' This is set to 32.2 alongside the default English units.
    ''' g stays 0 until PickUnits sets it from SIUnits.
    ''' </summary>
    Public g As Single
    Public Pi As Single

    Public Title As String
    Public McBreachType As String
    Public McBreachVersion As String
    Public ProjName As String

    ''' <summary>
    ''' These three flags are stored in the project file outside the McBreach record, and
    ''' OpenLastFile is also kept in the registry.
    ''' </summary>
    Public OpenLastFile As Boolean
    Public LimitPipingEl As Boolean
    Public ShowRAS As Boolean
    Public ComputeSampleOnly As Boolean
    ''' <summary>
    ''' DataLine and ID hold the current line's value and key while LoadMcBreachToMemory reads the
    ''' project file.
    ''' </summary>
    Public DataLine As String
    Public DataOut As String

    Public ID As String
    ''' <summary>
    ''' Written both by the loader, as the line length, and by FileExists, as the file length.
    ''' </summary>
    Public Length As Integer
    Public EqualLoc As Integer
    Public ParseStringLength As Integer 'number of substrings in parsed string

    Public ErrDesc As String

    Public nMcBreachTypes As Integer

    Public nColors As Integer
    Public nPlottingPropertiesSets As Integer
    ''' <summary>
    ''' Set to True when LoadMcBreachToMemory finishes.
    ''' </summary>
    Public McBreachSaved As Boolean
    Public HydroPlot As ChartType
    Public FreqPlot As ChartType
    Public FlowPlot As ChartType
    Public FlowPlotArea As DataVisualization.Charting.ChartArea
    Public Profile As ProfileToPlot
    Public SIUnits As Boolean  'true = SI Units, false = English Units

    Public e As Single = 2.718282
#End Region
End Module
