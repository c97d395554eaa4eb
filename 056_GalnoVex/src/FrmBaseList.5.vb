Option Strict Off
Option Explicit On 


Imports System.Drawing.Printing
Imports System.Drawing

Imports Microsoft.Win32
Imports WeldeVio.ComFunction


Imports IT2Logger
Imports ZenmeRa.DBFactory
Imports WeldeVio
Imports GarleDex
Imports TelteVik
Imports PrivoLia
Imports IT2ShareInfo
Imports CaldaLio
Imports IT2History
Imports SelsaRex
Imports DranoVel

Partial Public Class FrmBaseList
	Inherits System.Windows.Forms.Form

#Region "[●全体●]MyBaseの上に必要な関数はここ"

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart5()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmBaseList))
		'
		'txtColB9
		'
		Me.txtColB9.Size = New System.Drawing.Size(84, 19)
		Me.txtColB9.TabIndex = 104
		Me.txtColB9.Tag = "txtColB"
		Me.txtColB9.Text = ""
		Me.txtColB9.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB9.ZenkakuOnly = False
		'
		'txtColB8
		'
		Me.txtColB8.AllowLower = False
		Me.txtColB8.AllowNumber = False
		Me.txtColB8.AllowUpper = False
		Me.txtColB8.DecimalPlace = 0
		Me.txtColB8.FormatText = "###,###,###.##"
		Me.txtColB8.FractionMode = False
		Me.txtColB8.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB8.HankakuOnly = False
		Me.txtColB8.HighlightText = True
		Me.txtColB8.Location = New System.Drawing.Point(48, 170)
		Me.txtColB8.MaxLength = 20
		Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB8.MustBe = False
		Me.txtColB8.Name = "txtColB8"
		Me.txtColB8.ObjectJpName = ""
		Me.txtColB8.Size = New System.Drawing.Size(84, 19)
		Me.txtColB8.TabIndex = 92
		Me.txtColB8.Tag = "txtColB"
		Me.txtColB8.Text = ""
		Me.txtColB8.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB8.ZenkakuOnly = False
		'
		'txtColB7
		'
		Me.txtColB7.AllowLower = False
		Me.txtColB7.AllowNumber = False
		Me.txtColB7.AllowUpper = False
		Me.txtColB7.DecimalPlace = 0
		Me.txtColB7.FormatText = "###,###,###.##"
		Me.txtColB7.FractionMode = False
		Me.txtColB7.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB7.HankakuOnly = False
		Me.txtColB7.HighlightText = True
		Me.txtColB7.Location = New System.Drawing.Point(48, 151)
		Me.txtColB7.MaxLength = 20
		Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB7.MustBe = False
		Me.txtColB7.Name = "txtColB7"
		Me.txtColB7.ObjectJpName = ""
		Me.txtColB7.Size = New System.Drawing.Size(84, 19)
		Me.txtColB7.TabIndex = 80
		Me.txtColB7.Tag = "txtColB"
		Me.txtColB7.Text = ""
		Me.txtColB7.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB7.ZenkakuOnly = False
		'
		'txtColB6
		'
		Me.txtColB6.AllowLower = False
		Me.txtColB6.AllowNumber = False
		Me.txtColB6.AllowUpper = False
		Me.txtColB6.DecimalPlace = 0
		Me.txtColB6.FormatText = "###,###,###.##"
		Me.txtColB6.FractionMode = False
		Me.txtColB6.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB6.HankakuOnly = False
		Me.txtColB6.HighlightText = True
		Me.txtColB6.Location = New System.Drawing.Point(48, 132)
		Me.txtColB6.MaxLength = 20
		Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB6.MustBe = False
		Me.txtColB6.Name = "txtColB6"
		Me.txtColB6.ObjectJpName = ""
		Me.txtColB6.Size = New System.Drawing.Size(84, 19)
		Me.txtColB6.TabIndex = 68
		Me.txtColB6.Tag = "txtColB"
		Me.txtColB6.Text = ""
		Me.txtColB6.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB6.ZenkakuOnly = False
		'
		'txtColB5
		'
		Me.txtColB5.AllowLower = False
		Me.txtColB5.AllowNumber = False
		Me.txtColB5.AllowUpper = False
		Me.txtColB5.DecimalPlace = 0
		Me.txtColB5.FormatText = "###,###,###.##"
		Me.txtColB5.FractionMode = False
		Me.txtColB5.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB5.HankakuOnly = False
		Me.txtColB5.HighlightText = True
		Me.txtColB5.Location = New System.Drawing.Point(48, 113)
		Me.txtColB5.MaxLength = 20
		Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB5.MustBe = False
		Me.txtColB5.Name = "txtColB5"
		Me.txtColB5.ObjectJpName = ""
		Me.txtColB5.Size = New System.Drawing.Size(84, 19)
		Me.txtColB5.TabIndex = 56
		Me.txtColB5.Tag = "txtColB"
		Me.txtColB5.Text = ""
		Me.txtColB5.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB5.ZenkakuOnly = False
		'
		'txtColB4
		'
		Me.txtColB4.AllowLower = False
		Me.txtColB4.AllowNumber = False
		Me.txtColB4.AllowUpper = False
		Me.txtColB4.DecimalPlace = 0
		Me.txtColB4.FormatText = "###,###,###.##"
		Me.txtColB4.FractionMode = False
		Me.txtColB4.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB4.HankakuOnly = False
		Me.txtColB4.HighlightText = True
		Me.txtColB4.Location = New System.Drawing.Point(48, 94)
		Me.txtColB4.MaxLength = 20
		Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB4.MustBe = False
		Me.txtColB4.Name = "txtColB4"
		Me.txtColB4.ObjectJpName = ""
		Me.txtColB4.Size = New System.Drawing.Size(84, 19)
		Me.txtColB4.TabIndex = 44
		Me.txtColB4.Tag = "txtColB"
		Me.txtColB4.Text = ""
		Me.txtColB4.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB4.ZenkakuOnly = False
		'
		'txtColB2
		'
		Me.txtColB2.AllowLower = False
		Me.txtColB2.AllowNumber = False
		Me.txtColB2.AllowUpper = False
		Me.txtColB2.DecimalPlace = 0
		Me.txtColB2.FormatText = "###,###,###.##"
		Me.txtColB2.FractionMode = False
		Me.txtColB2.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB2.HankakuOnly = False
		Me.txtColB2.HighlightText = True
		Me.txtColB2.Location = New System.Drawing.Point(48, 56)
		Me.txtColB2.MaxLength = 20
		Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB2.MustBe = False
		Me.txtColB2.Name = "txtColB2"
		Me.txtColB2.ObjectJpName = ""
		Me.txtColB2.Size = New System.Drawing.Size(84, 19)
		Me.txtColB2.TabIndex = 20
		Me.txtColB2.Tag = "txtColB"
		Me.txtColB2.Text = ""
		Me.txtColB2.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB2.ZenkakuOnly = False
		'
		'txtColB3
		'
		Me.txtColB3.AllowLower = False
		Me.txtColB3.AllowNumber = False
		Me.txtColB3.AllowUpper = False
		Me.txtColB3.DecimalPlace = 0
		Me.txtColB3.FormatText = "###,###,###.##"
		Me.txtColB3.FractionMode = False
		Me.txtColB3.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColB3.HankakuOnly = False
		Me.txtColB3.HighlightText = True
		Me.txtColB3.Location = New System.Drawing.Point(48, 75)
		Me.txtColB3.MaxLength = 20
		Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColB3.MustBe = False
		Me.txtColB3.Name = "txtColB3"
		Me.txtColB3.ObjectJpName = ""
		Me.txtColB3.Size = New System.Drawing.Size(84, 19)
		Me.txtColB3.TabIndex = 32
		Me.txtColB3.Tag = "txtColB"
		Me.txtColB3.Text = ""
		Me.txtColB3.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColB3.ZenkakuOnly = False
		'
		'btnColA1
		'
		Me.btnColA1.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.btnColA1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnColA1.ForeColor = System.Drawing.Color.Blue
		Me.btnColA1.Location = New System.Drawing.Point(8, 37)
		Me.btnColA1.Name = "btnColA1"
		Me.btnColA1.Size = New System.Drawing.Size(40, 19)
		Me.btnColA1.TabIndex = 7
		Me.btnColA1.Tag = "btnColA"
		Me.btnColA1.Text = "入力"
		'
		'lblColL
		'
		Me.lblColL.BackColor = System.Drawing.Color.PowderBlue
		Me.lblColL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblColL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblColL.Location = New System.Drawing.Point(906, 16)
		Me.lblColL.Name = "lblColL"
		Me.lblColL.Size = New System.Drawing.Size(62, 21)
		Me.lblColL.TabIndex = 258
		Me.lblColL.Text = "状態"
		Me.lblColL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtColL5
		'
		Me.txtColL5.AllowLower = False
		Me.txtColL5.AllowNumber = False
		Me.txtColL5.AllowUpper = False
		Me.txtColL5.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL5.DecimalPlace = 0
		Me.txtColL5.FormatText = "###,###,###.##"
		Me.txtColL5.FractionMode = False
		Me.txtColL5.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL5.HankakuOnly = False
		Me.txtColL5.HighlightText = True
		Me.txtColL5.Location = New System.Drawing.Point(906, 113)
		Me.txtColL5.MaxLength = 20
		Me.txtColL5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL5.MustBe = False
		Me.txtColL5.Name = "txtColL5"
		Me.txtColL5.ObjectJpName = ""
		Me.txtColL5.Size = New System.Drawing.Size(62, 19)
		Me.txtColL5.TabIndex = 66
		Me.txtColL5.Tag = "txtColL"
		Me.txtColL5.Text = ""
		Me.txtColL5.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL5.ZenkakuOnly = False
		'
		'txtColL3
		'
		Me.txtColL3.AllowLower = False
		Me.txtColL3.AllowNumber = False
		Me.txtColL3.AllowUpper = False
		Me.txtColL3.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL3.DecimalPlace = 0
		Me.txtColL3.FormatText = "###,###,###.##"
		Me.txtColL3.FractionMode = False
		Me.txtColL3.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL3.HankakuOnly = False
		Me.txtColL3.HighlightText = True
		Me.txtColL3.Location = New System.Drawing.Point(906, 75)
		Me.txtColL3.MaxLength = 20
		Me.txtColL3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL3.MustBe = False
		Me.txtColL3.Name = "txtColL3"
		Me.txtColL3.ObjectJpName = ""
		Me.txtColL3.Size = New System.Drawing.Size(62, 19)
		Me.txtColL3.TabIndex = 42
		Me.txtColL3.Tag = "txtColL"
		Me.txtColL3.Text = ""
		Me.txtColL3.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL3.ZenkakuOnly = False
		'
		'txtColL6
		'
		Me.txtColL6.AllowLower = False
		Me.txtColL6.AllowNumber = False
		Me.txtColL6.AllowUpper = False
		Me.txtColL6.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL6.DecimalPlace = 0
		Me.txtColL6.FormatText = "###,###,###.##"
		Me.txtColL6.FractionMode = False
		Me.txtColL6.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL6.HankakuOnly = False
		Me.txtColL6.HighlightText = True
		Me.txtColL6.Location = New System.Drawing.Point(906, 132)
		Me.txtColL6.MaxLength = 20
		Me.txtColL6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL6.MustBe = False
		Me.txtColL6.Name = "txtColL6"
		Me.txtColL6.ObjectJpName = ""
		Me.txtColL6.Size = New System.Drawing.Size(62, 19)
		Me.txtColL6.TabIndex = 78
		Me.txtColL6.Tag = "txtColL"
		Me.txtColL6.Text = ""
		Me.txtColL6.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL6.ZenkakuOnly = False
		'
		'txtColL9
		'
		Me.txtColL9.AllowLower = False
		Me.txtColL9.AllowNumber = False
		Me.txtColL9.AllowUpper = False
		Me.txtColL9.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL9.DecimalPlace = 0
		Me.txtColL9.FormatText = "###,###,###.##"
		Me.txtColL9.FractionMode = False
		Me.txtColL9.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL9.HankakuOnly = False
		Me.txtColL9.HighlightText = True
		Me.txtColL9.Location = New System.Drawing.Point(906, 189)
		Me.txtColL9.MaxLength = 20
		Me.txtColL9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL9.MustBe = False
		Me.txtColL9.Name = "txtColL9"
		Me.txtColL9.ObjectJpName = ""
		Me.txtColL9.Size = New System.Drawing.Size(62, 19)
		Me.txtColL9.TabIndex = 114
		Me.txtColL9.Tag = "txtColL"
		Me.txtColL9.Text = ""
		Me.txtColL9.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL9.ZenkakuOnly = False
		'
		'txtColL15
		'
		Me.txtColL15.AllowLower = False
		Me.txtColL15.AllowNumber = False
		Me.txtColL15.AllowUpper = False
		Me.txtColL15.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL15.DecimalPlace = 0
		Me.txtColL15.FormatText = "###,###,###.##"
		Me.txtColL15.FractionMode = False
		Me.txtColL15.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL15.HankakuOnly = False
		Me.txtColL15.HighlightText = True
		Me.txtColL15.Location = New System.Drawing.Point(906, 302)
		Me.txtColL15.MaxLength = 20
		Me.txtColL15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL15.MustBe = False
		Me.txtColL15.Name = "txtColL15"
		Me.txtColL15.ObjectJpName = ""
		Me.txtColL15.Size = New System.Drawing.Size(62, 19)
		Me.txtColL15.TabIndex = 185
		Me.txtColL15.Tag = "txtColL"
		Me.txtColL15.Text = ""
		Me.txtColL15.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL15.ZenkakuOnly = False
		'
		'txtColL10
		'
		Me.txtColL10.AllowLower = False
		Me.txtColL10.AllowNumber = False
		Me.txtColL10.AllowUpper = False
		Me.txtColL10.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL10.DecimalPlace = 0
		Me.txtColL10.FormatText = "###,###,###.##"
		Me.txtColL10.FractionMode = False
		Me.txtColL10.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL10.HankakuOnly = False
		Me.txtColL10.HighlightText = True
		Me.txtColL10.Location = New System.Drawing.Point(906, 208)
		Me.txtColL10.MaxLength = 20
		Me.txtColL10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL10.MustBe = False
		Me.txtColL10.Name = "txtColL10"
		Me.txtColL10.ObjectJpName = ""
		Me.txtColL10.Size = New System.Drawing.Size(62, 19)
		Me.txtColL10.TabIndex = 126
		Me.txtColL10.Tag = "txtColL"
		Me.txtColL10.Text = ""
		Me.txtColL10.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL10.ZenkakuOnly = False
		'
		'txtColL12
		'
		Me.txtColL12.AllowLower = False
		Me.txtColL12.AllowNumber = False
		Me.txtColL12.AllowUpper = False
		Me.txtColL12.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL12.DecimalPlace = 0
		Me.txtColL12.FormatText = "###,###,###.##"
		Me.txtColL12.FractionMode = False
		Me.txtColL12.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL12.HankakuOnly = False
		Me.txtColL12.HighlightText = True
		Me.txtColL12.Location = New System.Drawing.Point(906, 246)
		Me.txtColL12.MaxLength = 20
		Me.txtColL12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL12.MustBe = False
		Me.txtColL12.Name = "txtColL12"
		Me.txtColL12.ObjectJpName = ""
		Me.txtColL12.Size = New System.Drawing.Size(62, 19)
		Me.txtColL12.TabIndex = 150
		Me.txtColL12.Tag = "txtColL"
		Me.txtColL12.Text = ""
		Me.txtColL12.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL12.ZenkakuOnly = False
		'
		'txtColL2
		'
		Me.txtColL2.AllowLower = False
		Me.txtColL2.AllowNumber = False
		Me.txtColL2.AllowUpper = False
		Me.txtColL2.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL2.DecimalPlace = 0
		Me.txtColL2.FormatText = "###,###,###.##"
		Me.txtColL2.FractionMode = False
		Me.txtColL2.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL2.HankakuOnly = False
		Me.txtColL2.HighlightText = True
		Me.txtColL2.Location = New System.Drawing.Point(906, 56)
		Me.txtColL2.MaxLength = 20
		Me.txtColL2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL2.MustBe = False
		Me.txtColL2.Name = "txtColL2"
		Me.txtColL2.ObjectJpName = ""
		Me.txtColL2.Size = New System.Drawing.Size(62, 19)
		Me.txtColL2.TabIndex = 30
		Me.txtColL2.Tag = "txtColL"
		Me.txtColL2.Text = ""
		Me.txtColL2.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL2.ZenkakuOnly = False
		'
		'txtColL11
		'
		Me.txtColL11.AllowLower = False
		Me.txtColL11.AllowNumber = False
		Me.txtColL11.AllowUpper = False
		Me.txtColL11.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL11.DecimalPlace = 0
		Me.txtColL11.FormatText = "###,###,###.##"
		Me.txtColL11.FractionMode = False
		Me.txtColL11.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL11.HankakuOnly = False
		Me.txtColL11.HighlightText = True
		Me.txtColL11.Location = New System.Drawing.Point(906, 227)
		Me.txtColL11.MaxLength = 20
		Me.txtColL11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL11.MustBe = False
		Me.txtColL11.Name = "txtColL11"
		Me.txtColL11.ObjectJpName = ""
		Me.txtColL11.Size = New System.Drawing.Size(62, 19)
		Me.txtColL11.TabIndex = 138
		Me.txtColL11.Tag = "txtColL"
		Me.txtColL11.Text = ""
		Me.txtColL11.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL11.ZenkakuOnly = False
		'
		'txtColL7
		'
		Me.txtColL7.AllowLower = False
		Me.txtColL7.AllowNumber = False
		Me.txtColL7.AllowUpper = False
		Me.txtColL7.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL7.DecimalPlace = 0
		Me.txtColL7.FormatText = "###,###,###.##"
		Me.txtColL7.FractionMode = False
		Me.txtColL7.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL7.HankakuOnly = False
		Me.txtColL7.HighlightText = True
		Me.txtColL7.Location = New System.Drawing.Point(906, 151)
		Me.txtColL7.MaxLength = 20
		Me.txtColL7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL7.MustBe = False
		Me.txtColL7.Name = "txtColL7"
		Me.txtColL7.ObjectJpName = ""
		Me.txtColL7.Size = New System.Drawing.Size(62, 19)
		Me.txtColL7.TabIndex = 90
		Me.txtColL7.Tag = "txtColL"
		Me.txtColL7.Text = ""
		Me.txtColL7.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL7.ZenkakuOnly = False
		'
		'txtColL8
		'
		Me.txtColL8.AllowLower = False
		Me.txtColL8.AllowNumber = False
		Me.txtColL8.AllowUpper = False
		Me.txtColL8.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL8.DecimalPlace = 0
		Me.txtColL8.FormatText = "###,###,###.##"
		Me.txtColL8.FractionMode = False
		Me.txtColL8.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL8.HankakuOnly = False
		Me.txtColL8.HighlightText = True
		Me.txtColL8.Location = New System.Drawing.Point(906, 170)
		Me.txtColL8.MaxLength = 20
		Me.txtColL8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL8.MustBe = False
		Me.txtColL8.Name = "txtColL8"
		Me.txtColL8.ObjectJpName = ""
		Me.txtColL8.Size = New System.Drawing.Size(62, 19)
		Me.txtColL8.TabIndex = 102
		Me.txtColL8.Tag = "txtColL"
		Me.txtColL8.Text = ""
		Me.txtColL8.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL8.ZenkakuOnly = False
		'
		'txtColL4
		'
		Me.txtColL4.AllowLower = False
		Me.txtColL4.AllowNumber = False
		Me.txtColL4.AllowUpper = False
		Me.txtColL4.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL4.DecimalPlace = 0
		Me.txtColL4.FormatText = "###,###,###.##"
		Me.txtColL4.FractionMode = False
		Me.txtColL4.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL4.HankakuOnly = False
		Me.txtColL4.HighlightText = True
		Me.txtColL4.Location = New System.Drawing.Point(906, 94)
		Me.txtColL4.MaxLength = 20
		Me.txtColL4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL4.MustBe = False
		Me.txtColL4.Name = "txtColL4"
		Me.txtColL4.ObjectJpName = ""
		Me.txtColL4.Size = New System.Drawing.Size(62, 19)
		Me.txtColL4.TabIndex = 54
		Me.txtColL4.Tag = "txtColL"
		Me.txtColL4.Text = ""
		Me.txtColL4.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL4.ZenkakuOnly = False
		'
		'txtColL14
		'
		Me.txtColL14.AllowLower = False
		Me.txtColL14.AllowNumber = False
		Me.txtColL14.AllowUpper = False
		Me.txtColL14.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL14.DecimalPlace = 0
		Me.txtColL14.FormatText = "###,###,###.##"
		Me.txtColL14.FractionMode = False
		Me.txtColL14.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL14.HankakuOnly = False
		Me.txtColL14.HighlightText = True
		Me.txtColL14.Location = New System.Drawing.Point(906, 284)
		Me.txtColL14.MaxLength = 20
		Me.txtColL14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL14.MustBe = False
		Me.txtColL14.Name = "txtColL14"
		Me.txtColL14.ObjectJpName = ""
		Me.txtColL14.Size = New System.Drawing.Size(62, 19)
		Me.txtColL14.TabIndex = 174
		Me.txtColL14.Tag = "txtColL"
		Me.txtColL14.Text = ""
		Me.txtColL14.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL14.ZenkakuOnly = False
		'
		'txtColL1
		'
		Me.txtColL1.AllowLower = False
		Me.txtColL1.AllowNumber = False
		Me.txtColL1.AllowUpper = False
		Me.txtColL1.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL1.DecimalPlace = 0
		Me.txtColL1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColL1.FormatText = "###,###,###.##"
		Me.txtColL1.FractionMode = False
		Me.txtColL1.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL1.HankakuOnly = False
		Me.txtColL1.HighlightText = True
		Me.txtColL1.Location = New System.Drawing.Point(906, 37)
		Me.txtColL1.MaxLength = 20
		Me.txtColL1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL1.MustBe = False
		Me.txtColL1.Name = "txtColL1"
		Me.txtColL1.ObjectJpName = ""
		Me.txtColL1.Size = New System.Drawing.Size(62, 19)
		Me.txtColL1.TabIndex = 18
		Me.txtColL1.Tag = "txtColL"
		Me.txtColL1.Text = ""
		Me.txtColL1.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL1.ZenkakuOnly = False
		'
		'txtColL13
		'
		Me.txtColL13.AllowLower = False
		Me.txtColL13.AllowNumber = False
		Me.txtColL13.AllowUpper = False
		Me.txtColL13.BackColor = System.Drawing.SystemColors.Control
		Me.txtColL13.DecimalPlace = 0
		Me.txtColL13.FormatText = "###,###,###.##"
		Me.txtColL13.FractionMode = False
		Me.txtColL13.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColL13.HankakuOnly = False
		Me.txtColL13.HighlightText = True
		Me.txtColL13.Location = New System.Drawing.Point(906, 265)
		Me.txtColL13.MaxLength = 20
		Me.txtColL13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColL13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColL13.MustBe = False
		Me.txtColL13.Name = "txtColL13"
		Me.txtColL13.ObjectJpName = ""
		Me.txtColL13.Size = New System.Drawing.Size(62, 19)
		Me.txtColL13.TabIndex = 162
		Me.txtColL13.Tag = "txtColL"
		Me.txtColL13.Text = ""
		Me.txtColL13.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColL13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColL13.ZenkakuOnly = False
		'
		'txtColA1
		'
		Me.txtColA1.AllowLower = False
		Me.txtColA1.AllowNumber = False
		Me.txtColA1.AllowUpper = False
		Me.txtColA1.DecimalPlace = 0
		Me.txtColA1.FormatText = "###,###,###.##"
		Me.txtColA1.FractionMode = False
		Me.txtColA1.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA1.HankakuOnly = False
		Me.txtColA1.HighlightText = True
		Me.txtColA1.Location = New System.Drawing.Point(14, 38)
		Me.txtColA1.MaxLength = 20
		Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA1.MustBe = False
		Me.txtColA1.Name = "txtColA1"
		Me.txtColA1.ObjectJpName = ""
		Me.txtColA1.Size = New System.Drawing.Size(26, 19)
		Me.txtColA1.TabIndex = 101
		Me.txtColA1.Tag = "txtColA"
		Me.txtColA1.Text = ""
		Me.txtColA1.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA1.ZenkakuOnly = False
		'
		'txtColA2
		'
		Me.txtColA2.AllowLower = False
		Me.txtColA2.AllowNumber = False
		Me.txtColA2.AllowUpper = False
		Me.txtColA2.DecimalPlace = 0
		Me.txtColA2.FormatText = "###,###,###.##"
		Me.txtColA2.FractionMode = False
		Me.txtColA2.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA2.HankakuOnly = False
		Me.txtColA2.HighlightText = True
		Me.txtColA2.Location = New System.Drawing.Point(16, 56)
		Me.txtColA2.MaxLength = 20
		Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA2.MustBe = False
		Me.txtColA2.Name = "txtColA2"
		Me.txtColA2.ObjectJpName = ""
		Me.txtColA2.Size = New System.Drawing.Size(26, 19)
		Me.txtColA2.TabIndex = 101
		Me.txtColA2.Tag = "txtColA"
		Me.txtColA2.Text = ""
		Me.txtColA2.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA2.ZenkakuOnly = False
		'
		'txtColA3
		'
		Me.txtColA3.AllowLower = False
		Me.txtColA3.AllowNumber = False
		Me.txtColA3.AllowUpper = False
		Me.txtColA3.DecimalPlace = 0
		Me.txtColA3.FormatText = "###,###,###.##"
		Me.txtColA3.FractionMode = False
		Me.txtColA3.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA3.HankakuOnly = False
		Me.txtColA3.HighlightText = True
		Me.txtColA3.Location = New System.Drawing.Point(16, 74)
		Me.txtColA3.MaxLength = 20
		Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA3.MustBe = False
		Me.txtColA3.Name = "txtColA3"
		Me.txtColA3.ObjectJpName = ""
		Me.txtColA3.Size = New System.Drawing.Size(26, 19)
		Me.txtColA3.TabIndex = 101
		Me.txtColA3.Tag = "txtColA"
		Me.txtColA3.Text = ""
		Me.txtColA3.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA3.ZenkakuOnly = False
		'
		'txtColA4
		'
		Me.txtColA4.AllowLower = False
		Me.txtColA4.AllowNumber = False
		Me.txtColA4.AllowUpper = False
		Me.txtColA4.DecimalPlace = 0
		Me.txtColA4.FormatText = "###,###,###.##"
		Me.txtColA4.FractionMode = False
		Me.txtColA4.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA4.HankakuOnly = False
		Me.txtColA4.HighlightText = True
		Me.txtColA4.Location = New System.Drawing.Point(14, 94)
		Me.txtColA4.MaxLength = 20
		Me.txtColA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA4.MustBe = False
		Me.txtColA4.Name = "txtColA4"
		Me.txtColA4.ObjectJpName = ""
		Me.txtColA4.Size = New System.Drawing.Size(26, 19)
		Me.txtColA4.TabIndex = 101
		Me.txtColA4.Tag = "txtColA"
		Me.txtColA4.Text = ""
		Me.txtColA4.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA4.ZenkakuOnly = False
		'
		'txtColA5
		'
		Me.txtColA5.AllowLower = False
		Me.txtColA5.AllowNumber = False
		Me.txtColA5.AllowUpper = False
		Me.txtColA5.DecimalPlace = 0
		Me.txtColA5.FormatText = "###,###,###.##"
		Me.txtColA5.FractionMode = False
		Me.txtColA5.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA5.HankakuOnly = False
		Me.txtColA5.HighlightText = True
		Me.txtColA5.Location = New System.Drawing.Point(16, 112)
		Me.txtColA5.MaxLength = 20
		Me.txtColA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA5.MustBe = False
		Me.txtColA5.Name = "txtColA5"
		Me.txtColA5.ObjectJpName = ""
		Me.txtColA5.Size = New System.Drawing.Size(26, 19)
		Me.txtColA5.TabIndex = 101
		Me.txtColA5.Tag = "txtColA"
		Me.txtColA5.Text = ""
		Me.txtColA5.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA5.ZenkakuOnly = False
		'
		'txtColA6
		'
		Me.txtColA6.AllowLower = False
		Me.txtColA6.AllowNumber = False
		Me.txtColA6.AllowUpper = False
		Me.txtColA6.DecimalPlace = 0
		Me.txtColA6.FormatText = "###,###,###.##"
		Me.txtColA6.FractionMode = False
		Me.txtColA6.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA6.HankakuOnly = False
		Me.txtColA6.HighlightText = True
		Me.txtColA6.Location = New System.Drawing.Point(16, 130)
		Me.txtColA6.MaxLength = 20
		Me.txtColA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA6.MustBe = False
		Me.txtColA6.Name = "txtColA6"
		Me.txtColA6.ObjectJpName = ""
		Me.txtColA6.Size = New System.Drawing.Size(26, 19)
		Me.txtColA6.TabIndex = 101
		Me.txtColA6.Tag = "txtColA"
		Me.txtColA6.Text = ""
		Me.txtColA6.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA6.ZenkakuOnly = False
		'
		'txtColA7
		'
		Me.txtColA7.AllowLower = False
		Me.txtColA7.AllowNumber = False
		Me.txtColA7.AllowUpper = False
		Me.txtColA7.DecimalPlace = 0
		Me.txtColA7.FormatText = "###,###,###.##"
		Me.txtColA7.FractionMode = False
		Me.txtColA7.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA7.HankakuOnly = False
		Me.txtColA7.HighlightText = True
		Me.txtColA7.Location = New System.Drawing.Point(14, 150)
		Me.txtColA7.MaxLength = 20
		Me.txtColA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA7.MustBe = False
		Me.txtColA7.Name = "txtColA7"
		Me.txtColA7.ObjectJpName = ""
		Me.txtColA7.Size = New System.Drawing.Size(26, 19)
		Me.txtColA7.TabIndex = 101
		Me.txtColA7.Tag = "txtColA"
		Me.txtColA7.Text = ""
		Me.txtColA7.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA7.ZenkakuOnly = False
		'
		'txtColA8
		'
		Me.txtColA8.AllowLower = False
		Me.txtColA8.AllowNumber = False
		Me.txtColA8.AllowUpper = False
		Me.txtColA8.DecimalPlace = 0
		Me.txtColA8.FormatText = "###,###,###.##"
		Me.txtColA8.FractionMode = False
		Me.txtColA8.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA8.HankakuOnly = False
		Me.txtColA8.HighlightText = True
		Me.txtColA8.Location = New System.Drawing.Point(14, 168)
		Me.txtColA8.MaxLength = 20
		Me.txtColA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA8.MustBe = False
		Me.txtColA8.Name = "txtColA8"
		Me.txtColA8.ObjectJpName = ""
		Me.txtColA8.Size = New System.Drawing.Size(26, 19)
		Me.txtColA8.TabIndex = 101
		Me.txtColA8.Tag = "txtColA"
		Me.txtColA8.Text = ""
		Me.txtColA8.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA8.ZenkakuOnly = False
		'
		'txtColA9
		'
		Me.txtColA9.AllowLower = False
		Me.txtColA9.AllowNumber = False
		Me.txtColA9.AllowUpper = False
		Me.txtColA9.DecimalPlace = 0
		Me.txtColA9.FormatText = "###,###,###.##"
		Me.txtColA9.FractionMode = False
		Me.txtColA9.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA9.HankakuOnly = False
		Me.txtColA9.HighlightText = True
		Me.txtColA9.Location = New System.Drawing.Point(16, 188)
		Me.txtColA9.MaxLength = 20
		Me.txtColA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA9.MustBe = False
		Me.txtColA9.Name = "txtColA9"
		Me.txtColA9.ObjectJpName = ""
		Me.txtColA9.Size = New System.Drawing.Size(26, 19)
		Me.txtColA9.TabIndex = 101
		Me.txtColA9.Tag = "txtColA"
		Me.txtColA9.Text = ""
		Me.txtColA9.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA9.ZenkakuOnly = False
		'
		'txtColA10
		'
		Me.txtColA10.AllowLower = False
		Me.txtColA10.AllowNumber = False
		Me.txtColA10.AllowUpper = False
		Me.txtColA10.DecimalPlace = 0
		Me.txtColA10.FormatText = "###,###,###.##"
		Me.txtColA10.FractionMode = False
		Me.txtColA10.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA10.HankakuOnly = False
		Me.txtColA10.HighlightText = True
		Me.txtColA10.Location = New System.Drawing.Point(16, 208)
		Me.txtColA10.MaxLength = 20
		Me.txtColA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA10.MustBe = False
		Me.txtColA10.Name = "txtColA10"
		Me.txtColA10.ObjectJpName = ""
		Me.txtColA10.Size = New System.Drawing.Size(26, 19)
		Me.txtColA10.TabIndex = 101
		Me.txtColA10.Tag = "txtColA"
		Me.txtColA10.Text = ""
		Me.txtColA10.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA10.ZenkakuOnly = False
		'
		'txtColA11
		'
		Me.txtColA11.AllowLower = False
		Me.txtColA11.AllowNumber = False
		Me.txtColA11.AllowUpper = False
		Me.txtColA11.DecimalPlace = 0
		Me.txtColA11.FormatText = "###,###,###.##"
		Me.txtColA11.FractionMode = False
		Me.txtColA11.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA11.HankakuOnly = False
		Me.txtColA11.HighlightText = True
		Me.txtColA11.Location = New System.Drawing.Point(16, 224)
		Me.txtColA11.MaxLength = 20
		Me.txtColA11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA11.MustBe = False
		Me.txtColA11.Name = "txtColA11"
		Me.txtColA11.ObjectJpName = ""
		Me.txtColA11.Size = New System.Drawing.Size(26, 19)
		Me.txtColA11.TabIndex = 101
		Me.txtColA11.Tag = "txtColA"
		Me.txtColA11.Text = ""
		Me.txtColA11.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA11.ZenkakuOnly = False
		'
		'txtColA12
		'
		Me.txtColA12.AllowLower = False
		Me.txtColA12.AllowNumber = False
		Me.txtColA12.AllowUpper = False
		Me.txtColA12.DecimalPlace = 0
		Me.txtColA12.FormatText = "###,###,###.##"
		Me.txtColA12.FractionMode = False
		Me.txtColA12.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA12.HankakuOnly = False
		Me.txtColA12.HighlightText = True
		Me.txtColA12.Location = New System.Drawing.Point(14, 244)
		Me.txtColA12.MaxLength = 20
		Me.txtColA12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA12.MustBe = False
		Me.txtColA12.Name = "txtColA12"
		Me.txtColA12.ObjectJpName = ""
		Me.txtColA12.Size = New System.Drawing.Size(26, 19)
		Me.txtColA12.TabIndex = 101
		Me.txtColA12.Tag = "txtColA"
		Me.txtColA12.Text = ""
		Me.txtColA12.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA12.ZenkakuOnly = False
		'
		'txtColA13
		'
		Me.txtColA13.AllowLower = False
		Me.txtColA13.AllowNumber = False
		Me.txtColA13.AllowUpper = False
		Me.txtColA13.DecimalPlace = 0
		Me.txtColA13.FormatText = "###,###,###.##"
		Me.txtColA13.FractionMode = False
		Me.txtColA13.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA13.HankakuOnly = False
		Me.txtColA13.HighlightText = True
		Me.txtColA13.Location = New System.Drawing.Point(14, 264)
		Me.txtColA13.MaxLength = 20
		Me.txtColA13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA13.MustBe = False
		Me.txtColA13.Name = "txtColA13"
		Me.txtColA13.ObjectJpName = ""
		Me.txtColA13.Size = New System.Drawing.Size(26, 19)
		Me.txtColA13.TabIndex = 101
		Me.txtColA13.Tag = "txtColA"
		Me.txtColA13.Text = ""
		Me.txtColA13.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA13.ZenkakuOnly = False
		'
		'txtColA14
		'
		Me.txtColA14.AllowLower = False
		Me.txtColA14.AllowNumber = False
		Me.txtColA14.AllowUpper = False
		Me.txtColA14.DecimalPlace = 0
		Me.txtColA14.FormatText = "###,###,###.##"
		Me.txtColA14.FractionMode = False
		Me.txtColA14.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA14.HankakuOnly = False
		Me.txtColA14.HighlightText = True
		Me.txtColA14.Location = New System.Drawing.Point(14, 284)
		Me.txtColA14.MaxLength = 20
		Me.txtColA14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA14.MustBe = False
		Me.txtColA14.Name = "txtColA14"
		Me.txtColA14.ObjectJpName = ""
		Me.txtColA14.Size = New System.Drawing.Size(26, 19)
		Me.txtColA14.TabIndex = 101
		Me.txtColA14.Tag = "txtColA"
		Me.txtColA14.Text = ""
		Me.txtColA14.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA14.ZenkakuOnly = False
		'
		'txtColA15
		'
		Me.txtColA15.AllowLower = False
		Me.txtColA15.AllowNumber = False
		Me.txtColA15.AllowUpper = False
		Me.txtColA15.DecimalPlace = 0
		Me.txtColA15.FormatText = "###,###,###.##"
		Me.txtColA15.FractionMode = False
		Me.txtColA15.FractionType = GarleDex.NumTBCtl.FractionTypeENUM.ROUNDING
		Me.txtColA15.HankakuOnly = False
		Me.txtColA15.HighlightText = True
		Me.txtColA15.Location = New System.Drawing.Point(14, 302)
		Me.txtColA15.MaxLength = 20
		Me.txtColA15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtColA15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtColA15.MustBe = False
		Me.txtColA15.Name = "txtColA15"
		Me.txtColA15.ObjectJpName = ""
		Me.txtColA15.Size = New System.Drawing.Size(26, 19)
		Me.txtColA15.TabIndex = 101
		Me.txtColA15.Tag = "txtColA"
		Me.txtColA15.Text = ""
		Me.txtColA15.TextMode = GarleDex.TBCtl.TextModeEnum.Text
		Me.txtColA15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtColA15.ZenkakuOnly = False
		'
		'FrmBaseList
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.ClientSize = New System.Drawing.Size(1006, 612)
		Me.Controls.Add(Me.ctlGamen)
		Me.Controls.Add(Me.ctlToolBer_Exit)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "FrmBaseList"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "一覧画面"
		Me.ctlGamen.ResumeLayout(False)
		Me.GrpWhereAdd.ResumeLayout(False)
		Me.grpList.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region
End Class
