<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7BackupMain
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7BackupMain))
        Me.grpEscape = New System.Windows.Forms.GroupBox
        Me.lnkEscapePath = New System.Windows.Forms.LinkLabel
        Me.txtEscapePath = New System.Windows.Forms.TextBox
        Me.btnEnter = New System.Windows.Forms.Button
        Me.rdbRestore = New System.Windows.Forms.RadioButton
        Me.rdbEscape = New System.Windows.Forms.RadioButton
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.grpRestore = New System.Windows.Forms.GroupBox
        Me.lblSaveRestorePath = New System.Windows.Forms.Label
        Me.cmbSelBackupFile = New System.Windows.Forms.ComboBox
        Me.rdbSelFile = New System.Windows.Forms.RadioButton
        Me.rdbAutoBackup = New System.Windows.Forms.RadioButton
        Me.lnkTargetFile = New System.Windows.Forms.LinkLabel
        Me.txtTargetFile = New System.Windows.Forms.TextBox
        Me.grpTargetData = New System.Windows.Forms.GroupBox
        Me.chkData2 = New System.Windows.Forms.CheckBox
        Me.chkData1 = New System.Windows.Forms.CheckBox
        Me.grpAutoSetting = New System.Windows.Forms.GroupBox
        Me.btnAutoBackupSave = New System.Windows.Forms.Button
        Me.rdbAutoSetting3 = New System.Windows.Forms.RadioButton
        Me.lblAutoBackupSetting = New System.Windows.Forms.Label
        Me.rdbAutoSetting2 = New System.Windows.Forms.RadioButton
        Me.rdbAutoSetting1 = New System.Windows.Forms.RadioButton
        Me.ctlFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.grpEscape.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.grpRestore.SuspendLayout()
        Me.grpTargetData.SuspendLayout()
        Me.grpAutoSetting.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpEscape
        '
        Me.grpEscape.BackColor = System.Drawing.Color.Transparent
        Me.grpEscape.Controls.Add(Me.lnkEscapePath)
        Me.grpEscape.Controls.Add(Me.txtEscapePath)
        Me.grpEscape.Location = New System.Drawing.Point(24, 62)
        Me.grpEscape.Name = "grpEscape"
        Me.grpEscape.Size = New System.Drawing.Size(440, 64)
        Me.grpEscape.TabIndex = 3
        Me.grpEscape.TabStop = False
        Me.grpEscape.Text = "退避先フォルダ選択"
        '
        'lnkEscapePath
        '
        Me.lnkEscapePath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkEscapePath.Location = New System.Drawing.Point(392, 29)
        Me.lnkEscapePath.Name = "lnkEscapePath"
        Me.lnkEscapePath.Size = New System.Drawing.Size(40, 23)
        Me.lnkEscapePath.TabIndex = 5
        Me.lnkEscapePath.TabStop = True
        Me.lnkEscapePath.Text = "参照"
        '
        'txtEscapePath
        '
        Me.txtEscapePath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEscapePath.Location = New System.Drawing.Point(24, 29)
        Me.txtEscapePath.Name = "txtEscapePath"
        Me.txtEscapePath.Size = New System.Drawing.Size(360, 20)
        Me.txtEscapePath.TabIndex = 2
        '
        'btnEnter
        '
        Me.btnEnter.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEnter.Location = New System.Drawing.Point(360, 332)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(104, 24)
        Me.btnEnter.TabIndex = 4
        Me.btnEnter.Text = "実行"
        Me.btnEnter.UseVisualStyleBackColor = False
        '
        'rdbRestore
        '
        Me.rdbRestore.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbRestore.Location = New System.Drawing.Point(168, 18)
        Me.rdbRestore.Name = "rdbRestore"
        Me.rdbRestore.Size = New System.Drawing.Size(80, 32)
        Me.rdbRestore.TabIndex = 1
        Me.rdbRestore.Text = "復元"
        '
        'rdbEscape
        '
        Me.rdbEscape.Checked = True
        Me.rdbEscape.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbEscape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbEscape.Location = New System.Drawing.Point(48, 18)
        Me.rdbEscape.Name = "rdbEscape"
        Me.rdbEscape.Size = New System.Drawing.Size(72, 32)
        Me.rdbEscape.TabIndex = 0
        Me.rdbEscape.TabStop = True
        Me.rdbEscape.Text = "退避"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.AutoSize = False
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(455, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(60, 55)
        Me.ToolBar1.TabIndex = 2
        Me.ToolBar1.Wrappable = False
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "閉じる(F12)"
        Me.ToolBarButton1.ToolTipText = "画面を終了します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ctlImageList.Images.SetKeyName(0, "99_閉じる.GIF")
        '
        'grpMain
        '
        Me.grpMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpMain.Controls.Add(Me.grpRestore)
        Me.grpMain.Controls.Add(Me.grpEscape)
        Me.grpMain.Controls.Add(Me.rdbRestore)
        Me.grpMain.Controls.Add(Me.btnEnter)
        Me.grpMain.Controls.Add(Me.rdbEscape)
        Me.grpMain.Controls.Add(Me.grpTargetData)
        Me.grpMain.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.grpMain.Location = New System.Drawing.Point(13, 5)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(493, 369)
        Me.grpMain.TabIndex = 4
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "退避／復元"
        '
        'grpRestore
        '
        Me.grpRestore.BackColor = System.Drawing.Color.Transparent
        Me.grpRestore.Controls.Add(Me.lblSaveRestorePath)
        Me.grpRestore.Controls.Add(Me.cmbSelBackupFile)
        Me.grpRestore.Controls.Add(Me.rdbSelFile)
        Me.grpRestore.Controls.Add(Me.rdbAutoBackup)
        Me.grpRestore.Controls.Add(Me.lnkTargetFile)
        Me.grpRestore.Controls.Add(Me.txtTargetFile)
        Me.grpRestore.Location = New System.Drawing.Point(24, 62)
        Me.grpRestore.Name = "grpRestore"
        Me.grpRestore.Size = New System.Drawing.Size(440, 176)
        Me.grpRestore.TabIndex = 5
        Me.grpRestore.TabStop = False
        Me.grpRestore.Text = "復元ファイル選択"
        '
        'lblSaveRestorePath
        '
        Me.lblSaveRestorePath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveRestorePath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveRestorePath.Location = New System.Drawing.Point(41, 52)
        Me.lblSaveRestorePath.Name = "lblSaveRestorePath"
        Me.lblSaveRestorePath.Size = New System.Drawing.Size(170, 16)
        Me.lblSaveRestorePath.TabIndex = 9
        Me.lblSaveRestorePath.Text = "バックアップファイル作成日時"
        '
        'cmbSelBackupFile
        '
        Me.cmbSelBackupFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelBackupFile.FormattingEnabled = True
        Me.cmbSelBackupFile.Location = New System.Drawing.Point(63, 71)
        Me.cmbSelBackupFile.Name = "cmbSelBackupFile"
        Me.cmbSelBackupFile.Size = New System.Drawing.Size(367, 20)
        Me.cmbSelBackupFile.TabIndex = 8
        '
        'rdbSelFile
        '
        Me.rdbSelFile.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbSelFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbSelFile.Location = New System.Drawing.Point(24, 95)
        Me.rdbSelFile.Name = "rdbSelFile"
        Me.rdbSelFile.Size = New System.Drawing.Size(163, 32)
        Me.rdbSelFile.TabIndex = 7
        Me.rdbSelFile.Text = "指定ファイル"
        '
        'rdbAutoBackup
        '
        Me.rdbAutoBackup.Checked = True
        Me.rdbAutoBackup.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoBackup.Location = New System.Drawing.Point(24, 17)
        Me.rdbAutoBackup.Name = "rdbAutoBackup"
        Me.rdbAutoBackup.Size = New System.Drawing.Size(163, 32)
        Me.rdbAutoBackup.TabIndex = 6
        Me.rdbAutoBackup.TabStop = True
        Me.rdbAutoBackup.Text = "自動バックアップファイル"
        '
        'lnkTargetFile
        '
        Me.lnkTargetFile.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkTargetFile.Location = New System.Drawing.Point(390, 129)
        Me.lnkTargetFile.Name = "lnkTargetFile"
        Me.lnkTargetFile.Size = New System.Drawing.Size(40, 23)
        Me.lnkTargetFile.TabIndex = 5
        Me.lnkTargetFile.TabStop = True
        Me.lnkTargetFile.Text = "参照"
        '
        'txtTargetFile
        '
        Me.txtTargetFile.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTargetFile.Location = New System.Drawing.Point(63, 129)
        Me.txtTargetFile.Name = "txtTargetFile"
        Me.txtTargetFile.Size = New System.Drawing.Size(321, 20)
        Me.txtTargetFile.TabIndex = 2
        '
        'grpTargetData
        '
        Me.grpTargetData.BackColor = System.Drawing.Color.Transparent
        Me.grpTargetData.Controls.Add(Me.chkData2)
        Me.grpTargetData.Controls.Add(Me.chkData1)
        Me.grpTargetData.Location = New System.Drawing.Point(24, 244)
        Me.grpTargetData.Name = "grpTargetData"
        Me.grpTargetData.Size = New System.Drawing.Size(440, 80)
        Me.grpTargetData.TabIndex = 6
        Me.grpTargetData.TabStop = False
        Me.grpTargetData.Text = "復元対象データ"
        '
        'chkData2
        '
        Me.chkData2.AutoSize = True
        Me.chkData2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkData2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkData2.Location = New System.Drawing.Point(24, 50)
        Me.chkData2.Name = "chkData2"
        Me.chkData2.Size = New System.Drawing.Size(282, 17)
        Me.chkData2.TabIndex = 1
        Me.chkData2.Text = " 設定データ(入出力レイアウト設定、通信設定等)"
        Me.chkData2.UseVisualStyleBackColor = True
        '
        'chkData1
        '
        Me.chkData1.AutoSize = True
        Me.chkData1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkData1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkData1.Location = New System.Drawing.Point(24, 27)
        Me.chkData1.Name = "chkData1"
        Me.chkData1.Size = New System.Drawing.Size(260, 17)
        Me.chkData1.TabIndex = 0
        Me.chkData1.Text = " 業務データ(発注データ、商品マスタデータ等)"
        Me.chkData1.UseVisualStyleBackColor = True
        '
        'grpAutoSetting
        '
        Me.grpAutoSetting.BackColor = System.Drawing.Color.Transparent
        Me.grpAutoSetting.Controls.Add(Me.btnAutoBackupSave)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting3)
        Me.grpAutoSetting.Controls.Add(Me.lblAutoBackupSetting)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting2)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting1)
        Me.grpAutoSetting.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.grpAutoSetting.Location = New System.Drawing.Point(13, 380)
        Me.grpAutoSetting.Name = "grpAutoSetting"
        Me.grpAutoSetting.Size = New System.Drawing.Size(493, 176)
        Me.grpAutoSetting.TabIndex = 6
        Me.grpAutoSetting.TabStop = False
        Me.grpAutoSetting.Text = "自動バックアップ設定"
        '
        'btnAutoBackupSave
        '
        Me.btnAutoBackupSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnAutoBackupSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAutoBackupSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAutoBackupSave.Location = New System.Drawing.Point(360, 141)
        Me.btnAutoBackupSave.Name = "btnAutoBackupSave"
        Me.btnAutoBackupSave.Size = New System.Drawing.Size(104, 24)
        Me.btnAutoBackupSave.TabIndex = 12
        Me.btnAutoBackupSave.Text = "保存"
        Me.btnAutoBackupSave.UseVisualStyleBackColor = False
        '
        'rdbAutoSetting3
        '
        Me.rdbAutoSetting3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting3.Location = New System.Drawing.Point(30, 115)
        Me.rdbAutoSetting3.Name = "rdbAutoSetting3"
        Me.rdbAutoSetting3.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting3.TabIndex = 11
        Me.rdbAutoSetting3.Text = "バックアップ前に確認する"
        '
        'lblAutoBackupSetting
        '
        Me.lblAutoBackupSetting.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAutoBackupSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutoBackupSetting.Location = New System.Drawing.Point(21, 23)
        Me.lblAutoBackupSetting.Name = "lblAutoBackupSetting"
        Me.lblAutoBackupSetting.Size = New System.Drawing.Size(443, 31)
        Me.lblAutoBackupSetting.TabIndex = 10
        Me.lblAutoBackupSetting.Text = "quateRen/AE終了時に自動でバックアップを行うことができます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※バックアップデータサイズによっては、時間がかかる場合があります"
        '
        'rdbAutoSetting2
        '
        Me.rdbAutoSetting2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting2.Location = New System.Drawing.Point(30, 87)
        Me.rdbAutoSetting2.Name = "rdbAutoSetting2"
        Me.rdbAutoSetting2.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting2.TabIndex = 7
        Me.rdbAutoSetting2.Text = "バックアップをする"
        '
        'rdbAutoSetting1
        '
        Me.rdbAutoSetting1.Checked = True
        Me.rdbAutoSetting1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting1.Location = New System.Drawing.Point(30, 58)
        Me.rdbAutoSetting1.Name = "rdbAutoSetting1"
        Me.rdbAutoSetting1.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting1.TabIndex = 6
        Me.rdbAutoSetting1.TabStop = True
        Me.rdbAutoSetting1.Text = "バックアップしない"
        '
        'pnlMain
        '
        Me.pnlMain.BackgroundImage = CType(resources.GetObject("pnlMain.BackgroundImage"), System.Drawing.Image)
        Me.pnlMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlMain.Controls.Add(Me.grpAutoSetting)
        Me.pnlMain.Controls.Add(Me.grpMain)
        Me.pnlMain.Location = New System.Drawing.Point(0, 56)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(521, 567)
        Me.pnlMain.TabIndex = 7
        '
        'FrmV7BackupMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(517, 622)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmV7BackupMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "退避/復元"
        Me.grpEscape.ResumeLayout(False)
        Me.grpEscape.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpRestore.ResumeLayout(False)
        Me.grpRestore.PerformLayout()
        Me.grpTargetData.ResumeLayout(False)
        Me.grpTargetData.PerformLayout()
        Me.grpAutoSetting.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpEscape As System.Windows.Forms.GroupBox
    Friend WithEvents lnkEscapePath As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents txtEscapePath As System.Windows.Forms.TextBox
    Friend WithEvents rdbRestore As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEscape As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents grpRestore As System.Windows.Forms.GroupBox
    Friend WithEvents lnkTargetFile As System.Windows.Forms.LinkLabel
    Friend WithEvents txtTargetFile As System.Windows.Forms.TextBox
    Friend WithEvents rdbSelFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAutoBackup As System.Windows.Forms.RadioButton
    Friend WithEvents lblSaveRestorePath As System.Windows.Forms.Label
    Friend WithEvents cmbSelBackupFile As System.Windows.Forms.ComboBox
    Friend WithEvents grpTargetData As System.Windows.Forms.GroupBox
    Friend WithEvents chkData2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkData1 As System.Windows.Forms.CheckBox
    Friend WithEvents grpAutoSetting As System.Windows.Forms.GroupBox
    Friend WithEvents lblAutoBackupSetting As System.Windows.Forms.Label
    Friend WithEvents rdbAutoSetting2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAutoSetting1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnAutoBackupSave As System.Windows.Forms.Button
    Friend WithEvents rdbAutoSetting3 As System.Windows.Forms.RadioButton
    Friend WithEvents ctlFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
End Class
