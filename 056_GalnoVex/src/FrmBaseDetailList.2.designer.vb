Partial Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    Public WithEvents txtColR3 As WeldeVio.IT2EXCtextBox
  Public WithEvents txtColR4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColR5 As WeldeVio.IT2EXCtextBox
  Public WithEvents txtColR7 As WeldeVio.IT2EXCtextBox
  Public WithEvents txtColR8 As WeldeVio.IT2EXCtextBox
  Public WithEvents txtColR6 As WeldeVio.IT2EXCtextBox
  Public WithEvents ctlImageList1 As System.Windows.Forms.ImageList

End Class
