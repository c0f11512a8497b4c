''' <summary>
''' Declares the table form; this part adds no members or behavior.
''' </summary>
Public Class frmTable
End Class
