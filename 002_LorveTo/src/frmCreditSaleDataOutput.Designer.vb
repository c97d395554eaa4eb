Partial Class frmCreditSaleDataOutput
    Inherits PrivoLia.frmOutputBase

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

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCreditSaleDataOutput))
        Panel1.SuspendLayout()
        grp.SuspendLayout()
        grpWhere.SuspendLayout()
        SuspendLayout()
        '
        'txtWhere32
        '
        txtWhere32.Name = "txtWhere32"
        '
        'txtWhere31
        '
        txtWhere31.Name = "txtWhere31"
        '
        'Panel1
        '
        Panel1.Name = "Panel1"
        '
        'txtWhere22
        '
        txtWhere22.Name = "txtWhere22"
        txtWhere22.Size = New System.Drawing.Size(104, 19)
        '
        'txtWhere21
        '
        txtWhere21.Name = "txtWhere21"
        '
        'txtWhere12
        '
        txtWhere12.Name = "txtWhere12"
        '
        'lblFrom2
        '
        lblFrom2.Name = "lblFrom2"
        '
        'txtWhere11
        '
        txtWhere11.Name = "txtWhere11"
        '
        'cboWhere32
        '
        cboWhere32.Name = "cboWhere32"
        cboWhere32.Size = New System.Drawing.Size(112, 20)
        '
        'cboWhere31
        '
        cboWhere31.Name = "cboWhere31"
        cboWhere31.Size = New System.Drawing.Size(112, 20)
        '
        'lblFrom3
        '
        lblFrom3.Name = "lblFrom3"
        '
        'cboWhere22
        '
        cboWhere22.Name = "cboWhere22"
        cboWhere22.Size = New System.Drawing.Size(112, 20)
        '
        'lblFrom4
        '
        lblFrom4.Name = "lblFrom4"
        '
        'cboWhere42
        '
        cboWhere42.Name = "cboWhere42"
        cboWhere42.Size = New System.Drawing.Size(112, 20)
        '
        'cboWhere41
        '
        cboWhere41.Name = "cboWhere41"
        cboWhere41.Size = New System.Drawing.Size(112, 20)
        '
        'ToolBar1
        '
        ToolBar1.Name = "ToolBar1"
        ToolBar1.Size = New System.Drawing.Size(56, 55)
        '
        'lblWhere4
        '
        lblWhere4.Name = "lblWhere4"
        '
        'cboWhere21
        '
        cboWhere21.Name = "cboWhere21"
        cboWhere21.Size = New System.Drawing.Size(112, 20)
        '
        'txtWhere42
        '
        txtWhere42.Name = "txtWhere42"
        '
        'cboWhere12
        '
        cboWhere12.Name = "cboWhere12"
        cboWhere12.Size = New System.Drawing.Size(112, 20)
        '
        'ImageList1
        '
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'cboWhere11
        '
        cboWhere11.Name = "cboWhere11"
        cboWhere11.Size = New System.Drawing.Size(112, 20)
        '
        'txtWhere41
        '
        txtWhere41.Name = "txtWhere41"
        '
        'lblFrom5
        '
        lblFrom5.Name = "lblFrom5"
        '
        'cboWhere52
        '
        cboWhere52.Name = "cboWhere52"
        cboWhere52.Size = New System.Drawing.Size(112, 20)
        '
        'cboWhere51
        '
        cboWhere51.Name = "cboWhere51"
        cboWhere51.Size = New System.Drawing.Size(112, 20)
        '
        'lblWhere5
        '
        lblWhere5.Name = "lblWhere5"
        '
        'txtWhere52
        '
        txtWhere52.Name = "txtWhere52"
        '
        'txtWhere51
        '
        txtWhere51.Name = "txtWhere51"
        '
        'Button1
        '
        Button1.Name = "Button1"
        '
        'lblWhere3
        '
        lblWhere3.Name = "lblWhere3"
        '
        'LinkLabel1
        '
        LinkLabel1.Name = "LinkLabel1"
        '
        'rdoXml
        '
        rdoXml.Name = "rdoXml"
        '
        'rdoFix
        '
        rdoFix.Name = "rdoFix"
        '
        'rdoCsv
        '
        rdoCsv.Name = "rdoCsv"
        '
        'lblFrom1
        '
        lblFrom1.Name = "lblFrom1"
        '
        'lblPath
        '
        lblPath.Name = "lblPath"
        '
        'txtOutPath
        '
        txtOutPath.MaxLength = 259
        txtOutPath.Name = "txtOutPath"
        '
        'grp
        '
        grp.Name = "grp"
        '
        'grpWhere
        '
        grpWhere.Name = "grpWhere"
        '
        'lblWhere2
        '
        lblWhere2.Name = "lblWhere2"
        '
        'lblWhere1
        '
        lblWhere1.Name = "lblWhere1"
        '
        'frmCreditSaleDataOutput
        '
        AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        ClientSize = New System.Drawing.Size(438, 499)
        Name = "frmCreditSaleDataOutput"
        Panel1.ResumeLayout(False)
        grp.ResumeLayout(False)
        grpWhere.ResumeLayout(False)
        ResumeLayout(False)

    End Sub

End Class
