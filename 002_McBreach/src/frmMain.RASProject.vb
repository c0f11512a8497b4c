' Connects the main form to the McBreach settings held in mStructures and to a RAS project on
' disk. LoadMcBreachObjects copies each stored parameter group into the form's combos and text
' boxes. LoadRASProjectVariables reads the project file into mStructures.McBreach, then calls
' LoadRASPlans to read the plan and geometry files it lists, ReadRASGeometry, and GetHECRiverIDs
' to number rivers through a HECRASController. The plan combo and the unit menus write the user's
' choice back into mStructures and refresh the dependent parts of the form. State passes between
' these methods through mStructures.McBreach rather than through return values.
Imports RAS507

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from mStructures. Each group (Inv, B, LSS, RSS, Tf, Init, Cd, Prog, Cpipe,
    ''' ElPipe) follows the same pattern: Mode and ProbFunc are cast to Integer and passed to
    ''' LoadCombo, and the numeric fields are turned into text by StringValFromDouble.
    ''' </summary>
    Public Sub LoadMcBreachObjects()
        Dim SE As New clsStringEditors

        mnuOpenLastProject.Checked = mStructures.OpenLastFile
        mnuLimitPipingEl.Checked = mStructures.LimitPipingEl
        mnuShowHECRASWhileComputing.Checked = mStructures.ShowRAS
        mnuPreservePeakForInflowDurationAdjustment.Checked = mStructures.McBreach.PreservePeakFlow

        ' FailureMode is cast to Integer for LoadCombo, while SampleMethod is passed as stored.
        LoadCombo(cboFailureMode, CInt(mStructures.McBreach.FailureMode))
        LoadCombo(cboSampleMethod, mStructures.McBreach.SampleMethod)

        txtProbTarget.Text = CStr(mStructures.McBreach.ExceedanceTarget)
        txtSampleSize.Text = CStr(mStructures.McBreach.SampleSize)
        txtCrestEl.Text = CStr(mStructures.McBreach.DamCrestEl)

        ' SampleFileTextBoxLength is the length limit passed to TrimFileName, set from the box's width on load.
        lblSampleFile.Text = SE.TrimFileName(mStructures.McBreach.SampleFileToRead, SampleFileTextBoxLength)

        '----------------------------------- inflow parameters
        With mStructures.McBreach.InvProbType
            LoadCombo(cboProbModeInv, CInt(.Mode))
            LoadCombo(cboDistributionInv, (CInt(.ProbFunc)))
            txtInvMin.Text = SE.StringValFromDouble(.MinRange)
            txtInvMax.Text = SE.StringValFromDouble(.MaxRange)
            txtInvMean.Text = SE.StringValFromDouble(.Mean)
            txtInvStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtInvValue.Text = SE.StringValFromDouble(.Value)
        End With

        '-------------------------------------------------- Breach Width Parameters
        With mStructures.McBreach.BProbType
            LoadCombo(cboProbModeB, CInt(.Mode))
            LoadCombo(cboDistributionB, CInt(.ProbFunc))
            txtBMin.Text = SE.StringValFromDouble(.MinRange)
            txtBMax.Text = SE.StringValFromDouble(.MaxRange)
            txtBMean.Text = SE.StringValFromDouble(.Mean)
            txtBStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtBValue.Text = SE.StringValFromDouble(.Value)
            chkMultOfHeight.Checked = .MultipleOfBreachHeight
            ' txtCrestEl was already filled from DamCrestEl above. This later write replaces that
            ' text, so the box shows BProbType.CrestElevation.
            txtCrestEl.Text = SE.StringValFromDouble(.CrestElevation)
            txtMonolithWidth.Text = SE.StringValFromDouble(.MonolithWidth)
        End With

        '----------------------------------------- LSS Parameters
        With mStructures.McBreach.LSSProbType
            LoadCombo(cboProbModeLSS, CInt(.Mode))
            LoadCombo(cboDistributionLSS, CInt(.ProbFunc))
            txtLSSMin.Text = SE.StringValFromDouble(.MinRange)
            txtLSSMax.Text = SE.StringValFromDouble(.MaxRange)
            txtLSSMean.Text = SE.StringValFromDouble(.Mean)
            txtLSSStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtLSSValue.Text = SE.StringValFromDouble(.Value)
        End With

        '-------------------------------------------- RSS Parameters
        With mStructures.McBreach.RSSProbType
            LoadCombo(cboProbModeRSS, CInt(.Mode))
            LoadCombo(cboDistributionRSS, CInt(.ProbFunc))
            txtRSSMin.Text = SE.StringValFromDouble(.MinRange)
            txtRSSMax.Text = SE.StringValFromDouble(.MaxRange)
            txtRSSMean.Text = SE.StringValFromDouble(.Mean)
            txtRSSStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtRSSValue.Text = SE.StringValFromDouble(.Value)
        End With

        '------------------------------------------------------------ Tf Parameters
        With mStructures.McBreach.TfProbType
            LoadCombo(cboProbModeTf, CInt(.Mode))
            LoadCombo(cboDistributionTf, CInt(.ProbFunc))
            txtTfMin.Text = SE.StringValFromDouble(.MinRange)
            txtTfMax.Text = SE.StringValFromDouble(.MaxRange)
            txtTfMean.Text = SE.StringValFromDouble(.Mean)
            txtTfStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtTfValue.Text = SE.StringValFromDouble(.Value)
            chkErosionRate.Checked = .UseErosionRateForFormationTime
        End With

        '----------------------------------------- Initial Breach Width
        With mStructures.McBreach.InitProbType
            LoadCombo(cboProbModeInit, CInt(.Mode))
            LoadCombo(cboDistributionInit, CInt(.ProbFunc))
            txtInitMin.Text = SE.StringValFromDouble(.MinRange)
            txtInitMax.Text = SE.StringValFromDouble(.MaxRange)
            txtInitMean.Text = SE.StringValFromDouble(.Mean)
            txtInitStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtInitValue.Text = SE.StringValFromDouble(.Value)
        End With

        '------------------------------------------------------- Cd Parameters
        With mStructures.McBreach.CdProbType
            LoadCombo(cboProbModeCd, CInt(.Mode))
            LoadCombo(cboDistributionCd, CInt(.ProbFunc))
            txtCdMin.Text = SE.StringValFromDouble(.MinRange)
            txtCdMax.Text = SE.StringValFromDouble(.MaxRange)
            txtCdMean.Text = SE.StringValFromDouble(.Mean)
            txtCdStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtCdValue.Text = SE.StringValFromDouble(.Value)
        End With

        '------------------------------------------------------- Progression Parameters
        With mStructures.McBreach.ProgProbType
            LoadCombo(cboProbModeProg, CInt(.Mode))
            LoadCombo(cboDistributionProg, CInt(.ProbFunc))
            ' The progression min and max boxes are set to 0 and 1 rather than taken from the
            ' stored range. This group has no Value box, and .Type picks the entry in
            ' cboProgTypes.
            txtProgMin.Text = "0"
            txtProgMax.Text = "1"
            txtProgMean.Text = SE.StringValFromDouble(.Mean)
            txtProgStdDev.Text = SE.StringValFromDouble(.StdDev)
            LoadCombo(cboProgTypes, .Type)
        End With

        '--------------------------------------------------------------------- Cpipe Parameters
        With mStructures.McBreach.CpipeProbType
            LoadCombo(cboProbModeCPipe, CInt(.Mode))
            LoadCombo(cboDistributionCPipe, CInt(.ProbFunc))
            txtCPipeMin.Text = SE.StringValFromDouble(.MinRange)
            txtCPipeMax.Text = SE.StringValFromDouble(.MaxRange)
            txtCPipeMean.Text = SE.StringValFromDouble(.Mean)
            txtCPipeStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtCPipeValue.Text = SE.StringValFromDouble(.Value)
        End With

        '----------------------------------------------------------------- El Pipe Parameters
        With mStructures.McBreach.ElPipeProbType
            LoadCombo(cboProbModeElPipe, CInt(.Mode))
            LoadCombo(cboDistributionElPipe, CInt(.ProbFunc))
            txtElPipeMin.Text = SE.StringValFromDouble(.MinRange)
            txtElPipeMax.Text = SE.StringValFromDouble(.MaxRange)
            txtElPipeMean.Text = SE.StringValFromDouble(.Mean)
            txtElPipeStdDev.Text = SE.StringValFromDouble(.StdDev)
            txtElPipeValue.Text = SE.StringValFromDouble(.Value)
        End With

        ' Runs only after all boxes are filled. Every tab control is hidden, the unit labels
        ' follow mStructures.SIUnits, and SetInvObjects then receives the inflow mode and
        ' distribution as integers.
        SetAllTabControlsToInvisible()
        SetUnitsInForms(mStructures.SIUnits)

        SetInvObjects(CInt(mStructures.McBreach.InvProbType.Mode), CInt(mStructures.McBreach.InvProbType.ProbFunc))
    End Sub

    Public Sub ClearRASProject()
        ' Replaces the whole McBreach structure. Every McBreach setting, not only the RAS fields,
        ' therefore returns to the structure's defaults.
        mStructures.McBreach = New mStructures.McBreachStruct
    End Sub

    ''' <summary>
    ''' Reloads only when a project name is stored. LoadRASProjectVariables clears
    ''' RASProjectNamePath if the read fails, so the second check skips filling the text boxes and
    ''' the plan combo after a failed read.
    ''' </summary>
    Private Sub FillInRASInfo(ByVal HRC As HECRASController)
        If mStructures.McBreach.RASProjectName <> vbNullString Then
            LoadRASProjectVariables(HRC, mStructures.McBreach.RASProjectNamePath)
            If mStructures.McBreach.RASProjectNamePath <> vbNullString Then
                Populatetxtboxes()
                PopulatePlanCombo(mStructures.McBreach.Plans)
            End If
        Else
            lblRasProject.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads the project file line by line. Each line's SEr.TrimEqAfter result is matched against a
    ''' key, and SEr.TrimEqBefore is stored as the value. The path and name fields are set before
    ''' reading, so they are already in place if a later step throws. Any exception that reaches
    ''' this Try shows a message, clears RASProjectNamePath and empties the plan and dam combos.
    ''' </summary>
    Public Sub LoadRASProjectVariables(ByVal HRC As HECRASController, ByVal RASProject As String)
        Dim SR As System.IO.StreamReader
        Dim st As String
        Dim nPlans As Int64
        Dim SE As New clsStringEditors
        Dim SEr As clsStringEditors

        Try

            SR = New System.IO.StreamReader(RASProject)

            SEr = SE
            mStructures.McBreach.RASProjectNamePath = RASProject
            mStructures.McBreach.RASProjectName = SE.GetFileNameAndExtOnly(RASProject)
            mStructures.McBreach.RASProjectNameNoExt = SE.GetFileNameOnly(RASProject)
            mStructures.McBreach.RASProjectPath = SE.GetPathOnly(RASProject)

            st = SR.ReadLine
            While Not st Is Nothing
                If SEr.TrimEqAfter(st) = "Proj Title" Then
                    mStructures.McBreach.RASprojectTitle = SEr.TrimEqBefore(st)
                ElseIf SEr.TrimEqAfter(st) = "Current Plan" Then
                    mStructures.McBreach.PlanSelect = SEr.TrimEqBefore(st)
                ElseIf SEr.TrimEqAfter(st) = "Plan File" Then
                    ' Each Plan File line grows Plans by one entry and keeps the earlier ones. For
                    ' example, the third such line arrives with nPlans = 2, so Plans gets indexes
                    ' 0 to 2 and McBreach.nPlans becomes 3.
                    ReDim Preserve mStructures.McBreach.Plans(CInt(nPlans))
                    mStructures.McBreach.Plans(CInt(nPlans)).PlanName = SEr.TrimEqBefore(st)
                    ' PlanSelectID is filled only while it is empty. It takes either the index of
                    ' the first plan whose name equals the Current Plan value read so far, or the
                    ' RAS Plan ID value, whichever comes first. A value already present when the
                    ' method starts is kept.
                    If mStructures.McBreach.PlanSelectID = vbNullString Then
                        If mStructures.McBreach.Plans(CInt(nPlans)).PlanName = mStructures.McBreach.PlanSelect Then
                            mStructures.McBreach.PlanSelectID = CStr(nPlans)
                        End If
                    End If
                    mStructures.McBreach.nPlans = nPlans + 1

                    nPlans += 1
                ElseIf SEr.TrimEqAfter(st) = "RAS Plan ID" Then
                    If mStructures.McBreach.PlanSelectID = vbNullString Then
                        mStructures.McBreach.PlanSelectID = SEr.TrimEqBefore(st)
                    End If
                End If
                st = SR.ReadLine()
            End While

            SEr = Nothing
            SR.Close()

            ' Plans must be read before the geometry and river IDs, since LoadRASPlans fills
            ' GeomFile and the titles from the names collected above.
            LoadRASPlans(RASProject, mStructures.McBreach.Plans)

            ReadRASGeometry()

            GetHECRiverIDs(HRC)

        Catch ex As Exception
            MsgBox("The RAS file could not be read.  " & ex.Message & " Press the OK button, then on the main McBreach window, click the open button next to the HEC-RAS Project input box and re-associate the HEC-RAS project.")
            mStructures.McBreach.RASProjectNamePath = Nothing
            cboRasPlan.Items.Clear()
            cboDam.Items.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Makes two passes over the first nPlans entries. The first pass opens each plan file by
    ''' joining RASProjectPath, the project name without extension, a dot and the stored PlanName.
    ''' It then replaces PlanName with GetExtension of that name and reads the title, short ID,
    ''' geometry file and flow file values. The second pass opens each GeomFile the same way and
    ''' keeps its first Geom Title.
    ''' </summary>
    Public Sub LoadRASPlans(ByVal RASProject As String, ByRef Plans() As mStructures.RASPlans)
        Dim i As Int64
        Dim SR As System.IO.StreamReader
        Dim RASProjectName As String
        Dim SE As New clsStringEditors
        Dim st As String
        Dim SEr As clsStringEditors

        RASProjectName = SE.GetFileNameOnly(RASProject)

        Try

            ' A file that fails to open ends this loop, so later plans keep their earlier fields.
            ' The geometry pass below still runs because it has its own Try.
            For i = 1 To mStructures.McBreach.nPlans
                ' The file is opened using PlanName as read from the project file, before the next
                ' line overwrites it.
                SR = New System.IO.StreamReader(mStructures.McBreach.RASProjectPath & RASProjectName & "." & Plans(i - 1).PlanName)
                Plans(i - 1).PlanName = SE.GetExtension(Plans(i - 1).PlanName)
                SEr = SE
                st = SR.ReadLine()

                While Not st Is Nothing
                    If SEr.TrimEqAfter(st) = "Plan Title" Then
                        Plans(i - 1).PlanTitle = SEr.TrimEqBefore(st)
                    ElseIf SEr.TrimEqAfter(st) = "Short Identifier" Then
                        Plans(i - 1).ShortID = SEr.TrimEqBefore(st)
                    ElseIf SEr.TrimEqAfter(st) = "Geom File" Then
                        Plans(i - 1).GeomFile = SEr.TrimEqBefore(st)
                    ElseIf SEr.TrimEqAfter(st) = "Flow File" Then
                        Plans(i - 1).FlowFile = SEr.TrimEqBefore(st)
                    End If
                    st = SR.ReadLine
                End While
                SEr = Nothing
                SR.Close()
            Next
        Catch ex As Exception
            MsgBox("The RAS file could Not be read.  " & ex.Message)
        End Try

        Try
            For i = 1 To mStructures.McBreach.nPlans
                SR = New System.IO.StreamReader(mStructures.McBreach.RASProjectPath & RASProjectName & "." & Plans(i - 1).GeomFile)
                SEr = SE
                st = SR.ReadLine
                While Not st Is Nothing
                    If SEr.TrimEqAfter(st) = "Geom Title" Then
                        Plans(i - 1).GeomTitle = SEr.TrimEqBefore(st)
                        ' Leaving at the first Geom Title means the rest of the geometry file is
                        ' not read.
                        Exit While
                    End If
                    st = SR.ReadLine
                End While
                SEr = Nothing
                SR.Close()
            Next
        Catch ex As Exception
            MsgBox("The RAS geometry Or flow file could Not be read.  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the project in the controller only long enough to fetch the river list, then matches
    ''' each stored river by name. RASID receives the position i in Rivers, counted from 1 to
    ''' RivCount. A river with no matching name keeps its earlier RASID, and if a name repeats in
    ''' Rivers, the last match wins.
    ''' </summary>
    Public Sub GetHECRiverIDs(ByVal HRC As HECRASController)
        Dim RASProject As String
        Dim RivCount As Int32
        Dim Rivers As Array = Nothing
        Dim RivNum As Int32
        Dim i As Int32

        RASProject = mStructures.McBreach.RASProjectNamePath
        HRC.Project_Open(RASProject)
        ' get a list of the rivers from the HEC-RAS project
        HRC.Output_GetRivers(RivCount, Rivers)
        HRC.Project_Close()
        ' match up names to input data for reaches. there might be a cleaner way to do this
        For RivNum = 0 To mStructures.McBreach.RASData.nRiver - 1
            For i = 1 To RivCount
                If mStructures.McBreach.RASData.River(RivNum).RiverName = Rivers(i) Then
                    mStructures.McBreach.RASData.River(RivNum).RASID = i
                End If
            Next
        Next
    End Sub

    Private Sub cboRasPlan_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRasPlan.SelectedIndexChanged
        ' PopulatePlanCombo clears the list, which selects no plan; nothing is read until one is chosen.
        If cboRasPlan.SelectedIndex < 0 Then Exit Sub
        ' The ID stored here is the combo position, not a value read from the project file.
        mStructures.McBreach.PlanSelect = cboRasPlan.Text
        mStructures.McBreach.PlanSelectID = CStr(cboRasPlan.SelectedIndex)
        ' Keeps all but the first six characters of the plan text. For example, a 10-character
        ' entry leaves its last 4, and a shorter or empty text leaves nothing.
        mStructures.McBreach.PlanSelectName = Mid(mStructures.McBreach.PlanSelect, 7)
        ' Geometry for the new plan is read before the dam list is rebuilt, and InputChanged runs
        ' after both.
        ReadRASGeometry()
        PopulateDamCombo()
        InputChanged()
    End Sub

    ''' <summary>
    ''' The shared SIUnits flag is set before PickUnits and SetUnitsInForms run, so code that reads
    ''' mStructures.SIUnits afterward sees the new choice. The two menu items are kept mutually
    ''' exclusive here by hand.
    ''' </summary>
    Private Sub mnuUSUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUSUnits.Click
        mnuSIUnits.Checked = False
        mnuUSUnits.Checked = True
        lblUnitSystem.Text = "US Units"
        mStructures.SIUnits = False
        PickUnits()
        SetUnitsInForms(False)
    End Sub

    ''' <summary>
    ''' Mirror of the US handler, with the flag and checks reversed.
    ''' </summary>
    Private Sub mnuSIUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSIUnits.Click
        mnuSIUnits.Checked = True
        mnuUSUnits.Checked = False
        lblUnitSystem.Text = "SI Units"
        mStructures.SIUnits = True
        PickUnits()
        SetUnitsInForms(True)
    End Sub

    Private Sub lblMcBreachProject_MouseHover(sender As Object, e As EventArgs) Handles lblMcBreachProject.MouseHover
        ' The tooltip is set again each time the mouse hovers, so the full project path shows
        ' even when the label is cut short.
        MakeToolTip(lblMcBreachProject, mStructures.McBreach.McBreachPathProject)
    End Sub
    ''' <summary>
    ''' tt is Static, so one ToolTip is created on the first call and reused. SetToolTip replaces
    ''' the text for obj rather than adding another tooltip.
    ''' </summary>
    Private Sub MakeToolTip(ByVal obj As Object, ByVal x As String)
        'these values are milliseconds aka 5000 = 5 seconds
        Static tt As New ToolTip With {
            .AutoPopDelay = 5000,
            .InitialDelay = 500,
            .ReshowDelay = 500
            }
        tt.SetToolTip(obj, x)
    End Sub
End Class
