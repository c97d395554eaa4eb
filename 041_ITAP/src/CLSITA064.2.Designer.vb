Partial Class CLSITA064
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtFreeD2 As ITYP.ClsITY011
    Friend WithEvents txtFreeC1 As ITYP.ClsITY011
    Friend WithEvents txtFreeB1 As ITYP.ClsITY011
    Friend WithEvents txtFreeE1 As ITYP.ClsITY011
    Friend WithEvents txtFreeD1 As ITYP.ClsITY011
    Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
    Private WithEvents dtpHattyubi As System.Windows.Forms.DateTimePicker
    Protected WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDenhakkou As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cboBusiten As System.Windows.Forms.ComboBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblBusiten As System.Windows.Forms.Label
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboFree1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFree3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFree5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFree6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboBunCD As System.Windows.Forms.ComboBox
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents txtFree6 As ITYP.ClsITY011
    Friend WithEvents txtFree7 As ITYP.ClsITY011
    Friend WithEvents dtpSyukkabi As System.Windows.Forms.DateTimePicker
End Class
