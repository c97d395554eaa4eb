Imports WeldeVio
Imports ZenmeRa
Imports TelteVik
Imports IT2ShareInfo
Imports GarleDex

Imports IT2logger
Imports DranoVel
Imports SelsaRex
Imports CaldaLio

Partial Public Class FrmInspectDetails
    Inherits Form


#Region " Windows フォーム デザイナで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmInspectDetails))
        Me.txtDetailH12.HighlightText = True
        Me.txtDetailH12.Location = New System.Drawing.Point(646, 260)
        Me.txtDetailH12.MaxLength = 20
        Me.txtDetailH12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH12.MustBe = False
        Me.txtDetailH12.Name = "txtDetailH12"
        Me.txtDetailH12.ObjectJpName = ""
        Me.txtDetailH12.ReadOnly = True
        Me.txtDetailH12.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH12.TabIndex = 851
        Me.txtDetailH12.Tag = "txtDetailH"
        Me.txtDetailH12.Text = ""
        Me.txtDetailH12.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailH12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH12.ZenkakuOnly = False
        '
        'txtDetailH13
        '
        Me.txtDetailH13.AllowLower = False
        Me.txtDetailH13.AllowNumber = False
        Me.txtDetailH13.AllowUpper = False
        Me.txtDetailH13.DecimalPlace = 0
        Me.txtDetailH13.FormatText = "###,###,###.##"
        Me.txtDetailH13.FractionMode = False
        Me.txtDetailH13.FractionType = 1
        Me.txtDetailH13.HankakuOnly = False
        Me.txtDetailH13.HighlightText = True
        Me.txtDetailH13.Location = New System.Drawing.Point(646, 278)
        Me.txtDetailH13.MaxLength = 20
        Me.txtDetailH13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH13.MustBe = False
        Me.txtDetailH13.Name = "txtDetailH13"
        Me.txtDetailH13.ObjectJpName = ""
        Me.txtDetailH13.ReadOnly = True
        Me.txtDetailH13.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH13.TabIndex = 860
        Me.txtDetailH13.Tag = "txtDetailH"
        Me.txtDetailH13.Text = ""
        Me.txtDetailH13.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailH13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH13.ZenkakuOnly = False
        '
        'txtDetailH14
        '
        Me.txtDetailH14.AllowLower = False
        Me.txtDetailH14.AllowNumber = False
        Me.txtDetailH14.AllowUpper = False
        Me.txtDetailH14.DecimalPlace = 0
        Me.txtDetailH14.FormatText = "###,###,###.##"
        Me.txtDetailH14.FractionMode = False
        Me.txtDetailH14.FractionType = 1
        Me.txtDetailH14.HankakuOnly = False
        Me.txtDetailH14.HighlightText = True
        Me.txtDetailH14.Location = New System.Drawing.Point(646, 296)
        Me.txtDetailH14.MaxLength = 20
        Me.txtDetailH14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH14.MustBe = False
        Me.txtDetailH14.Name = "txtDetailH14"
        Me.txtDetailH14.ObjectJpName = ""
        Me.txtDetailH14.ReadOnly = True
        Me.txtDetailH14.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH14.TabIndex = 868
        Me.txtDetailH14.Tag = "txtDetailH"
        Me.txtDetailH14.Text = ""
        Me.txtDetailH14.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailH14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH14.ZenkakuOnly = False
        '
        'txtDetailH15
        '
        Me.txtDetailH15.AllowLower = False
        Me.txtDetailH15.AllowNumber = False
        Me.txtDetailH15.AllowUpper = False
        Me.txtDetailH15.DecimalPlace = 0
        Me.txtDetailH15.FormatText = "###,###,###.##"
        Me.txtDetailH15.FractionMode = False
        Me.txtDetailH15.FractionType = 1
        Me.txtDetailH15.HankakuOnly = False
        Me.txtDetailH15.HighlightText = True
        Me.txtDetailH15.Location = New System.Drawing.Point(646, 314)
        Me.txtDetailH15.MaxLength = 20
        Me.txtDetailH15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH15.MustBe = False
        Me.txtDetailH15.Name = "txtDetailH15"
        Me.txtDetailH15.ObjectJpName = ""
        Me.txtDetailH15.ReadOnly = True
        Me.txtDetailH15.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH15.TabIndex = 877
        Me.txtDetailH15.Tag = "txtDetailH"
        Me.txtDetailH15.Text = ""
        Me.txtDetailH15.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailH15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH15.ZenkakuOnly = False
        '
        'txtDetailI10
        '
        Me.txtDetailI10.AllowLower = False
        Me.txtDetailI10.AllowNumber = False
        Me.txtDetailI10.AllowUpper = False
        Me.txtDetailI10.DecimalPlace = 0
        Me.txtDetailI10.FormatText = "###,###,###.##"
        Me.txtDetailI10.FractionMode = False
        Me.txtDetailI10.FractionType = 1
        Me.txtDetailI10.HankakuOnly = False
        Me.txtDetailI10.HighlightText = True
        Me.txtDetailI10.Location = New System.Drawing.Point(734, 224)
        Me.txtDetailI10.MaxLength = 20
        Me.txtDetailI10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI10.MustBe = False
        Me.txtDetailI10.Name = "txtDetailI10"
        Me.txtDetailI10.ObjectJpName = ""
        Me.txtDetailI10.ReadOnly = True
        Me.txtDetailI10.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI10.TabIndex = 815
        Me.txtDetailI10.Tag = "txtDetailI"
        Me.txtDetailI10.Text = ""
        Me.txtDetailI10.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI10.ZenkakuOnly = False
        '
        'txtDetailI11
        '
        Me.txtDetailI11.AllowLower = False
        Me.txtDetailI11.AllowNumber = False
        Me.txtDetailI11.AllowUpper = False
        Me.txtDetailI11.DecimalPlace = 0
        Me.txtDetailI11.FormatText = "###,###,###.##"
        Me.txtDetailI11.FractionMode = False
        Me.txtDetailI11.FractionType = 1
        Me.txtDetailI11.HankakuOnly = False
        Me.txtDetailI11.HighlightText = True
        Me.txtDetailI11.Location = New System.Drawing.Point(734, 242)
        Me.txtDetailI11.MaxLength = 20
        Me.txtDetailI11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI11.MustBe = False
        Me.txtDetailI11.Name = "txtDetailI11"
        Me.txtDetailI11.ObjectJpName = ""
        Me.txtDetailI11.ReadOnly = True
        Me.txtDetailI11.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI11.TabIndex = 843
        Me.txtDetailI11.Tag = "txtDetailI"
        Me.txtDetailI11.Text = ""
        Me.txtDetailI11.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI11.ZenkakuOnly = False
        '
        'txtDetailI12
        '
        Me.txtDetailI12.AllowLower = False
        Me.txtDetailI12.AllowNumber = False
        Me.txtDetailI12.AllowUpper = False
        Me.txtDetailI12.DecimalPlace = 0
        Me.txtDetailI12.FormatText = "###,###,###.##"
        Me.txtDetailI12.FractionMode = False
        Me.txtDetailI12.FractionType = 1
        Me.txtDetailI12.HankakuOnly = False
        Me.txtDetailI12.HighlightText = True
        Me.txtDetailI12.Location = New System.Drawing.Point(734, 260)
        Me.txtDetailI12.MaxLength = 20
        Me.txtDetailI12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI12.MustBe = False
        Me.txtDetailI12.Name = "txtDetailI12"
        Me.txtDetailI12.ObjectJpName = ""
        Me.txtDetailI12.ReadOnly = True
        Me.txtDetailI12.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI12.TabIndex = 852
        Me.txtDetailI12.Tag = "txtDetailI"
        Me.txtDetailI12.Text = ""
        Me.txtDetailI12.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI12.ZenkakuOnly = False
        '
        'txtDetailI13
        '
        Me.txtDetailI13.AllowLower = False
        Me.txtDetailI13.AllowNumber = False
        Me.txtDetailI13.AllowUpper = False
        Me.txtDetailI13.DecimalPlace = 0
        Me.txtDetailI13.FormatText = "###,###,###.##"
        Me.txtDetailI13.FractionMode = False
        Me.txtDetailI13.FractionType = 1
        Me.txtDetailI13.HankakuOnly = False
        Me.txtDetailI13.HighlightText = True
        Me.txtDetailI13.Location = New System.Drawing.Point(734, 278)
        Me.txtDetailI13.MaxLength = 20
        Me.txtDetailI13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI13.MustBe = False
        Me.txtDetailI13.Name = "txtDetailI13"
        Me.txtDetailI13.ObjectJpName = ""
        Me.txtDetailI13.ReadOnly = True
        Me.txtDetailI13.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI13.TabIndex = 879
        Me.txtDetailI13.Tag = "txtDetailI"
        Me.txtDetailI13.Text = ""
        Me.txtDetailI13.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI13.ZenkakuOnly = False
        '
        'txtDetailI14
        '
        Me.txtDetailI14.AllowLower = False
        Me.txtDetailI14.AllowNumber = False
        Me.txtDetailI14.AllowUpper = False
        Me.txtDetailI14.DecimalPlace = 0
        Me.txtDetailI14.FormatText = "###,###,###.##"
        Me.txtDetailI14.FractionMode = False
        Me.txtDetailI14.FractionType = 1
        Me.txtDetailI14.HankakuOnly = False
        Me.txtDetailI14.HighlightText = True
        Me.txtDetailI14.Location = New System.Drawing.Point(734, 296)
        Me.txtDetailI14.MaxLength = 20
        Me.txtDetailI14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI14.MustBe = False
        Me.txtDetailI14.Name = "txtDetailI14"
        Me.txtDetailI14.ObjectJpName = ""
        Me.txtDetailI14.ReadOnly = True
        Me.txtDetailI14.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI14.TabIndex = 869
        Me.txtDetailI14.Tag = "txtDetailI"
        Me.txtDetailI14.Text = ""
        Me.txtDetailI14.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI14.ZenkakuOnly = False
        '
        'txtDetailI15
        '
        Me.txtDetailI15.AllowLower = False
        Me.txtDetailI15.AllowNumber = False
        Me.txtDetailI15.AllowUpper = False
        Me.txtDetailI15.DecimalPlace = 0
        Me.txtDetailI15.FormatText = "###,###,###.##"
        Me.txtDetailI15.FractionMode = False
        Me.txtDetailI15.FractionType = 1
        Me.txtDetailI15.HankakuOnly = False
        Me.txtDetailI15.HighlightText = True
        Me.txtDetailI15.Location = New System.Drawing.Point(734, 314)
        Me.txtDetailI15.MaxLength = 20
        Me.txtDetailI15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI15.MustBe = False
        Me.txtDetailI15.Name = "txtDetailI15"
        Me.txtDetailI15.ObjectJpName = ""
        Me.txtDetailI15.ReadOnly = True
        Me.txtDetailI15.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI15.TabIndex = 878
        Me.txtDetailI15.Tag = "txtDetailI"
        Me.txtDetailI15.Text = ""
        Me.txtDetailI15.TextMode = GarleDex.CtlInputMode.TEXT
        Me.txtDetailI15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI15.ZenkakuOnly = False
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 5
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'toolBtn1
        '
        Me.toolBtn1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBtn1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.toolBtn1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolBtn1.Divider = False
        Me.toolBtn1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBtn1.DropDownArrows = True
        Me.toolBtn1.ImageList = Me.ctlImageList
        Me.toolBtn1.Location = New System.Drawing.Point(848, 0)
        Me.toolBtn1.Name = "toolBtn1"
        Me.toolBtn1.ShowToolTips = True
        Me.toolBtn1.Size = New System.Drawing.Size(50, 55)
        Me.toolBtn1.TabIndex = 12
        '
        'FrmInspectDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(910, 592)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.toolBtn1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmInspectDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "検品受領明細"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
