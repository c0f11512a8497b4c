<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
  Inherits System.Windows.Forms.Form

#Region "  Main Form Declarations "

  ' Public declarations
  Public GetRAS As clsGetRAS
  ''' <summary>
  ''' The single As Long applies to all four names, so each one is a Long. If this line is split,
  ''' the type has to be repeated on every new line.
  ''' </summary>
  Public McBreachTextBoxLength, RASProjectTextBoxLength, SampleInputFileTextBoxLength, SampleFileTextBoxLength As Long
  ''' <summary>
  ''' This field is Nothing until it is assigned, so any code that reads it earlier must allow for
  ''' Nothing.
  ''' </summary>
  Public ActiveRASProject As String    ' Path to the active HEC-RAS project file
  ''' <summary>
  ''' This field starts at 0 until it is assigned, and that starting value cannot be told apart from
  ''' a stored 0.
  ''' </summary>
  Public PreviousTabParamSelected As Integer
  ''' <summary>
  ''' Both names are declared as String under the one As clause, so they hold text rather than
  ''' numbers.
  ''' </summary>
  Public tmpInvMax, tmpCrestEl As String

#End Region 'Main Form Declarations

  Private components As System.ComponentModel.IContainer

End Class
