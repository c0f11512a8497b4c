''' <summary>
''' Rules the program rests on, each on plain input: unit conversion, file names and fixed fields, the
''' flow title of a project, the sample file's header and an undefined duration multiplier.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' The expected values are 20 to 68 and 68 back to 20, so conversion 7 uses both a factor and
    ''' an offset (times 9/5 plus 32). Conversion 8 leaves 5 as it is.
    ''' </summary>
    <Fact>
    Public Sub TemperatureConvertsByItsOffsetAndSedimentLoadStays()
        Dim r As New clsGetRAS With {.SIUnits = True}
        Assert.Equal({68.0F, 20, 5}, {r.ConvertUnits(20, 7, True), r.ConvertUnits(68, 7, False), r.ConvertUnits(5, 8, True)})
    End Sub

    <Fact>
    Public Sub FileNamesAndFixedFieldsKeepEveryCharacter()
        Dim se As New clsStringEditors, parts() As String = Nothing
        ' The Dialogs scope must record no text while the three file-name calls run.
        Using d As New Dialogs()
            ' The dot in the folder "run.2" must not be taken for an extension, so the bare name
            ' "Dam" comes back whole.
            Assert.Equal({"DamTest", "DamTest.prj", "Dam"}, {se.GetFileNameOnly("DamTest.prj"), se.GetFileNameAndExtOnly("DamTest.prj"), se.GetFileNameOnly("C:\run.2\Dam")})
            Assert.Empty(d.Texts)
        End Using
        ' The 20 characters split into "    1000", "    2000" and a short last field " 300", which
        ' keeps its leading space.
        Assert.Equal(3, se.ParseStringbyEights("    1000    2000 300", parts))
        Assert.Equal(" 300", parts(2))
        Assert.Equal(1, se.ParseStringbyEights(" 300", parts))
        ' Sixteen blanks followed by "5" give two fields, so a blank first field is still counted.
        Assert.Equal(2, se.ParseStringbySixteens(New String(" "c, 16) & "5", parts))
    End Sub

    <Fact>
    Public Sub FlowTitleIsReadFromATextFlowFileWhateverThePath()
        Dim dir = Study.CopyData()
        ' Moving the copy to a folder whose name ends in "q" makes the project path differ from
        ' the folder that was first copied.
        Directory.Move(dir, dir & "q")
        Dim r As New clsGetRAS
        Using d As New Dialogs()
            r.LoadRASProjectVariables(New RAS507.HECRASController, Path.Combine(dir & "q", "DamTest.prj"))
        End Using
        Assert.Equal("Inflow Flood", r.Plans(0).FlowTitle)
    End Sub

    <Fact>
    Public Sub SampleFileWithAnotherHeaderIsRefused()
        McBreach.SampleInputFile = Path.Combine(Study.CopyData(), "Bad.smp")
        ' The header "Inv,B" stands in for the sample file's expected header.
        File.WriteAllLines(McBreach.SampleInputFile, {"Inv,B", "980,40"})
        Dim x() As Double = Nothing, mean, sd As Double
        Using w As New frmCompute, d As New Dialogs()
            Assert.False(ReadRandomSample(1, x, mean, sd, "Breach Width", w))
            Assert.Single(d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub UndefinedDurationMultiplierLeavesTheHydrograph()
        ' A fresh McBreach keeps state from other tests out of this one.
        McBreach = New McBreachStruct
        Dim flows = {100.0, 400, 900, 1600, 1200, 800, 500, 300, 200, 100}
        Dim h As New InflowHydrographStruct With {.Interval = "1HOUR", .nFlows = 10, .Flows = flows}
        ' There are two hydrographs, and index 1 is the selected one.
        McBreach.Flows.InflowHydrograph = {h, h} : McBreach.Flows.SelectedHydrograph = 1
        TransformInflowHydrographDurations(UndefinedDouble, h)
        Assert.Equal(flows.Take(9), h.Flows.Take(9))
    End Sub
End Class
