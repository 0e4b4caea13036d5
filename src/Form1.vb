''' <summary>
''' Defines the Form1 form class, which adds no members of its own.
''' </summary>
Public Class Form1

End Class
