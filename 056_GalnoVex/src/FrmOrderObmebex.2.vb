' Declares the controls of a Windows Forms form as public WithEvents fields: two labelled combo
' boxes, a group box with six column header labels over sixty text boxes named by column letter A
' to F and row 1 to 10, plus a vertical scroll bar, a picture box and a paging label. Because each
' field is WithEvents, a method in this class with a Handles clause naming the field receives that
' control's events. Reassigning a field moves those handlers to the new instance. No field is
' assigned in this part, so each stays Nothing until it is set.
Partial Public Class FrmOrderObmebex
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' lblWhere3 with cboWhere3, and lblWhere2 with cboWhere2, pair only by name; nothing in these
    ''' declarations links a label to its combo box.
    ''' </summary>
    Public WithEvents lblWhere3 As System.Windows.Forms.Label
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The letter in each header label name matches the letter in the text box names, so lblColC
    ''' goes with txtColC1 to txtColC10. The declaration order is mixed and has no effect on layout.
    ''' </summary>
    Public WithEvents lblColF As System.Windows.Forms.Label
    Public WithEvents lblColE As System.Windows.Forms.Label
    Public WithEvents lblColD As System.Windows.Forms.Label
    Public WithEvents lblColC As System.Windows.Forms.Label
    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents lblColA As System.Windows.Forms.Label
    ''' <summary>
    ''' Every combination from A1 to F10 is declared exactly once. No array or collection in this
    ''' part groups these fields, so code that walks the rows has to name each field.
    ''' </summary>
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA3 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Inside this class the field name ScrollBar hides the System.Windows.Forms.ScrollBar type
    ''' name, so an unqualified ScrollBar here means this field. The type stays reachable through
    ''' its full namespace.
    ''' </summary>
    Public WithEvents ScrollBar As System.Windows.Forms.VScrollBar
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' lblPaging is a plain Label, and nothing in this part sets its Text.
    ''' </summary>
    Public WithEvents lblPaging As System.Windows.Forms.Label
End Class
