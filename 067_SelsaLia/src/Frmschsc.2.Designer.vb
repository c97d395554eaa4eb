Partial Public Class Frmschsc
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDetail10 As System.Windows.Forms.Button
    Friend WithEvents txtNo10 As WeldeVio.IT2EXCtextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Public WithEvents oemImageList As ImageList
End Class
