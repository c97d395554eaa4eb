Partial Class FrmBaseList
    Inherits System.Windows.Forms.Form

    Public WithEvents txtColA7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColA15 As WeldeVio.IT2EXCtextBox

    Public WithEvents lblColL As System.Windows.Forms.Label

End Class
