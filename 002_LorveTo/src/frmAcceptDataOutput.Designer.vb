Partial Class frmAcceptDataOutput
    Inherits PrivoLia.frmOutputBase

#Region " Windows フォーム デザイナで生成されたコード "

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

    'Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    ' ｺｰﾄﾞ ｴﾃﾞｨﾀを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAcceptDataOutput))
        Me.grp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        '
        'txtOutPath
        '
        Me.txtOutPath.MaxLength = 259
        Me.txtOutPath.Name = "txtOutPath"
        '
        'cboWhere11
        '
        Me.cboWhere11.Name = "cboWhere11"
        Me.cboWhere11.Size = New System.Drawing.Size(104, 20)
        '
        'lblPath
        '
        Me.lblPath.Name = "lblPath"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Name = "LinkLabel1"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'rdoCsv
        '
        Me.rdoCsv.Name = "rdoCsv"
        '
        'cboWhere21
        '
        Me.cboWhere21.Name = "cboWhere21"
        Me.cboWhere21.Size = New System.Drawing.Size(104, 20)
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        '
        'cboWhere22
        '
        Me.cboWhere22.Name = "cboWhere22"
        Me.cboWhere22.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere31
        '
        Me.cboWhere31.Name = "cboWhere31"
        Me.cboWhere31.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere32
        '
        Me.cboWhere32.Name = "cboWhere32"
        Me.cboWhere32.Size = New System.Drawing.Size(104, 20)
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'rdoFix
        '
        Me.rdoFix.Name = "rdoFix"
        '
        'txtWhere11
        '
        Me.txtWhere11.Name = "txtWhere11"
        '
        'txtWhere51
        '
        Me.txtWhere51.Name = "txtWhere51"
        '
        'txtWhere52
        '
        Me.txtWhere52.Name = "txtWhere52"
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'cboWhere51
        '
        Me.cboWhere51.Name = "cboWhere51"
        Me.cboWhere51.Size = New System.Drawing.Size(104, 20)
        '
        'txtWhere12
        '
        Me.txtWhere12.Name = "txtWhere12"
        '
        'grp
        '
        Me.grp.Name = "grp"
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        '
        'cboWhere52
        '
        Me.cboWhere52.Name = "cboWhere52"
        Me.cboWhere52.Size = New System.Drawing.Size(104, 20)
        '
        'lblFrom5
        '
        Me.lblFrom5.Name = "lblFrom5"
        '
        'txtWhere41
        '
        Me.txtWhere41.Name = "txtWhere41"
        '
        'txtWhere42
        '
        Me.txtWhere42.Name = "txtWhere42"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'cboWhere41
        '
        Me.cboWhere41.Name = "cboWhere41"
        Me.cboWhere41.Size = New System.Drawing.Size(104, 20)
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ToolTipText = "画面を閉じます"
        '
        'cboWhere42
        '
        Me.cboWhere42.Name = "cboWhere42"
        Me.cboWhere42.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere12
        '
        Me.cboWhere12.Name = "cboWhere12"
        Me.cboWhere12.Size = New System.Drawing.Size(104, 20)
        '
        'rdoXml
        '
        Me.rdoXml.Name = "rdoXml"
        '
        'grpWhere
        '
        Me.grpWhere.Name = "grpWhere"
        '
        'lblFrom4
        '
        Me.lblFrom4.Name = "lblFrom4"
        '
        'lblFrom3
        '
        Me.lblFrom3.Name = "lblFrom3"
        '
        'lblFrom2
        '
        Me.lblFrom2.Name = "lblFrom2"
        '
        'lblFrom1
        '
        Me.lblFrom1.Name = "lblFrom1"
        '
        'txtWhere32
        '
        Me.txtWhere32.Name = "txtWhere32"
        '
        'txtWhere31
        '
        Me.txtWhere31.Name = "txtWhere31"
        '
        'txtWhere22
        '
        Me.txtWhere22.Name = "txtWhere22"
        Me.txtWhere22.Size = New System.Drawing.Size(104, 19)
        '
        'txtWhere21
        '
        Me.txtWhere21.Name = "txtWhere21"
        '
        'frmAcceptDataOutput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(422, 500)
        Me.Name = "frmAcceptDataOutput"
        Me.grp.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
