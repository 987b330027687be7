''' <summary>
''' Declares an empty class with no members or behavior.
''' </summary>
Public Class ppMap2

End Class
