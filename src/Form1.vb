''' <summary>
''' Form class with no members of its own in this code.
''' </summary>
Public Class Form1

End Class
