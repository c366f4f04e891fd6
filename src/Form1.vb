''' <summary>
''' Declares the public class Form1 with an empty body that adds no members.
''' </summary>
Public Class Form1


End Class
