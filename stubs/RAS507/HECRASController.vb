' Stand-in for the HEC-RAS controller RAS507.HECRASController: HEC-RAS cannot run here. This is
' not a hydraulic model. It reads the project, plan, geometry and unsteady flow files that McBreach
' reads and writes, and Compute_CurrentPlan writes a plain outflow series for each Breach Loc of the
' current plan to the plan's HDF results file: the first inflow hydrograph of the unsteady flow file
' plus a weir flow Cd * b * h^1.5, b growing to the breach's mean width (bottom width and side
' slopes) over the formation time along the breach progression curve, h the trigger water surface
' less the breach bottom; in piping mode an orifice flow Cpipe * b * h * (2 g hp)^0.5 instead, hp
' the trigger water surface less the piping elevation. The pool is taken to stand at the trigger
' water surface from the start. It starts no process.
Imports System.IO
Imports HDFPInvokeDotNet

Namespace RAS507
    Public Class HECRASController
        Private Const OutputPath As String = "/Results/Unsteady/Output/Output Blocks/DSS Hydrograph Output/Unsteady Time Series/"
        Private ProjectFile As String
        Private PlanFiles As New List(Of String) 'plan file extensions ("p01") in project order
        Private CurrentPlan As String
        Private ComputationWindowShown As Boolean
        Private Gravity As Double

        ''' <summary>
        ''' One Breach Loc of the plan: its fields, the Breach Geom fields (2 bottom width, 3 bottom
        ''' elevation, 4 and 5 side slopes, 6 piping, 7 piping coefficient, 8 piping elevation, 9 formation
        ''' time in hours, 10 weir coefficient), the trigger water surface (field 2 of Breach Start) and
        ''' the progression curve as time fraction, width fraction pairs.
        ''' </summary>
        Private Class Breach
            Public Loc(), Geom() As String
            Public Trigger As Double
            Public Progression() As Double = {0, 0, 1, 1}
        End Class

        Public Sub Project_Open(ByVal ProjectFileName As String)
            Project_Close()
            ProjectFile = ProjectFileName
            Gravity = 32.174
            For Each s As String In File.ReadAllLines(ProjectFileName)
                If Trim(s) = "SI Units" Then Gravity = 9.81
                If KeyOf(s) = "Plan File" Then PlanFiles.Add(ValueOf(s))
                If KeyOf(s) = "Current Plan" Then CurrentPlan = ValueOf(s)
            Next
            If CurrentPlan Is Nothing And PlanFiles.Count > 0 Then CurrentPlan = PlanFiles(0)
        End Sub

        Public Sub Project_Save()
            'the stand-in changes no project file, so there is nothing to save
        End Sub

        Public Sub Project_Close()
            ProjectFile = Nothing
            PlanFiles.Clear()
            CurrentPlan = Nothing
        End Sub

        Public Sub QuitRas()
            Project_Close()
        End Sub

        Public Sub Plan_SetCurrent(ByVal PlanTitleToSet As String)
            For Each p As String In PlanFiles
                If ReadValue(File.ReadAllLines(FileOf(p)), "Plan Title") = Trim(PlanTitleToSet) Then CurrentPlan = p
            Next
        End Sub

        Public Sub PlanOutput_SetCurrent(ByVal PlanTitleToSet As String)
            Plan_SetCurrent(PlanTitleToSet)
        End Sub

        Public Sub Compute_ShowComputationWindow()
            ComputationWindowShown = True
        End Sub

        Public Sub Compute_HideComputationWindow()
            ComputationWindowShown = False
        End Sub

        ''' <summary>
        ''' River names of the current plan's geometry, distinct, in file order, in RiverName(1 to nRiver).
        ''' </summary>
        Public Sub Output_GetRivers(ByRef nRiver As Integer, ByRef RiverName As Array)
            Dim rivers As New List(Of String)
            For Each s As String In File.ReadAllLines(FileOf(ReadValue(File.ReadAllLines(FileOf(CurrentPlan)), "Geom File")))
                If KeyOf(s) = "River Reach" AndAlso Not rivers.Contains(Field(ValueOf(s), 0)) Then rivers.Add(Field(ValueOf(s), 0))
            Next
            nRiver = rivers.Count
            Dim names(nRiver) As String
            rivers.CopyTo(names, 1)
            RiverName = names
        End Sub

        ''' <summary>
        ''' Always blocks until the results file is written. Messages are in Msg(1 to nmsg).
        ''' </summary>
        Public Sub Compute_CurrentPlan(ByRef nmsg As Integer, ByRef Msg As Array, Optional ByVal BlockingMode As Boolean = True)
            Dim messages As New List(Of String)
            Dim plan() As String = File.ReadAllLines(FileOf(CurrentPlan))
            Dim geom() As String = File.ReadAllLines(FileOf(ReadValue(plan, "Geom File")))
            Dim flow() As String = File.ReadAllLines(FileOf(ReadValue(plan, "Flow File")))
            Dim dtOut As Double = Seconds(ReadValue(plan, "Output Interval"))

            'the first flow hydrograph, at the interval given before it
            Dim dtFlow As Double
            Dim inflow() As Double = {0}
            For i As Integer = 0 To flow.Length - 1
                If KeyOf(flow(i)) = "Interval" Then dtFlow = Seconds(ValueOf(flow(i)))
                If KeyOf(flow(i)) = "Flow Hydrograph" Then
                    inflow = ReadFields(flow, i + 1, CInt(Val(ValueOf(flow(i)))))
                    Exit For
                End If
            Next
            Dim rows As Integer = CInt(Math.Floor((inflow.Length - 1) * dtFlow / dtOut)) + 1
            Dim flowTimes(inflow.Length - 1) As Double
            For i As Integer = 0 To inflow.Length - 1
                flowTimes(i) = i * dtFlow
            Next

            'the Breach Loc blocks, each with the Breach Geom, Breach Start and Breach Progression lines after it
            Dim breaches As New List(Of Breach)
            For i As Integer = 0 To plan.Length - 1
                Select Case KeyOf(plan(i))
                    Case "Breach Loc"
                        breaches.Add(New Breach With {.Loc = Split(ValueOf(plan(i)), ",")})
                    Case "Breach Geom"
                        breaches.Last.Geom = Split(ValueOf(plan(i)), ",")
                    Case "Breach Start"
                        breaches.Last.Trigger = Val(Field(ValueOf(plan(i)), 1))
                    Case "Breach Progression"
                        breaches.Last.Progression = ReadFields(plan, i + 1, 2 * CInt(Val(ValueOf(plan(i)))))
                End Select
            Next

            Dim series As New Dictionary(Of String, Single(,))
            For Each b As Breach In breaches
                Dim name As String = StructurePath(geom, b.Loc)
                If name Is Nothing Or b.Geom Is Nothing Then
                    messages.Add("Breach location " & Join(b.Loc, ",") & " has no breach data or is not in the geometry file.")
                    Continue For
                End If
                Dim progTime(b.Progression.Length \ 2 - 1), progWidth(b.Progression.Length \ 2 - 1) As Double
                For j As Integer = 0 To progTime.Length - 1
                    progTime(j) = b.Progression(2 * j)
                    progWidth(j) = b.Progression(2 * j + 1)
                Next
                Dim head As Double = Math.Max(0, b.Trigger - Val(Field(b.Geom, 2)))
                Dim width As Double = Val(Field(b.Geom, 1)) + (Val(Field(b.Geom, 3)) + Val(Field(b.Geom, 4))) / 2 * head
                Dim formation As Double = Val(Field(b.Geom, 8)) * 3600
                Dim cd As Double = Val(Field(b.Geom, 9))
                Dim full As Double = cd * width * head ^ 1.5
                If Field(b.Geom, 5) = "True" Then full = Val(Field(b.Geom, 6)) * width * head * Math.Sqrt(2 * Gravity * Math.Max(0, b.Trigger - Val(Field(b.Geom, 7))))
                Dim q(rows - 1, 0) As Single
                For r As Integer = 0 To rows - 1
                    Dim fraction As Double = 1
                    If formation > 0 Then fraction = Interpolate(progTime, progWidth, r * dtOut / formation)
                    q(r, 0) = CSng(Interpolate(flowTimes, inflow, r * dtOut) + full * fraction)
                Next
                series(name) = q
            Next

            If series.Count = 0 Then
                messages.Add("The plan " & FileOf(CurrentPlan) & " holds no breach data; no results were written.")
            Else
                Dim resultFile As String = FileOf(CurrentPlan) & ".hdf"
                Using writer As New H5Writer(resultFile)
                    For Each s As KeyValuePair(Of String, Single(,)) In series
                        writer.WriteArray(OutputPath & s.Key & "/Structure Variables", s.Value)
                    Next
                End Using
                messages.Add("Finished writing " & resultFile & ".")
            End If
            nmsg = messages.Count
            Dim m(nmsg) As String
            messages.CopyTo(m, 1)
            Msg = m
        End Sub

        Public Function OutputDSS_GetStageFlow(ByVal River As String, ByVal Reach As String, ByVal RS As String, ByRef nValue As Integer, ByRef ValueDateTime As Array, ByRef Stage As Array, ByRef Flow As Array, ByRef errmsg As String) As Boolean
            nValue = 0
            errmsg = "The HEC-RAS stand-in writes no stage and flow output at cross sections."
            Return False
        End Function

        ''' <summary>
        ''' The HDF group of a Breach Loc below the output path: an SA/2D connection when field 5 names
        ''' one, else the inline (type 5) or lateral (type 6) structure at its river, reach and station
        ''' in the geometry file; Nothing when it is not found.
        ''' </summary>
        Private Shared Function StructurePath(ByVal geom() As String, ByVal loc() As String) As String
            Dim river As String = Field(loc, 0), reach As String = Field(loc, 1), rs As String = Field(loc, 2)
            Dim connection As String = Field(loc, 4)
            Dim here As String = Nothing
            Dim upArea As String = Nothing, downArea As String = Nothing
            For Each s As String In geom
                Dim v As String = ValueOf(s)
                Select Case KeyOf(s)
                    Case "River Reach"
                        here = Field(v, 0) & "," & Field(v, 1)
                    Case "Type RM Length L Ch R"
                        If connection = "" And here = river & "," & reach And Field(v, 1) = rs Then
                            If Field(v, 0) = "5" Then Return "Inline Structures/" & river & " " & reach & " " & rs
                            If Field(v, 0) = "6" Then Return "Lateral Structures/" & river & " " & reach & " " & rs
                        End If
                    Case "Connection"
                        here = Field(v, 0)
                    Case "Connection Up SA"
                        If here = connection Then upArea = Trim(v)
                    Case "Connection Dn SA"
                        If here = connection Then downArea = Trim(v)
                End Select
            Next
            If connection = "" Or upArea Is Nothing Then Return Nothing
            'a connection with the same 2D area on both sides lies inside it and is named after it
            If upArea = downArea Then Return "SA 2D Area Conn/" & upArea & " " & connection
            Return "SA 2D Area Conn/" & connection
        End Function

        Private Function FileOf(ByVal Extension As String) As String
            Return Path.ChangeExtension(ProjectFile, Extension)
        End Function

        Private Shared Function ReadValue(ByVal lines() As String, ByVal Key As String) As String
            For Each s As String In lines
                If KeyOf(s) = Key Then Return ValueOf(s)
            Next
            Return Nothing
        End Function

        Private Shared Function KeyOf(ByVal s As String) As String
            If InStr(s, "=") = 0 Then Return s
            Return Trim(Left(s, InStr(s, "=") - 1))
        End Function

        Private Shared Function ValueOf(ByVal s As String) As String
            Return Trim(Mid(s, InStr(s, "=") + 1))
        End Function

        Private Shared Function Field(ByVal s As String, ByVal Index As Integer) As String
            Return Field(Split(s, ","), Index)
        End Function

        Private Shared Function Field(ByVal fields() As String, ByVal Index As Integer) As String
            If Index >= fields.Length Then Return ""
            Return Trim(fields(Index))
        End Function

        ''' <summary>
        ''' Count values in 8-character fields, ten to a line, from line start on.
        ''' </summary>
        Private Shared Function ReadFields(ByVal lines() As String, ByVal start As Integer, ByVal count As Integer) As Double()
            Dim values As New List(Of Double)
            For i As Integer = start To lines.Length - 1
                For c As Integer = 1 To Len(lines(i)) Step 8
                    If values.Count < count Then values.Add(Val(Mid(lines(i), c, 8)))
                Next
                If values.Count >= count Then Exit For
            Next
            Return values.ToArray()
        End Function

        Private Shared Function Interpolate(ByVal x() As Double, ByVal y() As Double, ByVal at As Double) As Double
            If at <= x(0) Then Return y(0)
            For k As Integer = 1 To x.Length - 1
                If at <= x(k) Then Return y(k - 1) + (y(k) - y(k - 1)) * (at - x(k - 1)) / (x(k) - x(k - 1))
            Next
            Return y(x.Length - 1)
        End Function

        ''' <summary>
        ''' "15MIN", "1HOUR", "1DAY" and the like in seconds.
        ''' </summary>
        Private Shared Function Seconds(ByVal Interval As String) As Double
            Select Case UCase(Interval).TrimStart("0123456789".ToCharArray())
                Case "SEC" : Return Val(Interval)
                Case "MIN" : Return Val(Interval) * 60
                Case "HOUR" : Return Val(Interval) * 3600
                Case "DAY" : Return Val(Interval) * 86400
                Case "WEEK" : Return Val(Interval) * 604800
            End Select
            Return 0
        End Function
    End Class
End Namespace
