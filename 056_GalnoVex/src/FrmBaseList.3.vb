' Declares the controls of one partial Windows Forms class as public WithEvents fields: a grid of
' IT2EXCtextBox cells named by column letter and row number, a column of standard buttons, a group
' of paging controls, and a combo box with its label. Because each field is WithEvents, any method
' of the class can attach to its events with a Handles clause. Assigning a new control to a field
' moves those handlers to it automatically. Every field stays Nothing until something assigns it,
' so code that reads these fields must run after that.
Imports DranoVel
Imports WeldeVio
Imports ZenmeRa
Imports IT2ShareInfo
Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each name puts the column letter before the row number, so txtColD3 is column D, row 3.
    ''' Declaration order is not grid order, so look up cells by name, not by position in this list.
    ''' </summary>
    Public WithEvents txtColD3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColK3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColK2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColK1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Column B is declared only for rows 4 through 15, listed from the highest row down.
    ''' </summary>
    Public WithEvents txtColB15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Column A holds buttons for rows 2 to 15, typed as the standard Button rather than an IT2EXC
    ''' control.
    ''' </summary>
    Public WithEvents btnColA15 As Button
    Public WithEvents btnColA14 As Button
    Public WithEvents btnColA13 As Button
    Public WithEvents btnColA12 As Button
    Public WithEvents btnColA11 As Button
    Public WithEvents btnColA10 As Button
    Public WithEvents btnColA9 As Button
    Public WithEvents btnColA8 As Button
    Public WithEvents btnColA7 As Button
    Public WithEvents btnColA6 As Button
    Public WithEvents btnColA5 As Button
    Public WithEvents btnColA4 As Button
    Public WithEvents btnColA3 As Button
    Public WithEvents btnColA2 As Button
    ''' <summary>
    ''' txtPageNow and txtPageMax share the cells' IT2EXCtextBox type, so code that handles every
    ''' control of that type would reach them too.
    ''' </summary>
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Column L has all fifteen rows, 1 to 15, declared out of row order.
    ''' </summary>
    Public WithEvents txtColL5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColL13 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' cboWhere6 is the only IT2EXCcmbBox here, and only its shared suffix links it to lblWhere6.
    ''' </summary>
    Public WithEvents cboWhere6 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Rows 2 to 6 of column A now have both a button and a text box, which are separate objects
    ''' with separate events.
    ''' </summary>
    Public WithEvents txtColA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA6 As WeldeVio.IT2EXCtextBox
End Class
