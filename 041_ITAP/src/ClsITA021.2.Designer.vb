Partial Class ClsITA021
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents numGenkin6 As ITYP.ClsITY012
    Friend WithEvents numGenkin5 As ITYP.ClsITY012
    Friend WithEvents numGenkin4 As ITYP.ClsITY012
    Friend WithEvents numGenkin3 As ITYP.ClsITY012
    Friend WithEvents numGenkin2 As ITYP.ClsITY012
    Friend WithEvents numGenkin1 As ITYP.ClsITY012
    Friend WithEvents numBaikin6 As ITYP.ClsITY012
    Friend WithEvents numBaikin5 As ITYP.ClsITY012
    Friend WithEvents numBaikin4 As ITYP.ClsITY012
    Friend WithEvents numBaikin3 As ITYP.ClsITY012
    Friend WithEvents numBaikin2 As ITYP.ClsITY012
    Friend WithEvents numBaikin1 As ITYP.ClsITY012
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents numBaikinSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents lblBaikinSum As System.Windows.Forms.Label
    Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
    Friend WithEvents lblSuryoSum As System.Windows.Forms.Label
    Friend WithEvents numSuryoSumAF As ITYP.ClsITY012
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numGenkinSumAF As ITYP.ClsITY012
    Friend WithEvents numBaikinSumAF As ITYP.ClsITY012
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
End Class
