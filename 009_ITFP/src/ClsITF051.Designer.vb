<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITF051
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlSaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ctlOpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ｃｔｌPanel As System.Windows.Forms.Panel
    Friend WithEvents lnkPath As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents optOUTPUT As System.Windows.Forms.RadioButton
    Friend WithEvents optINPUT As System.Windows.Forms.RadioButton
    Private WithEvents grpNaiyo_Select As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF051))
        Me.ctlSaveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.ctlOpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.ｃｔｌPanel = New System.Windows.Forms.Panel
        Me.lnkPath = New System.Windows.Forms.LinkLabel
        Me.cmdSubmit = New System.Windows.Forms.Button
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.lblPath = New System.Windows.Forms.Label
        Me.grpNaiyo_Select = New System.Windows.Forms.GroupBox
        Me.optOUTPUT = New System.Windows.Forms.RadioButton
        Me.optINPUT = New System.Windows.Forms.RadioButton
        Me.ｃｔｌPanel.SuspendLayout()
        Me.grpNaiyo_Select.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlSaveFileDlg
        '
        Me.ctlSaveFileDlg.FileName = "doc1"
        '
        'ｃｔｌPanel
        '
        Me.ｃｔｌPanel.BackColor = System.Drawing.Color.Beige
        Me.ｃｔｌPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ｃｔｌPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lnkPath, Me.cmdSubmit, Me.txtPath, Me.lblPath, Me.grpNaiyo_Select})
        Me.ｃｔｌPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ｃｔｌPanel.Location = New System.Drawing.Point(0, 55)
        Me.ｃｔｌPanel.Name = "ｃｔｌPanel"
        Me.ｃｔｌPanel.Size = New System.Drawing.Size(394, 320)
        Me.ｃｔｌPanel.TabIndex = 3
        '
        'lnkPath
        '
        Me.lnkPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkPath.Location = New System.Drawing.Point(312, 192)
        Me.lnkPath.Name = "lnkPath"
        Me.lnkPath.Size = New System.Drawing.Size(40, 16)
        Me.lnkPath.TabIndex = 3
        Me.lnkPath.TabStop = True
        Me.lnkPath.Text = "参照"
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSubmit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Blue
        Me.cmdSubmit.Location = New System.Drawing.Point(128, 248)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(136, 40)
        Me.cmdSubmit.TabIndex = 4
        Me.cmdSubmit.Text = "退避/復元実行"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(48, 192)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(256, 19)
        Me.txtPath.TabIndex = 2
        Me.txtPath.Text = ""
        '
        'lblPath
        '
        Me.lblPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPath.Location = New System.Drawing.Point(48, 168)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(128, 24)
        Me.lblPath.TabIndex = 2
        Me.lblPath.Text = "退避先／復元元"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNaiyo_Select
        '
        Me.grpNaiyo_Select.Controls.AddRange(New System.Windows.Forms.Control() {Me.optOUTPUT, Me.optINPUT})
        Me.grpNaiyo_Select.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpNaiyo_Select.Location = New System.Drawing.Point(48, 40)
        Me.grpNaiyo_Select.Name = "grpNaiyo_Select"
        Me.grpNaiyo_Select.Size = New System.Drawing.Size(288, 80)
        Me.grpNaiyo_Select.TabIndex = 0
        Me.grpNaiyo_Select.TabStop = False
        Me.grpNaiyo_Select.Text = "処理区分"
        '
        'optOUTPUT
        '
        Me.optOUTPUT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optOUTPUT.Location = New System.Drawing.Point(88, 24)
        Me.optOUTPUT.Name = "optOUTPUT"
        Me.optOUTPUT.TabIndex = 0
        Me.optOUTPUT.TabStop = True
        Me.optOUTPUT.Text = "データ退避"
        '
        'optINPUT
        '
        Me.optINPUT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optINPUT.Location = New System.Drawing.Point(88, 48)
        Me.optINPUT.Name = "optINPUT"
        Me.optINPUT.TabIndex = 1
        Me.optINPUT.TabStop = True
        Me.optINPUT.Text = "データ復元"
        '
        'ClsITF051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ｃｔｌPanel})
        Me.Name = "ClsITF051"
        Me.ｃｔｌPanel.ResumeLayout(False)
        Me.grpNaiyo_Select.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
