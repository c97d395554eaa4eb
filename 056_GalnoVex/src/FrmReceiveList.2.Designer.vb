Partial Class FrmReceiveList
    Inherits System.Windows.Forms.Form

    Public WithEvents txtColE8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD6 As WeldeVio.IT2EXCtextBox

End Class
