Partial Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDetailH5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColA As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColB As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColC As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColD As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColE As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColF As WeldeVio.IT2EXCtextBox
    Public WithEvents txtListColG As WeldeVio.IT2EXCtextBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
End Class
