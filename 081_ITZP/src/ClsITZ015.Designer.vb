<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITZ015
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents ｃｔｌPanel As System.Windows.Forms.Panel
    Friend WithEvents txtPath As ITYP.ClsITY011
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents trrExplr As System.Windows.Forms.TreeView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITZ015))
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ｃｔｌPanel = New System.Windows.Forms.Panel
        Me.txtPath = New ITYP.ClsITY011
        Me.lblPath = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.trrExplr = New System.Windows.Forms.TreeView
        Me.ｃｔｌPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgList
        '
        Me.imgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Green
        '
        'ｃｔｌPanel
        '
        Me.ｃｔｌPanel.BackColor = System.Drawing.Color.Beige
        Me.ｃｔｌPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ｃｔｌPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtPath, Me.lblPath, Me.btnOK, Me.trrExplr})
        Me.ｃｔｌPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ｃｔｌPanel.Name = "ｃｔｌPanel"
        Me.ｃｔｌPanel.Size = New System.Drawing.Size(392, 373)
        Me.ｃｔｌPanel.TabIndex = 6
        '
        'txtPath
        '
        Me.txtPath.AllowLower = False
        Me.txtPath.AllowNumber = False
        Me.txtPath.AllowUpper = False
        Me.txtPath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPath.HankakuOnly = False
        Me.txtPath.HighlightText = True
        Me.txtPath.Location = New System.Drawing.Point(64, 328)
        Me.txtPath.MaxLength = 200
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(241, 20)
        Me.txtPath.TabIndex = 8
        Me.txtPath.Text = ""
        Me.txtPath.ZenkakuOnly = False
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Beige
        Me.lblPath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPath.Location = New System.Drawing.Point(8, 328)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(55, 14)
        Me.lblPath.TabIndex = 7
        Me.lblPath.Text = "指定パス"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.Blue
        Me.btnOK.Location = New System.Drawing.Point(317, 328)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(56, 20)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'trrExplr
        '
        Me.trrExplr.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.trrExplr.ImageIndex = 1
        Me.trrExplr.ImageList = Me.imgList
        Me.trrExplr.Location = New System.Drawing.Point(5, 8)
        Me.trrExplr.Name = "trrExplr"
        Me.trrExplr.Size = New System.Drawing.Size(380, 300)
        Me.trrExplr.Sorted = True
        Me.trrExplr.TabIndex = 3
        '
        'ClsITZ015
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(392, 373)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ｃｔｌPanel})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITZ015"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "パスを指定する"
        Me.ｃｔｌPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
