''' <summary>
''' Creating an instance runs InitializeComponent once, before the instance is returned.
''' </summary>
Public Class mrTmpl_PickDetail

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
