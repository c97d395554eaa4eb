Partial Public Class frmBaseDetailsMR
    Inherits System.Windows.Forms.Form

    Public WithEvents lblTotal2 As System.Windows.Forms.Label
    Public WithEvents lblTotal1 As System.Windows.Forms.Label
    Public WithEvents toolBtn1 As System.Windows.Forms.ToolBar
    Public WithEvents toolbtnB As System.Windows.Forms.ToolBar
    Public WithEvents toolbtnBack As System.Windows.Forms.ToolBarButton
    Public WithEvents toolbtnNext As System.Windows.Forms.ToolBarButton
    Public WithEvents toolbtnRec As System.Windows.Forms.ToolBar
    Public WithEvents txtDetailKey As WeldeVio.IT2EXCtextBox
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
End Class
