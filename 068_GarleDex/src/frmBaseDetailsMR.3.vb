' Declares the detail form's controls as public WithEvents fields, so any code that holds the form
' can read and set them directly. The names fall into families that share ListCol suffixes:
' Windows Forms labels, WeldeVio text boxes and WeldeVio combo boxes. A group box and three total
' fields sit outside that pattern. Each field stays Nothing until an instance is assigned, so
' using one before then raises a null reference error. Option Strict Off lets this file use late
' binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On

Imports WeldeVio.G1Common
Imports GrapeCity.Win.MultiRow

Partial Public Class frmBaseDetailsMR
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' A label's suffix does not promise a matching input. For example, lblListColY has both
	''' txtListColY and cboListColY, while txtListColH has no label.
	''' </summary>
	Public WithEvents lblListCol1 As System.Windows.Forms.Label
	Public WithEvents lblListColY As System.Windows.Forms.Label
	Public WithEvents lblListCol8 As System.Windows.Forms.Label
	Public WithEvents lblListColX As System.Windows.Forms.Label
	Public WithEvents lblListColW As System.Windows.Forms.Label
	Public WithEvents lblListColV As System.Windows.Forms.Label
	Public WithEvents lblListColU As System.Windows.Forms.Label
	Public WithEvents lblListColT As System.Windows.Forms.Label
	Public WithEvents lblListColS As System.Windows.Forms.Label
	Public WithEvents lblListColR As System.Windows.Forms.Label
	Public WithEvents lblListColP As System.Windows.Forms.Label
	Public WithEvents lblListColN As System.Windows.Forms.Label
	Public WithEvents lblListColQ As System.Windows.Forms.Label
	Public WithEvents lblListColO As System.Windows.Forms.Label
	Public WithEvents lblListColM As System.Windows.Forms.Label
	Public WithEvents lblListColL As System.Windows.Forms.Label
	Public WithEvents lblListColK As System.Windows.Forms.Label
	Public WithEvents lblListColD As System.Windows.Forms.Label
	Public WithEvents lblListColC As System.Windows.Forms.Label
	Public WithEvents lblListColB As System.Windows.Forms.Label
	Public WithEvents lblListColA As System.Windows.Forms.Label
	Public WithEvents lblListColG As System.Windows.Forms.Label
	Public WithEvents lblListColF As System.Windows.Forms.Label
	Public WithEvents lblListColE As System.Windows.Forms.Label
	''' <summary>
	''' Because these fields are WithEvents, a method in the class declared with Handles on one of
	''' them is attached when the field is assigned. Whenever the field is reassigned, that handler
	''' moves to the new instance.
	''' </summary>
	Public WithEvents txtListColB As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColC As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColD As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColA As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol6 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol5 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol7 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol8 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol2 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColS As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColU As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColW As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColT As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColV As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColX As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColZ As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol1 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol3 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListCol4 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColY As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColR As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColQ As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColE As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColF As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColG As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColH As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColP As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColN As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColL As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColI As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColJ As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColK As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColM As WeldeVio.IT2EXCtextBox
	Public WithEvents txtListColO As WeldeVio.IT2EXCtextBox
	''' <summary>
	''' Declaring this plain group box WithEvents only has an effect if some method handles its
	''' events.
	''' </summary>
	Public WithEvents grpDetails As System.Windows.Forms.GroupBox
	''' <summary>
	''' Each combo box suffix (1 to 8, W, X, Y, Z) also has a txtListCol field, so the pair differs
	''' only by prefix and type. Code that looks a control up by suffix must pick the prefix it
	''' expects.
	''' </summary>
	Public WithEvents cboListCol8 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListColW As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListColX As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol2 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol7 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol6 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol5 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol4 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol3 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListCol1 As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListColZ As WeldeVio.IT2EXCcmbBox
	Public WithEvents cboListColY As WeldeVio.IT2EXCcmbBox
	''' <summary>
	''' The three total text boxes follow their own numbering, separate from the ListCol suffixes.
	''' </summary>
	Public WithEvents txtTotal3 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtTotal2 As WeldeVio.IT2EXCtextBox
	Public WithEvents txtTotal1 As WeldeVio.IT2EXCtextBox
	''' <summary>
	''' lblTotal3 is the only total label declared; totals 1 and 2 have no label field.
	''' </summary>
	Public WithEvents lblTotal3 As System.Windows.Forms.Label
End Class
