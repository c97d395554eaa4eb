Option Explicit On

Partial Class ClsPRISATRO073
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbRtn As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlGamen As System.Windows.Forms.Panel
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents lblMSuryo2 As System.Windows.Forms.Label
    Friend WithEvents lblMTanisu2 As System.Windows.Forms.Label
    Friend WithEvents lblMSeizoubi As System.Windows.Forms.Label
    Friend WithEvents lblSuryo As System.Windows.Forms.Label
    Friend WithEvents lblTani As System.Windows.Forms.Label
    Friend WithEvents lblShoNM As System.Windows.Forms.Label
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents lblIrisu As System.Windows.Forms.Label
    Friend WithEvents lblJanCD As System.Windows.Forms.Label
    Friend WithEvents lblNaibuCD As System.Windows.Forms.Label
    Friend WithEvents lblMSuryo As System.Windows.Forms.Label
    Friend WithEvents lblMTani As System.Windows.Forms.Label
    Friend WithEvents lblMShoNM As System.Windows.Forms.Label
    Friend WithEvents lblMTanisu As System.Windows.Forms.Label
    Friend WithEvents lblMNaibuCD As System.Windows.Forms.Label
    Friend WithEvents lblMJanCD As System.Windows.Forms.Label
    Friend WithEvents txtSeizoubi1 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi1 As ITYP.ClsITY011
    Friend WithEvents numTanisu1 As ITYP.ClsITY012
    Friend WithEvents numSuryo1 As ITYP.ClsITY012
    Friend WithEvents numSuryo2 As ITYP.ClsITY012
    Friend WithEvents numTanisu2 As ITYP.ClsITY012
    Friend WithEvents txtSyoumibi2 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi2 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi9 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi8 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi7 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi6 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi5 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi4 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi3 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi8 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi7 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi6 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi5 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi4 As ITYP.ClsITY011
    Friend WithEvents txtSyoumibi3 As ITYP.ClsITY011
    Friend WithEvents numSuryo9 As ITYP.ClsITY012
    Friend WithEvents numTanisu9 As ITYP.ClsITY012
    Friend WithEvents txtSyoumibi9 As ITYP.ClsITY011
    Friend WithEvents numSuryo8 As ITYP.ClsITY012
    Friend WithEvents numTanisu8 As ITYP.ClsITY012
    Friend WithEvents numSuryo7 As ITYP.ClsITY012
    Friend WithEvents numTanisu7 As ITYP.ClsITY012
    Friend WithEvents numSuryo6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents numSuryo5 As ITYP.ClsITY012
    Friend WithEvents numTanisu5 As ITYP.ClsITY012
    Friend WithEvents numSuryo4 As ITYP.ClsITY012
    Friend WithEvents numTanisu4 As ITYP.ClsITY012
    Friend WithEvents numSuryo3 As ITYP.ClsITY012
    Friend WithEvents numTanisu3 As ITYP.ClsITY012
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents lblMSuryoSum As System.Windows.Forms.Label
    Friend WithEvents lblMIrisu As System.Windows.Forms.Label
    Friend WithEvents lblMSyoumibi As System.Windows.Forms.Label
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents numSuryo10 As ITYP.ClsITY012
    Friend WithEvents numTanisu10 As ITYP.ClsITY012
    Friend WithEvents txtSyoumibi10 As ITYP.ClsITY011
    Friend WithEvents txtSeizoubi10 As ITYP.ClsITY011

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO073))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbbRtn = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.numSuryoSum = New ITYP.ClsITY012
        Me.lblMSuryoSum = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.numSuryo10 = New ITYP.ClsITY012
        Me.numTanisu10 = New ITYP.ClsITY012
        Me.txtSyoumibi10 = New ITYP.ClsITY011
        Me.txtSeizoubi10 = New ITYP.ClsITY011
        Me.numSuryo9 = New ITYP.ClsITY012
        Me.numTanisu9 = New ITYP.ClsITY012
        Me.txtSyoumibi9 = New ITYP.ClsITY011
        Me.txtSeizoubi9 = New ITYP.ClsITY011
        Me.numSuryo8 = New ITYP.ClsITY012
        Me.numTanisu8 = New ITYP.ClsITY012
        Me.txtSyoumibi8 = New ITYP.ClsITY011
        Me.txtSeizoubi8 = New ITYP.ClsITY011
        Me.numSuryo7 = New ITYP.ClsITY012
        Me.numTanisu7 = New ITYP.ClsITY012
        Me.txtSyoumibi7 = New ITYP.ClsITY011
        Me.txtSeizoubi7 = New ITYP.ClsITY011
        Me.numSuryo6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.txtSyoumibi6 = New ITYP.ClsITY011
        Me.txtSeizoubi6 = New ITYP.ClsITY011
        Me.numSuryo5 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.txtSyoumibi5 = New ITYP.ClsITY011
        Me.txtSeizoubi5 = New ITYP.ClsITY011
        Me.numSuryo4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.txtSyoumibi4 = New ITYP.ClsITY011
        Me.txtSeizoubi4 = New ITYP.ClsITY011
        Me.numSuryo3 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.txtSyoumibi3 = New ITYP.ClsITY011
        Me.txtSeizoubi3 = New ITYP.ClsITY011
        Me.numSuryo2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.txtSyoumibi2 = New ITYP.ClsITY011
        Me.txtSeizoubi2 = New ITYP.ClsITY011
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.txtSyoumibi1 = New ITYP.ClsITY011
        Me.txtSeizoubi1 = New ITYP.ClsITY011
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.ctlScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblMSuryo2 = New System.Windows.Forms.Label
        Me.lblMTanisu2 = New System.Windows.Forms.Label
        Me.lblMSyoumibi = New System.Windows.Forms.Label
        Me.lblMSeizoubi = New System.Windows.Forms.Label
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.lblSuryo = New System.Windows.Forms.Label
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblJanCD = New System.Windows.Forms.Label
        Me.lblNaibuCD = New System.Windows.Forms.Label
        Me.lblMSuryo = New System.Windows.Forms.Label
        Me.lblMTani = New System.Windows.Forms.Label
        Me.lblMShoNM = New System.Windows.Forms.Label
        Me.lblMTanisu = New System.Windows.Forms.Label
        Me.lblMIrisu = New System.Windows.Forms.Label
        Me.lblMNaibuCD = New System.Windows.Forms.Label
        Me.lblMJanCD = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'tbbRtn
        '
        Me.tbbRtn.ImageIndex = 4
        Me.tbbRtn.Text = "登録"
        Me.tbbRtn.ToolTipText = "検索条件に戻ります"
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbRtn})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(64, 52)
        Me.ctlToolBar.TabIndex = 9
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Beige
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.numSuryoSum, Me.lblMSuryoSum, Me.grpDetail, Me.grpHeader})
        Me.ctlGamen.Location = New System.Drawing.Point(0, 55)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(460, 440)
        Me.ctlGamen.TabIndex = 1
        '
        'numSuryoSum
        '
        Me.numSuryoSum.DecimalPlace = 0
        Me.numSuryoSum.FormatText = "#,###.##"
        Me.numSuryoSum.HighlightText = True
        Me.numSuryoSum.Location = New System.Drawing.Point(312, 396)
        Me.numSuryoSum.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryoSum.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoSum.Name = "numSuryoSum"
        Me.numSuryoSum.ReadOnly = True
        Me.numSuryoSum.Size = New System.Drawing.Size(105, 19)
        Me.numSuryoSum.TabIndex = 424
        Me.numSuryoSum.TabStop = False
        Me.numSuryoSum.Text = "9,999,999,999"
        Me.numSuryoSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoSum.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'lblMSuryoSum
        '
        Me.lblMSuryoSum.Location = New System.Drawing.Point(216, 400)
        Me.lblMSuryoSum.Name = "lblMSuryoSum"
        Me.lblMSuryoSum.Size = New System.Drawing.Size(96, 16)
        Me.lblMSuryoSum.TabIndex = 237
        Me.lblMSuryoSum.Text = "出荷数量合計"
        '
        'grpDetail
        '
        Me.grpDetail.BackColor = System.Drawing.Color.Beige
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.numSuryo10, Me.numTanisu10, Me.txtSyoumibi10, Me.txtSeizoubi10, Me.numSuryo9, Me.numTanisu9, Me.txtSyoumibi9, Me.txtSeizoubi9, Me.numSuryo8, Me.numTanisu8, Me.txtSyoumibi8, Me.txtSeizoubi8, Me.numSuryo7, Me.numTanisu7, Me.txtSyoumibi7, Me.txtSeizoubi7, Me.numSuryo6, Me.numTanisu6, Me.txtSyoumibi6, Me.txtSeizoubi6, Me.numSuryo5, Me.numTanisu5, Me.txtSyoumibi5, Me.txtSeizoubi5, Me.numSuryo4, Me.numTanisu4, Me.txtSyoumibi4, Me.txtSeizoubi4, Me.numSuryo3, Me.numTanisu3, Me.txtSyoumibi3, Me.txtSeizoubi3, Me.numSuryo2, Me.numTanisu2, Me.txtSyoumibi2, Me.txtSeizoubi2, Me.numSuryo1, Me.numTanisu1, Me.txtSyoumibi1, Me.txtSeizoubi1, Me.ctlVScrollBar, Me.ctlScrollBar, Me.lblMSuryo2, Me.lblMTanisu2, Me.lblMSyoumibi, Me.lblMSeizoubi})
        Me.grpDetail.Location = New System.Drawing.Point(12, 112)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(435, 280)
        Me.grpDetail.TabIndex = 236
        Me.grpDetail.TabStop = False
        '
        'numSuryo10
        '
        Me.numSuryo10.DecimalPlace = 0
        Me.numSuryo10.FormatText = "#,###,###,###.##"
        Me.numSuryo10.HighlightText = True
        Me.numSuryo10.Location = New System.Drawing.Point(296, 256)
        Me.numSuryo10.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo10.Name = "numSuryo10"
        Me.numSuryo10.ReadOnly = True
        Me.numSuryo10.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo10.TabIndex = 423
        Me.numSuryo10.TabStop = False
        Me.numSuryo10.Text = "9,999,999,999"
        Me.numSuryo10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo10.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu10
        '
        Me.numTanisu10.DecimalPlace = 0
        Me.numTanisu10.FormatText = "#,###"
        Me.numTanisu10.HighlightText = True
        Me.numTanisu10.Location = New System.Drawing.Point(200, 256)
        Me.numTanisu10.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu10.Name = "numTanisu10"
        Me.numTanisu10.ReadOnly = True
        Me.numTanisu10.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu10.TabIndex = 422
        Me.numTanisu10.TabStop = False
        Me.numTanisu10.Text = "99,999"
        Me.numTanisu10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu10.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi10
        '
        Me.txtSyoumibi10.AllowLower = False
        Me.txtSyoumibi10.AllowNumber = True
        Me.txtSyoumibi10.AllowUpper = False
        Me.txtSyoumibi10.HankakuOnly = True
        Me.txtSyoumibi10.HighlightText = True
        Me.txtSyoumibi10.Location = New System.Drawing.Point(104, 256)
        Me.txtSyoumibi10.MaxLength = 8
        Me.txtSyoumibi10.Name = "txtSyoumibi10"
        Me.txtSyoumibi10.ReadOnly = True
        Me.txtSyoumibi10.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi10.TabIndex = 421
        Me.txtSyoumibi10.TabStop = False
        Me.txtSyoumibi10.Text = ""
        Me.txtSyoumibi10.ZenkakuOnly = False
        '
        'txtSeizoubi10
        '
        Me.txtSeizoubi10.AllowLower = False
        Me.txtSeizoubi10.AllowNumber = True
        Me.txtSeizoubi10.AllowUpper = False
        Me.txtSeizoubi10.HankakuOnly = True
        Me.txtSeizoubi10.HighlightText = True
        Me.txtSeizoubi10.Location = New System.Drawing.Point(8, 256)
        Me.txtSeizoubi10.MaxLength = 8
        Me.txtSeizoubi10.Name = "txtSeizoubi10"
        Me.txtSeizoubi10.ReadOnly = True
        Me.txtSeizoubi10.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi10.TabIndex = 420
        Me.txtSeizoubi10.TabStop = False
        Me.txtSeizoubi10.Text = "99999999"
        Me.txtSeizoubi10.ZenkakuOnly = False
        '
        'numSuryo9
        '
        Me.numSuryo9.DecimalPlace = 0
        Me.numSuryo9.FormatText = "#,###,###,###.##"
        Me.numSuryo9.HighlightText = True
        Me.numSuryo9.Location = New System.Drawing.Point(296, 232)
        Me.numSuryo9.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo9.Name = "numSuryo9"
        Me.numSuryo9.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo9.TabIndex = 419
        Me.numSuryo9.Text = "9,999,999,999"
        Me.numSuryo9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo9.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu9
        '
        Me.numTanisu9.DecimalPlace = 0
        Me.numTanisu9.FormatText = "#,###"
        Me.numTanisu9.HighlightText = True
        Me.numTanisu9.Location = New System.Drawing.Point(200, 232)
        Me.numTanisu9.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu9.Name = "numTanisu9"
        Me.numTanisu9.ReadOnly = True
        Me.numTanisu9.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu9.TabIndex = 418
        Me.numTanisu9.TabStop = False
        Me.numTanisu9.Text = "99,999"
        Me.numTanisu9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu9.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi9
        '
        Me.txtSyoumibi9.AllowLower = False
        Me.txtSyoumibi9.AllowNumber = True
        Me.txtSyoumibi9.AllowUpper = False
        Me.txtSyoumibi9.HankakuOnly = True
        Me.txtSyoumibi9.HighlightText = True
        Me.txtSyoumibi9.Location = New System.Drawing.Point(104, 232)
        Me.txtSyoumibi9.MaxLength = 8
        Me.txtSyoumibi9.Name = "txtSyoumibi9"
        Me.txtSyoumibi9.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi9.TabIndex = 417
        Me.txtSyoumibi9.Text = "20031210"
        Me.txtSyoumibi9.ZenkakuOnly = False
        '
        'txtSeizoubi9
        '
        Me.txtSeizoubi9.AllowLower = False
        Me.txtSeizoubi9.AllowNumber = True
        Me.txtSeizoubi9.AllowUpper = False
        Me.txtSeizoubi9.HankakuOnly = True
        Me.txtSeizoubi9.HighlightText = True
        Me.txtSeizoubi9.Location = New System.Drawing.Point(8, 232)
        Me.txtSeizoubi9.MaxLength = 8
        Me.txtSeizoubi9.Name = "txtSeizoubi9"
        Me.txtSeizoubi9.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi9.TabIndex = 416
        Me.txtSeizoubi9.Text = "20031210"
        Me.txtSeizoubi9.ZenkakuOnly = False
        '
        'numSuryo8
        '
        Me.numSuryo8.DecimalPlace = 0
        Me.numSuryo8.FormatText = "#,###,###,###.##"
        Me.numSuryo8.HighlightText = True
        Me.numSuryo8.Location = New System.Drawing.Point(296, 208)
        Me.numSuryo8.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo8.Name = "numSuryo8"
        Me.numSuryo8.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo8.TabIndex = 415
        Me.numSuryo8.Text = "9,999,999,999"
        Me.numSuryo8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo8.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu8
        '
        Me.numTanisu8.DecimalPlace = 0
        Me.numTanisu8.FormatText = "#,###"
        Me.numTanisu8.HighlightText = True
        Me.numTanisu8.Location = New System.Drawing.Point(200, 208)
        Me.numTanisu8.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu8.Name = "numTanisu8"
        Me.numTanisu8.ReadOnly = True
        Me.numTanisu8.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu8.TabIndex = 414
        Me.numTanisu8.TabStop = False
        Me.numTanisu8.Text = "99,999"
        Me.numTanisu8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu8.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi8
        '
        Me.txtSyoumibi8.AllowLower = False
        Me.txtSyoumibi8.AllowNumber = True
        Me.txtSyoumibi8.AllowUpper = False
        Me.txtSyoumibi8.HankakuOnly = True
        Me.txtSyoumibi8.HighlightText = True
        Me.txtSyoumibi8.Location = New System.Drawing.Point(104, 208)
        Me.txtSyoumibi8.MaxLength = 8
        Me.txtSyoumibi8.Name = "txtSyoumibi8"
        Me.txtSyoumibi8.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi8.TabIndex = 413
        Me.txtSyoumibi8.Text = "20031210"
        Me.txtSyoumibi8.ZenkakuOnly = False
        '
        'txtSeizoubi8
        '
        Me.txtSeizoubi8.AllowLower = False
        Me.txtSeizoubi8.AllowNumber = True
        Me.txtSeizoubi8.AllowUpper = False
        Me.txtSeizoubi8.HankakuOnly = True
        Me.txtSeizoubi8.HighlightText = True
        Me.txtSeizoubi8.Location = New System.Drawing.Point(8, 208)
        Me.txtSeizoubi8.MaxLength = 8
        Me.txtSeizoubi8.Name = "txtSeizoubi8"
        Me.txtSeizoubi8.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi8.TabIndex = 412
        Me.txtSeizoubi8.Text = "20031210"
        Me.txtSeizoubi8.ZenkakuOnly = False
        '
        'numSuryo7
        '
        Me.numSuryo7.DecimalPlace = 0
        Me.numSuryo7.FormatText = "#,###,###,###.##"
        Me.numSuryo7.HighlightText = True
        Me.numSuryo7.Location = New System.Drawing.Point(296, 184)
        Me.numSuryo7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo7.Name = "numSuryo7"
        Me.numSuryo7.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo7.TabIndex = 411
        Me.numSuryo7.Text = "9,999,999,999"
        Me.numSuryo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo7.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu7
        '
        Me.numTanisu7.DecimalPlace = 0
        Me.numTanisu7.FormatText = "#,###"
        Me.numTanisu7.HighlightText = True
        Me.numTanisu7.Location = New System.Drawing.Point(200, 184)
        Me.numTanisu7.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu7.Name = "numTanisu7"
        Me.numTanisu7.ReadOnly = True
        Me.numTanisu7.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu7.TabIndex = 410
        Me.numTanisu7.TabStop = False
        Me.numTanisu7.Text = "99,999"
        Me.numTanisu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu7.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi7
        '
        Me.txtSyoumibi7.AllowLower = False
        Me.txtSyoumibi7.AllowNumber = True
        Me.txtSyoumibi7.AllowUpper = False
        Me.txtSyoumibi7.HankakuOnly = True
        Me.txtSyoumibi7.HighlightText = True
        Me.txtSyoumibi7.Location = New System.Drawing.Point(104, 184)
        Me.txtSyoumibi7.MaxLength = 8
        Me.txtSyoumibi7.Name = "txtSyoumibi7"
        Me.txtSyoumibi7.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi7.TabIndex = 409
        Me.txtSyoumibi7.Text = "20031210"
        Me.txtSyoumibi7.ZenkakuOnly = False
        '
        'txtSeizoubi7
        '
        Me.txtSeizoubi7.AllowLower = False
        Me.txtSeizoubi7.AllowNumber = True
        Me.txtSeizoubi7.AllowUpper = False
        Me.txtSeizoubi7.HankakuOnly = True
        Me.txtSeizoubi7.HighlightText = True
        Me.txtSeizoubi7.Location = New System.Drawing.Point(8, 184)
        Me.txtSeizoubi7.MaxLength = 8
        Me.txtSeizoubi7.Name = "txtSeizoubi7"
        Me.txtSeizoubi7.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi7.TabIndex = 408
        Me.txtSeizoubi7.Text = "20031210"
        Me.txtSeizoubi7.ZenkakuOnly = False
        '
        'numSuryo6
        '
        Me.numSuryo6.DecimalPlace = 0
        Me.numSuryo6.FormatText = "#,###,###,###.##"
        Me.numSuryo6.HighlightText = True
        Me.numSuryo6.Location = New System.Drawing.Point(296, 160)
        Me.numSuryo6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo6.TabIndex = 407
        Me.numSuryo6.Text = "9,999,999,999"
        Me.numSuryo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo6.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.DecimalPlace = 0
        Me.numTanisu6.FormatText = "#,###"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(200, 160)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.ReadOnly = True
        Me.numTanisu6.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu6.TabIndex = 406
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.Text = "99,999"
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi6
        '
        Me.txtSyoumibi6.AllowLower = False
        Me.txtSyoumibi6.AllowNumber = True
        Me.txtSyoumibi6.AllowUpper = False
        Me.txtSyoumibi6.HankakuOnly = True
        Me.txtSyoumibi6.HighlightText = True
        Me.txtSyoumibi6.Location = New System.Drawing.Point(104, 160)
        Me.txtSyoumibi6.MaxLength = 8
        Me.txtSyoumibi6.Name = "txtSyoumibi6"
        Me.txtSyoumibi6.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi6.TabIndex = 405
        Me.txtSyoumibi6.Text = "20031210"
        Me.txtSyoumibi6.ZenkakuOnly = False
        '
        'txtSeizoubi6
        '
        Me.txtSeizoubi6.AllowLower = False
        Me.txtSeizoubi6.AllowNumber = True
        Me.txtSeizoubi6.AllowUpper = False
        Me.txtSeizoubi6.HankakuOnly = True
        Me.txtSeizoubi6.HighlightText = True
        Me.txtSeizoubi6.Location = New System.Drawing.Point(8, 160)
        Me.txtSeizoubi6.MaxLength = 8
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi6.TabIndex = 404
        Me.txtSeizoubi6.Text = "20031210"
        Me.txtSeizoubi6.ZenkakuOnly = False
        '
        'numSuryo5
        '
        Me.numSuryo5.DecimalPlace = 0
        Me.numSuryo5.FormatText = "#,###,###,###.##"
        Me.numSuryo5.HighlightText = True
        Me.numSuryo5.Location = New System.Drawing.Point(296, 136)
        Me.numSuryo5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo5.TabIndex = 403
        Me.numSuryo5.Text = "9,999,999,999"
        Me.numSuryo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo5.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.DecimalPlace = 0
        Me.numTanisu5.FormatText = "#,###"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(200, 136)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.ReadOnly = True
        Me.numTanisu5.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu5.TabIndex = 402
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.Text = "99,999"
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi5
        '
        Me.txtSyoumibi5.AllowLower = False
        Me.txtSyoumibi5.AllowNumber = True
        Me.txtSyoumibi5.AllowUpper = False
        Me.txtSyoumibi5.HankakuOnly = True
        Me.txtSyoumibi5.HighlightText = True
        Me.txtSyoumibi5.Location = New System.Drawing.Point(104, 136)
        Me.txtSyoumibi5.MaxLength = 8
        Me.txtSyoumibi5.Name = "txtSyoumibi5"
        Me.txtSyoumibi5.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi5.TabIndex = 401
        Me.txtSyoumibi5.Text = "20031210"
        Me.txtSyoumibi5.ZenkakuOnly = False
        '
        'txtSeizoubi5
        '
        Me.txtSeizoubi5.AllowLower = False
        Me.txtSeizoubi5.AllowNumber = True
        Me.txtSeizoubi5.AllowUpper = False
        Me.txtSeizoubi5.HankakuOnly = True
        Me.txtSeizoubi5.HighlightText = True
        Me.txtSeizoubi5.Location = New System.Drawing.Point(8, 136)
        Me.txtSeizoubi5.MaxLength = 8
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi5.TabIndex = 400
        Me.txtSeizoubi5.Text = "20031210"
        Me.txtSeizoubi5.ZenkakuOnly = False
        '
        'numSuryo4
        '
        Me.numSuryo4.DecimalPlace = 0
        Me.numSuryo4.FormatText = "#,###,###,###.##"
        Me.numSuryo4.HighlightText = True
        Me.numSuryo4.Location = New System.Drawing.Point(296, 112)
        Me.numSuryo4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo4.TabIndex = 399
        Me.numSuryo4.Text = "9,999,999,999"
        Me.numSuryo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo4.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.DecimalPlace = 0
        Me.numTanisu4.FormatText = "#,###"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(200, 112)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.ReadOnly = True
        Me.numTanisu4.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu4.TabIndex = 398
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.Text = "99,999"
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi4
        '
        Me.txtSyoumibi4.AllowLower = False
        Me.txtSyoumibi4.AllowNumber = True
        Me.txtSyoumibi4.AllowUpper = False
        Me.txtSyoumibi4.HankakuOnly = True
        Me.txtSyoumibi4.HighlightText = True
        Me.txtSyoumibi4.Location = New System.Drawing.Point(104, 112)
        Me.txtSyoumibi4.MaxLength = 8
        Me.txtSyoumibi4.Name = "txtSyoumibi4"
        Me.txtSyoumibi4.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi4.TabIndex = 397
        Me.txtSyoumibi4.Text = "20031210"
        Me.txtSyoumibi4.ZenkakuOnly = False
        '
        'txtSeizoubi4
        '
        Me.txtSeizoubi4.AllowLower = False
        Me.txtSeizoubi4.AllowNumber = True
        Me.txtSeizoubi4.AllowUpper = False
        Me.txtSeizoubi4.HankakuOnly = True
        Me.txtSeizoubi4.HighlightText = True
        Me.txtSeizoubi4.Location = New System.Drawing.Point(8, 112)
        Me.txtSeizoubi4.MaxLength = 8
        Me.txtSeizoubi4.Name = "txtSeizoubi4"
        Me.txtSeizoubi4.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi4.TabIndex = 396
        Me.txtSeizoubi4.Text = "20031210"
        Me.txtSeizoubi4.ZenkakuOnly = False
        '
        'numSuryo3
        '
        Me.numSuryo3.DecimalPlace = 0
        Me.numSuryo3.FormatText = "#,###,###,###.##"
        Me.numSuryo3.HighlightText = True
        Me.numSuryo3.Location = New System.Drawing.Point(296, 88)
        Me.numSuryo3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo3.TabIndex = 395
        Me.numSuryo3.Text = "9,999,999,999"
        Me.numSuryo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo3.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.DecimalPlace = 0
        Me.numTanisu3.FormatText = "#,###"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(200, 88)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.ReadOnly = True
        Me.numTanisu3.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu3.TabIndex = 394
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.Text = "99,999"
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi3
        '
        Me.txtSyoumibi3.AllowLower = False
        Me.txtSyoumibi3.AllowNumber = True
        Me.txtSyoumibi3.AllowUpper = False
        Me.txtSyoumibi3.HankakuOnly = True
        Me.txtSyoumibi3.HighlightText = True
        Me.txtSyoumibi3.Location = New System.Drawing.Point(104, 88)
        Me.txtSyoumibi3.MaxLength = 8
        Me.txtSyoumibi3.Name = "txtSyoumibi3"
        Me.txtSyoumibi3.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi3.TabIndex = 393
        Me.txtSyoumibi3.Text = "20031210"
        Me.txtSyoumibi3.ZenkakuOnly = False
        '
        'txtSeizoubi3
        '
        Me.txtSeizoubi3.AllowLower = False
        Me.txtSeizoubi3.AllowNumber = True
        Me.txtSeizoubi3.AllowUpper = False
        Me.txtSeizoubi3.HankakuOnly = True
        Me.txtSeizoubi3.HighlightText = True
        Me.txtSeizoubi3.Location = New System.Drawing.Point(8, 88)
        Me.txtSeizoubi3.MaxLength = 8
        Me.txtSeizoubi3.Name = "txtSeizoubi3"
        Me.txtSeizoubi3.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi3.TabIndex = 392
        Me.txtSeizoubi3.Text = "20031210"
        Me.txtSeizoubi3.ZenkakuOnly = False
        '
        'numSuryo2
        '
        Me.numSuryo2.DecimalPlace = 0
        Me.numSuryo2.FormatText = "#,###,###,###.##"
        Me.numSuryo2.HighlightText = True
        Me.numSuryo2.Location = New System.Drawing.Point(296, 64)
        Me.numSuryo2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo2.TabIndex = 391
        Me.numSuryo2.Text = "9,999,999,999"
        Me.numSuryo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo2.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.DecimalPlace = 0
        Me.numTanisu2.FormatText = "#,###"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(200, 64)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.ReadOnly = True
        Me.numTanisu2.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu2.TabIndex = 390
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.Text = "99,999"
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi2
        '
        Me.txtSyoumibi2.AllowLower = False
        Me.txtSyoumibi2.AllowNumber = True
        Me.txtSyoumibi2.AllowUpper = False
        Me.txtSyoumibi2.HankakuOnly = True
        Me.txtSyoumibi2.HighlightText = True
        Me.txtSyoumibi2.Location = New System.Drawing.Point(104, 64)
        Me.txtSyoumibi2.MaxLength = 8
        Me.txtSyoumibi2.Name = "txtSyoumibi2"
        Me.txtSyoumibi2.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi2.TabIndex = 389
        Me.txtSyoumibi2.Text = "20031210"
        Me.txtSyoumibi2.ZenkakuOnly = False
        '
        'txtSeizoubi2
        '
        Me.txtSeizoubi2.AllowLower = False
        Me.txtSeizoubi2.AllowNumber = True
        Me.txtSeizoubi2.AllowUpper = False
        Me.txtSeizoubi2.HankakuOnly = True
        Me.txtSeizoubi2.HighlightText = True
        Me.txtSeizoubi2.Location = New System.Drawing.Point(8, 64)
        Me.txtSeizoubi2.MaxLength = 8
        Me.txtSeizoubi2.Name = "txtSeizoubi2"
        Me.txtSeizoubi2.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi2.TabIndex = 388
        Me.txtSeizoubi2.Text = "20031210"
        Me.txtSeizoubi2.ZenkakuOnly = False
        '
        'numSuryo1
        '
        Me.numSuryo1.DecimalPlace = 0
        Me.numSuryo1.FormatText = "#,###,###,###.##"
        Me.numSuryo1.HighlightText = True
        Me.numSuryo1.Location = New System.Drawing.Point(296, 40)
        Me.numSuryo1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numSuryo1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.Size = New System.Drawing.Size(106, 19)
        Me.numSuryo1.TabIndex = 387
        Me.numSuryo1.Text = "9,999,999,999"
        Me.numSuryo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo1.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numTanisu1
        '
        Me.numTanisu1.DecimalPlace = 0
        Me.numTanisu1.FormatText = "#,###"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(200, 40)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.ReadOnly = True
        Me.numTanisu1.Size = New System.Drawing.Size(95, 19)
        Me.numTanisu1.TabIndex = 386
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.Text = "99,999"
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSyoumibi1
        '
        Me.txtSyoumibi1.AllowLower = False
        Me.txtSyoumibi1.AllowNumber = True
        Me.txtSyoumibi1.AllowUpper = False
        Me.txtSyoumibi1.HankakuOnly = True
        Me.txtSyoumibi1.HighlightText = True
        Me.txtSyoumibi1.Location = New System.Drawing.Point(104, 40)
        Me.txtSyoumibi1.MaxLength = 8
        Me.txtSyoumibi1.Name = "txtSyoumibi1"
        Me.txtSyoumibi1.Size = New System.Drawing.Size(95, 19)
        Me.txtSyoumibi1.TabIndex = 385
        Me.txtSyoumibi1.Text = "20031210"
        Me.txtSyoumibi1.ZenkakuOnly = False
        '
        'txtSeizoubi1
        '
        Me.txtSeizoubi1.AllowLower = False
        Me.txtSeizoubi1.AllowNumber = True
        Me.txtSeizoubi1.AllowUpper = False
        Me.txtSeizoubi1.HankakuOnly = True
        Me.txtSeizoubi1.HighlightText = True
        Me.txtSeizoubi1.Location = New System.Drawing.Point(8, 40)
        Me.txtSeizoubi1.MaxLength = 8
        Me.txtSeizoubi1.Name = "txtSeizoubi1"
        Me.txtSeizoubi1.Size = New System.Drawing.Size(95, 19)
        Me.txtSeizoubi1.TabIndex = 384
        Me.txtSeizoubi1.Text = "20031210"
        Me.txtSeizoubi1.ZenkakuOnly = False
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 9
        Me.ctlVScrollBar.Location = New System.Drawing.Point(404, 37)
        Me.ctlVScrollBar.Maximum = 9
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(12, 219)
        Me.ctlVScrollBar.TabIndex = 365
        Me.ctlVScrollBar.Value = 1
        '
        'ctlScrollBar
        '
        Me.ctlScrollBar.BackColor = System.Drawing.Color.Beige
        Me.ctlScrollBar.Location = New System.Drawing.Point(767, 40)
        Me.ctlScrollBar.Name = "ctlScrollBar"
        Me.ctlScrollBar.Size = New System.Drawing.Size(16, 355)
        Me.ctlScrollBar.TabIndex = 364
        '
        'lblMSuryo2
        '
        Me.lblMSuryo2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSuryo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSuryo2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMSuryo2.Location = New System.Drawing.Point(296, 16)
        Me.lblMSuryo2.Name = "lblMSuryo2"
        Me.lblMSuryo2.Size = New System.Drawing.Size(106, 21)
        Me.lblMSuryo2.TabIndex = 257
        Me.lblMSuryo2.Text = "数量"
        Me.lblMSuryo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMTanisu2
        '
        Me.lblMTanisu2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMTanisu2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTanisu2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMTanisu2.Location = New System.Drawing.Point(200, 16)
        Me.lblMTanisu2.Name = "lblMTanisu2"
        Me.lblMTanisu2.Size = New System.Drawing.Size(95, 21)
        Me.lblMTanisu2.TabIndex = 255
        Me.lblMTanisu2.Text = "単位数"
        Me.lblMTanisu2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMSyoumibi
        '
        Me.lblMSyoumibi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSyoumibi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSyoumibi.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMSyoumibi.Location = New System.Drawing.Point(104, 16)
        Me.lblMSyoumibi.Name = "lblMSyoumibi"
        Me.lblMSyoumibi.Size = New System.Drawing.Size(95, 21)
        Me.lblMSyoumibi.TabIndex = 254
        Me.lblMSyoumibi.Text = "賞味期限日"
        Me.lblMSyoumibi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMSeizoubi
        '
        Me.lblMSeizoubi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSeizoubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSeizoubi.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMSeizoubi.Location = New System.Drawing.Point(8, 16)
        Me.lblMSeizoubi.Name = "lblMSeizoubi"
        Me.lblMSeizoubi.Size = New System.Drawing.Size(95, 21)
        Me.lblMSeizoubi.TabIndex = 253
        Me.lblMSeizoubi.Text = "製造日"
        Me.lblMSeizoubi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHeader
        '
        Me.grpHeader.BackColor = System.Drawing.Color.Beige
        Me.grpHeader.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSuryo, Me.lblTani, Me.lblShoNM, Me.lblTanisu, Me.lblIrisu, Me.lblJanCD, Me.lblNaibuCD, Me.lblMSuryo, Me.lblMTani, Me.lblMShoNM, Me.lblMTanisu, Me.lblMIrisu, Me.lblMNaibuCD, Me.lblMJanCD})
        Me.grpHeader.Location = New System.Drawing.Point(10, 0)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(435, 110)
        Me.grpHeader.TabIndex = 235
        Me.grpHeader.TabStop = False
        '
        'lblSuryo
        '
        Me.lblSuryo.BackColor = System.Drawing.Color.White
        Me.lblSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSuryo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSuryo.Location = New System.Drawing.Point(305, 80)
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Size = New System.Drawing.Size(120, 20)
        Me.lblSuryo.TabIndex = 280
        Me.lblSuryo.Text = "100"
        Me.lblSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.White
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTani.Location = New System.Drawing.Point(240, 80)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(64, 20)
        Me.lblTani.TabIndex = 279
        Me.lblTani.Text = "ケース"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.White
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShoNM.Location = New System.Drawing.Point(5, 80)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(236, 20)
        Me.lblShoNM.TabIndex = 278
        Me.lblShoNM.Text = "ﾃｽﾄｼｮｳﾋﾝA"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.White
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanisu.Location = New System.Drawing.Point(305, 56)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(120, 21)
        Me.lblTanisu.TabIndex = 276
        Me.lblTanisu.Text = "10"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.White
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIrisu.Location = New System.Drawing.Point(240, 56)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(64, 21)
        Me.lblIrisu.TabIndex = 275
        Me.lblIrisu.Text = "10"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJanCD
        '
        Me.lblJanCD.BackColor = System.Drawing.Color.White
        Me.lblJanCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJanCD.Location = New System.Drawing.Point(4, 56)
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Size = New System.Drawing.Size(130, 21)
        Me.lblJanCD.TabIndex = 274
        Me.lblJanCD.Text = "01234567891234"
        Me.lblJanCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNaibuCD
        '
        Me.lblNaibuCD.BackColor = System.Drawing.Color.White
        Me.lblNaibuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNaibuCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNaibuCD.Location = New System.Drawing.Point(135, 56)
        Me.lblNaibuCD.Name = "lblNaibuCD"
        Me.lblNaibuCD.Size = New System.Drawing.Size(105, 21)
        Me.lblNaibuCD.TabIndex = 273
        Me.lblNaibuCD.Text = "0123456789123"
        Me.lblNaibuCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMSuryo
        '
        Me.lblMSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSuryo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMSuryo.Location = New System.Drawing.Point(305, 34)
        Me.lblMSuryo.Name = "lblMSuryo"
        Me.lblMSuryo.Size = New System.Drawing.Size(120, 21)
        Me.lblMSuryo.TabIndex = 265
        Me.lblMSuryo.Text = "訂正後出荷数量"
        Me.lblMSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMTani
        '
        Me.lblMTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTani.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMTani.Location = New System.Drawing.Point(240, 34)
        Me.lblMTani.Name = "lblMTani"
        Me.lblMTani.Size = New System.Drawing.Size(64, 21)
        Me.lblMTani.TabIndex = 264
        Me.lblMTani.Text = "単位区分"
        Me.lblMTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMShoNM
        '
        Me.lblMShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMShoNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMShoNM.Location = New System.Drawing.Point(5, 34)
        Me.lblMShoNM.Name = "lblMShoNM"
        Me.lblMShoNM.Size = New System.Drawing.Size(234, 21)
        Me.lblMShoNM.TabIndex = 262
        Me.lblMShoNM.Text = "商品名称"
        Me.lblMShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMTanisu
        '
        Me.lblMTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTanisu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMTanisu.Location = New System.Drawing.Point(305, 12)
        Me.lblMTanisu.Name = "lblMTanisu"
        Me.lblMTanisu.Size = New System.Drawing.Size(120, 21)
        Me.lblMTanisu.TabIndex = 261
        Me.lblMTanisu.Text = "訂正後出荷単位数"
        Me.lblMTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMIrisu
        '
        Me.lblMIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMIrisu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMIrisu.Location = New System.Drawing.Point(240, 12)
        Me.lblMIrisu.Name = "lblMIrisu"
        Me.lblMIrisu.Size = New System.Drawing.Size(64, 21)
        Me.lblMIrisu.TabIndex = 260
        Me.lblMIrisu.Text = "入数"
        Me.lblMIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMNaibuCD
        '
        Me.lblMNaibuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMNaibuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMNaibuCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMNaibuCD.Location = New System.Drawing.Point(135, 12)
        Me.lblMNaibuCD.Name = "lblMNaibuCD"
        Me.lblMNaibuCD.Size = New System.Drawing.Size(104, 21)
        Me.lblMNaibuCD.TabIndex = 259
        Me.lblMNaibuCD.Text = "内部商品コード"
        Me.lblMNaibuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMJanCD
        '
        Me.lblMJanCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMJanCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMJanCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMJanCD.Location = New System.Drawing.Point(5, 12)
        Me.lblMJanCD.Name = "lblMJanCD"
        Me.lblMJanCD.Size = New System.Drawing.Size(129, 21)
        Me.lblMJanCD.TabIndex = 258
        Me.lblMJanCD.Text = "商品(JANコード)"
        Me.lblMJanCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(400, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBar_Exit.TabIndex = 10
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 1
        Me.tbbExit.Text = "戻る"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsPRISATRO073
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(454, 495)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlGamen})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(460, 520)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(460, 520)
        Me.Name = "ClsPRISATRO073"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "製造日入力"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
