' Declares two event-raising form controls, a date picker and a toolbar button.
Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "

    Private WithEvents dtpHattyubi As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Protected, unlike the picker, so derived forms can reach this button.
    ''' </summary>
    Protected WithEvents tbbHome As System.Windows.Forms.ToolBarButton

#End Region

End Class
