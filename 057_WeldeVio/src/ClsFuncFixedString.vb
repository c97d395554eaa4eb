''' <summary>
''' Declares a class that has no members, so it holds no state or behavior.
''' </summary>
Public Class ClsFuncFixedString

End Class
