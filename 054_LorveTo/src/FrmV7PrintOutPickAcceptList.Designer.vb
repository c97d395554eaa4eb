Partial Class FrmV7PrintOutPickAcceptList
    Inherits SelsaRex.FrmV7BasePrintOut

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7PrintOutPickAcceptList))
        Me.ctl_Gamen.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.grpRpt.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Size = New System.Drawing.Size(150, 55)
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        '
        'rdoRpt5
        '
        Me.rdoRpt5.TabIndex = 5
        '
        'rdoRpt4
        '
        Me.rdoRpt4.TabIndex = 4
        '
        'rdoRpt3
        '
        Me.rdoRpt3.TabIndex = 3
        '
        'rdoRpt2
        '
        Me.rdoRpt2.TabIndex = 2
        '
        'rdoRpt1
        '
        Me.rdoRpt1.TabIndex = 1
        '
        'txtWhere1
        '
        Me.txtWhere1.AllowNumber = True
        Me.txtWhere1.FormatText = "###,###,###.##"
        Me.txtWhere1.HankakuOnly = True
        Me.txtWhere1.MaxLength = 20
        Me.txtWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtWhere1.TabIndex = 6
        Me.txtWhere1.Text = ""
        Me.txtWhere1.TextMode = 2
        '
        'grpData
        '
        Me.grpData.Visible = False
        '
        'cboWhere7
        '
        Me.cboWhere7.TabIndex = 12
        '
        'cboWhere6
        '
        Me.cboWhere6.TabIndex = 11
        '
        'cboWhere5
        '
        Me.cboWhere5.TabIndex = 10
        '
        'cboWhere3
        '
        Me.cboWhere3.TabIndex = 8
        '
        'cboWhere4
        '
        Me.cboWhere4.TabIndex = 9
        '
        'txtWhere2
        '
        Me.txtWhere2.TabIndex = 7
        Me.txtWhere2.TextMode = 2
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmV7PrintOutPickAcceptList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(494, 556)
        Me.Name = "FrmV7PrintOutPickAcceptList"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpRpt.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grpWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
