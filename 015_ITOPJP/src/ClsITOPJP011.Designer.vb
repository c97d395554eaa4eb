Partial Class ClsITOPJP011
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboReason6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents lblSuryoBF As System.Windows.Forms.Label
    Friend WithEvents numFreeE6 As ITYP.ClsITY012
    Friend WithEvents numFreeE5 As ITYP.ClsITY012
    Friend WithEvents numFreeE4 As ITYP.ClsITY012
    Friend WithEvents numFreeE3 As ITYP.ClsITY012
    Friend WithEvents numFreeE2 As ITYP.ClsITY012
    Friend WithEvents numFreeE1 As ITYP.ClsITY012
    Friend WithEvents lblFreeE As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents lblMse As System.Windows.Forms.Label
    Friend WithEvents numFreeF2 As ITYP.ClsITY012
    Friend WithEvents numFreeF3 As ITYP.ClsITY012
    Friend WithEvents numFreeF4 As ITYP.ClsITY012
    Friend WithEvents numFreeF5 As ITYP.ClsITY012
    Friend WithEvents numFreeF6 As ITYP.ClsITY012
    Friend WithEvents numFreeG1 As ITYP.ClsITY012
    Friend WithEvents numFreeG2 As ITYP.ClsITY012
    Friend WithEvents numFreeG3 As ITYP.ClsITY012
    Friend WithEvents numFreeG4 As ITYP.ClsITY012
    Friend WithEvents numFreeG5 As ITYP.ClsITY012
    Friend WithEvents numFreeG6 As ITYP.ClsITY012
    Friend WithEvents lblFree5 As System.Windows.Forms.Label
    Friend WithEvents lblFree6 As System.Windows.Forms.Label
    Friend WithEvents dtpFree1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents numFreeF1 As ITYP.ClsITY012
    Friend WithEvents cboReason1 As System.Windows.Forms.ComboBox
End Class
