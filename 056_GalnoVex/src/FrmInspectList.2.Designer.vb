Partial Class FrmInspectList
    Inherits System.Windows.Forms.Form

    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents lblColA As System.Windows.Forms.Label
    Public WithEvents btnColA1 As System.Windows.Forms.Button
    Public WithEvents txtColA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents grpWhereAdd As System.Windows.Forms.GroupBox
End Class
