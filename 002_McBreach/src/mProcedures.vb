''' <summary>
''' Reads and writes the McBreach project file, and edits HEC-RAS plan and unsteady flow files so
''' that one realization's sampled breach parameters and transformed inflow hydrograph go into the
''' model. It also gathers peak results back through the HEC-RAS controller. Most routines work on
''' the module-level McBreach record and other globals from mStructures rather than on passed-in
''' state. Routines that rewrite a file copy it line by line to a ".tmp" file and then call
''' RenameDataFile, which deletes the target and renames the copy over it. The hydrograph transforms
''' leave nFlows a multiple of ten because ReWriteFlowFile writes exactly ten values per line. The
''' geometry and flow data that ReadRASGeometry and ReadFlowFile fill must be in place before the
''' routines that look up inline structures or the selected hydrograph.
''' </summary>
Module mProcedures
    Public QuitTag As Boolean = False
    Public ActiveRASProject As String
    Public CurrentForm As String
    ''' <summary>
    ''' Full path of the project file; the ".tmp", ".smp" and ".outQ" files are named by appending
    ''' to it, and SaveLastFileSetting stores it in the registry.
    ''' </summary>
    Public McBreachFile As String
    ''' <summary>
    ''' Writes every setting as a "Label=Value" line, in blocks that each sit in their own Try, so a
    ''' failure in one block shows a message and the later blocks are still written.
    ''' LoadMcBreachToMemory matches the text left of "=" exactly, so any label change here must be
    ''' made there too, including the four leading spaces of the parameter lines. Values are joined
    ''' with &amp;, so Booleans come out as "True" or "False" and numbers in the current culture's
    ''' format.
    ''' </summary>
    Sub SaveMcBreachtoFile()
        Dim FN As Short
        Dim TempFile As String

        ' The registry record is written first, so the startup setting changes even if the file
        ' write below fails.
        SaveLastFileSetting()

        'The sequence is by parameter value, then by statistic
        FN = FreeFile()
        ' Output mode creates or truncates only the temporary copy; McBreachFile itself stays as
        ' it was until the rename at the end.
        FileOpen(FN, McBreachFile & ".tmp", OpenMode.Output, OpenAccess.Write)
        ' This header contains "=", so on load its key "McBreach.  Filename" matches no branch and
        ' the line is ignored.
        PrintLine(FN, "McBreach.  Filename=  " & McBreachFile)
        ' These three options are globals, not McBreach fields, so they are stored ahead of the
        ' record and are untouched when the loader resets McBreach.
        PrintLine(FN, "Open Last File on Startup=" & OpenLastFile)
        PrintLine(FN, "Limit Piping Elevation to Breach Invert Elevation=" & LimitPipingEl)
        PrintLine(FN, "Show RAS During Computations=" & ShowRAS)

        With McBreach
            'Mc-Breach Line
            Try
                PrintLine(FN, "McBreach Project Name=" & .McBreachProject)
                PrintLine(FN, "McBreach Project Path=" & .McBreachPath)
                ' SIUnits is a global flag written in this block; the loader reads it back before
                ' running PickUnits at the end.
                PrintLine(FN, "McBreach SI Units?=" & SIUnits)
                ' SetBreachData later compares this value with 0 and 1 to choose between the
                ' open-breach and piping forms of the plan lines.
                PrintLine(FN, "Failure Mode=" & .FailureMode)
                PrintLine(FN, "Exceedance Base=" & .ExceedanceBase)
                PrintLine(FN, "Exceedance Target=" & .ExceedanceTarget)
                PrintLine(FN, "Sample Size=" & .SampleSize)
                PrintLine(FN, "Sample Method=" & .SampleMethod)
                PrintLine(FN, "Sample File to Read=" & .SampleFileToRead)
                PrintLine(FN, "Sample Input File=" & .SampleInputFile)
                PrintLine(FN, "Preserve Peak Flow=" & .PreservePeakFlow)
                PrintLine(FN, "Write Sample File=" & .WriteSampleFile)

                PrintLine(FN, "Dam Crest Elevation=" & .DamCrestEl)
                PrintLine(FN, "Monolith Width=" & .MonolithWidth)
                PrintLine(FN, "Number of Iterations=" & .Iterations)
                PrintLine(FN, "Output File Name=" & .OutputName)
                PrintLine(FN, "Output File Path=" & .OutputPath)

            Catch ex As Exception
                MsgBox("Could not save McBreach data.")
            End Try

            'HEC-RAS Line
            Try
                PrintLine(FN, "RAS Project Name=" & .RASProjectName)
                PrintLine(FN, "RAS Path=" & .RASProjectPath)
                PrintLine(FN, "RAS Plan=" & .PlanSelect)
                PrintLine(FN, "RAS Plan ID=" & .PlanSelectID)
                PrintLine(FN, "RAS Dam=" & .RasDamID)
            Catch ex As Exception
                MsgBox("Could not save HEC-RAS information.")
            End Try

            Try
                ' Block headings carry no "=", so on load their ID is empty and they are skipped.
                ' Only the indented "Key=" lines are read back, so each key must stay unique
                ' across all blocks.
                PrintLine(FN, "Invert Elevation Breach Parameter")
                ' The four spaces before each key are part of the key the loader compares with,
                ' because it does not trim the text left of "=".
                PrintLine(FN, "    InvMode=" & .InvProbType.Mode)
                PrintLine(FN, "    InvProbFunc=" & .InvProbType.ProbFunc)
                PrintLine(FN, "    InvMinRange=" & .InvProbType.MinRange)
                PrintLine(FN, "    InvMaxRange=" & .InvProbType.MaxRange)
                PrintLine(FN, "    InvMean=" & .InvProbType.Mean)
                PrintLine(FN, "    InvStdDev=" & .InvProbType.StdDev)
                PrintLine(FN, "    InvValue=" & .InvProbType.Value)
                PrintLine(FN, "    InvnProbClasses=" & .InvProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Invert Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Breach Width Breach Parameter")
                PrintLine(FN, "    BMode=" & .BProbType.Mode)
                PrintLine(FN, "    BProbFunc=" & .BProbType.ProbFunc)
                PrintLine(FN, "    BMinRange=" & .BProbType.MinRange)
                PrintLine(FN, "    BMaxRange=" & .BProbType.MaxRange)
                PrintLine(FN, "    BMean=" & .BProbType.Mean)
                PrintLine(FN, "    BStdDev=" & .BProbType.StdDev)
                PrintLine(FN, "    BValue=" & .BProbType.Value)
                PrintLine(FN, "    BnProbClasses=" & .BProbType.nProbClasses)
                ' Only the breach width block carries these three extra fields; the loader reads
                ' them back into BProbType.
                PrintLine(FN, "    BMultOfHeight=" & .BProbType.MultipleOfBreachHeight)
                PrintLine(FN, "    CrestElevation=" & .BProbType.CrestElevation)
                PrintLine(FN, "    MonolithWidth=" & .BProbType.MonolithWidth)

                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Breach Width Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Left Side Slope Breach Parameter")
                PrintLine(FN, "    LSSMode=" & .LSSProbType.Mode)
                PrintLine(FN, "    LSSProbFunc=" & .LSSProbType.ProbFunc)
                PrintLine(FN, "    LSSMinRange=" & .LSSProbType.MinRange)
                PrintLine(FN, "    LSSMaxRange=" & .LSSProbType.MaxRange)
                PrintLine(FN, "    LSSMean=" & .LSSProbType.Mean)
                PrintLine(FN, "    LSSStdDev=" & .LSSProbType.StdDev)
                PrintLine(FN, "    LSSValue=" & .LSSProbType.Value)
                PrintLine(FN, "    LSSnProbClasses=" & .LSSProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Left Side Slope Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Right Side Slope Breach Parameter")
                PrintLine(FN, "    RSSMode=" & .RSSProbType.Mode)
                PrintLine(FN, "    RSSProbFunc=" & .RSSProbType.ProbFunc)
                PrintLine(FN, "    RSSMinRange=" & .RSSProbType.MinRange)
                PrintLine(FN, "    RSSMaxRange=" & .RSSProbType.MaxRange)
                PrintLine(FN, "    RSSMean=" & .RSSProbType.Mean)
                PrintLine(FN, "    RSSStdDev=" & .RSSProbType.StdDev)
                PrintLine(FN, "    RSSValue=" & .RSSProbType.Value)
                PrintLine(FN, "    RSSnProbClasses=" & .RSSProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Right Side Slope Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Time of Failure Breach Parameter")
                PrintLine(FN, "    TfMode=" & .TfProbType.Mode)
                PrintLine(FN, "    TfProbFunc=" & .TfProbType.ProbFunc)
                PrintLine(FN, "    TfMinRange=" & .TfProbType.MinRange)
                PrintLine(FN, "    TfMaxRange=" & .TfProbType.MaxRange)
                PrintLine(FN, "    TfMean=" & .TfProbType.Mean)
                PrintLine(FN, "    TfStdDev=" & .TfProbType.StdDev)
                PrintLine(FN, "    TfValue=" & .TfProbType.Value)
                PrintLine(FN, "    TfnProbClasses=" & .TfProbType.nProbClasses)
                ' The label says TfMultOfWidth but the value is UseErosionRateForFormationTime;
                ' the loader maps the same label back to that field, so the two must change
                ' together.
                PrintLine(FN, "    TfMultOfWidth=" & .TfProbType.UseErosionRateForFormationTime)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Time of Failure Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Initiation of Failure Breach Parameter")
                PrintLine(FN, "    InitMode=" & .InitProbType.Mode)
                PrintLine(FN, "    InitProbFunc=" & .InitProbType.ProbFunc)
                PrintLine(FN, "    InitMinRange=" & .InitProbType.MinRange)
                PrintLine(FN, "    InitMaxRange=" & .InitProbType.MaxRange)
                PrintLine(FN, "    InitMean=" & .InitProbType.Mean)
                PrintLine(FN, "    InitStdDev=" & .InitProbType.StdDev)
                PrintLine(FN, "    InitValue=" & .InitProbType.Value)
                PrintLine(FN, "    InitnProbClasses=" & .InitProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Initiation of Failure Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Coefficient of Discharge Breach Parameter")
                PrintLine(FN, "    CdMode=" & .CdProbType.Mode)
                PrintLine(FN, "    CdProbFunc=" & .CdProbType.ProbFunc)
                PrintLine(FN, "    CdMinRange=" & .CdProbType.MinRange)
                PrintLine(FN, "    CdMaxRange=" & .CdProbType.MaxRange)
                PrintLine(FN, "    CdMean=" & .CdProbType.Mean)
                PrintLine(FN, "    CdStdDev=" & .CdProbType.StdDev)
                PrintLine(FN, "    CdValue=" & .CdProbType.Value)
                PrintLine(FN, "    CdnProbClasses=" & .CdProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Coefficient of Discharge Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Progression Breach Parameter")
                PrintLine(FN, "    ProgMode=" & .ProgProbType.Mode)
                PrintLine(FN, "    ProgProbFunc=" & .ProgProbType.ProbFunc)
                PrintLine(FN, "    ProgMinRange=" & .ProgProbType.MinRange)
                PrintLine(FN, "    ProgMaxRange=" & .ProgProbType.MaxRange)
                PrintLine(FN, "    ProgMean=" & .ProgProbType.Mean)
                PrintLine(FN, "    ProgStdDev=" & .ProgProbType.StdDev)
                PrintLine(FN, "    ProgValue=" & .ProgProbType.Value)
                ' ProgType is the progression block's only extra field; when ProgMode is 0,
                ' SetBreachData uses it to choose between the 2-point and the 21-point progression
                ' curve.
                PrintLine(FN, "    ProgType=" & .ProgProbType.Type)
                PrintLine(FN, "    PrognProbClasses=" & .ProgProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Progression Breach Parameter data.")
            End Try

            '************** Piping ***********
            Try
                ' The piping blocks are saved whatever FailureMode holds, so the piping inputs are
                ' kept when the mode is switched.
                PrintLine(FN, "Piping Coefficient")
                PrintLine(FN, "    CPipeMode=" & .CpipeProbType.Mode)
                PrintLine(FN, "    CPipeProbFunc=" & .CpipeProbType.ProbFunc)
                PrintLine(FN, "    CPipeMinRange=" & .CpipeProbType.MinRange)
                PrintLine(FN, "    CPipeMaxRange=" & .CpipeProbType.MaxRange)
                PrintLine(FN, "    CPipeMean=" & .CpipeProbType.Mean)
                PrintLine(FN, "    CPipeStdDev=" & .CpipeProbType.StdDev)
                PrintLine(FN, "    CPipeValue=" & .CpipeProbType.Value)
                PrintLine(FN, "    CPipenProbClasses=" & .CpipeProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Time of Failure Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Inital Elevation of Piping Conduit")
                PrintLine(FN, "    ElPipeMode=" & .ElPipeProbType.Mode)
                PrintLine(FN, "    ElPipeProbFunc=" & .ElPipeProbType.ProbFunc)
                PrintLine(FN, "    ElPipeMinRange=" & .ElPipeProbType.MinRange)
                PrintLine(FN, "    ElPipeMaxRange=" & .ElPipeProbType.MaxRange)
                PrintLine(FN, "    ElPipeMean=" & .ElPipeProbType.Mean)
                PrintLine(FN, "    ElPipeStdDev=" & .ElPipeProbType.StdDev)
                PrintLine(FN, "    ElPipeValue=" & .ElPipeProbType.Value)
                PrintLine(FN, "    ElPipenProbClasses=" & .ElPipeProbType.nProbClasses)
                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Time of Failure Breach Parameter data.")
            End Try

            Try
                PrintLine(FN, "Flow Values")
                ' Only the hydrograph selection and the flow and duration multiplier settings are
                ' saved. The hydrograph values themselves are not, and ReadFlowFile reads them
                ' again from the HEC-RAS flow file.
                PrintLine(FN, "    NumberInflowHydrographs=" & .Flows.nInflowHydrographs)
                PrintLine(FN, "    SelectedInflowIndex=" & .Flows.SelectedHydrograph)
                PrintLine(FN, "    SelectedInflowName=" & .Flows.SelectedHydrographName)
                PrintLine(FN, "    UseFlowMultiplier=" & .Flows.UseFlowMultiplier)
                PrintLine(FN, "    FlowMode=" & .Flows.FlowMode)
                PrintLine(FN, "    FlowDistribution=" & .Flows.FlowDist)
                PrintLine(FN, "    FlowMin=" & .Flows.FlowMin)
                PrintLine(FN, "    FlowMax=" & .Flows.FlowMax)
                PrintLine(FN, "    FlowMean=" & .Flows.FlowMean)
                PrintLine(FN, "    FlowStdDev=" & .Flows.FlowStdDev)
                PrintLine(FN, "    FlowValue=" & .Flows.FlowValue)

                PrintLine(FN, "    UseDurationMultiplier=" & .Flows.UseDurationMultiplier)
                PrintLine(FN, "    DurationMode=" & .Flows.DurationMode)
                PrintLine(FN, "    DurationDistribution=" & .Flows.DurationDist)
                PrintLine(FN, "    DurationMin=" & .Flows.DurationMin)
                PrintLine(FN, "    DurationMax=" & .Flows.DurationMax)
                PrintLine(FN, "    DurationMean=" & .Flows.DurationMean)
                PrintLine(FN, "    DurationStdDev=" & .Flows.DurationStdDev)
                PrintLine(FN, "    DurationValue=" & .Flows.DurationValue)

                PrintLine(FN, "")
            Catch ex As Exception
                MsgBox("Could not save Time of Failure Breach Parameter data.")
            End Try

        End With

        'Assorted Last Line
        FileClose(FN)
        ' The closed temporary file is moved over McBreachFile by RenameDataFile, which deletes
        ' the existing file first.
        TempFile = McBreachFile & ".tmp"
        RenameDataFile(TempFile, McBreachFile)

    End Sub

    ''' <summary>
    ''' Copies the plan file line by line into a ".tmp" file and renames the copy over the plan,
    ''' rewriting only the breach lines of one structure. A "Breach Loc" line whose location equals
    ''' BreachLoc sets BreachLocFound, and the "Breach Geom", "Breach Start" and "Breach
    ''' Progression" lines that follow are replaced with the sampled values. BreachLocFound is
    ''' cleared after the progression, so the breach lines of other structures are copied unchanged.
    ''' RASPlanNum is appended to RASPathProjNoExt with no separator, so any dot between them must
    ''' be carried by one of the two arguments.
    ''' </summary>
    Public Sub SetBreachData(ByVal RASPathProjNoExt As String, ByVal RASPlanNum As String, ByVal BreachLoc As String, ByVal InvVal As Double, ByVal BVal As Double, ByVal LSSVal As Double, ByVal RSSVal As Double, ByVal TfVal As Double, ByVal InitVal As Double, ByVal CdVal As Double, ByVal ProgVal As Double, ByVal CpipeVal As Double, ByVal ElPipeVal As Double)
        'this is the sub that actually changes the HEC-RAS file to have the new breach RAS parameters.
        Dim NewLine As String
        Dim RASPlanFileToRead As String
        Dim RASPlanFileToWrite As String
        Dim RASPlanFileTemp As String
        Dim SR1 As System.IO.StreamReader
        Dim SR2 As System.IO.StreamWriter
        Dim C As New clsStringEditors
        Dim BreachLine As String
        Dim fields() As String = Nothing
        Dim ThisBreachLoc As String
        Dim BreachLocFound As Boolean
        Dim ProgSimplind As Boolean

        RASPlanFileToRead = RASPathProjNoExt & RASPlanNum
        RASPlanFileTemp = RASPathProjNoExt & RASPlanNum & ".tmp"
        RASPlanFileToWrite = RASPathProjNoExt & RASPlanNum

        SR1 = New System.IO.StreamReader(RASPlanFileToRead)
        SR2 = New System.IO.StreamWriter(RASPlanFileTemp)

        BreachLocFound = False
        ProgSimplind = False

        Try
            With C
                ' The loop reads ahead. Each pass handles the line in NewLine and normally reads
                ' the next one at the bottom; after a progression block, the line that ended the
                ' skip is already in NewLine.
                NewLine = SR1.ReadLine
                Do While NewLine IsNot Nothing
                    ' The location matches either on fields 1 to 3 of the value after "=", joined
                    ' with ", ", or on field 5 alone, so BreachLoc may be given in either form.
                    ' The Breach Loc line itself is always copied unchanged.
                    If .TrimEqAfter(NewLine) = "Breach Loc" Then
                        .ParseString(.TrimEqBefore(NewLine), fields)
                        ThisBreachLoc = fields(1) & ", " & fields(2) & ", " & fields(3)
                        If ThisBreachLoc = BreachLoc Then
                            BreachLocFound = True
                        ElseIf fields(5) = BreachLoc Then
                            BreachLocFound = True
                        End If
                        SR2.WriteLine(NewLine)
                    ' Without a matching Breach Loc before them, these lines fall to the final
                    ' Else and are copied as they are.
                    ElseIf .TrimEqAfter(NewLine) = "Breach Geom" And BreachLocFound = True Then
                        .ParseString(.TrimEqBefore(NewLine), fields)
                        ' Field 1 of the old geometry line is kept, and the rest is rebuilt in the
                        ' order BVal, InvVal, LSSVal, RSSVal, piping flag, CpipeVal, ElPipeVal,
                        ' TfVal, CdVal. In FailureMode 0 the flag is False and the two piping
                        ' fields are left empty; in mode 1 the flag is True and they are filled.
                        BreachLine = fields(1)

                        If McBreach.FailureMode = 0 Then
                            SR2.WriteLine("Breach Geom=" & BreachLine & "," & BVal & "," & InvVal & "," & LSSVal & "," & RSSVal & ",False,,," & TfVal & "," & CdVal)
                        ElseIf McBreach.FailureMode = 1 Then
                            SR2.WriteLine("Breach Geom=" & BreachLine & "," & BVal & "," & InvVal & "," & LSSVal & "," & RSSVal & ",True," & CpipeVal & "," & ElPipeVal & "," & TfVal & "," & CdVal)
                        End If
                    ' In FailureMode 0 only field 2 is replaced, with InitVal, and fields 1 and 3
                    ' to 7 are kept. In piping mode the Start line is copied as read, so InitVal
                    ' goes unused.
                    ElseIf .TrimEqAfter(NewLine) = "Breach Start" And BreachLocFound = True Then
                        .ParseString(.TrimEqBefore(NewLine), fields)
                        If McBreach.FailureMode = 0 Then
                            SR2.WriteLine("Breach Start=" & fields(1) & "," & InitVal & "," & fields(3) & "," & fields(4) & "," & fields(5) & "," & fields(6) & "," & fields(7))
                        ElseIf McBreach.FailureMode = 1 Then
                            SR2.WriteLine(NewLine)
                        End If
                    ' Both modes write a fixed curve header and its points in place of the old
                    ' curve. The old progression lines are then discarded by reading forward to
                    ' "Simplified Physical Breach Downcutting".
                    ElseIf .TrimEqAfter(NewLine) = "Breach Progression" And BreachLocFound = True Then
                        'Sometimes Progression is a function not just constant height, so replace the whole curve
                        If McBreach.ProgProbType.Mode = 0 Then ' Evaluate one value
                            ' With ProgMode 0 the curve depends on ProgType: 0 writes the 2-point
                            ' curve, and any other value writes the 21-point curve.
                            If McBreach.ProgProbType.Type = 0 Then
                                SR2.WriteLine("Breach Progression= 2")
                                SR2.WriteLine("       0       0       1       1")
                            Else
                                SR2.WriteLine("Breach Progression= 21")
                                SR2.WriteLine("       0       0     .05    .006      .1    .024     .15    .054      .2    .095")
                                SR2.WriteLine("     .25    .146      .3    .206     .35    .273      .4    .345     .45    .422")
                                SR2.WriteLine("      .5      .5     .55    .578      .6    .655     .65    .727      .7    .794")
                                SR2.WriteLine("     .75    .854      .8    .905     .85    .946      .9    .976     .95    .994")
                                SR2.WriteLine("       1       1")
                            End If
                            ' The text is matched exactly, so the plan must contain this line
                            ' after the progression curve, as the note in the mode 1 branch
                            ' states.
                            Do
                                NewLine = SR1.ReadLine
                            Loop Until .TrimEqAfter(NewLine) = "Simplified Physical Breach Downcutting"
                            ' ProgSimplind makes the bottom of the loop keep the Downcutting line
                            ' in NewLine instead of reading past it, so the next pass copies that
                            ' line to the new file.
                            ProgSimplind = True

                        ElseIf McBreach.ProgProbType.Mode = 1 Then ' Compute probability of an array of progression curves
                            ' With ProgMode 1 the sampled ProgVal switches between the two curves.
                            ' For example, 0.7 writes the 21-point curve, while 0.3 and exactly
                            ' 0.5 write the 2-point curve.
                            If ProgVal > 0.5 Then
                                SR2.WriteLine("Breach Progression= 21")
                                SR2.WriteLine("       0       0     .05    .006      .1    .024     .15    .054      .2    .095")
                                SR2.WriteLine("     .25    .146      .3    .206     .35    .273      .4    .345     .45    .422")
                                SR2.WriteLine("      .5      .5     .55    .578      .6    .655     .65    .727      .7    .794")
                                SR2.WriteLine("     .75    .854      .8    .905     .85    .946      .9    .976     .95    .994")
                                SR2.WriteLine("       1       1")
                            Else
                                SR2.WriteLine("Breach Progression= 2")
                                SR2.WriteLine("       0       0       1       1")
                            End If
                            'This skips over the remaining breach progression lines, which are not needed
                            'since they will be replaced by unform, or other probability distribution.The user must
                            'have the simplified breach prgression as the last breach progression used by HECRAS
                            Do
                                NewLine = SR1.ReadLine
                            Loop Until .TrimEqAfter(NewLine) = "Simplified Physical Breach Downcutting"
                            ProgSimplind = True

                        End If
                        ' Clearing the flag ends the rewrite window, so a later structure's breach
                        ' lines are copied unless its own Breach Loc matches.
                        BreachLocFound = False
                    Else
                        SR2.WriteLine(NewLine)
                    End If

                    'Skip writing the next line that would have been used to define progression even if set to constant value 2 not to replace previously defined progression
                    If ProgSimplind = False Then
                        NewLine = SR1.ReadLine
                    Else
                        ' The flag is cleared so the held line is handled once and the following
                        ' passes read normally.
                        ProgSimplind = False
                    End If

                Loop
            End With

            ' Both streams are closed before the rename, so the copy is complete on disk and the
            ' plan file is no longer held open.
            SR1.Close()
            SR2.Close()

            ' The copy replaces the plan only after the whole file has been processed.
            RenameDataFile(RASPlanFileTemp, RASPlanFileToWrite)

        Catch ex As Exception
            ' On any error both streams are closed and a message is shown. The rename is not
            ' reached, so the plan stays unchanged and the .tmp file stays beside it.
            SR1.Close()
            SR2.Close()
            MsgBox("Could not read the HEC-RAS plan file.  " & "Make sure the plan file is not " & "corrupted and is saved in HEC-RAS Version 5.0.3.")
        End Try
    End Sub
    Public Sub TransformInflowHydrographValues(ByVal FlowMult As Double, ByRef TransformedHydrograph As InflowHydrographStruct)
        'This will extend the hydrograph with its last value so that the number of flows is a multiple of ten,
        'then multiple all flow values by FlowMult
        Dim i As Integer
        Dim nOldFlows As Integer
        Dim OldValue As Double

        ' nOldFlows marks where the padding starts.
        nOldFlows = TransformedHydrograph.nFlows
        ' The last existing value is used for the padding, so the tail holds steady. nFlows must
        ' be at least 1, or Flows(-1) throws.
        OldValue = TransformedHydrograph.Flows(TransformedHydrograph.nFlows - 1)
        ' Example: 23 flows give Ceiling(2.3) * 10 = 30, so indices 23 to 29 get the value at
        ' index 22. A count of 30 stays 30, and nothing is padded.
        TransformedHydrograph.nFlows = Math.Ceiling(TransformedHydrograph.nFlows / 10) * 10 'this will ensure that the nFlows is always a multiple of ten
        ' Preserve keeps the existing values while the array grows to the new count.
        ReDim Preserve TransformedHydrograph.Flows(TransformedHydrograph.nFlows - 1)
        For i = nOldFlows To TransformedHydrograph.nFlows - 1
            TransformedHydrograph.Flows(i) = OldValue
        Next i

        ' The multiplier is applied after padding, so the padded values are scaled as well.
        For i = 0 To TransformedHydrograph.nFlows - 1
            TransformedHydrograph.Flows(i) = TransformedHydrograph.Flows(i) * FlowMult
        Next i
    End Sub

    Public Sub TransformInflowHydrographDurations(ByVal DurationMult As Double, ByRef TransformedHydrograph As InflowHydrographStruct)
        'This will stretch the time axis of the hydrograph by the duration multiplier and resample it at the original interval.
        Dim i As Integer  'looping variable
        Dim j As Integer    'looping variable
        Dim dtIncrement As Double 'stretched time increment
        Dim NewHydro As InflowHydrographStruct
        Dim XNewHydro As Double    'The total time for the breach hydrograph
        Dim LastNewDuration As Double 'The last duration of the new hydrograph
        Dim CurFlow As Double
        Dim XOldHydro() As Double
        Dim IncreasingX As Double
        Dim OldDuration1 As Double
        Dim OldDuration2 As Double
        Dim OldFlow1 As Double
        Dim OldFlow2 As Double
        Dim IndexOldStart As Integer

        ' The interval in seconds is refreshed from the Interval code first, because every time
        ' value below is built from it. A code that GetInflowIntervalInSeconds does not list gives
        ' 0.
        TransformedHydrograph.IntervalInSeconds = GetInflowIntervalInSeconds(TransformedHydrograph.Interval)

        'Find the original max flow
        Dim OrigPeakFlow As Double = -901
        ' The original peak is measured here, before the Flows array is replaced further down.
        If McBreach.PreservePeakFlow Then
            For i = 0 To TransformedHydrograph.nFlows - 1
                If TransformedHydrograph.Flows(i) > OrigPeakFlow Then
                    OrigPeakFlow = TransformedHydrograph.Flows(i)
                End If
            Next i
        End If

        ' Assigning the structure copies its fields, but NewHydro.Flows and
        ' TransformedHydrograph.Flows then refer to the same array. The plain ReDim below gives
        ' TransformedHydrograph a new array, so NewHydro keeps the original values for the
        ' interpolation.
        NewHydro = TransformedHydrograph
        ' An undefined multiplier is treated as 1, which leaves the durations as they are.
        If DurationMult = UndefinedDouble Then
            ' A multiplier of 1 gives an old-sample spacing equal to the original interval, so the
            ' interpolation below reproduces the old values.
            DurationMult = 1
        End If
        ' dtIncrement is the spacing of the old samples after stretching. For example, a "1HOUR"
        ' hydrograph with multiplier 2 puts the old samples 7200 s apart, and with multiplier 0.5
        ' it puts them 1800 s apart.
        dtIncrement = TransformedHydrograph.IntervalInSeconds * DurationMult  'Multiply increment by the Duration Multiplier

        'Create XOldHydro and XNewHydro
        ReDim XOldHydro(NewHydro.nFlows - 1)
        ' XOldHydro(i) is the stretched time of old sample i, with sample 0 at time 0.
        For i = 0 To NewHydro.nFlows - 1
            XOldHydro(i) = dtIncrement * i
        Next i

        'Determine XNewHydro
        XNewHydro = XOldHydro(NewHydro.nFlows - 1)
        'Determine the number of values to populate into the NewHydro.flows() array
        i = 0
        ' IndexOldStart counts the new samples, at the original interval, that fall before the
        ' stretched end time. Example: five flows at 3600 s with multiplier 2 end at 4 * 7200 =
        ' 28800 s, and Ceiling(28800 / 3600) gives 8.
        IndexOldStart = CInt(Math.Ceiling(XNewHydro / TransformedHydrograph.IntervalInSeconds))
        TransformedHydrograph.nFlows = IndexOldStart

        'This section added due to a problem with unsteady flows with hydrographs that have a long rise and fall.  The peak flow was being truncated and it was producing a lower peak flow.
        'check that not less than the original hydrograph used to input the HEC-RAS model
        If TransformedHydrograph.nFlows < McBreach.Flows.InflowHydrograph(McBreach.Flows.SelectedHydrograph).nFlows Then
            ' The lower bound comes from the selected hydrograph in McBreach.Flows, so the flow
            ' file must already be read and SelectedHydrograph set. A compressed hydrograph is
            ' extended with its last value rather than left shorter than its original length.
            TransformedHydrograph.nFlows = McBreach.Flows.InflowHydrograph(McBreach.Flows.SelectedHydrograph).nFlows
        End If

        ' In the example above, a count of 8 becomes 10.
        TransformedHydrograph.nFlows = Math.Ceiling(TransformedHydrograph.nFlows / 10) * 10 'this will ensure that the nFlows is always a multiple of ten
        ' ReDim without Preserve gives a new array; the loop below assigns every element of it.
        ReDim TransformedHydrograph.Flows(TransformedHydrograph.nFlows - 1)

        'Create the new transformed hydrograph
        For i = 0 To TransformedHydrograph.nFlows - 1
            ' Samples before IndexOldStart are interpolated. The later ones, added by the two
            ' length rules above, repeat the last interpolated flow.
            If i < IndexOldStart Then 'Find the next bracket index
                IncreasingX = (TransformedHydrograph.IntervalInSeconds * i) 'Time in seconds relative to start of hydrograph according to original time intervals
                For j = 0 To NewHydro.nFlows - 1
                    ' XOldHydro(0) is 0 and IncreasingX is never negative, so the first match has
                    ' j of at least 1 and j - 1 is a valid index. Because i is below
                    ' IndexOldStart, IncreasingX stays below the last stretched time, so a match
                    ' always exists.
                    If XOldHydro(j) > IncreasingX Then 'Find the first x value in X2Hydro that is greater than the probability at this point
                        OldDuration1 = XOldHydro(j - 1)
                        OldDuration2 = XOldHydro(j)
                        OldFlow1 = NewHydro.Flows(j - 1)
                        OldFlow2 = NewHydro.Flows(j)
                        'New Flow value = OldFlow1 + (incremental time / old duration interval) 
                        CurFlow = OldFlow1 + (IncreasingX - OldDuration1) * ((OldFlow2 - OldFlow1) / (OldDuration2 - OldDuration1))
                        TransformedHydrograph.Flows(i) = CurFlow
                        ' LastNewDuration holds the most recent interpolated flow, not a duration,
                        ' and it fills the tail; in the trace above, indices 8 and 9 both get 5.
                        LastNewDuration = CurFlow
                        Exit For
                    End If
                Next j
            Else
                TransformedHydrograph.Flows(i) = LastNewDuration
            End If
        Next i

        'Now that the hydrograph has been transformed, make sure that the original peak flow is preserved if requested
        Dim newPeakFlow As Double
        Dim newPeakI As Integer
        ' Interpolation can miss the old peak when it falls between new sample times. Example:
        ' flows 0, 10, 20, 10, 0 at 3600 s with multiplier 1.25 give 16 at both i = 2 and i = 3.
        ' The strict > keeps the first of these, so index 2 is set back to 20, and only that one
        ' sample changes.
        If McBreach.PreservePeakFlow Then
            newPeakFlow = -901
            For i = 0 To TransformedHydrograph.nFlows - 1
                If TransformedHydrograph.Flows(i) > newPeakFlow Then
                    newPeakFlow = TransformedHydrograph.Flows(i)
                    newPeakI = i
                End If
            Next i

            TransformedHydrograph.Flows(newPeakI) = OrigPeakFlow
        End If


    End Sub

    ''' <summary>
    ''' Copies one hydrograph into another with a newly allocated Flows array, so later edits or a
    ''' ReDim on NewHyd leave OldHyd's values alone. A plain structure assignment would share the
    ''' array instead. OldHyd.Flows must hold at least nFlows values, and a count of 0 yields an
    ''' empty array.
    ''' </summary>
    Public Sub SetOneHydrographStructToAnother(ByRef NewHyd As InflowHydrographStruct, OldHyd As InflowHydrographStruct)
        Dim i As Integer
        NewHyd.nFlows = OldHyd.nFlows
        ReDim NewHyd.Flows(NewHyd.nFlows - 1)
        For i = 0 To NewHyd.nFlows - 1
            NewHyd.Flows(i) = OldHyd.Flows(i)
        Next i
        NewHyd.Interval = OldHyd.Interval
        NewHyd.IntervalInSeconds = OldHyd.IntervalInSeconds
        NewHyd.Location = OldHyd.Location
        NewHyd.Name = OldHyd.Name
        NewHyd.Type = OldHyd.Type
    End Sub
    ''' <summary>
    ''' Maps the HEC-RAS interval codes to seconds, taking a month as 31 days and a year as 365
    ''' days. Matching is exact and case-sensitive, and a code that is not listed leaves the result
    ''' at 0, the default of a Double function.
    ''' </summary>
    Public Function GetInflowIntervalInSeconds(ByVal strInterval As String) As Double
        Select Case strInterval
            Case "1SEC"
                GetInflowIntervalInSeconds = 1
            Case "2SEC"
                GetInflowIntervalInSeconds = 2
            Case "3SEC"
                GetInflowIntervalInSeconds = 3
            Case "4SEC"
                GetInflowIntervalInSeconds = 4
            Case "5SEC"
                GetInflowIntervalInSeconds = 5
            Case "6SEC"
                GetInflowIntervalInSeconds = 6
            Case "10SEC"
                GetInflowIntervalInSeconds = 10
            Case "12SEC"
                GetInflowIntervalInSeconds = 12
            Case "15SEC"
                GetInflowIntervalInSeconds = 15
            Case "20SEC"
                GetInflowIntervalInSeconds = 20
            Case "30SEC"
                GetInflowIntervalInSeconds = 30
            Case "1MIN"
                GetInflowIntervalInSeconds = 1 * 60
            Case "2MIN"
                GetInflowIntervalInSeconds = 2 * 60
            Case "3MIN"
                GetInflowIntervalInSeconds = 3 * 60
            Case "4MIN"
                GetInflowIntervalInSeconds = 4 * 60
            Case "5MIN"
                GetInflowIntervalInSeconds = 5 * 60
            Case "6MIN"
                GetInflowIntervalInSeconds = 6 * 60
            Case "10MIN"
                GetInflowIntervalInSeconds = 10 * 60
            Case "12MIN"
                GetInflowIntervalInSeconds = 12 * 60
            Case "15MIN"
                GetInflowIntervalInSeconds = 15 * 60
            Case "20MIN"
                GetInflowIntervalInSeconds = 20 * 60
            Case "30MIN"
                GetInflowIntervalInSeconds = 30 * 60
            Case "1HOUR"
                GetInflowIntervalInSeconds = 1 * 60 * 60 'minutes times seconds per minute
            Case "2HOUR"
                GetInflowIntervalInSeconds = 2 * 60 * 60
            Case "3HOUR"
                GetInflowIntervalInSeconds = 3 * 60 * 60
            Case "4HOUR"
                GetInflowIntervalInSeconds = 4 * 60 * 60
            Case "6HOUR"
                GetInflowIntervalInSeconds = 6 * 60 * 60
            Case "8HOUR"
                GetInflowIntervalInSeconds = 8 * 60 * 60
            Case "12HOUR"
                GetInflowIntervalInSeconds = 12 * 60 * 60
            Case "1DAY"
                GetInflowIntervalInSeconds = 1 * 24 * 60 * 60
            Case "1WEEK"
                GetInflowIntervalInSeconds = 1 * 7 * 24 * 60 * 60
            Case "1MON"
                GetInflowIntervalInSeconds = 31 * 24 * 60 * 60
            Case "1YEAR"
                GetInflowIntervalInSeconds = 365 * 24 * 60 * 60

        End Select
    End Function

    ''' <summary>
    ''' Rebuilds McBreach from the project file. The record is first replaced by an empty structure,
    ''' so any key missing from the file stays at its type default (0, Nothing or False) instead of
    ''' the values SetVariableDefaults sets. Each line is split at its first "=" into the globals ID
    ''' and DataLine and compared with the labels SaveMcBreachtoFile writes; unknown keys are
    ''' ignored. After the loop PickUnits runs with the SIUnits value just read. A missing file
    ''' makes FileOpen throw to the caller.
    ''' </summary>
    Public Sub LoadMcBreachToMemory()
        Dim FN As Short
        Dim C As clsStringEditors
        Dim ErrMessage As String

        Dim EmptyMcBreach As New McBreachStruct
        McBreach = EmptyMcBreach

        'Hydrology
        FN = FreeFile()
        C = New clsStringEditors
        ErrMessage = "There is no existing file to load."
        FileOpen(FN, McBreachFile, OpenMode.Input, OpenAccess.Read)
        Do While Not EOF(FN)
            DataLine = LineInput(FN)
            Length = Len(DataLine)
            EqualLoc = InStr(DataLine, "=")
            If EqualLoc <> 0 Then
                ID = Left(DataLine, EqualLoc - 1)
                ' Example: "Sample Size=100" has length 15 and "=" at position 12, so ID is
                ' "Sample Size" and DataLine is the last 3 characters, "100". Everything after the
                ' first "=" is kept, so a value may itself contain "=".
                DataLine = Right(DataLine, Length - EqualLoc)
            Else
                ' Lines without "=", such as the block headings, get an empty ID, which no branch
                ' matches.
                DataLine = RTrim(DataLine)
                ID = ""
            End If

            If ID = "Open Last File on Startup" Then
                ' Boolean and several Integer fields take the text directly through VB's implicit
                ' conversion, so "True" and "False" load as Booleans. Other numeric fields go
                ' through the clsStringEditors parsing methods.
                OpenLastFile = DataLine
            ElseIf ID = "Show RAS During Computations" Then
                ShowRAS = DataLine
            ElseIf ID = "Limit Piping Elevation to Breach Invert Elevation" Then
                LimitPipingEl = DataLine

            ElseIf ID = "McBreach Project Name" Then
                McBreach.McBreachProject = DataLine
            ElseIf ID = "McBreach Project Path" Then
                McBreach.McBreachPath = DataLine
                ' The combined path uses the project name read earlier, so the name line must come
                ' before the path line in the file, as SaveMcBreachtoFile writes them. The output
                ' and RAS paths below follow the same rule.
                McBreach.McBreachPathProject = McBreach.McBreachPath & McBreach.McBreachProject
            ElseIf ID = "McBreach SI Units?" Then
                SIUnits = DataLine
            ElseIf ID = "Failure Mode" Then
                ' The value is parsed as a Single and then stored in a String field.
                McBreach.FailureMode = C.SingleVal(DataLine)
            ElseIf ID = "Exceedance Base" Then
                McBreach.ExceedanceBase = C.SingleVal(DataLine)
            ElseIf ID = "Exceedance Target" Then
                McBreach.ExceedanceTarget = C.DoubleVal(DataLine)
            ElseIf ID = "Sample Size" Then
                McBreach.SampleSize = C.IntegerVal(DataLine)
            ElseIf ID = "Sample Method" Then
                McBreach.SampleMethod = C.IntegerVal(DataLine)

            ElseIf ID = "Sample File to Read" Then
                McBreach.SampleFileToRead = DataLine
            ElseIf ID = "Sample Input File" Then
                McBreach.SampleInputFile = DataLine
            ElseIf ID = "Preserve Peak Flow" Then
                McBreach.PreservePeakFlow = DataLine
            ElseIf ID = "Write Sample File" Then
                McBreach.WriteSampleFile = DataLine

            ElseIf ID = "Dam Crest Elevation" Then
                McBreach.DamCrestEl = C.DoubleVal(DataLine)
            ElseIf ID = "Monolith Width" Then
                McBreach.MonolithWidth = C.DoubleVal(DataLine)

            ElseIf ID = "Number of Iterations" Then
                McBreach.Iterations = DataLine
            ElseIf ID = "Output File Name" Then
                McBreach.OutputName = DataLine
            ElseIf ID = "Output File Path" Then
                McBreach.OutputPath = DataLine
                McBreach.OutputPathName = McBreach.OutputPath & McBreach.OutputName

            ElseIf ID = "RAS Project Name" Then
                McBreach.RASProjectName = DataLine
            ElseIf ID = "RAS Path" Then
                McBreach.RASProjectPath = DataLine
                McBreach.RASProjectNamePath = McBreach.RASProjectPath & McBreach.RASProjectName
            ElseIf ID = "RAS Plan" Then
                McBreach.PlanSelect = DataLine
            ElseIf ID = "RAS Plan ID" Then
                McBreach.PlanSelectID = DataLine
            ElseIf ID = "RAS Dam" Then
                McBreach.RasDamID = DataLine

            ElseIf ID = "    InvMode" Then
                McBreach.InvProbType.Mode = DataLine
            ElseIf ID = "    InvProbFunc" Then
                McBreach.InvProbType.ProbFunc = DataLine
            ElseIf ID = "    InvMinRange" Then
                McBreach.InvProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    InvMaxRange" Then
                McBreach.InvProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    InvMean" Then
                McBreach.InvProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    InvStdDev" Then
                McBreach.InvProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    InvValue" Then
                McBreach.InvProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    InvnProbClasses" Then
                McBreach.InvProbType.nProbClasses = DataLine
            ElseIf ID = "    BMode" Then
                McBreach.BProbType.Mode = DataLine
            ElseIf ID = "    BProbFunc" Then
                McBreach.BProbType.ProbFunc = DataLine
            ElseIf ID = "    BMinRange" Then
                McBreach.BProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    BMaxRange" Then
                McBreach.BProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    BMean" Then
                McBreach.BProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    BStdDev" Then
                McBreach.BProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    BValue" Then
                McBreach.BProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    BnProbClasses" Then
                McBreach.BProbType.nProbClasses = DataLine
            ElseIf ID = "    BMultOfHeight" Then
                McBreach.BProbType.MultipleOfBreachHeight = DataLine
            ElseIf ID = "    CrestElevation" Then
                McBreach.BProbType.CrestElevation = C.DoubleVal(DataLine)
            ElseIf ID = "    MonolithWidth" Then
                McBreach.BProbType.MonolithWidth = C.DoubleVal(DataLine)

            ElseIf ID = "    LSSMode" Then
                McBreach.LSSProbType.Mode = DataLine
            ElseIf ID = "    LSSProbFunc" Then
                McBreach.LSSProbType.ProbFunc = DataLine
            ElseIf ID = "    LSSMinRange" Then
                McBreach.LSSProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    LSSMaxRange" Then
                McBreach.LSSProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    LSSMean" Then
                McBreach.LSSProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    LSSStdDev" Then
                McBreach.LSSProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    LSSValue" Then
                McBreach.LSSProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    LSSnProbClasses" Then
                McBreach.LSSProbType.nProbClasses = DataLine

            ElseIf ID = "    RSSMode" Then
                McBreach.RSSProbType.Mode = DataLine
            ElseIf ID = "    RSSProbFunc" Then
                McBreach.RSSProbType.ProbFunc = DataLine
            ElseIf ID = "    RSSMinRange" Then
                McBreach.RSSProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    RSSMaxRange" Then
                McBreach.RSSProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    RSSMean" Then
                McBreach.RSSProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    RSSStdDev" Then
                McBreach.RSSProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    RSSValue" Then
                McBreach.RSSProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    RSSnProbClasses" Then
                McBreach.RSSProbType.nProbClasses = DataLine

            ElseIf ID = "    TfMode" Then
                McBreach.TfProbType.Mode = DataLine
            ElseIf ID = "    TfProbFunc" Then
                McBreach.TfProbType.ProbFunc = DataLine
            ElseIf ID = "    TfMinRange" Then
                McBreach.TfProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    TfMaxRange" Then
                McBreach.TfProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    TfMean" Then
                McBreach.TfProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    TfStdDev" Then
                McBreach.TfProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    TfValue" Then
                McBreach.TfProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    TfnProbClasses" Then
                McBreach.TfProbType.nProbClasses = DataLine
            ElseIf ID = "    TfMultOfWidth" Then
                McBreach.TfProbType.UseErosionRateForFormationTime = DataLine

            ElseIf ID = "    InitMode" Then
                McBreach.InitProbType.Mode = DataLine
            ElseIf ID = "    InitProbFunc" Then
                McBreach.InitProbType.ProbFunc = DataLine
            ElseIf ID = "    InitMinRange" Then
                McBreach.InitProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    InitMaxRange" Then
                McBreach.InitProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    InitMean" Then
                McBreach.InitProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    InitStdDev" Then
                McBreach.InitProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    InitValue" Then
                McBreach.InitProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    InitnProbClasses" Then
                McBreach.InitProbType.nProbClasses = DataLine

            ElseIf ID = "    CdMode" Then
                McBreach.CdProbType.Mode = DataLine
            ElseIf ID = "    CdProbFunc" Then
                McBreach.CdProbType.ProbFunc = DataLine
            ElseIf ID = "    CdMinRange" Then
                McBreach.CdProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    CdMaxRange" Then
                McBreach.CdProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    CdMean" Then
                McBreach.CdProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    CdStdDev" Then
                McBreach.CdProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    CdValue" Then
                McBreach.CdProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    CdnProbClasses" Then
                McBreach.CdProbType.nProbClasses = DataLine

            ElseIf ID = "    ProgMode" Then
                McBreach.ProgProbType.Mode = DataLine
            ElseIf ID = "    ProgProbFunc" Then
                McBreach.ProgProbType.ProbFunc = DataLine
            ElseIf ID = "    ProgMinRange" Then
                McBreach.ProgProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    ProgMaxRange" Then
                McBreach.ProgProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    ProgMean" Then
                McBreach.ProgProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    ProgStdDev" Then
                McBreach.ProgProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    ProgValue" Or ID = "    ProgInvValue" Then
                ' A "ProgInvValue" label is accepted as well, so files that use either name load
                ' into ProgProbType.Value.
                McBreach.ProgProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    ProgType" Then
                McBreach.ProgProbType.Type = C.IntegerVal(DataLine)
            ElseIf ID = "    PrognProbClasses" Then
                McBreach.ProgProbType.nProbClasses = DataLine

                'Piping Lines
            ElseIf ID = "    CPipeMode" Then
                McBreach.CpipeProbType.Mode = DataLine
            ElseIf ID = "    CPipeProbFunc" Then
                McBreach.CpipeProbType.ProbFunc = DataLine
            ElseIf ID = "    CPipeMinRange" Then
                McBreach.CpipeProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    CPipeMaxRange" Then
                McBreach.CpipeProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    CPipeMean" Then
                McBreach.CpipeProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    CPipeStdDev" Then
                McBreach.CpipeProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    CPipeValue" Then
                McBreach.CpipeProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    CPipenProbClasses" Then
                McBreach.CpipeProbType.nProbClasses = DataLine

            ElseIf ID = "    ElPipeMode" Then
                McBreach.ElPipeProbType.Mode = DataLine
            ElseIf ID = "    ElPipeProbFunc" Then
                McBreach.ElPipeProbType.ProbFunc = DataLine
            ElseIf ID = "    ElPipeMinRange" Then
                McBreach.ElPipeProbType.MinRange = C.DoubleVal(DataLine)
            ElseIf ID = "    ElPipeMaxRange" Then
                McBreach.ElPipeProbType.MaxRange = C.DoubleVal(DataLine)
            ElseIf ID = "    ElPipeMean" Then
                McBreach.ElPipeProbType.Mean = C.DoubleVal(DataLine)
            ElseIf ID = "    ElPipeStdDev" Then
                McBreach.ElPipeProbType.StdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    ElPipeValue" Then
                McBreach.ElPipeProbType.Value = C.DoubleVal(DataLine)
            ElseIf ID = "    ElPipenProbClasses" Then
                McBreach.ElPipeProbType.nProbClasses = DataLine

                'Flow Values
            ElseIf ID = "    NumberInflowHydrographs" Then
                McBreach.Flows.nInflowHydrographs = DataLine
            ElseIf ID = "    SelectedInflowIndex" Then
                ' This is an index into InflowHydrograph, which ReadFlowFile rebuilds starting at
                ' 1, so it only has meaning once that file has been read again.
                McBreach.Flows.SelectedHydrograph = DataLine
            ElseIf ID = "    SelectedInflowName" Then
                McBreach.Flows.SelectedHydrographName = DataLine

            ElseIf ID = "    UseFlowMultiplier" Then
                McBreach.Flows.UseFlowMultiplier = DataLine
            ElseIf ID = "    FlowMode" Then
                McBreach.Flows.FlowMode = C.IntegerVal(DataLine)
            ElseIf ID = "    FlowDistribution" Then
                McBreach.Flows.FlowDist = C.IntegerVal(DataLine)
            ElseIf ID = "    FlowMin" Then
                McBreach.Flows.FlowMin = C.DoubleVal(DataLine)
            ElseIf ID = "    FlowMax" Then
                McBreach.Flows.FlowMax = C.DoubleVal(DataLine)
            ElseIf ID = "    FlowMean" Then
                McBreach.Flows.FlowMean = C.DoubleVal(DataLine)
            ElseIf ID = "    FlowStdDev" Then
                McBreach.Flows.FlowStdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    FlowValue" Then
                McBreach.Flows.FlowValue = C.DoubleVal(DataLine)

            'Duration Values
            ElseIf ID = "    UseDurationMultiplier" Then
                McBreach.Flows.UseDurationMultiplier = DataLine
            ElseIf ID = "    DurationMode" Then
                McBreach.Flows.DurationMode = C.IntegerVal(DataLine)
            ElseIf ID = "    DurationDistribution" Then
                McBreach.Flows.DurationDist = C.IntegerVal(DataLine)
            ElseIf ID = "    DurationMin" Then
                McBreach.Flows.DurationMin = C.DoubleVal(DataLine)
            ElseIf ID = "    DurationMax" Then
                McBreach.Flows.DurationMax = C.DoubleVal(DataLine)
            ElseIf ID = "    DurationMean" Then
                McBreach.Flows.DurationMean = C.DoubleVal(DataLine)
            ElseIf ID = "    DurationStdDev" Then
                McBreach.Flows.DurationStdDev = C.DoubleVal(DataLine)
            ElseIf ID = "    DurationValue" Then
                McBreach.Flows.DurationValue = C.DoubleVal(DataLine)

            End If
        Loop

        FileClose(FN)

        ' PickUnits runs after the loop so that it sees the SIUnits value from the file.
        PickUnits()
        ' The freshly loaded record is marked as saved.
        McBreachSaved = True
    End Sub
    ''' <summary>
    ''' Writes the drawn samples as comma-separated rows to McBreachFile &amp; ".smp": a header,
    ''' then one row per realization from 1 to BOut.SampleSize, in the column order
    ''' ReadFromSampleFile expects. Every other parameter's Sample array is read at the same
    ''' indexes, so each must hold at least BOut.SampleSize + 1 elements. Values are rounded to two
    ''' decimals and the piping coefficient to three. The two multiplier columns are left empty when
    ''' their multiplier is off, which keeps twelve columns in every row.
    ''' </summary>
    Public Sub WriteSampleFile()
        Dim Inv As String
        Dim B As String
        Dim LSS As String
        Dim RSS As String
        Dim Tf As String
        Dim Init As String
        Dim Cd As String
        Dim Prog As String
        Dim Cpipe As String
        Dim ElPipe As String
        Dim Inflowmult As String
        Dim InflowDur As String
        Dim SR1 As System.IO.StreamWriter
        Dim RASPlanFileToWrite As String
        Dim c As clsStringEditors
        Dim i As Integer

        RASPlanFileToWrite = McBreachFile & ".smp"
        ' The StreamWriter replaces any existing .smp file.
        SR1 = New System.IO.StreamWriter(RASPlanFileToWrite)
        c = New clsStringEditors

        SR1.WriteLine("Inv, B, LSS, RSS, Tf, Init, Cd, Prog, CPipe, ElPipe, InflowMult, InflowDur")
        With McBreach.Out
            For i = 1 To .BOut.SampleSize
                Inv = c.StringValFromDouble(Math.Round(.InvOut.Sample(i), 2))
                B = c.StringValFromDouble(Math.Round(.BOut.Sample(i), 2))
                LSS = c.StringValFromDouble(Math.Round(.LSSOut.Sample(i), 2))
                RSS = c.StringValFromDouble(Math.Round(.RSSOut.Sample(i), 2))
                Tf = c.StringValFromDouble(Math.Round(.TfOut.Sample(i), 2))
                Init = c.StringValFromDouble(Math.Round(.InitOut.Sample(i), 2))
                Cd = c.StringValFromDouble(Math.Round(.CdOut.Sample(i), 2))
                Prog = c.StringValFromDouble(Math.Round(.ProgOut.Sample(i), 2))
                Cpipe = c.StringValFromDouble(Math.Round(.CpipeOut.Sample(i), 3))
                ElPipe = c.StringValFromDouble(Math.Round(.ElPipeOut.Sample(i), 2))
                If McBreach.Flows.UseFlowMultiplier Then
                    Inflowmult = c.StringValFromDouble(Math.Round(.InflowMultOut.Sample(i), 2))
                Else
                    Inflowmult = ""
                End If

                If McBreach.Flows.UseDurationMultiplier Then
                    InflowDur = c.StringValFromDouble(Math.Round(.InflowDurationOut.Sample(i), 2))
                Else
                    InflowDur = ""
                End If
                SR1.WriteLine(Inv & "," & B & "," & LSS & "," & RSS & "," & Tf & "," & Init & "," & Cd & "," & Prog & "," & Cpipe & "," & ElPipe & "," & Inflowmult & "," & InflowDur)
            Next i
        End With
        SR1.Close()
    End Sub

    ''' <summary>
    ''' Loads sample sets into McBreach.Out. The header line is skipped and every Sample array is
    ''' reset to a single unused element at index 0. Each data row then grows all twelve arrays by
    ''' one and stores its fields 1 to 12. Example: a header plus 100 rows leaves i = 100, arrays of
    ''' 101 elements and every SampleSize at 100. BailOut and SampleSizeDifferent are only ever set
    ''' to True here, so the caller must clear them first, and Message is overwritten rather than
    ''' appended to.
    ''' </summary>
    Public Sub ReadFromSampleFile(ByVal SampleFileToRead As String, ByRef NumRealizations As Integer, ByRef BailOut As Boolean, ByRef SampleSizeDifferent As Boolean, ByRef Message As String)
        Dim SR1 As System.IO.StreamReader
        Dim SampleLine As String
        Dim dl() As String = Nothing
        Dim c As New clsStringEditors
        Dim i As Integer
        ' The reader is created before the Try, so a missing file throws to the caller instead of
        ' producing the message below.
        SR1 = New System.IO.StreamReader(SampleFileToRead)
        Try
            SampleLine = SR1.ReadLine   'header line
            With McBreach.Out
                ReDim .InvOut.Sample(0)
                ReDim .BOut.Sample(0)
                ReDim .LSSOut.Sample(0)
                ReDim .RSSOut.Sample(0)
                ReDim .TfOut.Sample(0)
                ReDim .InitOut.Sample(0)
                ReDim .CdOut.Sample(0)
                ReDim .ProgOut.Sample(0)
                ReDim .CpipeOut.Sample(0)
                ReDim .ElPipeOut.Sample(0)
                ReDim .InflowMultOut.Sample(0)
                ReDim .InflowDurationOut.Sample(0)

                SampleLine = SR1.ReadLine
                Do While SampleLine IsNot Nothing
                    ' i starts at 0, so the first row goes to index 1, matching the 1-based loop
                    ' in WriteSampleFile.
                    i = i + 1
                    ReDim Preserve .InvOut.Sample(i)
                    ReDim Preserve .BOut.Sample(i)
                    ReDim Preserve .LSSOut.Sample(i)
                    ReDim Preserve .RSSOut.Sample(i)
                    ReDim Preserve .TfOut.Sample(i)
                    ReDim Preserve .InitOut.Sample(i)
                    ReDim Preserve .CdOut.Sample(i)
                    ReDim Preserve .ProgOut.Sample(i)
                    ReDim Preserve .CpipeOut.Sample(i)
                    ReDim Preserve .ElPipeOut.Sample(i)
                    ReDim Preserve .InflowMultOut.Sample(i)
                    ReDim Preserve .InflowDurationOut.Sample(i)
                    ' ParseString fills dl from index 1, so dl(1) holds the first column, Inv.
                    c.ParseString(SampleLine, dl)
                    .InvOut.Sample(i) = c.DoubleVal(dl(1))
                    .BOut.Sample(i) = c.DoubleVal(dl(2))
                    .LSSOut.Sample(i) = c.DoubleVal(dl(3))
                    .RSSOut.Sample(i) = c.DoubleVal(dl(4))
                    .TfOut.Sample(i) = c.DoubleVal(dl(5))
                    .InitOut.Sample(i) = c.DoubleVal(dl(6))
                    .CdOut.Sample(i) = c.DoubleVal(dl(7))
                    .ProgOut.Sample(i) = c.DoubleVal(dl(8))
                    .CpipeOut.Sample(i) = c.DoubleVal(dl(9))
                    .ElPipeOut.Sample(i) = c.DoubleVal(dl(10))
                    .InflowMultOut.Sample(i) = c.DoubleVal(dl(11))
                    .InflowDurationOut.Sample(i) = c.DoubleVal(dl(12))
                    SampleLine = SR1.ReadLine
                Loop
                SR1.Close()

                .InvOut.SampleSize = i
                .BOut.SampleSize = i
                .LSSOut.SampleSize = i
                .RSSOut.SampleSize = i
                .TfOut.SampleSize = i
                .InitOut.SampleSize = i
                .CdOut.SampleSize = i
                .ProgOut.SampleSize = i
                .CpipeOut.SampleSize = i
                .ElPipeOut.SampleSize = i
                .InflowMultOut.SampleSize = i
                .InflowDurationOut.SampleSize = i

                ' NumRealizations is ByRef, so the caller's sample size takes the file's count.
                If NumRealizations <> i Then
                    NumRealizations = i
                    SampleSizeDifferent = True
                    Message = "The number of sample sets in the sample file is different than the sample size " & "indicated.  The sample size has been changed to match the number of sample sets in the sample file."
                End If

            End With

        Catch ex As Exception
            ' After an error the arrays keep the rows read so far, but the SampleSize fields keep
            ' their earlier values, because the assignments above were not reached.
            SR1.Close()
            MsgBox("Could not read the sample file.  Please check the format of the sample file and try again.")
            BailOut = True
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds McBreach.Flows.InflowHydrograph from an unsteady flow file. Each "Boundary
    ''' Location" line yields a location text. When the next line is "Interval", a hydrograph is
    ''' added with that interval, location and type, and the title line is skipped. Flow values are
    ''' then read in eight-character columns until a line whose first column is not numeric.
    ''' Hydrographs are numbered from 1 because the count is raised before the array grows, leaving
    ''' element 0 empty, while the flows inside each hydrograph start at index 0.
    ''' </summary>
    Public Sub ReadFlowFile(ByVal FlowFile As String)
        Dim SR1 As System.IO.StreamReader
        Dim OneLine As String
        Dim fields() As String = Nothing
        Dim c As New clsStringEditors
        Dim NumSub As Integer
        Dim Interval As String = Nothing
        Dim LocationStr As String = Nothing
        Dim TypeStr As String = Nothing
        Dim i As Integer

        SR1 = New System.IO.StreamReader(FlowFile)

        With McBreach.Flows
            .nInflowHydrographs = 0
            ' The list is reset to one empty element, so hydrographs from an earlier read are
            ' discarded.
            ReDim .InflowHydrograph(.nInflowHydrographs)

            OneLine = SR1.ReadLine
            Do While OneLine IsNot Nothing
                If c.TrimEqAfter(OneLine) = "Boundary Location" Then
                    c.ParseString(OneLine, fields)  '"Boundary Location", key, RM, subRM, 6 blanks, "2D FlowArea Name", then blanks, then "2D FlowArea Connection Name"
                    ' A cross section is recognized by a non-blank field 2. Its location becomes
                    ' "river, reach, station", with the key text stripped from field 1, which is
                    ' the same form InflowDataExists and ReWriteFlowFile build and compare with
                    ' SelectedHydrographName.
                    If Trim(fields(2)) <> "" Then                      'Cross Section
                        LocationStr = Trim(c.TrimEqBefore(fields(1))) & ", " & Trim(fields(2)) & ", " & Trim(fields(3))
                        TypeStr = "Cross Section"
                    ElseIf Trim(fields(6)) <> "" Then   'Can be Storage Area or 2D Hydralic Connection
                        ' A non-blank field 8 adds the connection name after the area name,
                        ' separated by ", ".
                        If Trim(fields(8)) = "" Then
                            LocationStr = Trim(fields(6))
                            TypeStr = "Storage Area"
                        Else
                            LocationStr = Trim(fields(6)) & ", " & Trim(fields(8))
                            TypeStr = "2D Area BC Line"
                        End If

                    End If
                    ' The line after Boundary Location decides whether a hydrograph follows;
                    ' boundaries of other kinds add nothing.
                    OneLine = SR1.ReadLine

                    If c.TrimEqAfter(OneLine) = "Interval" Then
                        Interval = c.TrimEqBefore(OneLine)
                        .nInflowHydrographs = .nInflowHydrographs + 1
                        ' Growing to the new count keeps element 0 unused and puts this hydrograph
                        ' at the highest index.
                        ReDim Preserve .InflowHydrograph(.nInflowHydrographs)
                        With .InflowHydrograph(.nInflowHydrographs)
                            .Interval = Interval
                            .Location = LocationStr      'this is the location in the HEC-RAS model that the hydrograph is at (i.e. cross section, storage area, ...
                            .Type = TypeStr
                            OneLine = SR1.ReadLine 'this would be the title or "Flow Hydrograph="
                            .nFlows = 0
                            ReDim .Flows(.nFlows)
                            OneLine = SR1.ReadLine 'this would be the first line of the hydrograph or if it is "DSS Path=" then there is no hydrograph
                            ' NumSub is the number of columns on the line, and fields is indexed
                            ' from 0 here, unlike with ParseString.
                            NumSub = c.ParseStringbyEights(OneLine, fields)
                            Do Until Not IsNumeric(Trim(fields(0)))
                                ' Example: with ten values per row and 25 flows, the passes add
                                ' 10, 10 and 5, ending with nFlows 25 and Flows indexed 0 to 24.
                                ReDim Preserve .Flows(.nFlows + NumSub - 1)
                                For i = 1 To NumSub
                                    ' Each text field is converted to Double by the assignment.
                                    .Flows(.nFlows + i - 1) = fields(i - 1) 'subtract one from i to account for the fact that arrays start at zero
                                Next i
                                .nFlows = .nFlows + NumSub
                                OneLine = SR1.ReadLine
                                NumSub = c.ParseStringbyEights(OneLine, fields)
                            Loop
                        End With
                    End If

                End If

                OneLine = SR1.ReadLine
            Loop

            SR1.Close()
        End With
    End Sub
    ''' <summary>
    ''' Returns the largest of Flows(0) to Flows(nFlows - 1), seeded with the first value so that
    ''' negative flows are still compared correctly. With nFlows 0 the loop does not run and the
    ''' result is 0.
    ''' </summary>
    Public Function GetPeakInflowValue(ByVal InflowHydrograph As InflowHydrographStruct) As Double
        Dim i As Integer
        With InflowHydrograph
            For i = 0 To .nFlows - 1
                If i = 0 Then
                    GetPeakInflowValue = InflowHydrograph.Flows(i)
                ElseIf InflowHydrograph.Flows(i) > GetPeakInflowValue Then
                    GetPeakInflowValue = InflowHydrograph.Flows(i)
                End If
            Next i
        End With
    End Function


    ''' <summary>
    ''' For the boundary whose location equals McBreach.Flows.SelectedHydrographName, checks that
    ''' its hydrograph line gives a count other than 0 or blank, and that its "Use DSS" line is not
    ''' True. Each failed check sets the result to False and appends a paragraph to Message, so
    ''' several problems are reported together and the caller must clear Message. Location returns
    ''' the last boundary location parsed.
    ''' </summary>
    Public Function InflowDataExists(ByRef Location As String, ByVal FlowFile As String, ByRef Message As String) As Boolean
        Dim SR1 As New System.IO.StreamReader(FlowFile)
        Dim c As New clsStringEditors
        Dim OneLine As String
        Dim fields() As String = Nothing

        InflowDataExists = True
        OneLine = SR1.ReadLine
        Do While OneLine IsNot Nothing
            If c.TrimEqAfter(OneLine) = "Boundary Location" Then
                c.ParseString(OneLine, fields)  '"Boundary Location", key, RM, subRM, 6 blanks, "2D FlowArea Name", then blanks, then "2D FlowArea Connection Name"
                If Trim(fields(2)) <> "" Then                      'Cross Section
                    Location = Trim(c.TrimEqBefore(fields(1))) & ", " & Trim(fields(2)) & ", " & Trim(fields(3))
                ElseIf Trim(fields(6)) <> "" Then   'Can be Storage Area or 2D Hydralic Connection
                    If Trim(fields(8)) = "" Then
                        Location = Trim(fields(6))
                    Else
                        Location = Trim(fields(6)) & ", " & Trim(fields(8))
                    End If

                End If

                If Location = McBreach.Flows.SelectedHydrographName Then
                    'Look for inflow
                    Do While InStr(OneLine, "low Hydrograph") = 0
                        ' Reads forward to the first line containing "low Hydrograph"; the text
                        ' after its "=" is taken as the value count.
                        OneLine = SR1.ReadLine
                    Loop
                    ' A VB string compared with Nothing is equal when it is empty, so a blank
                    ' count also counts as no data.
                    If Trim(c.TrimEqBefore(OneLine)) = "0" Or c.TrimEqBefore(OneLine) = Nothing Then
                        InflowDataExists = False
                        Message = Message & "The inflow boundary condition at " & Location & " appears to not have any inflow data entered.  Please check your HEC-RAS flow file." & vbNewLine & vbNewLine
                    End If

                    'Check whether the inflow references a DSS file
                    Do While InStr(OneLine, "Use DSS") = 0
                        ' The DSS flag is searched for from the hydrograph line onward, so it must
                        ' come after the hydrograph in the file.
                        OneLine = SR1.ReadLine
                    Loop
                    If c.TrimEqBefore(OneLine) = "True" Then
                        InflowDataExists = False
                        Message = Message & "The inflow boundary condition at " & Location & " appears to refernce a DSS file.  McBreach can only run probability on inflow hydrographs that are entered directly into the unsteady flow editor (not DSS files).  Go to your HEC-RAS flow file and make sure that it is not referencing a DSS file." & vbNewLine & vbNewLine
                    End If

                End If

            End If
            OneLine = SR1.ReadLine
        Loop

        SR1.Close()

    End Function

    ''' <summary>
    ''' Copies the flow file to a ".tmp" file and renames it back, replacing only the selected
    ''' hydrograph. After a Boundary Location line, if the next line is "Interval" and the location
    ''' equals SelectedHydrographName, the Interval line is copied and the header after it is
    ''' rewritten with the new count. The transformed flows are then written ten per line, and the
    ''' old lines are dropped up to "DSS Path=" or "Flow Hydrograph Slope". Unlike SetBreachData,
    ''' this routine adds the dot before RASFlowFileNum itself.
    ''' </summary>
    Public Sub ReWriteFlowFile(ByVal RASPathProjNoExt As String, ByVal RASFlowFileNum As String, ByVal TransformedHydrograph As InflowHydrographStruct)
        Dim SR1 As System.IO.StreamReader
        Dim SR2 As System.IO.StreamWriter
        Dim RASFlowFileTemp As String
        Dim RASFlowFileToWrite As String
        Dim OneLine As String
        Dim fields() As String = Nothing
        Dim c As New clsStringEditors
        Dim LocationStr As String = Nothing
        Dim i As Integer

        RASFlowFileTemp = RASPathProjNoExt & "." & RASFlowFileNum & ".tmp"
        RASFlowFileToWrite = RASPathProjNoExt & "." & RASFlowFileNum

        SR1 = New System.IO.StreamReader(RASPathProjNoExt & "." & RASFlowFileNum)
        SR2 = New System.IO.StreamWriter(RASFlowFileTemp)

        OneLine = SR1.ReadLine
        Do While OneLine IsNot Nothing
            If c.TrimEqAfter(OneLine) = "Boundary Location" Then
                c.ParseString(OneLine, fields)  '"Boundary Location", key, RM, subRM, 6 blanks, 2D FlowArea Name, then blanks, then "2D FlowArea Connection Name"
                If Trim(fields(2)) <> "" Then                       'Cross Section
                    LocationStr = Trim(c.TrimEqBefore(fields(1))) & ", " & Trim(fields(2)) & ", " & Trim(fields(3))
                ElseIf Trim(fields(6)) <> "" Then                  'Storage Area or 2D Hydralic Connection
                    If Trim(fields(8)) = "" Then
                        LocationStr = Trim(fields(6))
                    Else
                        LocationStr = Trim(fields(6)) & ", " & Trim(fields(8))
                    End If
                End If

                ' The Boundary Location line is always copied before the next line is examined.
                SR2.WriteLine(OneLine)

                OneLine = SR1.ReadLine
                ' If the next line is not Interval, it stays in OneLine unwritten, and the top of
                ' the loop handles it on the next pass.
                If c.TrimEqAfter(OneLine) = "Interval" Then
                    If LocationStr = McBreach.Flows.SelectedHydrographName Then 'This is the hydrograph of interest, overwrite the value with transformed hydrograph
                        SR2.WriteLine(OneLine)
                        OneLine = SR1.ReadLine
                        ' The key is taken from the old line and only the count changes; for
                        ' example, a hydrograph of 30 flows writes the old key followed by "= 30".
                        SR2.WriteLine(c.TrimEqAfter(OneLine) & "= " & TransformedHydrograph.nFlows)
                        ' Each line reads up to Flows(i + 9), so nFlows must be a multiple of ten,
                        ' as both transform routines ensure. For 30 flows, i takes the values 0,
                        ' 10 and 20.
                        For i = 0 To TransformedHydrograph.nFlows - 1 Step 10
                            SR2.WriteLine(c.PutInFields(TransformedHydrograph.Flows(i), TransformedHydrograph.Flows(i + 1), TransformedHydrograph.Flows(i + 2), TransformedHydrograph.Flows(i + 3), TransformedHydrograph.Flows(i + 4), TransformedHydrograph.Flows(i + 5), TransformedHydrograph.Flows(i + 6), TransformedHydrograph.Flows(i + 7), TransformedHydrograph.Flows(i + 8), TransformedHydrograph.Flows(i + 9)))
                        Next i
                        ' An Or of the two InStr positions is zero only when both are zero, so
                        ' reading stops at the first line that contains either text. The check
                        ' starts with the header line already held.
                        Do While (InStr(OneLine, "DSS Path=") Or InStr(OneLine, "Flow Hydrograph Slope")) = 0
                            OneLine = SR1.ReadLine
                        Loop
                        ' The line that ended the skip is copied, so the DSS path and everything
                        ' after it stay as they were.
                        SR2.WriteLine(OneLine)
                        OneLine = SR1.ReadLine
                    Else 'then not this hydrograph, leave it as it
                        SR2.WriteLine(OneLine)
                        OneLine = SR1.ReadLine
                    End If
                End If
            Else
                SR2.WriteLine(OneLine)
                OneLine = SR1.ReadLine
            End If
        Loop

        SR1.Close()
        SR2.Close()
        RenameDataFile(RASFlowFileTemp, RASFlowFileToWrite)

    End Sub
    ''' <summary>
    ''' Sets the constants and starting state: the undefined sentinels, g and Pi, English units, and
    ''' for each breach and piping parameter an empty mode and distribution, both range ends at
    ''' UndefinedDouble and no probability classes. It also sets the depth and discharge tolerances,
    ''' the depth limit and 50 iterations. Fields not named here keep what McBreach held.
    ''' LoadMcBreachToMemory replaces the whole record, so these parameter defaults do not survive a
    ''' load.
    ''' </summary>
    Public Sub SetVariableDefaults()
        ' These sentinels mark unset values; for example, TransformInflowHydrographDurations
        ' treats a DurationMult equal to UndefinedDouble as 1.
        UndefinedSingle = 3.402823E+38F
        UndefinedDouble = 6.805646E+76
        ' g is assigned here, before PickUnits runs below.
        g = 32.2
        ' Pi is a Single, so Math.PI is rounded to Single precision.
        Pi = Math.PI

        SIUnits = False 'SI unit flag, false starts system in English

        PickUnits()  ' saves the SI units to the Array

        ' SaveLastFileSetting writes this flag to the registry on the next save.
        OpenLastFile = False
        'Setting default to false makes the program always open empty
        McBreach.BProbType.Mode = Nothing
        McBreach.BProbType.ProbFunc = Nothing
        McBreach.BProbType.MinRange = UndefinedDouble
        McBreach.BProbType.MaxRange = UndefinedDouble
        McBreach.BProbType.nProbClasses = 0
        'CD
        McBreach.CdProbType.Mode = Nothing
        McBreach.CdProbType.ProbFunc = Nothing
        McBreach.CdProbType.MinRange = UndefinedDouble
        McBreach.CdProbType.MaxRange = UndefinedDouble
        McBreach.CdProbType.nProbClasses = 0
        'Init
        McBreach.InitProbType.Mode = Nothing
        McBreach.InitProbType.ProbFunc = Nothing
        McBreach.InitProbType.MinRange = UndefinedDouble
        McBreach.InitProbType.MaxRange = UndefinedDouble
        McBreach.InitProbType.nProbClasses = 0

        'Inv
        McBreach.InvProbType.Mode = Nothing
        McBreach.InvProbType.ProbFunc = Nothing
        McBreach.InvProbType.MinRange = UndefinedDouble
        McBreach.InvProbType.MaxRange = UndefinedDouble
        McBreach.InvProbType.nProbClasses = 0

        'LSS
        McBreach.LSSProbType.Mode = Nothing
        McBreach.LSSProbType.ProbFunc = Nothing
        McBreach.LSSProbType.MinRange = UndefinedDouble
        McBreach.LSSProbType.MaxRange = UndefinedDouble
        McBreach.LSSProbType.nProbClasses = 0

        'Prog
        McBreach.ProgProbType.Mode = Nothing
        McBreach.ProgProbType.ProbFunc = Nothing
        McBreach.ProgProbType.MinRange = UndefinedDouble
        McBreach.ProgProbType.MaxRange = UndefinedDouble
        McBreach.ProgProbType.nProbClasses = 0

        'RSS
        McBreach.RSSProbType.Mode = Nothing
        McBreach.RSSProbType.ProbFunc = Nothing
        McBreach.RSSProbType.MinRange = UndefinedDouble
        McBreach.RSSProbType.MaxRange = UndefinedDouble
        McBreach.RSSProbType.nProbClasses = 0

        'Tf
        McBreach.TfProbType.Mode = Nothing
        McBreach.TfProbType.ProbFunc = Nothing
        McBreach.TfProbType.MinRange = UndefinedDouble
        McBreach.TfProbType.MaxRange = UndefinedDouble
        McBreach.TfProbType.nProbClasses = 0

        'Piping Variables
        'Cpipe
        McBreach.CpipeProbType.Mode = Nothing
        McBreach.CpipeProbType.ProbFunc = Nothing
        McBreach.CpipeProbType.MinRange = UndefinedDouble
        McBreach.CpipeProbType.MaxRange = UndefinedDouble
        McBreach.CpipeProbType.nProbClasses = 0

        McBreach.ElPipeProbType.Mode = Nothing
        McBreach.ElPipeProbType.ProbFunc = Nothing
        McBreach.ElPipeProbType.MinRange = UndefinedDouble
        McBreach.ElPipeProbType.MaxRange = UndefinedDouble
        McBreach.ElPipeProbType.nProbClasses = 0

        ' These four fields are set only here; the project file stores Iterations but not the
        ' other three.
        McBreach.DepthTol = 0.001
        McBreach.DischargeTol = 0.1
        McBreach.UpDepthLimit = 100
        McBreach.Iterations = 50

    End Sub
    Public Function FileExists(ByRef Filename As String) As Integer
        'Checks to see if a file exists
        'Sets the global Length to the file length.
        'First tries to read the file length.  If there is an error, it will
        'determine that the file pointed to does not exist.  Otherwise it exists.
        On Error GoTo NoFile

        ' -1 is the Integer form of True, so callers such as RenameDataFile and DeleteFile use the
        ' result directly as a condition.
        FileExists = -1
        ' FileLen raises an error for a missing file, which jumps to NoFile.
        Length = FileLen(Filename)
        Exit Function

NoFile:
        FileExists = 0
    End Function


    Public Sub DeleteFile(ByRef Filename As String)

        'Kills a file (deletes it); the error handler handles any error
        On Error GoTo NoFileToDelete

        Kill(Filename)
        Exit Sub

NoFileToDelete:
        'This section is triggered when a particular file does not exist
        ErrDesc = "Problem"
        ' Deleting a missing file also raises an error, but FileExists then returns 0 and no
        ' message appears. The message, with the fixed text in ErrDesc rather than the error's
        ' description, shows only when the file is still present.
        If FileExists(Filename) Then
            MsgBox("Error deleting file: " & Filename & vbNewLine & vbNewLine & ErrDesc)
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Moves oldfile to newfile, deleting an existing newfile first because Rename raises an error
    ''' when the target already exists. SaveMcBreachtoFile, SetBreachData and ReWriteFlowFile call
    ''' it to put their finished .tmp copy in place.
    ''' </summary>
    Public Sub RenameDataFile(ByRef oldfile As String, ByRef newfile As String)

        On Error GoTo RenameErr
        'First test if the new file exists, if it does, first delete it

        If FileExists(newfile) Then
            DeleteFile(newfile)
        End If

        ' Any error from Rename jumps to RenameErr, which shows both names and the error
        ' description.
        Rename(oldfile, newfile)
        Exit Sub

RenameErr:
        MsgBox("Error renaming file: " & oldfile & " to file: " & newfile & vbCr _
           & vbCr & Err.Description)

    End Sub

    ''' <summary>
    ''' Records in the registry, under ProjName and section "Startup", whether to reopen the last
    ''' file and, when that is wanted, which file. When OpenLastFile is False, the stored file name
    ''' is left as it was.
    ''' </summary>
    Public Sub SaveLastFileSetting()
        If OpenLastFile Then
            SaveSetting(ProjName, "Startup", "OpenLastFile", "True")
            SaveSetting(ProjName, "Startup", "LastFileOpened", McBreachFile)
        Else
            SaveSetting(ProjName, "Startup", "OpenLastFile", "False")

        End If
    End Sub
    ''' <summary>
    ''' The stored "True" or "False" text is converted to Boolean by the If. McBreachFile changes
    ''' only when the flag is True, and it becomes "" if no name is stored.
    ''' </summary>
    Public Sub GetLastFileSetting()
        If GetSetting(ProjName, "Startup", "OpenLastFile", "False") Then
            McBreachFile = GetSetting(ProjName, "Startup", "LastFileOpened", "")
        End If
    End Sub
    ''' <summary>
    ''' Writes McBreachFile &amp; ".outQ": a title, a heading row, then one row per realization with
    ''' its number, its peak discharge, a rank and the sorted peak of that rank. Both arrays are
    ''' read from index 1 to nRealizations, so each needs at least nRealizations + 1 elements. Any
    ''' error in the Try is ignored, and the file is still closed.
    ''' </summary>
    Public Sub WriteOutputFileSortedQs(ByVal QPeak() As Double, ByVal QPeakSorted() As Double, ByVal nRealizations As Integer)
        Dim i As Integer
        Dim FN As Short
        Dim PeakQ As String
        Dim PeakSorted As String
        Dim NewLine As String
        Dim C As New clsStringEditors

        FN = FreeFile()
        FileOpen(FN, McBreachFile & ".outQ", OpenMode.Output, OpenAccess.Write)
        'The sequence is by parameter value, then by statistic
        Try
            PrintLine(FN, "McBreach.  Filename=  " & McBreachFile)
            PrintLine(FN, C.PutInFields16("Realization", "Peak Discharge", "Ranking", "Peak Discharge"))
            For i = 1 To nRealizations
                ' The rounded Double is converted to text by the assignment to a String.
                PeakQ = Math.Round(QPeak(i), 2)
                PeakSorted = Math.Round(QPeakSorted(i), 2)
                ' The rank column is the row number, because row i of QPeakSorted holds the i-th
                ' sorted value.
                NewLine = C.PutInFields16(i, PeakQ, i, PeakSorted)
                PrintLine(FN, NewLine)
            Next
        Catch ex As Exception

        End Try
        FileClose(FN)
    End Sub
    ''' <summary>
    ''' Writes one row of peak flows for realization i to the already open file FN. On realization 1
    ''' it first writes a title and a heading row of fixed station labels, so numbering must start
    ''' at 1 for the heading to appear. The ten values come from fixed station indexes in river 0,
    ''' reach 0 of McBreach.Out, rounded to whole numbers. An error, such as an index beyond that
    ''' reach's stations, is caught and the row is skipped. NewLine returns the row text.
    ''' </summary>
    Public Sub WriteRSQValues(ByVal FN As Short, ByVal i As Integer, ByRef NewLine As String)
        Dim C As New clsStringEditors

        Try
            If i = 1 Then
                PrintLine(FN, "McBreach.  RS Output.  Filename=  " & McBreachFile)
                PrintLine(FN, C.PutInFields("500000 ", "498022 ", "497520.*", "496453 ", "495418 ", "494019.*", "491935.*", "489003 ", "484935.*", "475063.*"))
            End If
            Dim RS124 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(124).PeakQ(i), 0)
            Dim RS136 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(136).PeakQ(i), 0)
            Dim RS139 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(139).PeakQ(i), 0)
            Dim RS144 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(144).PeakQ(i), 0)
            Dim RS149 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(149).PeakQ(i), 0)
            Dim RS158 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(158).PeakQ(i), 0)
            Dim RS169 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(169).PeakQ(i), 0)
            Dim RS185 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(185).PeakQ(i), 0)
            Dim RS209 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(209).PeakQ(i), 0)
            Dim RS265 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(265).PeakQ(i), 0)

            NewLine = C.PutInFields(RS124, RS136, RS139, RS144, RS149, RS158, RS169, RS185, RS209, RS265)
            PrintLine(FN, NewLine)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same layout as WriteRSQValues but for peak stages, rounded to two decimals.
    ''' </summary>
    Public Sub WriteRSWSValues(ByVal FN As Short, ByVal i As Integer, ByRef NewLine As String)
        Dim C As New clsStringEditors

        Try
            If i = 1 Then
                PrintLine(FN, "McBreach.  RS WS Output.  Filename=  " & McBreachFile)
                PrintLine(FN, C.PutInFields("500000 ", "498022 ", "497520.*", "496453 ", "495418 ", "494019.*", "491935.*", "489003 ", "484935.*", "475063.*"))
            End If
            Dim RS124 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(124).PeakStage(i), 2)
            Dim RS136 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(136).PeakStage(i), 2)
            Dim RS139 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(139).PeakStage(i), 2)
            Dim RS144 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(144).PeakStage(i), 2)
            Dim RS149 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(149).PeakStage(i), 2)
            Dim RS158 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(158).PeakStage(i), 2)
            Dim RS169 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(169).PeakStage(i), 2)
            Dim RS185 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(185).PeakStage(i), 2)
            Dim RS209 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(209).PeakStage(i), 2)
            Dim RS265 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(265).PeakStage(i), 2)

            NewLine = C.PutInFields(RS124, RS136, RS139, RS144, RS149, RS158, RS169, RS185, RS209, RS265)
            PrintLine(FN, NewLine)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same layout again for peak times; 38000 is subtracted before rounding to five decimals, as
    ''' the extra heading line tells the reader.
    ''' </summary>
    Public Sub WriteRSTimeValues(ByVal FN As Short, ByVal i As Integer, ByRef NewLine As String)
        Dim C As New clsStringEditors

        Try
            If i = 1 Then
                PrintLine(FN, "McBreach.  RS Time Output.  Filename=  " & McBreachFile)
                PrintLine(FN, "Add 38000 to each of these values to get the Actual Julian Date")
                PrintLine(FN, C.PutInFields("500000 ", "498022 ", "497520.*", "496453 ", "495418 ", "494019.*", "491935.*", "489003 ", "484935.*", "475063.*"))
            End If
            Dim RS124 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(124).PeakTime(i) - 38000, 5)
            Dim RS136 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(136).PeakTime(i) - 38000, 5)
            Dim RS139 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(139).PeakTime(i) - 38000, 5)
            Dim RS144 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(144).PeakTime(i) - 38000, 5)
            Dim RS149 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(149).PeakTime(i) - 38000, 5)
            Dim RS158 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(158).PeakTime(i) - 38000, 5)
            Dim RS169 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(169).PeakTime(i) - 38000, 5)
            Dim RS185 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(185).PeakTime(i) - 38000, 5)
            Dim RS209 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(209).PeakTime(i) - 38000, 5)
            Dim RS265 As Double = Math.Round(McBreach.Out.Riv(0).Reach(0).RS(265).PeakTime(i) - 38000, 5)

            NewLine = C.PutInFields(RS124, RS136, RS139, RS144, RS149, RS158, RS169, RS185, RS209, RS265)
            PrintLine(FN, NewLine)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Walks every river, reach and station, and collects peak results only where the station text
    ''' equals the downstream station of the inline structure chosen by InlineSelectedIndex. A
    ''' station with the same text in another reach also matches. Assigning RASData.River to Out.Riv
    ''' copies the array reference, so the peak arrays grown in GetTheArrayOfPeakValues are also
    ''' visible through RASData.River.
    ''' </summary>
    Public Sub GetPeakValuesAtAllCrossSections(ByVal SampleCount As Integer, ByVal CurrentProj As String, ByVal CurrentPlan As String)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim RiverName As String
        Dim ReachName As String
        Dim RS As String
        Dim C As New clsGetRAS

        McBreach.Out.nRiv = McBreach.RASData.nRiver
        McBreach.Out.Riv = McBreach.RASData.River

        With McBreach.Out
            For i = 0 To .nRiv - 1
                With .Riv(i)
                    RiverName = .RiverName
                    For j = 0 To .nReach - 1
                        With .Reach(j)
                            ReachName = .ReachName
                            For k = 0 To .nRS - 1
                                RS = .RS(k).Station
                                If RS = McBreach.RASData.Inline(McBreach.RASData.InlineSelectedIndex).DS_Station Then
                                    GetTheArrayOfPeakValues(RiverName, ReachName, RS, SampleCount, i, j, k, CurrentProj, CurrentPlan)
                                End If
                            Next k
                        End With
                    Next j
                End With
            Next i
        End With

    End Sub
    ''' <summary>
    ''' Opens a HEC-RAS controller for this one call, loads the project and plan, reads the stage
    ''' and flow series at one station from the plan's DSS output, and then closes RAS. It keeps the
    ''' largest flow and the largest stage, and records the time at which the stage, not the flow,
    ''' reaches a new maximum. These three values are stored at index SampleCount of the station's
    ''' arrays, and the flow also goes into Out.PeakQ for the downstream station. The maxima start
    ''' at 0, so a series entirely at or below 0 gives 0.
    ''' </summary>
    Public Sub GetTheArrayOfPeakValues(ByVal River As String, ByVal Reach As String, ByVal RS As String, ByVal SampleCount As Integer, ByVal RivIndex As Integer, ByVal RchIndex As Integer, ByVal RSIndex As Integer, ByVal CurrentProj As String, ByVal CurrentPlan As String)
        Dim Success As Boolean = False
        Dim NumProfiles As Integer = 0
        Dim TimeToSend As System.Array = Nothing
        Dim QToSend As System.Array = Nothing
        Dim WSToSend As System.Array = Nothing
        Dim ErrMsg As String = Nothing
        Dim MaxQ As Double
        Dim MaxWS As Double
        Dim TimeOfMaxQ As Double
        Dim C As New clsGetRAS
        Dim J As Integer

        Try
            ' A new controller is created on every call and closed before the method returns, so
            ' each sample runs in its own RAS session.
            Dim HecObj As New RAS507.HECRASController

            HecObj.Project_Open(CurrentProj)
            HecObj.Plan_SetCurrent(CurrentPlan)

            HecObj.PlanOutput_SetCurrent(CurrentPlan)
            Success = HecObj.OutputDSS_GetStageFlow(River, Reach, RS, NumProfiles, TimeToSend, WSToSend, QToSend, ErrMsg)
            HecObj.Project_Close()
            HecObj.QuitRas()
            C.CloseRAS()
        Catch ex As Exception
            C.CloseRAS()
            ErrMsg = ex.Message
        End Try

        ' A failed read is reported. Success then stays False, and 0 is stored below for this
        ' sample's flow, stage and time.
        If Not Success Then MsgBox("Could not read the HEC-RAS output for sample " & SampleCount & ".  " & ErrMsg)
        If Success Then
            ' The returned series are read from index 1 to NumProfiles.
            For J = 1 To NumProfiles
                If QToSend(J) > MaxQ Then
                    MaxQ = QToSend(J)
                End If
                If WSToSend(J) > MaxWS Then
                    MaxWS = WSToSend(J)
                    TimeOfMaxQ = TimeToSend(J)
                End If
            Next J
        End If

        With McBreach.Out.Riv(RivIndex).Reach(RchIndex).RS(RSIndex)
            .nPeakQ = SampleCount
            ' Preserve keeps the values of earlier samples; a SampleCount that skips numbers
            ' leaves 0 in the gaps.
            ReDim Preserve .PeakQ(SampleCount)
            ReDim Preserve .PeakStage(SampleCount)
            ReDim Preserve .PeakTime(SampleCount)
            .PeakQ(SampleCount) = MaxQ
            ' The stage is stored as a Single.
            .PeakStage(SampleCount) = CSng(MaxWS)
            .PeakTime(SampleCount) = TimeOfMaxQ
        End With

        ' Out.nPeakQ follows the last sample number stored.
        McBreach.Out.nPeakQ = SampleCount
        ReDim Preserve McBreach.Out.PeakQ(McBreach.Out.nPeakQ)

        ' This repeats the caller's filter, so only the downstream station's flow reaches
        ' Out.PeakQ.
        If RS = McBreach.RASData.Inline(McBreach.RASData.InlineSelectedIndex).DS_Station Then
            McBreach.Out.PeakQ(McBreach.Out.nPeakQ) = MaxQ
        End If

        'Zero values
        MaxQ = -901
        MaxWS = -901
        TimeOfMaxQ = -901

    End Sub
    ''' <summary>
    ''' Joins the first three parsed fields of RSID, each trimmed, with single spaces, so RSID must
    ''' parse into at least three fields.
    ''' </summary>
    Public Function GetRSIDWithoutCommas(ByVal RSID As String) As String
        Dim c As New clsStringEditors
        Dim fields() As String = Nothing

        c.ParseString(RSID, fields)
        GetRSIDWithoutCommas = Trim(fields(1)) & " " & Trim(fields(2)) & " " & Trim(fields(3))

    End Function
    ''' <summary>
    ''' Reads the selected plan's geometry file into McBreach.RASData: the rivers with their reaches
    ''' and river stations, the inline structures (type 5) with the station next downstream, the
    ''' lateral structures (type 6) and the SA/2D connections with their storage areas. Names are
    ''' trimmed of the padding the file may give them.
    ''' </summary>
    Public Sub ReadRASGeometry()
        Dim SR As System.IO.StreamReader
        Dim SE As New clsStringEditors
        Dim st As String
        Dim Key As String
        Dim fields() As String = Nothing
        Dim Riv, Rch As Integer
        Dim PrevInline As Integer = -1

        Try
            ' The geometry file is named from the project path, the project name without extension
            ' and the selected plan's GeomFile extension. PlanSelectID is used as the index into
            ' Plans, so it must convert to a valid index.
            SR = New System.IO.StreamReader(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).GeomFile)
            ' A new RASDataStruct clears all counts and arrays left by an earlier read.
            McBreach.RASData = New RASDataStruct
            With McBreach.RASData
                st = SR.ReadLine
                While st IsNot Nothing
                    Key = Trim(SE.TrimEqAfter(st))
                    Select Case Key
                        ' Only these five keys are parsed, so fields always holds the current
                        ' line's values when the branches below use it.
                        Case "River Reach", "Type RM Length L Ch R", "Connection", "Connection Up SA", "Connection Dn SA"
                            SE.ParseString(SE.TrimEqBefore(st), fields)
                    End Select
                    If Key = "River Reach" Then
                        ' A river already listed gets the new reach.
                        For Riv = 0 To .nRiver - 1
                            ' When no river matches, the loop ends with Riv equal to nRiver, which
                            ' the next test uses to append a new river.
                            If .River(Riv).RiverName = Trim(fields(1)) Then Exit For
                        Next
                        If Riv = .nRiver Then
                            ReDim Preserve .River(Riv)
                            .River(Riv).RiverName = Trim(fields(1))
                            .nRiver += 1
                        End If
                        With .River(Riv)
                            ' Riv and Rch stay set until the next River Reach line, so every
                            ' station line is filed under the reach read most recently.
                            Rch = .nReach
                            ReDim Preserve .Reach(Rch)
                            .Reach(Rch).ReachName = Trim(fields(2))
                            .nReach += 1
                        End With
                        ' Resetting here keeps a new reach's first station from being taken as the
                        ' downstream station of an inline structure at the end of the previous
                        ' reach; such a structure keeps an empty DS_Station.
                        PrevInline = -1
                    ElseIf Key = "Type RM Length L Ch R" Then
                        With .River(Riv).Reach(Rch)
                            ReDim Preserve .RS(.nRS)
                            ' Field 1 is the type code and field 2 the station.
                            .RS(.nRS).Station = Trim(fields(2))
                            .nRS += 1
                        End With
                        ' Stations run downstream, so the one after an inline structure is below it.
                        If PrevInline >= 0 Then .Inline(PrevInline).DS_Station = Trim(fields(2))
                        ' Cleared after use, so only the station line directly after the structure
                        ' is linked to it.
                        PrevInline = -1
                        If Val(fields(1)) = 5 Then
                            ReDim Preserve .Inline(.nInline)
                            .Inline(.nInline).River = .River(Riv).RiverName
                            .Inline(.nInline).Reach = .River(Riv).Reach(Rch).ReachName
                            .Inline(.nInline).Station = Trim(fields(2))
                            PrevInline = .nInline
                            .nInline += 1
                        ElseIf Val(fields(1)) = 6 Then
                            ReDim Preserve .Lateral(.nLateral)
                            .Lateral(.nLateral).River = .River(Riv).RiverName
                            .Lateral(.nLateral).Reach = .River(Riv).Reach(Rch).ReachName
                            .Lateral(.nLateral).Station = Trim(fields(2))
                            .nLateral += 1
                        End If
                    ElseIf Key = "Connection" Then
                        ReDim Preserve .SA2D(.nSA2D)
                        .SA2D(.nSA2D).Name = Trim(fields(1))
                        .nSA2D += 1
                    ElseIf Key = "Connection Up SA" Then
                        ' These lines must follow their Connection line, because they fill in the
                        ' connection added last.
                        .SA2D(.nSA2D - 1).UpStoArea = Trim(fields(1))
                    ElseIf Key = "Connection Dn SA" Then
                        .SA2D(.nSA2D - 1).DnStoArea = Trim(fields(1))
                    End If
                    st = SR.ReadLine
                End While
                SR.Close()
                ' A connection with the same area on both sides lies inside that 2D area.
                For i As Integer = 0 To .nSA2D - 1
                    ' In VB the second = is a comparison here, so this stores True when both
                    ' storage area names are equal.
                    .SA2D(i).Inside2DArea = .SA2D(i).UpStoArea = .SA2D(i).DnStoArea
                Next
            End With
        Catch ex As Exception
            ' A read error shows this message, and RASData then holds whatever was read before the
            ' error.
            MsgBox("The RAS geometry file could not be read.  " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the tooltips and unit labels on frmMain for each parameter's inputs, using the Unit
    ''' text for feet, non-dimensional or dimensionless values. The breach width inputs show no unit
    ''' while chkMultOfHeight is checked. Formation time shows hours, or feet per hour while
    ''' chkErosionRate is checked.
    ''' </summary>
    Public Sub SetUnitsInForms(ByVal SIUnits As Boolean)
        With frmMain
            'Probability Distributions
            .ToolTip1.SetToolTip(.txtInvMax, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInvMin, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInvMean, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInvStdDev, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInvValue, Unit(Ucode.Feet))
            .lblInvUnits.Text = Unit(Ucode.Feet)

            If Not .chkMultOfHeight.Checked Then ' Feet
                .ToolTip1.SetToolTip(.txtBMax, Unit(Ucode.Feet))
                .ToolTip1.SetToolTip(.txtBMin, Unit(Ucode.Feet))
                .ToolTip1.SetToolTip(.txtBMean, Unit(Ucode.Feet))
                .ToolTip1.SetToolTip(.txtBStdDev, Unit(Ucode.Feet))
                .ToolTip1.SetToolTip(.txtBValue, Unit(Ucode.Feet))
                .lblBUnits.Text = Unit(Ucode.Feet)
            Else
                .ToolTip1.SetToolTip(.txtBMax, "")
                .ToolTip1.SetToolTip(.txtBMin, "")
                .ToolTip1.SetToolTip(.txtBMean, "")
                .ToolTip1.SetToolTip(.txtBStdDev, "")
                .ToolTip1.SetToolTip(.txtBValue, "")
                .lblBUnits.Text = ""
            End If

            .ToolTip1.SetToolTip(.txtLSSMax, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtLSSMin, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtLSSMean, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtLSSStdDev, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtLSSValue, Unit(Ucode.NonDimensional))
            .lblLSSUnits.Text = Unit(Ucode.NonDimensional)

            .ToolTip1.SetToolTip(.txtRSSMax, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtRSSMin, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtRSSMean, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtRSSStdDev, Unit(Ucode.NonDimensional))
            .ToolTip1.SetToolTip(.txtRSSValue, Unit(Ucode.NonDimensional))
            .lblRSSUnits.Text = Unit(Ucode.NonDimensional)

            If Not .chkErosionRate.Checked Then 'Time
                .ToolTip1.SetToolTip(.txtTfMax, "Hours")
                .ToolTip1.SetToolTip(.txtTfMin, "Hours")
                .ToolTip1.SetToolTip(.txtTfMean, "Hours")
                .ToolTip1.SetToolTip(.txtTfStdDev, "Hours")
                .ToolTip1.SetToolTip(.txtTfValue, "Hours")
                .lblTfUnits.Text = "Hours"
            Else
                .ToolTip1.SetToolTip(.txtTfMax, Unit(Ucode.Feet) & "/hour")
                .ToolTip1.SetToolTip(.txtTfMin, Unit(Ucode.Feet) & "/hour")
                .ToolTip1.SetToolTip(.txtTfMean, Unit(Ucode.Feet) & "/hour")
                .ToolTip1.SetToolTip(.txtTfStdDev, Unit(Ucode.Feet) & "/hour")
                .ToolTip1.SetToolTip(.txtTfValue, Unit(Ucode.Feet) & "/hour")
                .lblTfUnits.Text = Unit(Ucode.Feet) & "/hour"
            End If

            .ToolTip1.SetToolTip(.txtInitMax, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInitMin, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInitMean, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInitStdDev, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtInitValue, Unit(Ucode.Feet))
            .lblInitUnits.Text = Unit(Ucode.Feet)

            'Dimensionless
            .ToolTip1.SetToolTip(.txtCdMax, Unit(Ucode.Dimensionless))
            .ToolTip1.SetToolTip(.txtCdMin, Unit(Ucode.Dimensionless))
            .ToolTip1.SetToolTip(.txtCdMean, Unit(Ucode.Dimensionless))
            .ToolTip1.SetToolTip(.txtCdStdDev, Unit(Ucode.Dimensionless))
            .ToolTip1.SetToolTip(.txtCdValue, Unit(Ucode.Dimensionless))
            .lblCdUnits.Text = Unit(Ucode.Dimensionless)
            .ToolTip1.SetToolTip(.txtProgMax, "")
            .ToolTip1.SetToolTip(.txtProgMin, "")
            .ToolTip1.SetToolTip(.txtProgMean, "")
            .ToolTip1.SetToolTip(.txtProgStdDev, "")
            .ToolTip1.SetToolTip(.cboProgTypes, "")
            .lblProgUnits.Text = ""

            'Piping
            .ToolTip1.SetToolTip(.txtElPipeMax, "")
            .ToolTip1.SetToolTip(.txtElPipeMin, "")
            .ToolTip1.SetToolTip(.txtElPipeMean, "")
            .ToolTip1.SetToolTip(.txtElPipeStdDev, "")
            .ToolTip1.SetToolTip(.txtElPipeValue, "")
            .lblCpipeUnits.Text = ""
            ' The piping coefficient label stays blank, and the piping elevation inputs end with
            ' the feet unit as their tooltip.
            .ToolTip1.SetToolTip(.txtElPipeMax, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtElPipeMin, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtElPipeMean, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtElPipeStdDev, Unit(Ucode.Feet))
            .ToolTip1.SetToolTip(.txtElPipeValue, Unit(Ucode.Feet))
            .lblElPipeUnits.Text = Unit(Ucode.Feet)

        End With

    End Sub

End Module
