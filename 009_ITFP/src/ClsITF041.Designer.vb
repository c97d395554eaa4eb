Partial Class ClsITF041
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkFTMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDTMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkMOMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkHOMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkFHMix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDMUsg As System.Windows.Forms.CheckBox
    Friend WithEvents grpSyori As System.Windows.Forms.GroupBox
End Class
