''' <summary>
''' A fresh copy of the small HEC-RAS project in Data/ in a folder of its own.
''' </summary>
Friend Module Study
    Function CopyData() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "McBreachTest" & Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Return dir
    End Function
End Module
