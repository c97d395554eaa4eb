Imports ITZP
Imports ITOP
Partial Public Class ClsITOPD031
    Inherits ClsITZ013

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        '     この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        Dim i3 As Boolean

        ITZ99Z = New ClsITZ99Z(i3)
        ITOPD099 = New ClsITOPD099()


    End Sub

    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraMODE As Integer)
        MyBase.New()

        '     この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099

    End Sub


    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraMODE As Integer, ByVal paraITO99Z As ClsITO99Z)
        MyBase.New()

        '     この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
        ITO99Z = paraITO99Z
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose( _
        ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents cmb_KEY3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_KEY2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_KEY1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_KEY3 As System.Windows.Forms.Label
    Friend WithEvents lbl_KEY2 As System.Windows.Forms.Label
    Friend WithEvents lbl_KEY1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPD031))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox()
        Me.lblSyoriDate = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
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
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 52)
        Me.ctlToolBar.Visible = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboSyoriDate, Me.lblSyoriDate})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(394, 321)
        Me.Panel1.TabIndex = 6
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(120, 80)
        Me.cboSyoriDate.MaxDropDownItems = 20
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(184, 23)
        Me.cboSyoriDate.TabIndex = 8
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(40, 80)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(80, 18)
        Me.lblSyoriDate.TabIndex = 6
        Me.lblSyoriDate.Text = "XXX日"
        '
        'ClsITOPD031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.Panel1, Me.ctlToolBar})
        Me.Name = "ClsITOPD031"
        Me.Text = "出荷プルーフリスト印刷指示"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
