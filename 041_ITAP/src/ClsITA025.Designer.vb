Partial Class ClsITA025
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Friend WithEvents txtLine3 As ITYP.ClsITY011
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents txtShoNM3 As ITYP.ClsITY011
    Friend WithEvents numBandor6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents txtShoCD6 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD6 As ITYP.ClsITY011
    Friend WithEvents btnSeizoubi6 As System.Windows.Forms.Button
    Friend WithEvents numFreeB6 As ITYP.ClsITY011
    Friend WithEvents cboReason6 As System.Windows.Forms.ComboBox
    Friend WithEvents numSuryo6 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF6 As ITYP.ClsITY012
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    Friend WithEvents numGenkin6 As ITYP.ClsITY012
    Friend WithEvents numGenkinBF6 As ITYP.ClsITY012
    Friend WithEvents numFreeA6 As ITYP.ClsITY011
    Friend WithEvents numGentan6 As ITYP.ClsITY012
    Friend WithEvents numTanisuBF6 As ITYP.ClsITY012
    Friend WithEvents txtLine6 As ITYP.ClsITY011
    Friend WithEvents txtTani6 As ITYP.ClsITY011
    Friend WithEvents txtShoNM6 As ITYP.ClsITY011
    Friend WithEvents numBandor5 As ITYP.ClsITY012
    Friend WithEvents numTanisu5 As ITYP.ClsITY012
    Friend WithEvents txtShoCD5 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD5 As ITYP.ClsITY011
    Friend WithEvents btnSeizoubi5 As System.Windows.Forms.Button
    Friend WithEvents numFreeB5 As ITYP.ClsITY011
    Friend WithEvents cboReason5 As System.Windows.Forms.ComboBox
    Friend WithEvents numSuryo5 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF5 As ITYP.ClsITY012
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents numGenkin5 As ITYP.ClsITY012
    Friend WithEvents numGenkinBF5 As ITYP.ClsITY012
    Friend WithEvents numFreeA5 As ITYP.ClsITY011
    Friend WithEvents numGentan5 As ITYP.ClsITY012
    Friend WithEvents numTanisuBF5 As ITYP.ClsITY012
    Friend WithEvents txtLine5 As ITYP.ClsITY011
    Friend WithEvents txtTani5 As ITYP.ClsITY011
    Friend WithEvents txtShoNM5 As ITYP.ClsITY011
    Friend WithEvents lblSeizoubi2 As System.Windows.Forms.Label
    Friend WithEvents cboSyukabi As System.Windows.Forms.ComboBox
    Friend WithEvents lblSyukabiJ As System.Windows.Forms.Label
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatusJ As System.Windows.Forms.Label
    Friend WithEvents cboKSeikyo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKSeikyo As System.Windows.Forms.Label
    Friend WithEvents lblRenDenJ As System.Windows.Forms.Label
    Friend WithEvents lblRenDen As System.Windows.Forms.Label
    Friend WithEvents lblFreeB As System.Windows.Forms.Label
    Friend WithEvents lblFreeA As System.Windows.Forms.Label
    Friend WithEvents txtSyukabi As ITYP.ClsITY011
    Friend WithEvents txtNouhinbi As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi1 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi2 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi3 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi4 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi5 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi6 As ITYP.ClsITY011
    Friend WithEvents lblJanCD1 As System.Windows.Forms.Label
    Friend WithEvents lblJanCD2 As System.Windows.Forms.Label
    Friend WithEvents lblJanCD3 As System.Windows.Forms.Label
    Friend WithEvents lblJanCD4 As System.Windows.Forms.Label
    Friend WithEvents lblJanCD5 As System.Windows.Forms.Label
    Friend WithEvents lblJanCD6 As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar2 As System.Windows.Forms.ToolBar
    Protected WithEvents tbbBack As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbForward As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtUkeire1 As ITYP.ClsITY011
    Friend WithEvents txtUkeire2 As ITYP.ClsITY011
    Friend WithEvents txtUkeire3 As ITYP.ClsITY011
    Friend WithEvents txtUkeire4 As ITYP.ClsITY011
    Friend WithEvents txtUkeire5 As ITYP.ClsITY011
    Friend WithEvents txtUkeire6 As ITYP.ClsITY011
    Friend WithEvents txtHTKKbn1 As ITYP.ClsITY011

#End Region

End Class
