<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITA074
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    '必要な場合は、Windows フォーム デザイナでのみ使用されます。  
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents grpPath As System.Windows.Forms.GroupBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents lklRef As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents lblpath As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。  
    'Windows フォーム デザイナを使用して変更できます。  コード エディタを使って変更しないでください。  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA074))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.btnStart = New System.Windows.Forms.Button
        Me.grpPath = New System.Windows.Forms.GroupBox
        Me.lblpath = New System.Windows.Forms.Label
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.lklRef = New System.Windows.Forms.LinkLabel
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctlPanel.SuspendLayout()
        Me.grpPath.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnStart, Me.grpPath})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 3
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(130, 230)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(130, 40)
        Me.btnStart.TabIndex = 12
        Me.btnStart.Text = "連携データ入力"
        '
        'grpPath
        '
        Me.grpPath.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblpath, Me.rdoCSV, Me.rdoFixed, Me.lklRef, Me.txtPath})
        Me.grpPath.Location = New System.Drawing.Point(50, 30)
        Me.grpPath.Name = "grpPath"
        Me.grpPath.Size = New System.Drawing.Size(280, 150)
        Me.grpPath.TabIndex = 0
        Me.grpPath.TabStop = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(10, 35)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(51, 24)
        Me.lblpath.TabIndex = 105
        Me.lblpath.Text = "入力元"
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(64, 100)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(176, 20)
        Me.rdoCSV.TabIndex = 5
        Me.rdoCSV.Text = "CSV形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(64, 70)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(176, 20)
        Me.rdoFixed.TabIndex = 4
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長形式"
        '
        'lklRef
        '
        Me.lklRef.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lklRef.Location = New System.Drawing.Point(218, 40)
        Me.lklRef.Name = "lklRef"
        Me.lklRef.Size = New System.Drawing.Size(54, 16)
        Me.lklRef.TabIndex = 2
        Me.lklRef.TabStop = True
        Me.lklRef.Text = "参照"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(65, 35)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(152, 19)
        Me.txtPath.TabIndex = 1
        Me.txtPath.Text = ""
        '
        'ctlDlg
        '
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITA074
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctlPanel})
        Me.Name = "ClsITA074"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpPath.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
