' Reads an HEC-RAS project from its text files and drives the HEC-RAS controller.
' LoadRASProjectVariables scans the project file for the title, current plan, unit system and plan
' list. It then calls LoadRASPlans for each plan's titles and file extensions, then
' ReadRASGeometry and ReadRASFlow, and finally GetHECRiverIDs. These steps share the public
' fields, above all Path, RASName, Plans, nPlans, PlanSelectID and InData, so the project file
' must be read before the plan, flow or river steps. RunRAS and GetStageFlowFromOutputDSS work
' through the controller, CloseRAS and IsRASOpen work through processes named ras, and PickUnits
' and ConvertUnits handle SI and English units according to SIUnits.
Imports System.Xml
Imports System.IO
Imports RAS507

Partial Public Class clsGetRAS
    Inherits System.Collections.CollectionBase
    Public RASProjectNamePath As String 'project file path
    Public RASProjectName As String 'root file name
    Public RASprojectTitle As String
    Public RASName As String
    Public Path As String
    ''' <summary>
    ''' Count of entries in Plans; the plan loops run i from 1 to nPlans and index Plans(i - 1).
    ''' </summary>
    Public nPlans As Long
    ''' <summary>
    ''' Index into Plans of the plan whose name matched the Current Plan line; ReadRASFlow reads
    ''' only this plan's flow file.
    ''' </summary>
    Public PlanSelectID As Long
    Public PlanSelect As String
    Public PlanSelectName As String
    Public UnitSystem As String
    ''' <summary>
    ''' Zero-based and grown by one entry per Plan File line; PlanName first holds the plan file's
    ''' extension, and LoadRASPlans then replaces it.
    ''' </summary>
    Public Plans() As RASPlans
    ''' <summary>
    ''' Filled in stages: ReadRASFlow adds flow boundary and initial-flow entries, and
    ''' GetHECRiverIDs adds the RASID values.
    ''' </summary>
    Public InData As RASInputData
    Public Inlines() As InlineStructures
    Public nInlines As Integer
    Public nUnits As Integer = 16
    ''' <summary>
    ''' Bounds were fixed from the initial nUnits of 16, giving slots 0 to 16; PickUnits fills slots
    ''' 1 to 16 with the same numbering that ConvertUnits uses for its unit codes.
    ''' </summary>
    Public Unit(nUnits) As String
    Public SIUnits As Boolean
    ''' <summary>
    ''' Gravitational acceleration, set by PickUnits to 9.81 for SI or 32.2 for English units; it is
    ''' zero until then.
    ''' </summary>
    Dim g As Double

    Public Structure BankStaStruct
        Dim Left, Right As Single
    End Structure
    Public Structure BoundaryStruct
        Dim Type As Integer 'boundary condition type: 1 = critical, 2 = normal, 3 = other
        Dim River As String
        Dim Reach As String
        Dim RS As String
        Dim SA As String 'station-elevation pair or fraction
        Dim SAConn As String
        Dim FirstTSFlow As Single
        Dim Flow As Single 'other flow
    End Structure

    Public Structure BridgeData
        Dim Station As String
        Dim nPiers As Integer
        Dim Piers() As PierStruct
    End Structure

    ''' <summary>
    ''' ReadRASFlow fills InitialFlow and Boundary from index 1, so slot 0 stays empty and
    ''' nInitialFlow and nBoundary equal the upper bounds.
    ''' </summary>
    Public Structure FlowData
        Dim FlowFileType As Integer '0 = none, 1 = steady, 2 = unsteady, 3 = quasiunsteady
        Dim nInitialFlow As Integer
        Dim InitialFlow() As InitialFlowStruct
        Dim nBoundary As Integer
        Dim Boundary() As BoundaryStruct
    End Structure

    Public Structure IneffStruct
        Dim StaLeft, StaRight, ElLeft, ElRight As Single
    End Structure

    Public Structure InitialFlowStruct
        Dim River As String 'initial flow location
        Dim Reach As String
        Dim RS As String
        Dim InitialFlow As Single 'initial flow
    End Structure

    Public Structure InlineStructures
        Dim RS As String
        Dim Description As String
    End Structure

    Public Structure JuncStruct
        Dim Name As String
        Dim UpRiv, UpRch, TribRiv, TribRch, DnRiv, DnRch As String
        Dim XCoord, YCoord As Single
    End Structure
    Public Structure PierStruct
        Dim PierSkew As Single
        Dim UpSta As Single
        Dim DnSta As Single
        Dim PierWidthEl As PierWidthElStruct
    End Structure
    Public Structure PierWidthElStruct
        Dim nPoints As Integer
        Dim Width() As Single
        Dim El() As Single
    End Structure
    Public Structure RASInputData
        Dim River() As River
        Dim nRiver As Integer
        Dim Junc() As JuncStruct
        Dim nJunc As Integer
        Dim Flow As FlowData
    End Structure
    ''' <summary>
    ''' The file fields hold extensions only; the full path is built as Path &amp; RASName &amp; "."
    ''' &amp; extension.
    ''' </summary>
    Public Structure RASPlans
        Dim PlanName As String
        Dim ShortID As String
        Dim PlanTitle As String
        Dim GeomFile As String
        Dim GeomTitle As String
        Dim FlowFile As String
        Dim FlowTitle As String
    End Structure
    Public Structure RchStruct
        Dim Name As String
        Dim nXS As Integer
        Dim XS() As XSStruct
        Dim UpJunc As String
        Dim dnJunc As String
        Dim CumChLen As Single 'cumulative channel length
        Dim UpCoordX As Single
        Dim DnCoordX As Single
        Dim UpCoordY As Single
        Dim DnCoordY As Single
    End Structure
    Public Structure Reach
        Dim RS() As RiverStations
        Dim nRS As Integer
        Dim ReachName As String
    End Structure
    Public Structure ReachLengthStruct
        Dim Right As Single
        Dim Chan As Single
        Dim Left As Single
    End Structure
    Public Structure RivStruct
        Dim Name As String
        Dim nReach As Integer
        Dim Reach() As RchStruct
        Dim Orientation As Boolean
    End Structure
    Public Structure River
        Dim Reach() As Reach
        Dim nReach As Integer
        Dim RiverName As String
        Dim RASID As Integer 'corresponding reach from RAS.  Used to identify plan variables applicable for that reach
    End Structure
    Public Structure RiverStations
        Dim Station As String
        Dim Type As Integer '0 = Interpolated XS, 1 = Bridge XS, 2 = Original XS
        Dim PeakStage As Single
        Dim PeakQ As Single
        Dim PeakProfileName As String
    End Structure
    Public Structure SedStruct
        Dim EMB, DSM, XSM, XFM As Single '1-4 size classes
    End Structure
    Public Structure SedimentStruct
        Dim Depth, Slope, Velocity, Discharge As Single
        Dim D90, D84, D50, D16 As Single
        Dim SG, Visc, UWW As Single
        Dim HF As Boolean 'HeadFree
    End Structure
    Public Structure SixGeoStruct
        Dim nRiver As Integer
        Dim River() As RivStruct
        Dim nJunc As Integer
        Dim Junc() As JuncStruct 'junction definitions
    End Structure
    Public Structure SixToRas
        Dim Geo As SixGeoStruct
        Dim ProjDesc As String
        Dim GeoFile As String
        Dim FlowFile As String
        Dim ConvertFile As String
    End Structure
    Public Structure StaElStruct
        Dim X, Y As Single
    End Structure
    Public Structure XSStruct
        Dim RS As Single 'relative to upstream junction
        Dim nStaEl As Integer
        Dim StaEl() As StaElStruct
        Dim RchLen() As ReachLengthStruct
        Dim BankSta() As BankStaStruct
        Dim nVal() As nValuesStruct
        Dim Sed() As SedStruct
        Dim ConCoeff As Single 'contraction coefficient
        Dim ExCoeff As Single 'expansion coefficient
        Dim ineff() As IneffStruct
    End Structure

    Public Structure nValuesStruct
        Dim Left, Chan, Right As Single
    End Structure

    Public Sub LoadRASProjectVariables(ByVal HRC As HECRASController, ByRef RASProject As String)
        'sort through and store important project variables declared in the project file
        Try
            Dim sr As New StreamReader(RASProject) 'open the project file as a stream
            Dim SE As New clsStringEditors
            Dim s As String
            Dim n As Long = 0
            With SE
                'save the rasproject file properties
                RASProjectNamePath = RASProject 'path and filename
                RASProjectName = .GetFileNameOnly(RASProject) 'just the filename
                Path = .GetPathOnly(RASProject) 'just the path of RASProject
                s = sr.ReadLine 'read the next line
                ' Each line is a key=value pair: TrimEqAfter gives the part compared with keys
                ' such as "Plan File", and TrimEqBefore gives the value that is kept. Lines with
                ' no matching key are skipped.
                While s IsNot Nothing
                    'find the project title
                    If .TrimEqAfter(s) = "Proj Title" Then
                        RASprojectTitle = .TrimEqBefore(s)
                    ElseIf .TrimEqAfter(s) = "Current Plan" Then
                        PlanSelect = .TrimEqBefore(s)
                    ElseIf .TrimEqAfter(s) = "English Units" Then
                        UnitSystem = "English Units"
                    ElseIf .TrimEqAfter(s) = "SI Units" Then
                        UnitSystem = "SI Units"
                    ElseIf .TrimEqAfter(s) = "Plan File" Then
                        ' Plans grows by one per Plan File line, so three such lines give Plans(0)
                        ' to Plans(2) and nPlans = 3.
                        ReDim Preserve Plans(n)
                        Plans(n).PlanName = .TrimEqBefore(s)
                        ' PlanSelectID is set only if the Current Plan line came earlier in the
                        ' file than this Plan File line; otherwise it keeps its prior value, which
                        ' is 0 on a new instance.
                        If Plans(n).PlanName = PlanSelect Then
                            PlanSelectID = n
                        End If
                        nPlans = n + 1
                        n += 1
                    End If
                    s = sr.ReadLine
                End While
            End With
            sr.Close()
            'now load the associated RAS data
            LoadRASPlans(RASProject, Plans)
            ReadRASGeometry()
            ReadRASFlow()
            GetHECRiverIDs(HRC) 'find the corresponding HEC-RAS river ID given the river name
        Catch ex As Exception
            ' LoadRASPlans, ReadRASFlow and GetHECRiverIDs catch their own errors, so those
            ' failures never reach this handler; here the path is reset to Nothing, the same state
            ' ClearRASProject leaves.
            MsgBox("The RAS file could not be read.  " & ex.Message)
            RASProjectNamePath = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the two name fields; Plans, InData and the other loaded values stay as they
    ''' were.
    ''' </summary>
    Public Sub ClearRASProject()
        RASProjectName = Nothing
        RASProjectNamePath = Nothing
    End Sub
    Public Sub LoadRASPlans(ByVal RASProject As String, ByRef Plans() As RASPlans)
        'goes through the boundary condition information for each file and loads
        'the geometry file, boundary conditions file, title, etc.
        Dim i As Long
        Dim SE As New clsStringEditors
        RASName = SE.GetFileNameOnly(RASProject) 'just the filename, no extension
        ' An exception in this loop stops the remaining plans, but the second Try block below
        ' still runs over all nPlans entries.
        Try
            For i = 1 To nPlans
                ' PlanName still holds the extension from the project file, e.g. "p01", so the
                ' file opened is Path & RASName & ".p01"; no separator is inserted between Path
                ' and RASName.
                Dim sr As New StreamReader(Path & RASName & "." & Plans(i - 1).PlanName) 'open the plan file as a stream
                ' This replacement must come after the open, because the path above needs the
                ' original extension.
                Plans(i - 1).PlanName = SE.GetExtension(Plans(i - 1).PlanName) 'no need to carry the "p##" file extension
                Dim s As String
                With SE
                    s = sr.ReadLine 'read the next line
                    While s IsNot Nothing
                        If .TrimEqAfter(s) = "Plan Title" Then
                            Plans(i - 1).PlanTitle = .TrimEqBefore(s)
                        ElseIf .TrimEqAfter(s) = "Short Identifier" Then
                            Plans(i - 1).ShortID = .TrimEqBefore(s)
                        ElseIf .TrimEqAfter(s) = "Geom File" Then
                            Plans(i - 1).GeomFile = .TrimEqBefore(s)
                        ElseIf .TrimEqAfter(s) = "Flow File" Then
                            Plans(i - 1).FlowFile = .TrimEqBefore(s)
                        End If
                        s = sr.ReadLine
                    End While
                End With
                sr.Close()
            Next
        Catch ex As Exception
            MsgBox("The RAS file could not be read.  " & ex.Message)
        End Try

        Try
            For i = 1 To nPlans
                Dim sr As New StreamReader(Path & RASName & "." & Plans(i - 1).GeomFile) 'get the geometry title
                Dim s As String
                With SE
                    s = sr.ReadLine 'read the next line
                    While s IsNot Nothing
                        ' Only the first Geom Title line is used; the scan stops there.
                        If .TrimEqAfter(s) = "Geom Title" Then
                            Plans(i - 1).GeomTitle = .TrimEqBefore(s)
                            Exit While
                        End If
                        s = sr.ReadLine
                    End While
                End With
                sr.Close()
                ' InStr returns the 1-based position or 0, and a non-zero position counts as True:
                ' "q01" gives 1 and is read as XML, while "f01" or "u01" give 0 and go to the text
                ' reader.
                If InStr(Plans(i - 1).FlowFile, "q") Then
                    'the flow file type is quasi-UnsteadyFlow
                    Dim xr As XmlTextReader = Nothing
                    xr = New XmlTextReader(Path & RASName & "." & Plans(i - 1).FlowFile)
                    ' With no resolver, the reader does not fetch external resources such as DTDs
                    ' that the file references.
                    xr.XmlResolver = Nothing
                    While xr.Read()
                        Select Case xr.NodeType
                            Case XmlNodeType.Element
                                If xr.Name = "Data" Then
                                    ' The title is the first attribute of the element that
                                    ' follows the "Data" element, not of the element itself. If
                                    ' that element has no attributes the title stays Nothing.
                                    xr.Read()
                                    xr.MoveToContent()
                                    If xr.AttributeCount > 0 Then Plans(i - 1).FlowTitle = xr.GetAttribute((0))
                                End If
                        End Select
                    End While
                    xr.Close()
                Else
                    ' Steady and unsteady flow files share the Flow Title key, so one text scan
                    ' serves both; the scan stops at the first match.
                    Dim sr2 As New StreamReader(Path & RASName & "." & Plans(i - 1).FlowFile) 'get the flow title
                    With SE
                        s = sr2.ReadLine 'read the next line
                        While s IsNot Nothing
                            If .TrimEqAfter(s) = "Flow Title" Then
                                Plans(i - 1).FlowTitle = .TrimEqBefore(s)
                                Exit While
                            End If
                            s = sr2.ReadLine
                        End While
                    End With
                    sr2.Close()
                End If
            Next
        Catch ex As Exception
            MsgBox("The RAS geometry or flow file could not be read.  " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the boundary and initial-flow locations of the selected plan's flow file into
    ''' InData.Flow; steady and quasi-unsteady files are read to the end without storing anything.
    ''' </summary>
    Public Sub ReadRASFlow()
        Dim SE As New clsStringEditors
        Dim r() As String = Nothing
        Dim RASFile As String
        Dim s As String
        Dim n As Integer
        Try
            RASFile = Path & RASName & "." & Plans(PlanSelectID).FlowFile '“p##”, “f##”, “u##”, or “q##
            ' The type comes from letters in the extension, tested first for f and then for u:
            ' "u02" gives 2, and an extension with neither letter, such as "q01", gives 3.
            If InStr(Plans(PlanSelectID).FlowFile, "f") Then
                n = 1 'FlowFileType = Steady
                'nothing changes in the file types currently
            ElseIf InStr(Plans(PlanSelectID).FlowFile, "u") Then
                n = 2 'FlowFileType = Unsteady
            Else
                n = 3 'FlowFileType = Quasi-Unsteady
            End If
            Dim sr As StreamReader = New StreamReader(RASFile) 'open the flow file as a stream
            s = sr.ReadLine 'read the next line
            With InData.Flow
                If n = 1 Then
                    While Not (s Is Nothing)
                        s = sr.ReadLine
                    End While
                ElseIf n = 2 Then
                    While Not (s Is Nothing)
                        If InStr(s, "Initial Flow") Then 'it's one of the initial flow locations
                            ' These counts are not reset here, so a second call appends after the
                            ' first call's entries.
                            .nInitialFlow += 1
                            ' Entries start at index 1: the first match raises nInitialFlow to 1,
                            ' and ReDim Preserve makes room for slots 0 and 1.
                            ReDim Preserve .InitialFlow(.nInitialFlow)
                            ' ParseString splits the value into r, whose slots from 1 hold river,
                            ' reach, station and flow; slot 4 is converted from text to Single on
                            ' assignment, and a non-numeric value throws into the handler below.
                            SE.ParseString(SE.TrimEqBefore(s), r)
                            .InitialFlow(.nInitialFlow).River = Trim(r(1))
                            .InitialFlow(.nInitialFlow).Reach = Trim(r(2))
                            .InitialFlow(.nInitialFlow).RS = Trim(r(3))
                            .InitialFlow(.nInitialFlow).InitialFlow = Trim(r(4))
                        End If
                        ' Boundary handling reads lines itself: it reads ahead until the next
                        ' Boundary Location line and leaves that line in s, so the outer loop
                        ' treats it as a new boundary without reading another line.
                        If InStr(s, "Boundary Location") Then
                            .nBoundary += 1
                            ReDim Preserve .Boundary(.nBoundary)
                            SE.ParseString(SE.TrimEqBefore(s), r)
                            .Boundary(.nBoundary).River = Trim(r(1))
                            .Boundary(.nBoundary).Reach = Trim(r(2))
                            .Boundary(.nBoundary).RS = Trim(r(3))
                            .Boundary(.nBoundary).SA = Trim(r(6))
                            s = sr.ReadLine
                            ' Lines between two boundaries are checked for the critical-boundary
                            ' flag; a boundary with neither flag line keeps Type 0.
                            While (InStr(s, "Boundary Location") Or s Is Nothing) = 0
                                If InStr(s, "Is Critical Boundary=True") Then
                                    .Boundary(.nBoundary).Type = 1
                                ElseIf InStr(s, "Is Critical Boundary=False") Then
                                    ' For a non-critical boundary, the value on the line after the
                                    ' flag decides the type: "0" gives Type 2, and anything else
                                    ' gives Type 3.
                                    s = sr.ReadLine
                                    If SE.TrimEqBefore(s) = "0" Then
                                        .Boundary(.nBoundary).Type = 2
                                    Else
                                        .Boundary(.nBoundary).Type = 3
                                    End If
                                End If
                                s = sr.ReadLine
                            End While
                        Else
                            s = sr.ReadLine
                        End If
                    End While
                Else
                    While s IsNot Nothing
                        s = sr.ReadLine
                    End While
                End If
            End With
            sr.Close()

        Catch ex As Exception
            ' The message leaves out ex.Message, and InData.Flow keeps whatever entries were added
            ' before the failure.
            MsgBox("Could not read the HEC-RAS flow file.")
        End Try
    End Sub
    Public Sub GetHECRiverIDs(ByVal HRC As HECRASController)
        'given the river name, find the assigned river ID and save to the structure
        Dim i, j, n As Integer
        Dim s As String
        Dim oRivArray As Array = Nothing

        Try
            s = RASProjectNamePath
            ' The controller reads the river list from the project at RASProjectNamePath; the
            ' project is closed before matching, which uses only the returned array.
            Call HRC.Project_Open(s)
            Call HRC.Output_GetRivers(n, oRivArray)
            Call HRC.Project_Close()
            For i = 0 To (InData.nRiver - 1)
                ' River IDs count from 1, so a matched RASID is never 0. A river name with no
                ' match keeps its old RASID, which is 0 on a fresh structure.
                For j = 1 To n
                    ' Names must match exactly, case included; if two controller rivers share a
                    ' name, the later index wins because the loop does not stop at the first
                    ' match.
                    If InData.River(i).RiverName = oRivArray(j) Then
                        InData.River(i).RASID = j
                    End If
                Next
            Next

        Catch ex As Exception
            MsgBox("Could not read the HEC-RAS rivers.  " & ex.Message)
        End Try

    End Sub

    Public Sub CloseRAS()
        ' Kills every process named ras, not only one started by this class; a failure on one
        ' process is ignored, so the rest are still tried.
        Dim p() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("ras")
        Dim i As Integer
        If p.Length >= 1 Then
            For i = 1 To p.Length
                Try
                    p(i - 1).Kill()
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    Public Function IsRASOpen() As Boolean
        ' True when at least one process named ras is running.
        Dim p() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("ras")
        If p.Length >= 1 Then
            IsRASOpen = True
        Else
            IsRASOpen = False
        End If
    End Function

    ''' <summary>
    ''' Sets g and the Unit labels for the current SIUnits. Assigning nUnits does not resize Unit,
    ''' whose bounds were fixed at 16, so slots 1 to 16 are all written.
    ''' </summary>
    Public Sub PickUnits()
        nUnits = 12
        If SIUnits = True Then
            g = 9.81
            ' Slot numbers match the unit codes of ConvertUnits, so Unit(n) labels a value
            ' converted with code n.
            Unit(1) = "m" 'length
            Unit(2) = "m^2" 'area
            Unit(3) = "m^3" 'Volume
            Unit(4) = "m/s" 'velocity
            Unit(5) = "m^3/s" 'QTotal
            Unit(6) = "mm" 'diameter
            Unit(7) = "C" 'temperature
            Unit(8) = "ton/day" 'SedLoad
            Unit(9) = "N/m^2" 'Shear
            Unit(10) = "m/m" 'slope
            Unit(11) = "m^2/s" 'q (unit flow)
            Unit(12) = "N/m^3" 'unit weight
            Unit(13) = "/m^2" 'part. vol. conc
            Unit(14) = "m^3" 'acre-feet
            Unit(15) = "s" 'seconds
            Unit(16) = "tonnes/day" 'Sed. Load
        Else
            g = 32.2
            Unit(1) = "ft"
            Unit(2) = "ft^2"
            Unit(3) = "ft^3"
            Unit(4) = "ft/s"
            Unit(5) = "cfs"
            Unit(6) = "mm"
            Unit(7) = "F"
            Unit(8) = "ton/day"
            Unit(9) = "lb/ft^2"
            Unit(10) = "ft/ft"
            Unit(11) = "ft^2/s"
            Unit(12) = "lb/ft^3"
            Unit(13) = "/ft^2" 'part. vol. conc
            Unit(14) = "ac-ft"
            Unit(15) = "s" 'seconds
            Unit(16) = "tons/day" 'Sed. Load
        End If
    End Sub
    ''' <summary>
    ''' Only when SIUnits is True does x change: ToEnglish True multiplies by the factor (SI to
    ''' English), and ToEnglish False divides by it (English back to SI). With SIUnits False, both
    ''' directions return x. Example: code 1 with SIUnits True and ToEnglish True turns 2 into 6.56.
    ''' </summary>
    Public Function ConvertUnits(ByVal x As Single, ByVal n As Integer, ByVal ToEnglish As Boolean) As Single 'n = unit
        ' A code outside 1 to 16 matches no case and returns 0, the default of a Single function.
        Select Case n 'to english if conversion is true, else to SI
            Case 1 'lengths
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 3.28
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 3.28
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 2 'areas
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 10.763
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 10.763
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 3 'volumes
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 35.31
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 35.31
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 4 'velocity
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 3.28
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 3.28
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 5 'discharge
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 35.31
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 35.31
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 6 'particle diameters
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 0.00328
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 0.00328
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 7 'temperature
                If ToEnglish = True And SIUnits = True Then
                    ' Temperature uses an offset conversion, not a plain factor: 20 gives 32 + 1.8
                    ' * 20 = 68, and 68 converted back gives (68 - 32) / 1.8 = 20.
                    ConvertUnits = 32 + 1.8 * x
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = (x - 32) / 1.8
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            ' Codes 8, 10 and 15 return x unchanged in every case.
            Case 8 'sedload
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 9 'tractive force
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 0.02089
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 0.02089
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 10 'slope
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 11 'unit flow
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 10.763
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 10.763
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 12 'unit weigth
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 0.00636
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 0.00636
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 13 'part. vol. conc.
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 0.0929
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 0.0929
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 14 'acre-feet
                If ToEnglish = True And SIUnits = True Then
                    ' Example: 1233.5 with SIUnits True and ToEnglish True gives about 1.0, since
                    ' 1233.5 * 0.0008107 is close to 1.
                    ConvertUnits = x * 0.0008107
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 0.0008107
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
            Case 15 'seconds
                ConvertUnits = x
            Case 16 'metric tons
                If ToEnglish = True And SIUnits = True Then
                    ConvertUnits = x * 1.1023
                ElseIf ToEnglish = True And SIUnits = False Then
                    ConvertUnits = x
                ElseIf ToEnglish = False And SIUnits = True Then
                    ConvertUnits = x / 1.1023
                ElseIf ToEnglish = False And SIUnits = False Then
                    ConvertUnits = x
                End If
        End Select
    End Function
    ''' <summary>
    ''' Opens the project in a new controller, makes PlanToRun current and computes it, then saves,
    ''' closes and quits. The creation, open and compute steps are timed into s.
    ''' </summary>
    Public Sub RunRAS(ByVal ProjectToOpen As String, ByVal PlanToRun As String)
        Dim ErrMsg As Array = Nothing
        Dim nErrMsg As Integer
        Dim s As String = Nothing
        Application.DoEvents()

        Dim sw = Stopwatch.StartNew
        Dim HRC As New HECRASController
        sw.Stop()
        s &= "Dim HRC As New RAS507.HECRASController = " & CStr(sw.ElapsedMilliseconds) & " milliseconds." & vbCrLf

        ' Resetting before each Start keeps every logged time to its own step.
        sw.Reset()
        sw.Start()
        HRC.Project_Open(ProjectToOpen)
        sw.Stop()
        s &= "HRC.Project_Open(ProjectToOpen) = " & CStr(sw.ElapsedMilliseconds) & " milliseconds." & vbCrLf
        sw.Reset()
        HRC.Plan_SetCurrent(PlanToRun)
        ' ShowRAS decides whether the computation window is shown while the plan runs.
        If ShowRAS = True Then
            HRC.Compute_ShowComputationWindow()
        Else
            HRC.Compute_HideComputationWindow()
        End If
        sw.Start()
        ' Compute errors are swallowed so the save, close and quit below still run; the count and
        ' list in nErrMsg and ErrMsg are not examined.
        Try
            HRC.Compute_CurrentPlan(nErrMsg, ErrMsg, True)
        Catch ex As Exception

        End Try

        sw.Stop()
        s &= "HRC.Compute_CurrentPlan = " & CStr(sw.ElapsedMilliseconds) & " milliseconds." & vbCrLf
        sw.Reset()

        HRC.Project_Save()
        HRC.Project_Close()
        HRC.QuitRas()
        ' CloseRAS then kills any ras process still running after QuitRas, including ones this
        ' call did not start.
        CloseRAS()
    End Sub
    Public Function GetStageFlowFromOutputDSS(ByVal HR As HECRASController, ByVal ProjectToOpen As String, ByVal PlanToRun As String, ByVal River As String, ByVal Reach As String, ByVal RS As String, ByRef nValue As Integer, ByRef ArrayDateTime As Array, ByRef ArrayStage As Array, ByRef ArrayQ As Array, ByVal ErrMsg As String) As Object
        'fills ArrayQ and ArrayStage with the HEC-RAS solution for flow and stage at the specified River, Reach, and RiverStation
        'returns false if HEC-RAS could not compute
        GetStageFlowFromOutputDSS = False
        Try
            ' If the controller throws, the function returns the False set above; otherwise it
            ' returns the controller's result, and nValue and the arrays are filled by reference.
            GetStageFlowFromOutputDSS = HR.OutputDSS_GetStageFlow(River, Reach, RS, nValue, ArrayDateTime, ArrayStage, ArrayQ, ErrMsg)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates an empty instance; the fields keep their declared defaults until
    ''' LoadRASProjectVariables and PickUnits fill them.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
