Partial Class ClsITOPD011
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboNouTM As System.Windows.Forms.ComboBox
    Friend WithEvents txtSouHako As ITYP.ClsITY012
    Friend WithEvents cboUnso As System.Windows.Forms.ComboBox
    Friend WithEvents lblSNouDt As System.Windows.Forms.Label
    Friend WithEvents lblMakerCD As System.Windows.Forms.Label
    Friend WithEvents cboMakerCD As System.Windows.Forms.ComboBox

End Class
