Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

    Friend WithEvents numGentan44 As ITYP.ClsITY012
    Friend WithEvents numBaitan44 As ITYP.ClsITY012
    Friend WithEvents numGentan43 As ITYP.ClsITY012
    Friend WithEvents numBaitan43 As ITYP.ClsITY012
    Friend WithEvents numGentan42 As ITYP.ClsITY012
    Friend WithEvents numBaitan42 As ITYP.ClsITY012
    Friend WithEvents numGentan54 As ITYP.ClsITY012
    Friend WithEvents numBaitan54 As ITYP.ClsITY012
    Friend WithEvents numGentan53 As ITYP.ClsITY012
    Friend WithEvents numBaitan53 As ITYP.ClsITY012
    Friend WithEvents numGentan52 As ITYP.ClsITY012
    Friend WithEvents numBaitan52 As ITYP.ClsITY012
    Friend WithEvents numBaitan51 As ITYP.ClsITY012
    Friend WithEvents numGentan63 As ITYP.ClsITY012
    Friend WithEvents numBaitan63 As ITYP.ClsITY012
    Friend WithEvents numGentan64 As ITYP.ClsITY012
    Friend WithEvents numBaitan64 As ITYP.ClsITY012
    Friend WithEvents numGentan62 As ITYP.ClsITY012
    Friend WithEvents numBaitan62 As ITYP.ClsITY012
    Friend WithEvents numBaitan61 As ITYP.ClsITY012
    Friend WithEvents numGentan24 As ITYP.ClsITY012
    Friend WithEvents numBaitan24 As ITYP.ClsITY012
    Friend WithEvents numGentan23 As ITYP.ClsITY012
    Friend WithEvents numBaitan23 As ITYP.ClsITY012
    Friend WithEvents numGentan22 As ITYP.ClsITY012
    Friend WithEvents numBaitan22 As ITYP.ClsITY012
    Friend WithEvents numGentan14 As ITYP.ClsITY012
    Friend WithEvents numBaitan14 As ITYP.ClsITY012
    Friend WithEvents numGentan13 As ITYP.ClsITY012
    Friend WithEvents numBaitan13 As ITYP.ClsITY012
    Friend WithEvents numGentan12 As ITYP.ClsITY012
    Friend WithEvents numBaitan12 As ITYP.ClsITY012
    Friend WithEvents numGentan32 As ITYP.ClsITY012
    Friend WithEvents numBaitan32 As ITYP.ClsITY012
    Friend WithEvents numGentan33 As ITYP.ClsITY012
    Friend WithEvents numBaitan33 As ITYP.ClsITY012
    Friend WithEvents numGentan34 As ITYP.ClsITY012
    Friend WithEvents numBaitan34 As ITYP.ClsITY012
    Friend WithEvents lblSuryoAF1 As System.Windows.Forms.Label
    Friend WithEvents lblSuryoBF1 As System.Windows.Forms.Label
    Friend WithEvents lblMiseNM1 As System.Windows.Forms.Label
    Friend WithEvents lblMiseCD1 As System.Windows.Forms.Label

End Class
