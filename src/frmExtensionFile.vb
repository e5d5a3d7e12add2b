''' <summary>
''' Declares a form whose only member here is the public integer mode.
''' </summary>
Public Class frmExtensionFile
    Inherits Form
    Public mode As Integer
End Class
