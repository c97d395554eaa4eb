Partial Public Class frmReturnDataOutput
    Inherits PrivoLia.frmOutputBase

    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReturnDataOutput))
        Me.Panel1.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.grp.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoFix
        '
        Me.rdoFix.Name = "rdoFix"
        '
        'cboWhere21
        '
        Me.cboWhere21.Name = "cboWhere21"
        Me.cboWhere21.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere22
        '
        Me.cboWhere22.Name = "cboWhere22"
        Me.cboWhere22.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere11
        '
        Me.cboWhere11.Name = "cboWhere11"
        Me.cboWhere11.Size = New System.Drawing.Size(104, 20)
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
        'txtWhere11
        '
        Me.txtWhere11.Name = "txtWhere11"
        '
        'txtWhere12
        '
        Me.txtWhere12.Name = "txtWhere12"
        '
        'txtWhere21
        '
        Me.txtWhere21.Name = "txtWhere21"
        '
        'txtWhere22
        '
        Me.txtWhere22.Name = "txtWhere22"
        Me.txtWhere22.Size = New System.Drawing.Size(104, 19)
        '
        'txtWhere31
        '
        Me.txtWhere31.Name = "txtWhere31"
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'txtWhere32
        '
        Me.txtWhere32.Name = "txtWhere32"
        '
        'lblFrom1
        '
        Me.lblFrom1.Name = "lblFrom1"
        '
        'lblFrom2
        '
        Me.lblFrom2.Name = "lblFrom2"
        '
        'lblFrom3
        '
        Me.lblFrom3.Name = "lblFrom3"
        '
        'lblFrom4
        '
        Me.lblFrom4.Name = "lblFrom4"
        '
        'cboWhere42
        '
        Me.cboWhere42.Name = "cboWhere42"
        Me.cboWhere42.Size = New System.Drawing.Size(104, 20)
        '
        'cboWhere41
        '
        Me.cboWhere41.Name = "cboWhere41"
        Me.cboWhere41.Size = New System.Drawing.Size(104, 20)
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'ToolBar1
        '
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        '
        'txtWhere42
        '
        Me.txtWhere42.Name = "txtWhere42"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'txtWhere41
        '
        Me.txtWhere41.Name = "txtWhere41"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'lblFrom5
        '
        Me.lblFrom5.Name = "lblFrom5"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'grpWhere
        '
        Me.grpWhere.Name = "grpWhere"
        '
        'cboWhere52
        '
        Me.cboWhere52.Name = "cboWhere52"
        Me.cboWhere52.Size = New System.Drawing.Size(104, 20)
        '
        'grp
        '
        Me.grp.Name = "grp"
        '
        'txtOutPath
        '
        Me.txtOutPath.MaxLength = 259
        Me.txtOutPath.Name = "txtOutPath"
        '
        'cboWhere51
        '
        Me.cboWhere51.Name = "cboWhere51"
        Me.cboWhere51.Size = New System.Drawing.Size(104, 20)
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'txtWhere52
        '
        Me.txtWhere52.Name = "txtWhere52"
        '
        'txtWhere51
        '
        Me.txtWhere51.Name = "txtWhere51"
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Name = "LinkLabel1"
        '
        'rdoXml
        '
        Me.rdoXml.Name = "rdoXml"
        '
        'cboWhere12
        '
        Me.cboWhere12.Name = "cboWhere12"
        Me.cboWhere12.Size = New System.Drawing.Size(104, 20)
        '
        'rdoCsv
        '
        Me.rdoCsv.Name = "rdoCsv"
        '
        'lblPath
        '
        Me.lblPath.Name = "lblPath"
        '
        'frmReturnDataOutput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(422, 500)
        Me.Name = "frmReturnDataOutput"
        Me.Panel1.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
