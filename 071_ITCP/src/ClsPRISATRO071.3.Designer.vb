Partial Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

    Friend WithEvents numBaikin5 As ITYP.ClsITY012
    Friend WithEvents numBaikin6 As ITYP.ClsITY012
    Friend WithEvents numBaikin7 As ITYP.ClsITY012
    Friend WithEvents lblJyoukyo As System.Windows.Forms.Label
    Friend WithEvents cboJyoukyo As System.Windows.Forms.ComboBox
    Friend WithEvents txtReason1 As ITYP.ClsITY011
    Friend WithEvents txtReason2 As ITYP.ClsITY011
    Friend WithEvents txtReason3 As ITYP.ClsITY011
    Friend WithEvents txtReason4 As ITYP.ClsITY011
    Friend WithEvents txtReason5 As ITYP.ClsITY011
    Friend WithEvents txtReason6 As ITYP.ClsITY011
    Friend WithEvents txtReason7 As ITYP.ClsITY011
    Friend WithEvents txtUkeire1 As ITYP.ClsITY011
    Friend WithEvents txtUkeire2 As ITYP.ClsITY011
    Friend WithEvents txtUkeire3 As ITYP.ClsITY011
    Friend WithEvents txtUkeire4 As ITYP.ClsITY011
    Friend WithEvents txtUkeire5 As ITYP.ClsITY011
    Friend WithEvents txtUkeire6 As ITYP.ClsITY011
    Friend WithEvents txtUkeire7 As ITYP.ClsITY011
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtStatus7 As ITYP.ClsITY011
    Friend WithEvents txtStatus4 As ITYP.ClsITY011
    Friend WithEvents txtStatus6 As ITYP.ClsITY011
    Friend WithEvents txtStatus3 As ITYP.ClsITY011
    Friend WithEvents txtStatus2 As ITYP.ClsITY011
    Friend WithEvents txtStatus1 As ITYP.ClsITY011
    Friend WithEvents txtStatus5 As ITYP.ClsITY011
    Friend WithEvents txtFreeB7 As ITYP.ClsITY011
    Friend WithEvents txtFreeB4 As ITYP.ClsITY011
    Friend WithEvents txtFreeB6 As ITYP.ClsITY011
    Friend WithEvents txtFreeB3 As ITYP.ClsITY011
    Friend WithEvents txtFreeB2 As ITYP.ClsITY011
    Friend WithEvents txtFreeB1 As ITYP.ClsITY011
    Friend WithEvents txtFreeB5 As ITYP.ClsITY011

End Class
