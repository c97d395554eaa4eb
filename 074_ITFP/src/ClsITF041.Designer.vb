Partial Class ClsITF041
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRLen As System.Windows.Forms.Label
    Friend WithEvents numKihonRLen As ITYP.ClsITY012
    Friend WithEvents lblKihonRdLen As System.Windows.Forms.Label
    Friend WithEvents rdoRcv As System.Windows.Forms.RadioButton
    Friend WithEvents numFTRLen As ITYP.ClsITY012
    Friend WithEvents numDTRLen As ITYP.ClsITY012
    Friend WithEvents numMORLen As ITYP.ClsITY012
    Friend WithEvents numDMRLen As ITYP.ClsITY012
    Friend WithEvents numHORLen As ITYP.ClsITY012
    Friend WithEvents numDHRLen As ITYP.ClsITY012
    Friend WithEvents numFHRLen As ITYP.ClsITY012
    Friend WithEvents chkFTUsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkDTUsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkMOUsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkHOUsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkDHUsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkFHUsg As System.Windows.Forms.CheckBox
    Friend WithEvents lblUsage As System.Windows.Forms.Label
    Friend WithEvents txtFTIdt As ITYP.ClsITY011
    Friend WithEvents txtDTIdt As ITYP.ClsITY011
    Friend WithEvents txtMOIdt As ITYP.ClsITY011
    Friend WithEvents txtDMIdt As ITYP.ClsITY011
    Friend WithEvents txtHOIdt As ITYP.ClsITY011
    Friend WithEvents txtDHIdt As ITYP.ClsITY011
    Friend WithEvents txtFHIdt As ITYP.ClsITY011
    Friend WithEvents lnkFTRecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDTRecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMORecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDMRecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHORecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDHRecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFHRecset As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRecset As System.Windows.Forms.Label
    Friend WithEvents lblMixRec As System.Windows.Forms.Label
    Friend WithEvents lblMulti As System.Windows.Forms.Label
    Friend WithEvents lblRecLen As System.Windows.Forms.Label
    Friend WithEvents lblIdent As System.Windows.Forms.Label
    Friend WithEvents lblHedOpt As System.Windows.Forms.Label
    Friend WithEvents rdoFix As System.Windows.Forms.RadioButton
    Friend WithEvents lblHOMlt As System.Windows.Forms.Label
    Friend WithEvents lblDHMlt As System.Windows.Forms.Label
    Friend WithEvents lblFHMlt As System.Windows.Forms.Label
    Friend WithEvents chkDMMlt As System.Windows.Forms.CheckBox
    Friend WithEvents chkDMMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDHMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkFTMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDTMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkMOMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkHOMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkFHMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDMUsg As System.Windows.Forms.CheckBox
    Friend WithEvents grpSyori As System.Windows.Forms.GroupBox

End Class
