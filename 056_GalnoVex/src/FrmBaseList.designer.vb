Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

#Region "VirtualControl"
    Public WithEvents txtColH14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK8 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK7 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK6 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK5 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColI4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColK4 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
#End Region


End Class
