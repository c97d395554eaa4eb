' Partial class whose parameterless constructor just runs InitializeComponent to build its layout.
Partial Public Class mrTmpl_Details1

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
