<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseListMR
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents btnSearch As System.Windows.Forms.Button
    Public WithEvents GrpWhereAdd As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere5 As System.Windows.Forms.Label
    Public WithEvents cboWhere5 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere3 As System.Windows.Forms.Label
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents GrpWhereDate As System.Windows.Forms.GroupBox
    Public WithEvents txtDateTo As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDateFrom As WeldeVio.IT2EXCtextBox
    Public WithEvents lblWhereDate As System.Windows.Forms.Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して修正できます。  
    'コード エディターを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseListMR))
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.GrpWhereAdd = New System.Windows.Forms.GroupBox
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere5 = New System.Windows.Forms.Label
        Me.cboWhere5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.GcMultiRow1 = New IT2EXECMultiRow.GcMultiRow
        Me.DataSet1 = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.DataColumn11 = New System.Data.DataColumn
        Me.DataColumn12 = New System.Data.DataColumn
        Me.DataColumn13 = New System.Data.DataColumn
        Me.DataColumn14 = New System.Data.DataColumn
        Me.DataColumn15 = New System.Data.DataColumn
        Me.DataColumn16 = New System.Data.DataColumn
        Me.DataColumn17 = New System.Data.DataColumn
        Me.DataColumn18 = New System.Data.DataColumn
        Me.DataColumn19 = New System.Data.DataColumn
        Me.DataColumn20 = New System.Data.DataColumn
        Me.DataColumn21 = New System.Data.DataColumn
        Me.MrTmpl_List1 = New mrTmpl_List
        Me.GrpWhereDate = New System.Windows.Forms.GroupBox
        Me.lblWhereDate = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDateTo = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDateFrom = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlGamen.SuspendLayout()
        Me.GrpWhereAdd.SuspendLayout()
        Me.grpList.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpWhereDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(939, 1)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBer_Exit.TabIndex = 3
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.Add(Me.GrpWhereAdd)
        Me.ctlGamen.Controls.Add(Me.grpList)
        Me.ctlGamen.Controls.Add(Me.GrpWhereDate)
        Me.ctlGamen.Location = New System.Drawing.Point(-6, 51)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(1022, 573)
        Me.ctlGamen.TabIndex = 11
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere5)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere5)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere2)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere2)
        Me.GrpWhereAdd.Enabled = False
        Me.GrpWhereAdd.Location = New System.Drawing.Point(40, 96)
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        Me.GrpWhereAdd.Size = New System.Drawing.Size(904, 80)
        Me.GrpWhereAdd.TabIndex = 237
        Me.GrpWhereAdd.TabStop = False
        Me.GrpWhereAdd.Text = "検索絞込条件"
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(24, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere1.TabIndex = 1
        Me.lblWhere1.Text = "最終納品日"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.BackColorSet = ""
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere1.FormatText = "###,###,###.##"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.Location = New System.Drawing.Point(40, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = 0
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = 0
        Me.cboWhere1.TabIndex = 2001
        Me.cboWhere1.TextMode = 0
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'lblWhere5
        '
        Me.lblWhere5.Location = New System.Drawing.Point(728, 16)
        Me.lblWhere5.Name = "lblWhere5"
        Me.lblWhere5.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere5.TabIndex = 9
        Me.lblWhere5.Text = "フリー１"
        Me.lblWhere5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere5
        '
        Me.cboWhere5.AllowLower = False
        Me.cboWhere5.AllowNumber = False
        Me.cboWhere5.AllowUpper = False
        Me.cboWhere5.BackColorSet = ""
        Me.cboWhere5.DecimalPlace = 0
        Me.cboWhere5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere5.FormatText = "###,###,###.##"
        Me.cboWhere5.Fraction_Mode = False
        Me.cboWhere5.FractionType = 1
        Me.cboWhere5.HankakuOnly = False
        Me.cboWhere5.HighlightText = True
        Me.cboWhere5.Location = New System.Drawing.Point(744, 40)
        Me.cboWhere5.MaxLength = 20
        Me.cboWhere5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere5.MustBe = False
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.ObjectJpName = ""
        Me.cboWhere5.PressSearchMode = 0
        Me.cboWhere5.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere5.SplitChr = ":"
        Me.cboWhere5.SplitMode = 0
        Me.cboWhere5.TabIndex = 2005
        Me.cboWhere5.TextMode = 0
        Me.cboWhere5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere5.ZenkakuOnly = False
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(552, 16)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere4.TabIndex = 7
        Me.lblWhere4.Text = "対象"
        Me.lblWhere4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere4
        '
        Me.cboWhere4.AllowLower = False
        Me.cboWhere4.AllowNumber = False
        Me.cboWhere4.AllowUpper = False
        Me.cboWhere4.BackColorSet = ""
        Me.cboWhere4.DecimalPlace = 0
        Me.cboWhere4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere4.FormatText = "###,###,###.##"
        Me.cboWhere4.Fraction_Mode = False
        Me.cboWhere4.FractionType = 1
        Me.cboWhere4.HankakuOnly = False
        Me.cboWhere4.HighlightText = True
        Me.cboWhere4.Location = New System.Drawing.Point(568, 40)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = 0
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = 0
        Me.cboWhere4.TabIndex = 2004
        Me.cboWhere4.TextMode = 0
        Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.ZenkakuOnly = False
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(376, 16)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "取引先番号"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere3
        '
        Me.cboWhere3.AllowLower = False
        Me.cboWhere3.AllowNumber = False
        Me.cboWhere3.AllowUpper = False
        Me.cboWhere3.BackColorSet = ""
        Me.cboWhere3.DecimalPlace = 0
        Me.cboWhere3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere3.FormatText = "###,###,###.##"
        Me.cboWhere3.Fraction_Mode = False
        Me.cboWhere3.FractionType = 1
        Me.cboWhere3.HankakuOnly = False
        Me.cboWhere3.HighlightText = True
        Me.cboWhere3.Location = New System.Drawing.Point(392, 40)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = 0
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere3.SplitChr = ":"
        Me.cboWhere3.SplitMode = 0
        Me.cboWhere3.TabIndex = 2003
        Me.cboWhere3.TextMode = 0
        Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.ZenkakuOnly = False
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(200, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere2.TabIndex = 3
        Me.lblWhere2.Text = "最終納品先"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere2
        '
        Me.cboWhere2.AllowLower = False
        Me.cboWhere2.AllowNumber = False
        Me.cboWhere2.AllowUpper = False
        Me.cboWhere2.BackColorSet = ""
        Me.cboWhere2.DecimalPlace = 0
        Me.cboWhere2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere2.FormatText = "###,###,###.##"
        Me.cboWhere2.Fraction_Mode = False
        Me.cboWhere2.FractionType = 1
        Me.cboWhere2.HankakuOnly = False
        Me.cboWhere2.HighlightText = True
        Me.cboWhere2.Location = New System.Drawing.Point(216, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = 0
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = 0
        Me.cboWhere2.TabIndex = 2002
        Me.cboWhere2.TextMode = 0
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpList.Controls.Add(Me.GcMultiRow1)
        Me.grpList.Enabled = False
        Me.grpList.Location = New System.Drawing.Point(8, 182)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(992, 370)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        Me.grpList.Text = "明細"
        '
        'GcMultiRow1
        '
        Me.GcMultiRow1.AllowUserToAddRows = False
        Me.GcMultiRow1.AllowUserToDeleteRows = False
        Me.GcMultiRow1.AllowUserToResize = False
        Me.GcMultiRow1.AllowUserToZoom = False
        CellStyle1.BackColor = System.Drawing.Color.Khaki
        CellStyle1.TextAlign = CType(32, GrapeCity.Win.MultiRow.MultiRowContentAlignment)
        Me.GcMultiRow1.ColumnHeadersDefaultHeaderCellStyle = CellStyle1
        Me.GcMultiRow1.DataMember = "Table1"
        Me.GcMultiRow1.DataSource = Me.DataSet1
        CellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GcMultiRow1.DefaultCellStyle = CellStyle2
        Me.GcMultiRow1.Location = New System.Drawing.Point(8, 27)
        Me.GcMultiRow1.Name = "GcMultiRow1"
        Me.GcMultiRow1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcMultiRow1.Size = New System.Drawing.Size(963, 321)
        Me.GcMultiRow1.TabIndex = 0
        Me.GcMultiRow1.Template = Me.MrTmpl_List1
        Me.GcMultiRow1.Text = "GcMultiRow1"
        Me.GcMultiRow1.ValidateError = False
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ColKey1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column1"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column2"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column3"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column4"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column5"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column6"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column7"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column8"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "Column9"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "Column10"
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "Column11"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "Column12"
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "Column13"
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "Column14"
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "Column15"
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "Column16"
        '
        'DataColumn18
        '
        Me.DataColumn18.ColumnName = "Column17"
        '
        'DataColumn19
        '
        Me.DataColumn19.ColumnName = "Column18"
        '
        'DataColumn20
        '
        Me.DataColumn20.ColumnName = "Column19"
        '
        'DataColumn21
        '
        Me.DataColumn21.ColumnName = "Column20"
        '
        'GrpWhereDate
        '
        Me.GrpWhereDate.Controls.Add(Me.lblWhereDate)
        Me.GrpWhereDate.Controls.Add(Me.Label1)
        Me.GrpWhereDate.Controls.Add(Me.txtDateTo)
        Me.GrpWhereDate.Controls.Add(Me.txtDateFrom)
        Me.GrpWhereDate.Controls.Add(Me.btnSearch)
        Me.GrpWhereDate.Location = New System.Drawing.Point(40, 16)
        Me.GrpWhereDate.Name = "GrpWhereDate"
        Me.GrpWhereDate.Size = New System.Drawing.Size(904, 64)
        Me.GrpWhereDate.TabIndex = 235
        Me.GrpWhereDate.TabStop = False
        Me.GrpWhereDate.Text = "対象期間"
        '
        'lblWhereDate
        '
        Me.lblWhereDate.Location = New System.Drawing.Point(60, 26)
        Me.lblWhereDate.Name = "lblWhereDate"
        Me.lblWhereDate.Size = New System.Drawing.Size(104, 16)
        Me.lblWhereDate.TabIndex = 388
        Me.lblWhereDate.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(344, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 387
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDateTo
        '
        Me.txtDateTo.AllowLower = False
        Me.txtDateTo.AllowNumber = True
        Me.txtDateTo.AllowUpper = False
        Me.txtDateTo.BackColorSet = ""
        Me.txtDateTo.DecimalPlace = 0
        Me.txtDateTo.FormatText = "###,###,###.##"
        Me.txtDateTo.FractionMode = False
        Me.txtDateTo.FractionType = 1
        Me.txtDateTo.HankakuOnly = True
        Me.txtDateTo.HighlightText = True
        Me.txtDateTo.Location = New System.Drawing.Point(384, 24)
        Me.txtDateTo.MaxLength = 20
        Me.txtDateTo.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDateTo.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDateTo.MustBe = False
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.ObjectJpName = ""
        Me.txtDateTo.Size = New System.Drawing.Size(136, 19)
        Me.txtDateTo.TabIndex = 1
        Me.txtDateTo.TextMode = CType(2, Short)
        Me.txtDateTo.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDateTo.ZenkakuOnly = False
        '
        'txtDateFrom
        '
        Me.txtDateFrom.AllowLower = False
        Me.txtDateFrom.AllowNumber = True
        Me.txtDateFrom.AllowUpper = False
        Me.txtDateFrom.BackColorSet = ""
        Me.txtDateFrom.DecimalPlace = 0
        Me.txtDateFrom.FormatText = "###,###,###.##"
        Me.txtDateFrom.FractionMode = False
        Me.txtDateFrom.FractionType = 1
        Me.txtDateFrom.HankakuOnly = True
        Me.txtDateFrom.HighlightText = True
        Me.txtDateFrom.Location = New System.Drawing.Point(184, 24)
        Me.txtDateFrom.MaxLength = 20
        Me.txtDateFrom.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDateFrom.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDateFrom.MustBe = False
        Me.txtDateFrom.Name = "txtDateFrom"
        Me.txtDateFrom.ObjectJpName = ""
        Me.txtDateFrom.Size = New System.Drawing.Size(136, 19)
        Me.txtDateFrom.TabIndex = 0
        Me.txtDateFrom.TextMode = CType(2, Short)
        Me.txtDateFrom.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDateFrom.ZenkakuOnly = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnSearch.Location = New System.Drawing.Point(584, 24)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(96, 23)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'frmBaseListMR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1006, 612)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmBaseListMR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一覧画面"
        Me.ctlGamen.ResumeLayout(False)
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpWhereDate.ResumeLayout(False)
        Me.GrpWhereDate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents GcMultiRow1 As IT2EXECMultiRow.GcMultiRow
    Friend WithEvents MrTmpl_List1 As mrTmpl_List
    Public WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn

End Class
