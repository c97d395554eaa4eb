Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    Public WithEvents grpDetails As System.Windows.Forms.GroupBox
    Public WithEvents cboListCol8 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListColW As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListColX As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol7 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol6 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol5 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListCol1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListColZ As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboListColY As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblDetailN As System.Windows.Forms.Label
    Public WithEvents lblDetailM As System.Windows.Forms.Label
    Public WithEvents txtNo6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtNo5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtNo4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtNo3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtNo2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtNo1 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblNo As System.Windows.Forms.Label
    Public WithEvents txtTotal3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtTotal2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtTotal1 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal3 As System.Windows.Forms.Label
    Public WithEvents lblTotal2 As System.Windows.Forms.Label
    Public WithEvents lblTotal1 As System.Windows.Forms.Label
    Public WithEvents toolBtn1 As System.Windows.Forms.ToolBar
    Public WithEvents toolbtnB As System.Windows.Forms.ToolBar
    Public WithEvents toolbtnBack As System.Windows.Forms.ToolBarButton
    Public WithEvents toolbtnNext As System.Windows.Forms.ToolBarButton
    Public WithEvents toolbtnRec As System.Windows.Forms.ToolBar
    Public WithEvents Pfix6 As System.Windows.Forms.PictureBox
    Public WithEvents txtDetailKey As WeldeVio.IT2EXCtextBox
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
End Class
