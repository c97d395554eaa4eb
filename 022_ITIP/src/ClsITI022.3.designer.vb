Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblKGoukei1 As System.Windows.Forms.Label
    Friend WithEvents txtJANCD9 As ITYP.ClsITY011
    Friend WithEvents txtShoNM9 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD9 As ITYP.ClsITY011
    Friend WithEvents numIrisu9 As ITYP.ClsITY012
    Friend WithEvents lblSGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu9 As System.Windows.Forms.Label
    Friend WithEvents txtNouhinCD9 As ITYP.ClsITY011
    Friend WithEvents numNGentanka9 As ITYP.ClsITY012
    Friend WithEvents txtZeiKBN9 As ITYP.ClsITY011
    Friend WithEvents txtTani9 As ITYP.ClsITY011
    Friend WithEvents lblKGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu9 As System.Windows.Forms.Label
    Friend WithEvents txtNouhinKekka9 As ITYP.ClsITY011
    Friend WithEvents txtYoteibi9 As ITYP.ClsITY011
    Friend WithEvents numSite9 As ITYP.ClsITY012
    Friend WithEvents numZeirit9 As ITYP.ClsITY012
    Friend WithEvents lblFree As System.Windows.Forms.Label
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents txtFree6 As ITYP.ClsITY011
    Friend WithEvents txtFree7 As ITYP.ClsITY011
    Friend WithEvents txtFree8 As ITYP.ClsITY011
    Friend WithEvents txtFree9 As ITYP.ClsITY011
End Class
