Partial Class FrmV7PrintOutAcceptReturn
    Inherits SelsaRex.FrmV7BasePrintOut

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更してください。   
	'コードエディタを使って変更しないでください。
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7PrintOutAcceptReturn))
        Me.lblMsg = New System.Windows.Forms.Label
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
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(155, 5)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(266, 51)
        Me.lblMsg.TabIndex = 23
        Me.lblMsg.Visible = False
        '
        'FrmV7PrintOutAcceptReturn
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(494, 556)
        Me.Controls.Add(Me.lblMsg)
        Me.Name = "FrmV7PrintOutAcceptReturn"
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.lblMsg, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpRpt.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grpWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
