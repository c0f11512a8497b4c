''' <summary>
''' Declares frmMinMaxRange with an empty body, adding no fields, methods or behavior.
''' </summary>
Public Class frmMinMaxRange

End Class
