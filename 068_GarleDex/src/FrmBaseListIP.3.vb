Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

#Region "Properties"


#Region "Variable"


    '変　数
    '------------------------------------------------
    '　列Ａボタン
    '------------------------------------------------
    '列Ａボタン15
    Public WithEvents btnColA15 As Button
    '列Ａボタン14
    Public WithEvents btnColA14 As Button
    '列Ａボタン13
    Public WithEvents btnColA13 As Button
    '列Ａボタン12
    Public WithEvents btnColA12 As Button
    '列Ａボタン11
    Public WithEvents btnColA11 As Button
    '列Ａボタン10
    Public WithEvents btnColA10 As Button
    '列Ａボタン9
    Public WithEvents btnColA9 As Button
    '列Ａボタン8
    Public WithEvents btnColA8 As Button
    '列Ａボタン7
    Public WithEvents btnColA7 As Button
    '列Ａボタン6
    Public WithEvents btnColA6 As Button
    '列Ａボタン5
    Public WithEvents btnColA5 As Button
    '------------------------------------------------
    '　列Ｂテキストボックス
    '------------------------------------------------
    '列Ｂテキストボックス15
    Public WithEvents txtColB15 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス14
    Public WithEvents txtColB14 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス13
    Public WithEvents txtColB13 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス12
    Public WithEvents txtColB12 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス11
    Public WithEvents txtColB11 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス10
    Public WithEvents txtColB10 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス9
    Public WithEvents txtColB9 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス8
    Public WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス7
    Public WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス6
    Public WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス5
    Public WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    '列Ｂテキストボックス4
    Public WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｃテキストボックス
    '------------------------------------------------
    '列Ｃテキストボックス8
    Public WithEvents txtColC8 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス7
    Public WithEvents txtColC7 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス6
    Public WithEvents txtColC6 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス5
    Public WithEvents txtColC5 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス4
    Public WithEvents txtColC4 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス3
    Public WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス2
    Public WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    '列Ｃテキストボックス1
    Public WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｄテキストボックス
    '------------------------------------------------
    '列Ｄテキストボックス8
    Public WithEvents txtColD8 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス7
    Public WithEvents txtColD7 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス6
    Public WithEvents txtColD6 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス5
    Public WithEvents txtColD5 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス4
    Public WithEvents txtColD4 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス3
    Public WithEvents txtColD3 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス2
    Public WithEvents txtColD2 As WeldeVio.IT2EXCtextBox
    '列Ｄテキストボックス1
    Public WithEvents txtColD1 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｅテキストボックス
    '------------------------------------------------
    '列Ｅテキストボックス9
    Public WithEvents txtColE9 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス8
    Public WithEvents txtColE8 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス7
    Public WithEvents txtColE7 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス6
    Public WithEvents txtColE6 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス5
    Public WithEvents txtColE5 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス4
    Public WithEvents txtColE4 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス3
    Public WithEvents txtColE3 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス2
    Public WithEvents txtColE2 As WeldeVio.IT2EXCtextBox
    '列Ｅテキストボックス1
    Public WithEvents txtColE1 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｆテキストボックス
    '------------------------------------------------
    '列Ｆテキストボックス9
    Public WithEvents txtColF9 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス8
    Public WithEvents txtColF8 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス7
    Public WithEvents txtColF7 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス6
    Public WithEvents txtColF6 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス5
    Public WithEvents txtColF5 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス4
    Public WithEvents txtColF4 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス3
    Public WithEvents txtColF3 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス2
    Public WithEvents txtColF2 As WeldeVio.IT2EXCtextBox
    '列Ｆテキストボックス1
    Public WithEvents txtColF1 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｈテキストボックス
    '------------------------------------------------
    '列Ｈテキストボックス9
    Public WithEvents txtColH9 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス8
    Public WithEvents txtColH8 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス7
    Public WithEvents txtColH7 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス6
    Public WithEvents txtColH6 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス5
    Public WithEvents txtColH5 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス4
    Public WithEvents txtColH4 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス3
    Public WithEvents txtColH3 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス2
    Public WithEvents txtColH2 As WeldeVio.IT2EXCtextBox
    '列Ｈテキストボックス1
    Public WithEvents txtColH1 As WeldeVio.IT2EXCtextBox
    '------------------------------------------------
    '　列Ｉテキストボックス
    '------------------------------------------------
    '列Ｉテキストボックス9
    Public WithEvents txtColI9 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス8
    Public WithEvents txtColI8 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス7
    Public WithEvents txtColI7 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス6
    Public WithEvents txtColI6 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス5
    Public WithEvents txtColI5 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス4
    Public WithEvents txtColI4 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス3
    Public WithEvents txtColI3 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス2
    Public WithEvents txtColI2 As WeldeVio.IT2EXCtextBox
    '列Ｉテキストボックス1
    Public WithEvents txtColI1 As WeldeVio.IT2EXCtextBox

#End Region

#End Region

End Class
