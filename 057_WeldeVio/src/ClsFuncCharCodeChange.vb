''' <summary>
''' Empty class that declares no fields, properties or methods.
''' </summary>
Public Class ClsFuncCharCodeChange

End Class
