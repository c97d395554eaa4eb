Partial Class FrmOrderObmebex
    Inherits System.Windows.Forms.Form


    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Public WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents grpFileOut As System.Windows.Forms.GroupBox
    Public WithEvents txtColO10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents chkSel1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel9 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel10 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFilePath As WeldeVio.IT2EXCtextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class
