<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITA038
    Inherits ITZP.ClsITZ013

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents rdoNouhin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJyusin As System.Windows.Forms.RadioButton
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA038))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.Add(Me.rdoNouhin)
        Me.grpCriteria.Controls.Add(Me.rdoJyusin)
        Me.grpCriteria.Controls.Add(Me.cboJyusin)
        Me.grpCriteria.Controls.Add(Me.cboNouhin)
        Me.grpCriteria.Location = New System.Drawing.Point(50, 54)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 178)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(65, 102)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(190, 16)
        Me.rdoNouhin.TabIndex = 2
        Me.rdoNouhin.Text = "納品日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Checked = True
        Me.rdoJyusin.Location = New System.Drawing.Point(65, 37)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(190, 16)
        Me.rdoJyusin.TabIndex = 0
        Me.rdoJyusin.TabStop = True
        Me.rdoJyusin.Text = "電話受注日"
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(88, 56)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 1
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(88, 120)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 3
        '
        'ClsITA038
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITA038"
        Me.Text = "電話受注データ確認プルーフ"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
