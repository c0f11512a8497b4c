''' <summary>
''' Helpers for fixed-width data cards. PutInFields builds 80-character lines of ten 8-character
''' fields, and PutInFields16 builds 64-character lines of four 16-character fields. Values that
''' fail to convert are held as the Undefined sentinels below.
''' </summary>
Public Class clsStringEditors
    '==========================================================================================================
    '<summary>
    '    Class for functions that edit strings. 
    '<para>return type for failed single value conversions. This value will not ever be a real number; therefore all single values will be less than this value.</para>
    '</summary>
    Private UndefinedSingle As Single = 3.402823E+38
    '<summary>
    '    Class for functions that edit strings. 
    '<para>return type for failed double value conversions. This value will not ever be a real number; therefore all double values will be less than this value.</para>
    '</summary>
    Private UndefinedDouble As Double = 6.805646E+76 ' return type for failed double value conversions

    'OK
    '<summary>
    '    Returns string truncated to nCharacters characters.
    '</summary>
    Public Function TrimFileName(ByVal FullFileName As String, ByVal nCharacters As Long) As String
        'Folder name is cased to retain letters up to first back slash.
        Dim newpath As String
        Dim Found As Long
        Dim pathlength As Long
        Dim nextchunk As String
        Dim startpath As String
        Dim strleft As Long

        newpath = FullFileName
        If Len(FullFileName) <= nCharacters Then
            newpath = FullFileName
        Else
            pathlength = Len(FullFileName)
            ' The first three characters (a drive such as "C:\") are kept, and whole leading
            ' folders are then dropped one at a time behind "...\". With "C:\a\b\c.txt" and 10
            ' characters, "C:\...\b\c.txt" becomes "C:\...\c.txt". The loop stops there because no
            ' backslash remains, so the result can still be longer than nCharacters.
            startpath = Left(FullFileName, 3)
            nextchunk = Right(FullFileName, pathlength - 3)
            Do
                Found = nextchunk.IndexOfAny({"\"c, IO.Path.DirectorySeparatorChar})

                If Found < 0 Then
                    Exit Do
                End If

                strleft = Len(nextchunk) - Found - 1
                nextchunk = Right(nextchunk, strleft)
                newpath = startpath + "...\" + nextchunk

            Loop While Len(newpath) > nCharacters
        End If
        TrimFileName = newpath
    End Function

    'OK
    '<summary>
    '    Returns string truncated after two characters.
    '</summary>
    Public Function CardID(ByVal Line As String) As String
        'Returns first two characters of line
        CardID = Left(Line, 2)
    End Function

    '<summary>
    '   String based retrieval of a fixed width field (8 characters) from a data line. 
    '<para>The first field is the 6 characters following the two character card id.</para>
    '</summary>
    Public Function GetField(ByVal Field As Integer, ByVal Line As String) As String
        'Returns the value of an 8 character field in a string
        Dim EndField As Integer
        Dim StartField As Integer
        Dim StrLen As Integer
        Dim CharRemain As Integer
        Dim I As Integer

        StrLen = Len(Line)
        GetField = Nothing
        ' Pads with spaces only when the line ends inside the requested field. For field 2
        ' (columns 9-16), a 12-character line gets 4 spaces.
        If StrLen > 8 * (Field - 1) And StrLen < 8 * Field Then
            CharRemain = 8 * Field - StrLen
            For I = 1 To CharRemain
                Line = Line & " "
            Next I
        End If

        ' Field 1 is columns 3-8, after the two-character card id. Field n is columns 8n-7 to 8n.
        If Field = 1 Then
            StartField = 3
            EndField = 8
        Else
            StartField = 8 * Field - 7
            EndField = StartField + 7
        End If

        ' StrLen is the unpadded length, so a line that ends before the field starts returns
        ' Nothing.
        If StrLen >= StartField Then
            GetField = Left(Line, EndField)

            If Field = 1 Then
                GetField = Right(GetField, 6)
            Else
                GetField = Right(GetField, 8)
            End If
        End If

        ' Blank fields come back as Nothing, not as spaces.
        If Trim(GetField) = "" Then GetField = Nothing
    End Function
    Public Function StripTabsRight(ByVal line As String) As String
        'strips tabs off the end of the data line
        Const SingleTab As String = vbTab
        Dim x As Double
        StripTabsRight = Nothing

        x = Len(line)
        ' Only tabs are removed; trailing spaces stay.
        Do Until Right(line, 1) <> SingleTab
            line = Left(line, Len(line) - 1)
        Loop
        StripTabsRight = line
    End Function
    Public Function PutInFields(ByVal Field1 As String, ByVal Field2 As String, ByVal Field3 As String, ByVal Field4 As String, ByVal Field5 As String, ByVal Field6 As String, ByVal Field7 As String, ByVal Field8 As String, ByVal Field9 As String, ByVal Field10 As String) As String
        Dim wd(10) As String
        Dim I As Integer

        wd(1) = Field1
        wd(2) = Field2
        wd(3) = Field3
        wd(4) = Field4
        wd(5) = Field5
        wd(6) = Field6
        wd(7) = Field7
        wd(8) = Field8
        wd(9) = Field9
        wd(10) = Field10

        ' Each test sees the value left by the tests before it. Once a field is padded to 8, only
        ' the no-op length-8 test still matches. Longer values keep their leftmost 8 characters,
        ' so "12.5" gives "    12.5" and the result is always 80 characters.
        For I = 1 To 10
            If Len(wd(I)) = 0 Then wd(I) = "        "
            If Len(wd(I)) = 1 Then wd(I) = "       " & wd(I)
            If Len(wd(I)) = 2 Then wd(I) = "      " & wd(I)
            If Len(wd(I)) = 3 Then wd(I) = "     " & wd(I)
            If Len(wd(I)) = 4 Then wd(I) = "    " & wd(I)
            If Len(wd(I)) = 5 Then wd(I) = "   " & wd(I)
            If Len(wd(I)) = 6 Then wd(I) = "  " & wd(I)
            If Len(wd(I)) = 7 Then wd(I) = " " & wd(I)
            If Len(wd(I)) = 8 Then wd(I) = wd(I)
            If Len(wd(I)) > 8 Then wd(I) = Left(wd(I), 8)
        Next I
        PutInFields = wd(1) & wd(2) & wd(3) & wd(4) & wd(5) & wd(6) & wd(7) & wd(8) & wd(9) & wd(10)
    End Function
    Public Function PutInFields16(ByVal Field1 As String, ByVal Field2 As String, ByVal Field3 As String, ByVal Field4 As String) As String
        'Creates has of characters for four fields with each field 16 characters
        'long, right justified. this is used to create random access subfiles.

        Dim Word(4) As String
        Dim I As Integer

        Word(1) = Field1
        Word(2) = Field2
        Word(3) = Field3
        Word(4) = Field4

        ' Same padding as PutInFields but to 16 characters. The result is always 64 characters.
        For I = 1 To 4
            If Len(Word(I)) = 0 Then Word(I) = "                "
            If Len(Word(I)) = 1 Then Word(I) = "               " & Word(I)
            If Len(Word(I)) = 2 Then Word(I) = "              " & Word(I)
            If Len(Word(I)) = 3 Then Word(I) = "             " & Word(I)
            If Len(Word(I)) = 4 Then Word(I) = "            " & Word(I)
            If Len(Word(I)) = 5 Then Word(I) = "           " & Word(I)
            If Len(Word(I)) = 6 Then Word(I) = "          " & Word(I)
            If Len(Word(I)) = 7 Then Word(I) = "         " & Word(I)
            If Len(Word(I)) = 8 Then Word(I) = "        " & Word(I)
            If Len(Word(I)) = 9 Then Word(I) = "       " & Word(I)
            If Len(Word(I)) = 10 Then Word(I) = "      " & Word(I)
            If Len(Word(I)) = 11 Then Word(I) = "     " & Word(I)
            If Len(Word(I)) = 12 Then Word(I) = "    " & Word(I)
            If Len(Word(I)) = 13 Then Word(I) = "   " & Word(I)
            If Len(Word(I)) = 14 Then Word(I) = "  " & Word(I)
            If Len(Word(I)) = 15 Then Word(I) = " " & Word(I)
            If Len(Word(I)) = 16 Then Word(I) = Word(I)
            If Len(Word(I)) > 16 Then Word(I) = Left(Word(I), 16)
        Next I

        PutInFields16 = Word(1) & Word(2) & Word(3) & Word(4)
    End Function
    Function TrimEqAfter(ByVal x As String) As String
        'Trims string from equal sign to end of line (inclusive)
        Dim f As Long

        f = Nothing
        f = x.IndexOf("=")

        Try
            If f < 0 Then 'not found
                TrimEqAfter = x
            Else
                ' Keeps the text before the first "=", so "A=5" gives "A".
                TrimEqAfter = Left(x, f)
            End If
        Catch ex As Exception
            TrimEqAfter = x
        End Try
    End Function
    Function TrimEqBefore(ByVal x As String) As String
        'Trims string from beginning of line up to and including equal sign
        Dim f As Long

        Try
            f = x.IndexOf("=")
            ' Uses the first "=", so "A=5" gives "5". With no "=", f is -1 and the whole string is
            ' returned.
            TrimEqBefore = Right(x, Len(x) - f - 1)
        Catch ex As Exception
            TrimEqBefore = x
        End Try
    End Function
    Function GetFileNameOnly(ByVal FullFile As String) As String
        Dim X As String
        Dim ExtLoc As Long = Len(FullFile)
        Dim PathLoc As Long = -1
        Dim Repeat As Long
        Dim CurrentLoc As Long

        GetFileNameOnly = Nothing
        Try
            For Repeat = 0 To Len(FullFile) - 1
                CurrentLoc = Len(FullFile) - Repeat
                X = Right(Left(FullFile, CurrentLoc), 1)
                If X = "." Then
                    ExtLoc = Len(FullFile) - Repeat - 1
                    Exit For
                End If
            Next Repeat
            For Repeat = 0 To Len(FullFile) - 1
                CurrentLoc = Len(FullFile) - Repeat
                X = Right(Left(FullFile, CurrentLoc), 1)
                If X = "\" Or X = IO.Path.DirectorySeparatorChar Then
                    PathLoc = Len(FullFile) - Repeat - 1
                    Exit For
                End If
            Next Repeat
            ' For "C:\dir\name.txt", ExtLoc is 11 (last dot) and PathLoc is 6 (last backslash).
            ' BetweenLoc is "C:\dir\name" and the result is "name".
            ' A name with no dot of its own, such as "C:\d.x\name", keeps its whole length.
            If ExtLoc < PathLoc Then ExtLoc = Len(FullFile)
            Dim BetweenLoc As String = Left(FullFile, ExtLoc)
            GetFileNameOnly = Right(BetweenLoc, Len(BetweenLoc) - PathLoc - 1)
        Catch ex As Exception
            ' Any failure shows this message and returns Nothing.
            MsgBox("Couldn't get the file name.")
        End Try
    End Function
    Function GetFileNameAndExtOnly(ByVal FullFile As String) As String
        Dim I As Long
        Dim X As String
        Dim CurrentLoc As Long
        Dim PathLoc As Long = -1

        GetFileNameAndExtOnly = Nothing
        Try
            For I = 0 To Len(FullFile) - 1
                CurrentLoc = Len(FullFile) - I
                X = Right(Left(FullFile, CurrentLoc), 1)
                If X = "\" Or X = IO.Path.DirectorySeparatorChar Then
                    PathLoc = Len(FullFile) - I - 1
                    Exit For
                End If
            Next I
            ' For "C:\dir\name.txt", PathLoc is 6 and the result is "name.txt". Errors are ignored
            ' and return Nothing.
            GetFileNameAndExtOnly = Right(FullFile, Len(FullFile) - PathLoc - 1)
        Catch ex As Exception

        End Try
    End Function
    Function GetPathOnly(ByVal FullFile As String) As String
        Dim I As Long
        Dim X As String
        Dim CurrentLoc As Long
        Dim PathLoc As Long = -1

        GetPathOnly = Nothing
        Try
            For I = 0 To Len(FullFile) - 1
                CurrentLoc = Len(FullFile) - I
                X = Right(Left(FullFile, CurrentLoc), 1)
                If X = "\" Or X = IO.Path.DirectorySeparatorChar Then
                    PathLoc = Len(FullFile) - I - 1
                    Exit For
                End If
            Next I
            ' The path keeps its trailing backslash, e.g. "C:\dir\".
            GetPathOnly = Left(FullFile, PathLoc + 1)
        Catch ex As Exception

        End Try
    End Function

    Function GetExtension(ByVal FullFile As String) As String
        Dim f As Integer

        ' InStrRev is 1-based and finds the last dot. "name.txt" gives "txt" without the dot,
        ' "a.b.txt" gives "txt", and text with no dot is returned whole.
        f = InStrRev(FullFile, ".")
        GetExtension = Right(FullFile, Len(FullFile) - f)
    End Function
    Function GetRootDirectory(ByVal FullFile As String) As String
        GetRootDirectory = Nothing
    End Function
    'OK
    '<summary>
    '   Takes a comma delimited string, parses the string between commas to strings in the array.
    '</summary>
    Function ParseString(ByVal DataLine As String, ByRef Part() As String) As Long
        'Parses a delimited string to the array Part
        'All delimiters must be commas

        Dim CommaPos(1000) As Long
        Dim NumCommas As Long
        Dim n As Long

        ' Parts are stored from index 1; Part(0) is not set. CommaPos holds at most 1000 commas.
        ReDim Part(1000)
        FindCommas(DataLine, CommaPos, NumCommas)

        For n = 1 To NumCommas
            ' CommaPos(0) stays 0, so the first part starts at column 1. "a,,b" gives "a", "" and
            ' "b" and returns 3.
            Part(n) = Mid(DataLine, CommaPos(n - 1) + 1, CommaPos(n) - CommaPos(n - 1) - 1)
        Next n

        ' After the loop n is NumCommas + 1, so this stores the text after the last comma. An
        ' empty line gives one empty part.
        Part(n) = Right(DataLine, Len(DataLine) - CommaPos(NumCommas))
        ParseString = NumCommas + 1
    End Function
    Sub FindCommas(ByVal strg As String, ByRef pos() As Long, ByRef num As Long)
        'Returns values in pos array and the number of positions, num.
        Dim I As Long

        num = 0

        For I = 1 To Len(strg)
            If Mid(strg, I, 1) = "," Then
                num = num + 1
                pos(num) = I
            End If
        Next I
    End Sub
    Function ParseStringbySpaces(ByVal DataLine As String, ByRef Part() As String) As Long
        'Parses a delimited string to the array Part
        'All delimiters must be spaces

        Dim SpacePos(1000) As Long
        Dim NumSpaces As Long
        Dim n As Long

        ReDim Part(1000)
        FindSpaces(DataLine, SpacePos, NumSpaces)

        ' FindSpaces records only the first space of each run, so the rest of a run is trimmed
        ' from the front of the next part. "a  b c" gives "a", "b" and "c".
        For n = 1 To NumSpaces
            Part(n) = LTrim(Mid(DataLine, SpacePos(n - 1) + 1, SpacePos(n) - SpacePos(n - 1) - 1))
        Next n

        Part(n) = LTrim(Right(DataLine, Len(DataLine) - SpacePos(NumSpaces)))
        ParseStringbySpaces = NumSpaces + 1
    End Function
    Function ParseStringbyEights(ByVal DataLine As String, ByRef Part() As String) As Long
        Dim Pos() As Long
        Dim NumParts As Long
        Dim n As Long

        ' A trailing partial field counts as a part: 12 characters give 2 parts, 20 give 3.
        NumParts = Math.Ceiling(Len(DataLine) / 8)
        ReDim Pos(NumParts)
        ReDim Part(NumParts)
        For n = 0 To NumParts - 1
            Pos(n) = (8 * n) + 1
        Next n
        For n = 0 To NumParts - 1
            ' Unlike ParseString, parts here start at index 0.
            Part(n) = Mid(DataLine, Pos(n), 8)
        Next n
        ParseStringbyEights = NumParts
    End Function
    Function ParseStringbySixteens(ByVal DataLine As String, ByRef Part() As String) As Long
        Dim Pos() As Long
        Dim NumParts As Long
        Dim n As Long

        NumParts = Math.Ceiling(Len(DataLine) / 16)
        ReDim Pos(NumParts)
        ReDim Part(NumParts)
        For n = 0 To NumParts - 1
            Pos(n) = (16 * n) + 1
        Next n
        For n = 0 To NumParts - 1
            Part(n) = Mid(DataLine, Pos(n), 16)
        Next n
        ParseStringbySixteens = NumParts
    End Function
    Sub FindSpaces(ByVal strg As String, ByRef pos() As Long, ByRef num As Integer)
        'Returns values in pos array and the number of positions, num.
        Dim I As Integer
        Dim PreviousSpace As Boolean

        num = 0

        For I = 1 To Len(strg)
            If Mid(strg, I, 1) = " " And PreviousSpace = False Then
                PreviousSpace = True
                num = num + 1
                pos(num) = I
            ElseIf Mid(strg, I, 1) = " " And PreviousSpace = True Then
            Else
                PreviousSpace = False
            End If
        Next I
    End Sub
    Function SingleVal(ByRef X As String) As Single
        If IsNumeric(X) Then
            SingleVal = Val(X)
        Else
            ' Non-numeric text returns the sentinel, which StringValFromSingle turns back into "".
            SingleVal = UndefinedSingle
        End If
    End Function
    Function DoubleVal(ByRef X As String) As Double
        If IsNumeric(X) Then
            DoubleVal = Val(X)
        Else
            DoubleVal = UndefinedDouble
        End If
    End Function
    Function IntegerVal(ByRef X As String) As Integer
        If IsNumeric(X) AndAlso Math.Abs(Val(X)) <= Integer.MaxValue Then
            ' CInt rounds to the nearest even integer on .5.
            IntegerVal = CInt(X)
        Else
            ' Nothing is 0 for Integer, so non-numeric text, or a number outside the Integer
            ' range, cannot be told apart from "0".
            IntegerVal = Nothing
        End If
    End Function
    Function StringValFromSingle(ByRef X As Single) As String
        If X = UndefinedSingle Then
            StringValFromSingle = ""
        Else
            ' The implicit conversion formats with the current culture.
            StringValFromSingle = X
        End If
    End Function
    Function StringValFromDouble(ByRef X As Double) As String
        If X = UndefinedDouble Then
            StringValFromDouble = ""
        Else
            StringValFromDouble = X
        End If
    End Function
    Function RemovePercentSignFromString(ByRef X As String) As String
        Dim Repeat As Integer
        Dim PercentSignLoc As Integer
        ' The last "%" wins; it and everything after it are dropped, so "5%x" gives "5".
        For Repeat = 1 To Len(X)
            If Mid(X, Repeat, 1) = "%" Then
                PercentSignLoc = Repeat
            End If
        Next Repeat
        If PercentSignLoc = 0 Then
            RemovePercentSignFromString = X
        Else
            RemovePercentSignFromString = Left(X, PercentSignLoc - 1)
        End If
    End Function
    Function FormatLongDateTime(ByVal x As String, ByVal DecimalPlaces As Integer) As Object

        Dim HoursOK As Boolean
        Dim MinutesOK As Boolean = Nothing

        ' Expects "hh:mm:ss.fff" text. Minutes are tested only when hours are "00".
        If Mid(x, 1, 2) = "00" Then
            HoursOK = True
        End If
        If Mid(x, 4, 2) = "00" And HoursOK = True Then
            MinutesOK = True
        End If
        Dim SecondLength As Integer

        ' For "00:01:23.4567" with 2 places, the length is 11, giving "00:01:23.45" and then
        ' "1:23.45". For "00:00:07.25" with 0 places, the result is "7 seconds".
        If DecimalPlaces = 0 Then
            SecondLength = 8
        Else
            SecondLength = 9 + DecimalPlaces
        End If


        x = Left(x, SecondLength)

        If MinutesOK = True Then
            HoursOK = True
        End If
        If HoursOK = True Then
            x = Right(x, Len(x) - 3)
        End If
        If MinutesOK = True Then
            x = Right(x, Len(x) - 3) & " seconds"
        End If
        ' Drops one leading zero from whichever unit now comes first.
        If Mid(x, 1, 1) = "0" Then
            x = Right(x, Len(x) - 1)
        End If
        FormatLongDateTime = x
    End Function


End Class
