<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7CommFileSettingsOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7CommFileSettingsOption))
        Me.chkAddLFCode = New System.Windows.Forms.CheckBox
        Me.grpLFCode = New System.Windows.Forms.GroupBox
        Me.chkDelLFCode = New System.Windows.Forms.CheckBox
        Me.grpDelLFCode = New System.Windows.Forms.GroupBox
        Me.txtOtherDelLFCode = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboDelLFCode = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpAddLFCode = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAddLFCodeLemgth = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtOtherAddLFCode = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboAddLFCode = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblFileOutputInfo2 = New System.Windows.Forms.Label
        Me.grpEOF = New System.Windows.Forms.GroupBox
        Me.chkEOFDel = New System.Windows.Forms.CheckBox
        Me.chkEOFAdd = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.grpLFCode.SuspendLayout()
        Me.grpDelLFCode.SuspendLayout()
        Me.grpAddLFCode.SuspendLayout()
        Me.grpEOF.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAddLFCode
        '
        Me.chkAddLFCode.AutoSize = True
        Me.chkAddLFCode.Location = New System.Drawing.Point(26, 28)
        Me.chkAddLFCode.Name = "chkAddLFCode"
        Me.chkAddLFCode.Size = New System.Drawing.Size(127, 16)
        Me.chkAddLFCode.TabIndex = 264
        Me.chkAddLFCode.Text = "改行コードを付加する"
        Me.chkAddLFCode.UseVisualStyleBackColor = True
        '
        'grpLFCode
        '
        Me.grpLFCode.Controls.Add(Me.chkDelLFCode)
        Me.grpLFCode.Controls.Add(Me.grpDelLFCode)
        Me.grpLFCode.Controls.Add(Me.chkAddLFCode)
        Me.grpLFCode.Controls.Add(Me.grpAddLFCode)
        Me.grpLFCode.Location = New System.Drawing.Point(12, 12)
        Me.grpLFCode.Name = "grpLFCode"
        Me.grpLFCode.Size = New System.Drawing.Size(475, 221)
        Me.grpLFCode.TabIndex = 265
        Me.grpLFCode.TabStop = False
        Me.grpLFCode.Text = "◆改行コード"
        '
        'chkDelLFCode
        '
        Me.chkDelLFCode.AutoSize = True
        Me.chkDelLFCode.Location = New System.Drawing.Point(26, 136)
        Me.chkDelLFCode.Name = "chkDelLFCode"
        Me.chkDelLFCode.Size = New System.Drawing.Size(127, 16)
        Me.chkDelLFCode.TabIndex = 266
        Me.chkDelLFCode.Text = "改行コードを削除する"
        Me.chkDelLFCode.UseVisualStyleBackColor = True
        '
        'grpDelLFCode
        '
        Me.grpDelLFCode.Controls.Add(Me.txtOtherDelLFCode)
        Me.grpDelLFCode.Controls.Add(Me.Label4)
        Me.grpDelLFCode.Controls.Add(Me.cboDelLFCode)
        Me.grpDelLFCode.Controls.Add(Me.Label5)
        Me.grpDelLFCode.Location = New System.Drawing.Point(14, 137)
        Me.grpDelLFCode.Name = "grpDelLFCode"
        Me.grpDelLFCode.Size = New System.Drawing.Size(455, 70)
        Me.grpDelLFCode.TabIndex = 271
        Me.grpDelLFCode.TabStop = False
        '
        'txtOtherDelLFCode
        '
        Me.txtOtherDelLFCode.AllowLower = False
        Me.txtOtherDelLFCode.AllowNumber = False
        Me.txtOtherDelLFCode.AllowUpper = False
        Me.txtOtherDelLFCode.BackColorSet = ""
        Me.txtOtherDelLFCode.DecimalPlace = 0
        Me.txtOtherDelLFCode.Enabled = False
        Me.txtOtherDelLFCode.FormatText = "###,###.#"
        Me.txtOtherDelLFCode.FractionMode = False
        Me.txtOtherDelLFCode.FractionType = 1
        Me.txtOtherDelLFCode.HankakuOnly = True
        Me.txtOtherDelLFCode.HighlightText = True
        Me.txtOtherDelLFCode.Location = New System.Drawing.Point(369, 29)
        Me.txtOtherDelLFCode.MaxLength = 2
        Me.txtOtherDelLFCode.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtOtherDelLFCode.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtOtherDelLFCode.MustBe = False
        Me.txtOtherDelLFCode.Name = "txtOtherDelLFCode"
        Me.txtOtherDelLFCode.ObjectJpName = ""
        Me.txtOtherDelLFCode.Size = New System.Drawing.Size(70, 19)
        Me.txtOtherDelLFCode.TabIndex = 268
        Me.txtOtherDelLFCode.TextMode = WeldeVio.IT2EXCtextBox.modeSet._8AlphaNumber_HAN_Input
        Me.txtOtherDelLFCode.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOtherDelLFCode.ZenkakuOnly = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(294, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 19)
        Me.Label4.TabIndex = 267
        Me.Label4.Text = "任意コード"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDelLFCode
        '
        Me.cboDelLFCode.AllowLower = False
        Me.cboDelLFCode.AllowNumber = False
        Me.cboDelLFCode.AllowUpper = False
        Me.cboDelLFCode.BackColorSet = ""
        Me.cboDelLFCode.DecimalPlace = 0
        Me.cboDelLFCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelLFCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDelLFCode.FormatText = "######"
        Me.cboDelLFCode.Fraction_Mode = False
        Me.cboDelLFCode.FractionType = 1
        Me.cboDelLFCode.HankakuOnly = False
        Me.cboDelLFCode.HighlightText = True
        Me.cboDelLFCode.Location = New System.Drawing.Point(127, 30)
        Me.cboDelLFCode.MaxDropDownItems = 50
        Me.cboDelLFCode.MaxLength = 50
        Me.cboDelLFCode.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDelLFCode.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDelLFCode.MustBe = False
        Me.cboDelLFCode.Name = "cboDelLFCode"
        Me.cboDelLFCode.ObjectJpName = ""
        Me.cboDelLFCode.PressSearchMode = WeldeVio.IT2EXCcmbBox.keyMode.valueAndName
        Me.cboDelLFCode.Size = New System.Drawing.Size(149, 20)
        Me.cboDelLFCode.SplitChr = ":"
        Me.cboDelLFCode.SplitMode = 1
        Me.cboDelLFCode.TabIndex = 266
        Me.cboDelLFCode.TextMode = WeldeVio.IT2EXCcmbBox.modeSet.Defalt
        Me.cboDelLFCode.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDelLFCode.ZenkakuOnly = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 19)
        Me.Label5.TabIndex = 265
        Me.Label5.Text = "削除する改行コード"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpAddLFCode
        '
        Me.grpAddLFCode.Controls.Add(Me.Label3)
        Me.grpAddLFCode.Controls.Add(Me.txtAddLFCodeLemgth)
        Me.grpAddLFCode.Controls.Add(Me.Label2)
        Me.grpAddLFCode.Controls.Add(Me.txtOtherAddLFCode)
        Me.grpAddLFCode.Controls.Add(Me.Label1)
        Me.grpAddLFCode.Controls.Add(Me.cboAddLFCode)
        Me.grpAddLFCode.Controls.Add(Me.lblFileOutputInfo2)
        Me.grpAddLFCode.Location = New System.Drawing.Point(14, 29)
        Me.grpAddLFCode.Name = "grpAddLFCode"
        Me.grpAddLFCode.Size = New System.Drawing.Size(455, 102)
        Me.grpAddLFCode.TabIndex = 267
        Me.grpAddLFCode.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(242, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 19)
        Me.Label3.TabIndex = 271
        Me.Label3.Text = "バイト"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAddLFCodeLemgth
        '
        Me.txtAddLFCodeLemgth.AllowLower = False
        Me.txtAddLFCodeLemgth.AllowNumber = False
        Me.txtAddLFCodeLemgth.AllowUpper = False
        Me.txtAddLFCodeLemgth.BackColorSet = ""
        Me.txtAddLFCodeLemgth.DecimalPlace = 1
        Me.txtAddLFCodeLemgth.FormatText = "###,###.#"
        Me.txtAddLFCodeLemgth.FractionMode = False
        Me.txtAddLFCodeLemgth.FractionType = 1
        Me.txtAddLFCodeLemgth.HankakuOnly = True
        Me.txtAddLFCodeLemgth.HighlightText = True
        Me.txtAddLFCodeLemgth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtAddLFCodeLemgth.Location = New System.Drawing.Point(167, 64)
        Me.txtAddLFCodeLemgth.MaxLength = 20
        Me.txtAddLFCodeLemgth.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtAddLFCodeLemgth.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtAddLFCodeLemgth.MustBe = False
        Me.txtAddLFCodeLemgth.Name = "txtAddLFCodeLemgth"
        Me.txtAddLFCodeLemgth.ObjectJpName = ""
        Me.txtAddLFCodeLemgth.Size = New System.Drawing.Size(70, 19)
        Me.txtAddLFCodeLemgth.TabIndex = 270
        Me.txtAddLFCodeLemgth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAddLFCodeLemgth.TextMode = WeldeVio.IT2EXCtextBox.modeSet._8AlphaNumber_HAN_Input
        Me.txtAddLFCodeLemgth.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAddLFCodeLemgth.ZenkakuOnly = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 19)
        Me.Label2.TabIndex = 269
        Me.Label2.Text = "付加間隔"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOtherAddLFCode
        '
        Me.txtOtherAddLFCode.AllowLower = False
        Me.txtOtherAddLFCode.AllowNumber = False
        Me.txtOtherAddLFCode.AllowUpper = False
        Me.txtOtherAddLFCode.BackColorSet = ""
        Me.txtOtherAddLFCode.DecimalPlace = 0
        Me.txtOtherAddLFCode.Enabled = False
        Me.txtOtherAddLFCode.FormatText = "###,###.#"
        Me.txtOtherAddLFCode.FractionMode = False
        Me.txtOtherAddLFCode.FractionType = 1
        Me.txtOtherAddLFCode.HankakuOnly = True
        Me.txtOtherAddLFCode.HighlightText = True
        Me.txtOtherAddLFCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOtherAddLFCode.Location = New System.Drawing.Point(369, 29)
        Me.txtOtherAddLFCode.MaxLength = 2
        Me.txtOtherAddLFCode.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtOtherAddLFCode.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtOtherAddLFCode.MustBe = False
        Me.txtOtherAddLFCode.Name = "txtOtherAddLFCode"
        Me.txtOtherAddLFCode.ObjectJpName = ""
        Me.txtOtherAddLFCode.Size = New System.Drawing.Size(70, 19)
        Me.txtOtherAddLFCode.TabIndex = 268
        Me.txtOtherAddLFCode.TextMode = WeldeVio.IT2EXCtextBox.modeSet._8AlphaNumber_HAN_Input
        Me.txtOtherAddLFCode.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOtherAddLFCode.ZenkakuOnly = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(294, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 19)
        Me.Label1.TabIndex = 267
        Me.Label1.Text = "任意コード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAddLFCode
        '
        Me.cboAddLFCode.AllowLower = False
        Me.cboAddLFCode.AllowNumber = False
        Me.cboAddLFCode.AllowUpper = False
        Me.cboAddLFCode.BackColorSet = ""
        Me.cboAddLFCode.DecimalPlace = 0
        Me.cboAddLFCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddLFCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboAddLFCode.FormatText = "######"
        Me.cboAddLFCode.Fraction_Mode = False
        Me.cboAddLFCode.FractionType = 1
        Me.cboAddLFCode.HankakuOnly = False
        Me.cboAddLFCode.HighlightText = True
        Me.cboAddLFCode.Location = New System.Drawing.Point(127, 30)
        Me.cboAddLFCode.MaxDropDownItems = 50
        Me.cboAddLFCode.MaxLength = 50
        Me.cboAddLFCode.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAddLFCode.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAddLFCode.MustBe = False
        Me.cboAddLFCode.Name = "cboAddLFCode"
        Me.cboAddLFCode.ObjectJpName = ""
        Me.cboAddLFCode.PressSearchMode = WeldeVio.IT2EXCcmbBox.keyMode.valueAndName
        Me.cboAddLFCode.Size = New System.Drawing.Size(149, 20)
        Me.cboAddLFCode.SplitChr = ":"
        Me.cboAddLFCode.SplitMode = 1
        Me.cboAddLFCode.TabIndex = 266
        Me.cboAddLFCode.TextMode = WeldeVio.IT2EXCcmbBox.modeSet.Defalt
        Me.cboAddLFCode.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAddLFCode.ZenkakuOnly = False
        '
        'lblFileOutputInfo2
        '
        Me.lblFileOutputInfo2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileOutputInfo2.Location = New System.Drawing.Point(17, 29)
        Me.lblFileOutputInfo2.Name = "lblFileOutputInfo2"
        Me.lblFileOutputInfo2.Size = New System.Drawing.Size(104, 19)
        Me.lblFileOutputInfo2.TabIndex = 265
        Me.lblFileOutputInfo2.Text = "付加する改行コード"
        Me.lblFileOutputInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpEOF
        '
        Me.grpEOF.Controls.Add(Me.chkEOFDel)
        Me.grpEOF.Controls.Add(Me.chkEOFAdd)
        Me.grpEOF.Location = New System.Drawing.Point(12, 239)
        Me.grpEOF.Name = "grpEOF"
        Me.grpEOF.Size = New System.Drawing.Size(475, 63)
        Me.grpEOF.TabIndex = 272
        Me.grpEOF.TabStop = False
        Me.grpEOF.Text = "◆EOF設定"
        '
        'chkEOFDel
        '
        Me.chkEOFDel.AutoSize = True
        Me.chkEOFDel.Location = New System.Drawing.Point(206, 28)
        Me.chkEOFDel.Name = "chkEOFDel"
        Me.chkEOFDel.Size = New System.Drawing.Size(98, 16)
        Me.chkEOFDel.TabIndex = 265
        Me.chkEOFDel.Text = "EOFを削除する"
        Me.chkEOFDel.UseVisualStyleBackColor = True
        '
        'chkEOFAdd
        '
        Me.chkEOFAdd.AutoSize = True
        Me.chkEOFAdd.Location = New System.Drawing.Point(26, 28)
        Me.chkEOFAdd.Name = "chkEOFAdd"
        Me.chkEOFAdd.Size = New System.Drawing.Size(98, 16)
        Me.chkEOFAdd.TabIndex = 264
        Me.chkEOFAdd.Text = "EOFを付加する"
        Me.chkEOFAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(334, 318)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(153, 31)
        Me.btnCancel.TabIndex = 274
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(175, 318)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(153, 31)
        Me.btnSave.TabIndex = 273
        Me.btnSave.Text = "O　　K"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'FrmV7CommFileSettingsOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 369)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpEOF)
        Me.Controls.Add(Me.grpLFCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmV7CommFileSettingsOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプション設定"
        Me.grpLFCode.ResumeLayout(False)
        Me.grpLFCode.PerformLayout()
        Me.grpDelLFCode.ResumeLayout(False)
        Me.grpDelLFCode.PerformLayout()
        Me.grpAddLFCode.ResumeLayout(False)
        Me.grpAddLFCode.PerformLayout()
        Me.grpEOF.ResumeLayout(False)
        Me.grpEOF.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkAddLFCode As System.Windows.Forms.CheckBox
    Friend WithEvents grpLFCode As System.Windows.Forms.GroupBox
    Friend WithEvents chkDelLFCode As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileOutputInfo2 As System.Windows.Forms.Label
    Friend WithEvents grpAddLFCode As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cboAddLFCode As WeldeVio.IT2EXCcmbBox
    Friend WithEvents grpDelLFCode As System.Windows.Forms.GroupBox
    Friend WithEvents txtOtherDelLFCode As WeldeVio.IT2EXCtextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cboDelLFCode As WeldeVio.IT2EXCcmbBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAddLFCodeLemgth As WeldeVio.IT2EXCtextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOtherAddLFCode As WeldeVio.IT2EXCtextBox
    Friend WithEvents grpEOF As System.Windows.Forms.GroupBox
    Friend WithEvents chkEOFDel As System.Windows.Forms.CheckBox
    Friend WithEvents chkEOFAdd As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
