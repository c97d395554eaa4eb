Partial Class ClsITA063
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblGLN_CD As System.Windows.Forms.Label
    Friend WithEvents lblMSE_CD As System.Windows.Forms.Label
    Friend WithEvents lblMSE_NM As System.Windows.Forms.Label
    Friend WithEvents lblSEI_NM As System.Windows.Forms.Label
    Friend WithEvents lblSEIKYO As System.Windows.Forms.Label
    Friend WithEvents lblSEI_CD As System.Windows.Forms.Label
    Friend WithEvents num_OPTanK1 As ITYP.ClsITY012
    Friend WithEvents num_OPKin1 As ITYP.ClsITY012
    Friend WithEvents num_OPTanK2 As ITYP.ClsITY012
    Friend WithEvents num_OPTanK3 As ITYP.ClsITY012
    Friend WithEvents num_OPTanK4 As ITYP.ClsITY012
    Friend WithEvents num_OPTanK5 As ITYP.ClsITY012
    Friend WithEvents num_OPTanK6 As ITYP.ClsITY012
    Friend WithEvents num_OPKin2 As ITYP.ClsITY012
    Friend WithEvents num_OPKin3 As ITYP.ClsITY012
    Friend WithEvents num_OPKin4 As ITYP.ClsITY012
    Friend WithEvents num_OPKin5 As ITYP.ClsITY012
    Friend WithEvents num_OPKin6 As ITYP.ClsITY012
    Friend WithEvents lblOPKin As System.Windows.Forms.Label
    Friend WithEvents lblOPTanK As System.Windows.Forms.Label
    Friend WithEvents txt_SEI_NM As ITYP.ClsITY011
    Friend WithEvents txt_MSE_NM As ITYP.ClsITY011
    Friend WithEvents num_SEI_CD As ITYP.ClsITY012
    Friend WithEvents num_MSE_CD As ITYP.ClsITY012
    Friend WithEvents txt_GLN_CD As ITYP.ClsITY011
    Friend WithEvents txt_SEI_TRI_CD As ITYP.ClsITY011
End Class
