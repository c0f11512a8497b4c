''' <summary>
''' Keeps the display labels and gravity constant for the chosen unit system, and converts values
''' between metric and English units. PickUnits reads the shared SIUnits flag to fill Unit() and set
''' g, so it has to run after SIUnits is set and before any label is read; until then every Unit()
''' entry is Nothing. ConvertUnits takes the same index numbers that Unit() uses, so a value shown
''' with Unit(n) converts with n. Both follow SIUnits: when it is False, values are already English
''' and each conversion case returns its input unchanged.
''' </summary>
Module mUnits
    ''' <summary>
    ''' Count of labels in use; PickUnits sets it to 18, the highest index it fills.
    ''' </summary>
    Public nUnits As Integer
    ''' <summary>
    ''' Label strings indexed by quantity code, where each code is also the n argument of
    ''' ConvertUnits for that quantity.
    ''' </summary>
    Public Unit(18) As String
    ''' <summary>
    ''' Indexes of Unit() as the unit labels use them: index 0 is never filled, so it gives the blank
    ''' label of the side slopes, and 17 is the weir coefficient's unit.
    ''' </summary>
    Public Enum Ucode
        NonDimensional = 0
        Feet = 1
        Dimensionless = 17
    End Enum
    Public Sub PickUnits()
        ' Sets units for display of data
        nUnits = 18
        ' Metric branch, where g is gravitational acceleration in m/s^2. Each label here is the
        ' metric counterpart of the English label at the same index in the Else branch.
        If SIUnits = True Then
            g = 9.81
            Unit(1) = "m"  ' Units of area are m^2 or ft^2
            Unit(2) = "m^2"
            Unit(3) = "m^3"
            Unit(4) = "m/s"
            Unit(5) = "m^3/s"
            Unit(6) = "mm"
            Unit(7) = "C"
            Unit(8) = "ton/day"
            Unit(9) = "N/m^2"
            Unit(10) = "m/m"
            Unit(11) = "m^2/s"
            Unit(12) = "N/m^3"
            Unit(13) = "/m^2"
            Unit(14) = "m^3"
            Unit(15) = "s"
            Unit(16) = "tonnes/day"
            Unit(17) = "m^0.5/s"
            Unit(18) = "hr"
        Else


            ' English branch, where g is in ft/s^2. Index 8 reads ton/day in both systems and
            ' ConvertUnits passes it through unchanged, while index 16 switches between tonnes and
            ' tons and is converted.
            g = 32.2
            Unit(1) = "ft" ' Units of area are m^2 or ft^2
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
            Unit(13) = "/ft^2"
            Unit(14) = "ac-ft"
            Unit(15) = "s"
            Unit(16) = "tons/day"
            Unit(17) = "ft^0.5/s"
            Unit(18) = "hr"
        End If
    End Sub

    ''' <summary>
    ''' Converts x for quantity code n. With ToEnglish True and SIUnits True it multiplies to go
    ''' from metric to English, and with ToEnglish False and SIUnits True it divides by the same
    ''' factor to go back. A code with no case, such as 0, 17 or 18, matches nothing, so the
    ''' function returns 0, the default for Single.
    ''' </summary>
    Public Function ConvertUnits(x As Single, n As Integer, ToEnglish As Boolean) As Single
        Select Case n
            Case 1 ' Length (m)
                ' Exactly one of the four tests holds, so the result is set once. For example, 10
                ' m gives 10 * 3.28 = 32.8 ft, and 32.8 ft with ToEnglish False gives back 10 m.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 3.28 'Convert m to ft
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 3.28
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 2 ' Area m^2
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 10.763 'Convert m2 to ft2

                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 10.763
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 3  ' Volume m^3
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 35.31 ' Convert m3 to ft3
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 35.31
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 4 'Velocity - m/s
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 3.28 ' Convert m/s to ft/s
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 3.28
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 5 ' Discharge - m3/s
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 35.31 'Convert m3/s to cfs
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 35.31
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 6 ' Grain Size
                ' Grain size goes from millimetres to feet, so 2 mm gives 0.00656 ft.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 0.00328 ' Convert mm to ft
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 0.00328 ' Convert ft to mm
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 7
                ' Temperature uses an offset formula rather than a single factor. 20 C gives 32 +
                ' 36 = 68 F, and the reverse gives (68 - 32) / 1.8 = 20 C.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = 32 + 1.8 * x 'Convert C to F
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = (x - 32) / 1.8
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 8
                ' ton/day in both systems.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 9
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 0.02089 ' Convert N/m2 to lb/ft2
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 0.02089
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 10 ' Slope
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 11 ' Diffusivity
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 10.763
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 10.763
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 12 ' Unit weight of water
                ' For example, 9810 N/m^3 times 0.00636 gives about 62.4 lb/ft^3.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 0.00636 'Convert N/m3 to lb/ft3
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 0.00636
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 13 ' Area - /ft2-/m2
                ' This quantity is per unit area, so the factor is the square metres in one square
                ' foot. For example, 100 per m^2 gives 9.29 per ft^2.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 0.0929
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 0.0929
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 14 ' Volume m^3 - acft
                ' For example, 1000 m^3 gives 0.8107 ac-ft, which matches the label at index 14
                ' being m^3 in metric and ac-ft in English.
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 0.0008107 ' Convert m3 to Ac-ft
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 0.0008107
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
            Case 15 ' Time seconds
                ' Seconds are the same in both systems, so x returns unchanged whatever the flags
                ' are.
                ConvertUnits = x
            Case 16 'ton/day
                If ToEnglish = True And SIUnits = True Then ConvertUnits = x * 1.1023 ' Convert tonnes/day to tons/day
                If ToEnglish = True And SIUnits = False Then ConvertUnits = x
                If ToEnglish = False And SIUnits = True Then ConvertUnits = x / 1.1023
                If ToEnglish = False And SIUnits = False Then ConvertUnits = x
        End Select
    End Function


End Module
