' Part of a Windows Forms details dialog: three constructors build the controls with
' InitializeComponent and then set Info, and one of them also sets ListDr from a DataRow. Dispose
' releases the designer component container and clears scr before handing off to the base form.
' The remaining fields are the form's controls: labels, a toolbar, two picture boxes, group boxes,
' and a block of IT2EXCtextBox fields.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmInspectDetails
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Public and writable, so other code can overwrite this fixed identifier at any time.
	''' </summary>
	Public DISPLAY_ID As String = "DISP_FrmInspectDetails"
	''' <summary>
	''' Starts empty; nothing in this part of the class gives it a value.
	''' </summary>
	Public DISPLAY_NAME As String = ""

	''' <summary>
	''' The parameterless path creates its own clsShareInfo, so Info is assigned here even when the
	''' caller has nothing to pass.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' Info is set only after InitializeComponent returns, so any code that runs while the
		' controls are being built sees Info before this assignment.
		Info = New IT2ShareInfo.clsShareInfo
	End Sub

	''' <summary>
	''' Stores the caller's paraInfo instead of creating a new one; ByRef is declared, but the body
	''' only reads the argument.
	''' </summary>
	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
		MyBase.New()
		InitializeComponent()
		Info = paraInfo
	End Sub

	''' <summary>
	''' Only this overload assigns ListDr; the other two constructors leave it untouched.
	''' </summary>
	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal drDetailList As DataRow)
		MyBase.new()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Info = paraInfo
		ListDr = drDetailList
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' The component container is released only on an explicit Dispose (disposing = True), and
		' only if it was created.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If

		' scr is cleared whether or not disposing is True, and this happens before the base form
		' disposes itself.
		scr = Nothing
		MyBase.Dispose(disposing)
	End Sub

    ''' <summary>
    ''' Declared WithEvents so that handlers using Handles clauses can attach to these controls, and
    ''' Public so other code can reach them directly.
    ''' </summary>
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlPanel As System.Windows.Forms.Panel
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents grpDetails As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The lblDetail labels run from A to I, one letter per label.
    ''' </summary>
    Public WithEvents lblDetailA As System.Windows.Forms.Label
    Public WithEvents lblDetailB As System.Windows.Forms.Label
    Public WithEvents lblDetailC As System.Windows.Forms.Label
    Public WithEvents lblDetailD As System.Windows.Forms.Label
    Public WithEvents lblDetailE As System.Windows.Forms.Label
    Public WithEvents lblDetailF As System.Windows.Forms.Label
    Public WithEvents lblDetailG As System.Windows.Forms.Label
    Public WithEvents lblDetailH As System.Windows.Forms.Label
    Public WithEvents lblDetailI As System.Windows.Forms.Label
    Public WithEvents lblListColA As System.Windows.Forms.Label
    Public WithEvents lblListColB As System.Windows.Forms.Label
    Public WithEvents lblListColC As System.Windows.Forms.Label
    Public WithEvents lblListColD As System.Windows.Forms.Label
    Public WithEvents lblListColE As System.Windows.Forms.Label
    Public WithEvents lblListColF As System.Windows.Forms.Label
    Public WithEvents lblListColG As System.Windows.Forms.Label
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The exit button is a ToolBarButton, so it has to belong to a ToolBar such as toolBtn1 to be
    ''' shown.
    ''' </summary>
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents toolBtn1 As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' The text boxes are named by a letter series plus a number and are listed in string order, so
    ''' A10 to A15 come before A2; the A and B series each run from 1 to 15.
    ''' </summary>
    Public WithEvents txtDetailA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB9 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' The C series follows the same string ordering, with C10 to C15 listed ahead of C2.
    ''' </summary>
    Public WithEvents txtDetailC1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC7 As WeldeVio.IT2EXCtextBox
End Class
