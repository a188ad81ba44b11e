''' <summary>
''' Form class with no code of its own.
''' </summary>
Public Class frmViewFile


End Class
