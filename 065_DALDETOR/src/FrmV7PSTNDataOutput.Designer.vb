<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7PSTNDataOutput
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7PSTNDataOutput))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtOutPath = New System.Windows.Forms.TextBox()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.gpConditions = New System.Windows.Forms.GroupBox()
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere2 = New System.Windows.Forms.Label()
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere1 = New System.Windows.Forms.Label()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        Me.gpConditions.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.lblPath)
        Me.Panel1.Controls.Add(Me.txtOutPath)
        Me.Panel1.Controls.Add(Me.btnOutput)
        Me.Panel1.Controls.Add(Me.gpConditions)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(492, 347)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 215)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(443, 66)
        Me.Label1.TabIndex = 269
        Me.Label1.Text = "※１回の受信で複数ファイルを受信した場合、出力ファイルは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　「ファイル名＋連番（＋拡張子）」となります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　【例】１回の受信で同じデータ種のファイルを３ファイル受信していた場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　　　出力ファイルパスにファイル名""FILE.dat""を指定した場合" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　　　""FILE1.dat""、""FILE2.dat""、""FILE3.dat""という形で出力されます。"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(421, 184)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 26
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPath.Location = New System.Drawing.Point(17, 161)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(160, 16)
        Me.lblPath.TabIndex = 24
        Me.lblPath.Text = "出力ファイルパス"
        '
        'txtOutPath
        '
        Me.txtOutPath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtOutPath.Location = New System.Drawing.Point(20, 183)
        Me.txtOutPath.MaxLength = 256
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.Size = New System.Drawing.Size(395, 20)
        Me.txtOutPath.TabIndex = 25
        '
        'btnOutput
        '
        Me.btnOutput.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnOutput.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutput.Location = New System.Drawing.Point(307, 291)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(144, 32)
        Me.btnOutput.TabIndex = 23
        Me.btnOutput.Text = "出力処理開始"
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'gpConditions
        '
        Me.gpConditions.Controls.Add(Me.cboWhere2)
        Me.gpConditions.Controls.Add(Me.lblWhere2)
        Me.gpConditions.Controls.Add(Me.cboWhere1)
        Me.gpConditions.Controls.Add(Me.lblWhere1)
        Me.gpConditions.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpConditions.Location = New System.Drawing.Point(20, 20)
        Me.gpConditions.Name = "gpConditions"
        Me.gpConditions.Size = New System.Drawing.Size(431, 121)
        Me.gpConditions.TabIndex = 0
        Me.gpConditions.TabStop = False
        Me.gpConditions.Text = "出力条件"
        '
        'cboWhere2
        '
        Me.cboWhere2.AllowLower = False
        Me.cboWhere2.AllowNumber = False
        Me.cboWhere2.AllowUpper = False
        Me.cboWhere2.BackColorSet = ""
        Me.cboWhere2.DecimalPlace = 0
        Me.cboWhere2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboWhere2.FormatText = "######"
        Me.cboWhere2.Fraction_Mode = False
        Me.cboWhere2.FractionType = 1
        Me.cboWhere2.HankakuOnly = False
        Me.cboWhere2.HighlightText = True
        Me.cboWhere2.Location = New System.Drawing.Point(167, 75)
        Me.cboWhere2.MaxDropDownItems = 50
        Me.cboWhere2.MaxLength = 50
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = 0
        Me.cboWhere2.Size = New System.Drawing.Size(180, 21)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = 0
        Me.cboWhere2.TabIndex = 8
        Me.cboWhere2.TextMode = 0
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        '
        'lblWhere2
        '
        Me.lblWhere2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere2.Location = New System.Drawing.Point(21, 78)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(136, 18)
        Me.lblWhere2.TabIndex = 7
        Me.lblWhere2.Text = "受信日時"
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.BackColorSet = ""
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboWhere1.FormatText = "######"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.Location = New System.Drawing.Point(167, 31)
        Me.cboWhere1.MaxDropDownItems = 50
        Me.cboWhere1.MaxLength = 50
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = 0
        Me.cboWhere1.Size = New System.Drawing.Size(180, 21)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = 0
        Me.cboWhere1.TabIndex = 6
        Me.cboWhere1.TextMode = 0
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'lblWhere1
        '
        Me.lblWhere1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere1.Location = New System.Drawing.Point(21, 34)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(136, 18)
        Me.lblWhere1.TabIndex = 0
        Me.lblWhere1.Text = "データ種"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "33_保存.gif")
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(411, 1)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBer_Exit.TabIndex = 22
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "すべてのファイル | *"
        '
        'FrmV7PSTNDataOutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(480, 392)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmV7PSTNDataOutput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データファイル出力"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gpConditions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Public WithEvents lblPath As System.Windows.Forms.Label
    Public WithEvents txtOutPath As System.Windows.Forms.TextBox
    Public WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents gpConditions As System.Windows.Forms.GroupBox
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Friend WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Friend WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
