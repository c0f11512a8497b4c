''' <summary>
''' Random sampling and statistics helpers for the breach inputs. One Random instance feeds uniform,
''' normal (Box–Muller), lognormal and triangular draws. GenerateRandomSample repeats these draws N
''' times or copies a fixed value, while ReadRandomSample takes its values from one column of the
''' sample input file. Both fill a 1-based Values array whose slot 0 holds -9999, keep a running
''' count, sum and sum of squares, and report the mean and sample standard deviation to the
''' frmCompute window. SortArray and GetMedian work on that same 1-based layout, so the array must
''' be sorted before taking the median.
''' </summary>
Module mFunctions

    ''' <summary>
    ''' Base-10 logarithm by change of base, ln X / ln 10, so Log10(100) gives 2; X is a late-bound
    ''' Object, so a non-numeric argument fails at run time.
    ''' </summary>
    Public Function Log10(ByRef X) As Object
        Log10 = Math.Log(X) / Math.Log(10)
    End Function
    Public Function LogE(ByRef X) As Object
        LogE = Math.Log(X)
    End Function
    ''' <summary>
    ''' True only on an exact match with positive infinity or one of the large literals below; there
    ''' is no tolerance, so a value merely close to them returns False.
    ''' </summary>
    Public Function IsAnyUndefinedSingle(ByVal x As Single) As Boolean
        IsAnyUndefinedSingle = False
        If x = 3.4E+38F Then IsAnyUndefinedSingle = True
        If x = Single.PositiveInfinity Then IsAnyUndefinedSingle = True
        If x = 3.4028E+38F Then IsAnyUndefinedSingle = True
        If x = 3.40282E+38F Then IsAnyUndefinedSingle = True
        If x = 3.402823E+38F Then IsAnyUndefinedSingle = True
    End Function
    ''' <summary>
    ''' One generator, seeded from the clock once, draws every value in [0, 1).
    ''' </summary>
    Public Function GetRandomNumber() As Double
        ' Static keeps one Random alive across calls, so successive draws continue one sequence
        ' instead of building new generators that could share a clock seed.
        Static MyRnd As New Random
        GetRandomNumber = MyRnd.NextDouble()
    End Function

    ''' <summary>
    ''' Maps a [0, 1) draw linearly onto [Min, Max): with Min 2, Max 6 and a draw of 0.25 the result
    ''' is 3.
    ''' </summary>
    Public Function GetRandomUniform(ByVal Min As Double, ByVal Max As Double) As Double
        GetRandomUniform = Min + (Max - Min) * GetRandomNumber()
    End Function

    ''' <summary>
    ''' Box–Muller transform: one pair of uniform draws gives two independent standard normals. X is
    ''' scaled, shifted and returned, and Y comes back through SecondY so callers can use both. Each
    ''' result is clamped to AbsMax and AbsMin unless that bound equals UndefinedDouble.
    ''' </summary>
    Public Function GetRandomNormal(ByVal AbsMin As Double, ByVal AbsMax As Double, ByVal Mean As Double, ByVal StdDev As Double, ByRef SecondY As Double) As Double
        Dim U1, U2, X, Y As Double
        U1 = GetRandomNumber()
        U2 = GetRandomNumber()
        ' Worked example: if -2·ln U1 is 4 the radius is 2, and with U2 = 0 this gives X = 2 and Y
        ' = 0. Mean 10 and StdDev 3 then give 16 and SecondY 10, and an AbsMax of 15 cuts 16 to
        ' 15.
        X = Math.Pow((-2) * Math.Log(U1), 0.5) * Math.Cos(2 * 3.141592 * U2)
        Y = Math.Pow((-2) * Math.Log(U1), 0.5) * Math.Sin(2 * 3.141592 * U2)

        GetRandomNormal = X * StdDev + Mean
        SecondY = Y * StdDev + Mean

        If AbsMax <> UndefinedDouble Then
            If GetRandomNormal > AbsMax Then GetRandomNormal = AbsMax
            If SecondY > AbsMax Then SecondY = AbsMax
        End If
        If AbsMin <> UndefinedDouble Then
            If GetRandomNormal < AbsMin Then GetRandomNormal = AbsMin
            If SecondY < AbsMin Then SecondY = AbsMin
        End If
    End Function
    ''' <summary>
    ''' Draws a lognormal value given by its mean and mode rather than by log-space parameters. Mean
    ''' must exceed Mode and both must be positive, or the square root below gets a negative
    ''' argument and becomes NaN.
    ''' </summary>
    Public Function GetRandomLogNormal(ByVal AbsMin As Double, ByVal AbsMax As Double, ByVal Mean As Double,
                                  ByVal Mode As Double) As Double
        e = 2.718282
        Dim f As Object = 2.0# / 3.0#
        Dim Width, Midpoint As Double
        Dim U1, U2, X, Y, Z, RandLogNorm As Double

        ' For a lognormal, mean = exp(mu + s²/2) and mode = exp(mu − s²), so ln Mean − ln Mode =
        ' 3s²/2 and s² = (2/3)(ln Mean − ln Mode). Width is s and Midpoint is mu; Mean 4 and Mode
        ' 1 give Width ≈ 0.961 and Midpoint ≈ 0.924.
        Width = (f * (LogE(Mean) - LogE(Mode))) ^ 0.5
        Midpoint = LogE(Mean) - Math.Pow(Width, 2) / 2 '(@ln@ ( x ) - (( @_s@ ^2 )/ 2 ))
            U1 = GetRandomNumber()
            U2 = GetRandomNumber()
        X = Math.Pow((-2) * Math.Log(U1), 0.5) * Math.Cos(2 * 3.141592 * U2)
        Y = Math.Pow((-2) * Math.Log(U1), 0.5) * Math.Sin(2 * 3.141592 * U2)

        ' Scales one Box–Muller normal into log space and exponentiates it; only X is used, and
        ' the clamps below apply after exponentiation.
        Z = X * Width + Midpoint
        RandLogNorm = Math.Pow(e, Z)

        If AbsMax <> UndefinedDouble Then
            If RandLogNorm > AbsMax Then RandLogNorm = AbsMax
        End If
        If AbsMin <> UndefinedDouble Then
            If RandLogNorm < AbsMin Then RandLogNorm = AbsMin
        End If

        GetRandomLogNormal = RandLogNorm
    End Function
    ''' <summary>
    ''' Inverse-CDF draw from a triangular distribution on [Min, Max] that peaks at Mode.
    ''' </summary>
    Public Function GetRandomTriangle(ByVal AbsMin As Double, ByVal Min As Double, ByVal Mode As Double,
                                  ByVal Max As Double, ByVal AbsMax As Double) As Double
        Dim a As Double = Min
        Dim b As Double = Max
        Dim c As Double = Mode
        Dim i As Double
        Dim u As Double
        Dim x As Double

        u = GetRandomNumber()
        ' i is the cumulative probability at the mode, the share of area left of c; Max equal to
        ' Min makes this a division by zero.
        i = (c - a) / (b - a)

        ' Draws below i invert the rising left edge and the others invert the falling right edge.
        ' With a=0, b=10, c=5 (i=0.5), u=0.125 gives 0+√(0.125·10·5)=2.5 and u=0.875 gives
        ' 10−√6.25=7.5.
        If u < (i) Then
            x = a + Math.Pow(u * (b - a) * (c - a), 0.5)
        Else
            x = b - Math.Pow((1 - u) * (b - a) * (b - c), 0.5)
        End If
        GetRandomTriangle = x

    End Function
    ''' <summary>
    ''' Fills Values(1..N) with DetValue when ProbMode is 0, or otherwise with draws chosen by
    ''' ProbFunc: 0 uniform on [Min, Max), 1 normal clamped to Min/Max, 2 triangular with Mean as
    ''' mode, 3 lognormal. Returns True on success; any exception shows a message box and returns
    ''' False, possibly leaving Values and the statistics half-filled.
    ''' </summary>
    Public Function GenerateRandomSample(ByVal ProbMode As Integer, ByVal ProbFunc As Integer, ByVal N As Integer, ByVal Min As Double,
                                  ByVal Max As Double, ByVal Mean As Double, ByVal StdDev As Double, ByVal DetValue As Double, ByRef Values() As Double,
                                  ByRef xMean As Double, ByRef xStdDev As Double, ByVal Name As String,
                                  ByVal ProgWind As frmCompute) As Boolean
        Try

            ' The name and the McBreach probability flags change only the wording of the progress
            ' message, not the sampling.
            If Name = "Breach Width" Then
                If McBreach.BProbType.MultipleOfBreachHeight = True Then
                    ProgWind.AddText("Generating Random Numbers for " & Name & " Multiplier.")
                Else
                    ProgWind.AddText("Generating Random Numbers for " & Name & ".")
                End If
            ElseIf Name = "Breach Development Time" Then
                If McBreach.TfProbType.UseErosionRateForFormationTime = True Then
                    ProgWind.AddText("Generating Random Numbers for " & Name & " Erosion Rate.")
                Else
                    ProgWind.AddText("Generating Random Numbers for " & Name & ".")
                End If
            Else
                ProgWind.AddText("Generating Random Numbers for " & Name & ".")
            End If
            ProgWind.lstMessages.Update()

            ProgWind.pbarComputeProgress.Maximum = N
            ProgWind.pbarComputeProgress.Minimum = 1

            ' Resets Values to a single sentinel slot so that samples occupy indices 1 to N;
            ' SortArray and GetMedian rely on this layout.
            ReDim Values(0)
            Values(0) = -9999
            Dim Ycord, xSum, xCubeSum, xLinearSum, xSquareSum, SecondY As Double
            Dim MeanString As String
            Dim StdDevString As String
            Dim ValueIndex As Integer

            For ValueIndex = 1 To N

                'keeps GUI responsive
                System.Windows.Forms.Application.DoEvents()

                If ProbMode = 0 Then
                    Ycord = DetValue

                    ReDim Preserve Values(ValueIndex)
                    Values(ValueIndex) = Ycord

                    xSum = xSum + Ycord
                    ' Ycord ^ 0 is always 1, so xCubeSum counts values; xLinearSum duplicates
                    ' xSum, and xSquareSum feeds the standard deviation.
                    xCubeSum = xCubeSum + Ycord ^ 0
                    xLinearSum = xLinearSum + Ycord ^ 1
                    xSquareSum = xSquareSum + Ycord ^ 2
                Else


                    If ProbFunc = 0 Then
                        Ycord = GetRandomUniform(Min, Max)

                        ReDim Preserve Values(ValueIndex)
                        Values(ValueIndex) = Ycord

                        xSum = xSum + Ycord
                        xCubeSum = xCubeSum + Ycord ^ 0
                        xLinearSum = xLinearSum + Ycord ^ 1
                        xSquareSum = xSquareSum + Ycord ^ 2

                    ElseIf ProbFunc = 1 Then
                        Ycord = GetRandomNormal(Min, Max, Mean, StdDev, SecondY)

                        ReDim Preserve Values(ValueIndex)
                        Values(ValueIndex) = Ycord

                        xSum = xSum + Ycord
                        xCubeSum = xCubeSum + Ycord ^ 0
                        xLinearSum = xLinearSum + Ycord ^ 1
                        xSquareSum = xSquareSum + Ycord ^ 2
                        ' Also stores the second Box–Muller output by advancing the loop counter
                        ' here, so the For loop moves two slots per pass. The guard stops at N:
                        ' with N = 5 it fills 1–2, then 3–4, then 5 alone with SecondY dropped.
                        If ValueIndex < N Then
                            ValueIndex = ValueIndex + 1
                            ReDim Preserve Values(ValueIndex)
                            Values(ValueIndex) = SecondY

                            xSum = xSum + SecondY
                            xCubeSum = xCubeSum + SecondY ^ 0
                            xLinearSum = xLinearSum + SecondY ^ 1
                            xSquareSum = xSquareSum + SecondY ^ 2
                        End If
                    ElseIf ProbFunc = 2 Then
                        Ycord = GetRandomTriangle(-901, Min, Mean, Max, -901)

                        ReDim Preserve Values(ValueIndex)
                        Values(ValueIndex) = Ycord

                        xSum = xSum + Ycord
                        xCubeSum = xCubeSum + Ycord ^ 0.0#
                        xLinearSum = xLinearSum + Ycord ^ 1
                        xSquareSum = xSquareSum + Ycord ^ 2.0#
                    ElseIf ProbFunc = 3 Then
                        ' In the lognormal case the StdDev argument carries the distribution mean
                        ' and Mean carries its mode, matching the labels reported below.
                        Ycord = GetRandomLogNormal(Min, Max, StdDev, Mean)
                        ReDim Preserve Values(ValueIndex)
                        Values(ValueIndex) = Ycord

                        xSum = xSum + Ycord
                        xCubeSum = xCubeSum + Ycord ^ 0
                        xLinearSum = xLinearSum + Ycord ^ 1
                        xSquareSum = xSquareSum + Ycord ^ 2
                    End If
                End If
                ' Caps the bar at its Maximum of N, since assigning a Value outside
                ' Minimum..Maximum throws.
                If ValueIndex > ProgWind.pbarComputeProgress.Maximum Then
                    ProgWind.pbarComputeProgress.Value = ProgWind.pbarComputeProgress.Maximum
                Else
                    ProgWind.pbarComputeProgress.Value = ValueIndex
                End If
            Next ValueIndex

            ' The mean is sum over count; with N = 0 both are zero, and Double division yields NaN
            ' instead of raising an error.
            xMean = xSum / xCubeSum

            If Mean = UndefinedDouble Then
                MeanString = "NA"
            Else
                ' Round returns a Double, which is implicitly converted to text for the report.
                MeanString = Math.Round(Mean, 2)
            End If
            If StdDev = UndefinedDouble Then
                StdDevString = "NA"
            Else
                StdDevString = Math.Round(StdDev, 2)
            End If

            If ProbMode = 0 Then
                ProgWind.AddText("Deterministic")
                ProgWind.AddText("Input Value = " & DetValue & ".  Computed Mean = " & Math.Round(xMean, 4) & ".")
                ' Sample standard deviation √((nΣx² − (Σx)²)/(n(n−1))): values 2, 4 and 6 give
                ' (3·56 − 144)/(3·2) = 4, so the result is 2. With one value the divisor is zero
                ' and the result is NaN.
                xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
                ProgWind.AddText("Computed Standard Deviation = " & Math.Round(xStdDev, 4) & ".")
                ProgWind.AddText("")
            ElseIf ProbFunc = 0 Then
                ProgWind.AddText("Probabilistic with a Uniform Distribution")
                ProgWind.AddText("Input Max = " & Max & ".  Input Min = " & Min & ".  Computed Mean = " & Math.Round(xMean, 4) & ".")
                xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
                ProgWind.AddText("Computed Standard Deviation = " & Math.Round(xStdDev, 4) & ".")
                ProgWind.AddText("")
            ElseIf ProbFunc = 1 Then
                ProgWind.AddText("Probabilistic with a Normal Distribution")
                ProgWind.AddText("Input Mean = " & MeanString & ".  Computed Mean = " & Math.Round(xMean, 4) & ".")
                xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
                ProgWind.AddText("Input Standard Deviation = " & StdDevString & ".  Computed Standard Deviation = " & Math.Round(xStdDev, 4) & ".")
                ProgWind.AddText("")
            ElseIf ProbFunc = 2 Then
                ProgWind.AddText("Probabilistic with a Triangular Distribution")
                ' The reported input mean is the triangular mean (Min + Max + Mode)/3; for
                ' example, 0, 10 and 5 give 5.
                ProgWind.AddText("Input Mode = " & MeanString & ".  Input Mean = " & Math.Round((Min + Max + Mean) / 3, 4) & ".  Computed Mean = " &
                                 Math.Round(xMean, 4) & ".")
                xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
                ProgWind.AddText("Computed Standard Deviation = " & Math.Round(xStdDev, 4) & ".")
                ProgWind.AddText("")
            ElseIf ProbFunc = 3 Then
                ProgWind.AddText("Probabilistic with a Lognormal Distribution")
                ProgWind.AddText("Input Mode = " & MeanString & ".  Input Mean = " & StdDevString & ".  Computed Mean = " & Math.Round(xMean, 4) & ".")
                xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
                ProgWind.AddText("Computed Standard Deviation = " & Math.Round(xStdDev, 4) & ".")
                ProgWind.AddText("")
            End If


            GenerateRandomSample = True
        Catch ex As Exception
            MsgBox("There was an error generating the random sample.")
            GenerateRandomSample = False
        End Try
    End Function
    ''' <summary>
    ''' Loads N sample values for the named parameter from one column of McBreach.SampleInputFile,
    ''' using the same 1-based Values layout and statistics as GenerateRandomSample. Returns False
    ''' when the header is wrong or reading fails, and True otherwise.
    ''' </summary>
    Public Function ReadRandomSample(ByRef N As Integer, ByRef Values() As Double, ByRef xMean As Double, ByRef xStdDev As Double, ByVal Name As String, ByVal ProgWind As frmCompute) As Boolean
        Dim Ycord, xSum, xCubeSum, xLinearSum, xSquareSum As Double
        Dim ValueIndex, ColumnToRead As Integer
        Dim cStringEdit As New clsStringEditors

        Dim SampleLineString() As String = Nothing

        Try
            'set up progress window
            ProgWind.AddText("Reading Random Numbers for " & Name & ".")
            ProgWind.lstMessages.Update()
            ProgWind.pbarComputeProgress.Maximum = N
            ProgWind.pbarComputeProgress.Minimum = 1

            'figure out which column to read
            Select Case Name
                ' Names must match these strings exactly; any other name leaves ColumnToRead at 0.
                Case "Breach Invert Elevation"
                    ColumnToRead = 1
                Case "Breach Width"
                    ColumnToRead = 2
                Case "Breach Left Side Slope"
                    ColumnToRead = 3
                Case "Breach Breach Right Side Slope"
                    ColumnToRead = 4
                Case "Breach Development Time"
                    ColumnToRead = 5
                Case "Breach Initiation Elevation"
                    ColumnToRead = 6
                Case "Breach Discharge Coefficient"
                    ColumnToRead = 7
                Case "Breach Progression"
                    ColumnToRead = 8
                Case "Piping Coefficient"
                    ColumnToRead = 9
                Case "Piping Elevation"
                    ColumnToRead = 10
            End Select

            'read and write data
            Dim sr As IO.StreamReader
            Dim line As String
            'this is the first line of the .smp file.  it should be the same for all input files
            sr = New IO.StreamReader(McBreach.SampleInputFile)
            line = sr.ReadLine()
            ' The header must match exactly, case and spacing included, before any data line is
            ' read.
            If line = "Inv,B,LSS,RSS,Tf,Init,Cd,Prog,Cpipe,ElPipe" Then
                ReDim Values(0)
                Values(0) = -9999
                For ValueIndex = 1 To N
                    line = sr.ReadLine()
                    ReDim Preserve Values(ValueIndex)
                    cStringEdit.ParseString(line, SampleLineString)
                    ' The parsed text field is converted implicitly to Double; a non-numeric field
                    ' throws and lands in the Catch, with ValueIndex at the failing sample row.
                    Ycord = SampleLineString(ColumnToRead)
                    ' Negative breach widths read from column 2 are floored at zero; no other
                    ' column is adjusted.
                    If ColumnToRead = 2 And Ycord < 0 Then Ycord = 0
                    Values(ValueIndex) = Ycord

                    xSum = xSum + Ycord
                    xCubeSum = xCubeSum + Ycord ^ 0
                    xLinearSum = xLinearSum + Ycord ^ 1
                    xSquareSum = xSquareSum + Ycord ^ 2

                    If ValueIndex > ProgWind.pbarComputeProgress.Maximum Then
                        ProgWind.pbarComputeProgress.Value = ProgWind.pbarComputeProgress.Maximum
                    Else
                        ProgWind.pbarComputeProgress.Value = ValueIndex
                    End If
                Next ValueIndex
            Else
                MsgBox("The first line of the .smp file is not formatted correctly.  It should read Inv,B,LSS,RSS,Tf,Init,Cd,Prog,Cpipe,ElPipe.")
                sr.Close()
                ' Leaving here skips the result assignment, so the function returns its default,
                ' False.
                Exit Function
            End If
            sr.Close()
            'compute mean and stanard deviation
            xMean = xSum / xCubeSum
            ProgWind.AddText("Computed Mean = " & Math.Round(xMean, 3) & ".")
            xStdDev = Math.Pow((xCubeSum * xSquareSum - (xLinearSum ^ 2)) / (xCubeSum * (xCubeSum - 1)), 0.5)
            ProgWind.AddText("Computed Standard Deviation = " & Math.Round(xStdDev, 2) & ".")
            ProgWind.AddText("")
            ReadRandomSample = True

        Catch ex As Exception
            ' ValueIndex counts sample rows after the header, and it stays 0 if the failure
            ' happens before the loop.
            MsgBox("There was an error reading the random sample file at line " & ValueIndex & ".")
            ReadRandomSample = False
        End Try

    End Function

    ''' <summary>
    ''' Sorts ascending in place; the sentinel at index 0 stays first as long as every sample
    ''' exceeds -9999. The Boolean result is never set, so it is always False.
    ''' </summary>
    Public Function SortArray(ByRef TheArray() As Double) As Boolean
        Array.Sort(TheArray)
    End Function
    ''' <summary>
    ''' Expects a sorted 1-based sample with the sentinel at index 0, so x.Count is one more than
    ''' the number of samples.
    ''' </summary>
    Public Function GetMedian(ByVal x() As Double) As Double
        With x
            Dim ValIndex As Integer
            Dim ValCount As Integer = x.Count
            Dim LastDigitInValIndex As Integer
            Dim OddOrEvenValIndex As Boolean
            Dim IndexIfOdd, IndexOne, IndexTwo As Integer

            ' Every pass overwrites GetMedian; only the last pass, where ValIndex equals x.Count,
            ' sets the result.
            For ValIndex = 1 To ValCount
                ' Right on the integer keeps its last decimal digit, which is used to test parity.
                LastDigitInValIndex = Microsoft.VisualBasic.Right(ValIndex, 1)
                If LastDigitInValIndex = 0 Or LastDigitInValIndex = 2 Or LastDigitInValIndex = 4 Or LastDigitInValIndex = 6 Or
              LastDigitInValIndex = 8 Or LastDigitInValIndex = 10 Then
                    OddOrEvenValIndex = False
                Else
                    OddOrEvenValIndex = True
                End If

                If ValIndex = 1 Then
                    GetMedian = x(ValIndex)
                ElseIf OddOrEvenValIndex = False Then
                    ' An even count means an odd number of samples: length 6 (samples 1–5) picks
                    ' x(Ceiling(3)) = x(3), the middle sample.
                    IndexIfOdd = Math.Ceiling(ValIndex / 2)
                    GetMedian = x(IndexIfOdd)
                Else
                    ' An odd count means an even number of samples: length 5 (samples 1–4)
                    ' averages x(2) and x(3).
                    IndexOne = Math.Floor(ValIndex / 2)
                    IndexTwo = Math.Ceiling(ValIndex / 2)
                    GetMedian = (x(IndexOne) + x(IndexTwo)) / 2
                End If

            Next

        End With
    End Function
    ''' <summary>
    ''' Math.Round by default rounds halves to even, so 17 with multiple 5 gives 15, but 12.5 gives
    ''' 2·5 = 10 rather than 15.
    ''' </summary>
    Public Function RoundToNearestMultiple(ByVal RawNumber As Double, ByVal MultipleToRoundTo As Double)
        RoundToNearestMultiple = Math.Round(RawNumber / MultipleToRoundTo, 0) * MultipleToRoundTo
    End Function
End Module
