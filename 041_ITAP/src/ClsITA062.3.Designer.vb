Partial Class ClsITA062
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblBMessage As System.Windows.Forms.Label
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents lblBstNM As System.Windows.Forms.Label
    Friend WithEvents lblFree3 As System.Windows.Forms.Label
    Friend WithEvents lblTriCD As System.Windows.Forms.Label
    Friend WithEvents lblFree1 As System.Windows.Forms.Label
    Friend WithEvents lblTriNM As System.Windows.Forms.Label
    Friend WithEvents txtJanCD6 As ITYP.ClsITY011
    Friend WithEvents txtJanCD5 As ITYP.ClsITY011
    Friend WithEvents txtJanCD4 As ITYP.ClsITY011
    Friend WithEvents txtJanCD3 As ITYP.ClsITY011
    Friend WithEvents lblＴukaCd As System.Windows.Forms.Label
    Friend WithEvents numTani2 As ITYP.ClsITY012
    Friend WithEvents numTani3 As ITYP.ClsITY012
    Friend WithEvents numTani6 As ITYP.ClsITY012
    Friend WithEvents numTani5 As ITYP.ClsITY012
    Friend WithEvents numTani4 As ITYP.ClsITY012
    Friend WithEvents numTani1 As ITYP.ClsITY012
    Friend WithEvents numTanisu1 As ITYP.ClsITY012

    Friend WithEvents lblFree2 As System.Windows.Forms.Label
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtRenNo As ITYP.ClsITY011
End Class
