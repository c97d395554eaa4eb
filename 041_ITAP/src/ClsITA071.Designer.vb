<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITA071
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents chkDenpyo As System.Windows.Forms.CheckBox
    Friend WithEvents chkPicking_S As System.Windows.Forms.CheckBox
    Friend WithEvents chkPicking_M As System.Windows.Forms.CheckBox
    Friend WithEvents chkProof As System.Windows.Forms.CheckBox
    Friend WithEvents grpPath As System.Windows.Forms.GroupBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents lklRef As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents chkPicking_Yoko As System.Windows.Forms.CheckBox
    'メモ : 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA071))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.btnStart = New System.Windows.Forms.Button
        Me.grpReport = New System.Windows.Forms.GroupBox
        Me.chkPicking_Yoko = New System.Windows.Forms.CheckBox
        Me.chkDenpyo = New System.Windows.Forms.CheckBox
        Me.chkPicking_S = New System.Windows.Forms.CheckBox
        Me.chkPicking_M = New System.Windows.Forms.CheckBox
        Me.chkProof = New System.Windows.Forms.CheckBox
        Me.grpPath = New System.Windows.Forms.GroupBox
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.lklRef = New System.Windows.Forms.LinkLabel
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctlPanel.SuspendLayout()
        Me.grpReport.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnStart, Me.grpReport, Me.grpPath})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 3
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(243, 277)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(93, 24)
        Me.btnStart.TabIndex = 12
        Me.btnStart.Text = "取込開始"
        '
        'grpReport
        '
        Me.grpReport.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkPicking_Yoko, Me.chkDenpyo, Me.chkPicking_S, Me.chkPicking_M, Me.chkProof})
        Me.grpReport.Location = New System.Drawing.Point(50, 120)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(286, 150)
        Me.grpReport.TabIndex = 6
        Me.grpReport.TabStop = False
        Me.grpReport.Text = "出力帳票"
        '
        'chkPicking_Yoko
        '
        Me.chkPicking_Yoko.Location = New System.Drawing.Point(65, 95)
        Me.chkPicking_Yoko.Name = "chkPicking_Yoko"
        Me.chkPicking_Yoko.Size = New System.Drawing.Size(170, 16)
        Me.chkPicking_Yoko.TabIndex = 10
        Me.chkPicking_Yoko.Text = "ピッキングリスト（商品別店横）"
        '
        'chkDenpyo
        '
        Me.chkDenpyo.Location = New System.Drawing.Point(65, 120)
        Me.chkDenpyo.Name = "chkDenpyo"
        Me.chkDenpyo.Size = New System.Drawing.Size(164, 16)
        Me.chkDenpyo.TabIndex = 11
        Me.chkDenpyo.Text = "伝票発行"
        '
        'chkPicking_S
        '
        Me.chkPicking_S.Location = New System.Drawing.Point(65, 70)
        Me.chkPicking_S.Name = "chkPicking_S"
        Me.chkPicking_S.Size = New System.Drawing.Size(164, 16)
        Me.chkPicking_S.TabIndex = 9
        Me.chkPicking_S.Text = "ピッキングリスト（商品別）"
        '
        'chkPicking_M
        '
        Me.chkPicking_M.Location = New System.Drawing.Point(65, 45)
        Me.chkPicking_M.Name = "chkPicking_M"
        Me.chkPicking_M.Size = New System.Drawing.Size(164, 16)
        Me.chkPicking_M.TabIndex = 8
        Me.chkPicking_M.Text = "ピッキングリスト（店別）"
        '
        'chkProof
        '
        Me.chkProof.Location = New System.Drawing.Point(65, 20)
        Me.chkProof.Name = "chkProof"
        Me.chkProof.Size = New System.Drawing.Size(160, 16)
        Me.chkProof.TabIndex = 7
        Me.chkProof.Text = "受信プルーフリスト"
        '
        'grpPath
        '
        Me.grpPath.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoCSV, Me.rdoFixed, Me.lklRef, Me.txtPath})
        Me.grpPath.Location = New System.Drawing.Point(50, 12)
        Me.grpPath.Name = "grpPath"
        Me.grpPath.Size = New System.Drawing.Size(286, 105)
        Me.grpPath.TabIndex = 0
        Me.grpPath.TabStop = False
        Me.grpPath.Text = "入力ファイルの指定"
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(64, 80)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(176, 20)
        Me.rdoCSV.TabIndex = 5
        Me.rdoCSV.Text = "CSV形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(64, 55)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(176, 20)
        Me.rdoFixed.TabIndex = 4
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長形式"
        '
        'lklRef
        '
        Me.lklRef.Location = New System.Drawing.Point(218, 30)
        Me.lklRef.Name = "lklRef"
        Me.lklRef.Size = New System.Drawing.Size(54, 16)
        Me.lklRef.TabIndex = 2
        Me.lklRef.TabStop = True
        Me.lklRef.Text = "参照"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(65, 25)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(152, 19)
        Me.txtPath.TabIndex = 1
        Me.txtPath.Text = ""
        '
        'ctlDlg
        '
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITA071
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctlPanel})
        Me.Name = "ClsITA071"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpReport.ResumeLayout(False)
        Me.grpPath.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
