Imports System
Imports System.Data
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports GrapeCity.Win.MultiRow
Imports IT2EXECMultiRow
Imports WeldeVio
Imports ZenmeRa
Imports IT2ShareInfo

Partial Public Class frmBaseDetailsMR
    Inherits System.Windows.Forms.Form

    'メモ：この手順は Windows フォーム デザイナで必要です。  
    '変更するには、Windows フォーム デザイナを使用してください。  
    'コード エディタを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseDetailsMR))
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.cboKeyNo = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtKeyNo = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblKeyNo = New System.Windows.Forms.Label
        Me.grpWhere = New System.Windows.Forms.GroupBox
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.lblListColJ = New System.Windows.Forms.Label
        Me.lblListColI = New System.Windows.Forms.Label
        Me.lblListCol4 = New System.Windows.Forms.Label
        Me.lblListCol3 = New System.Windows.Forms.Label
        Me.lblListColH = New System.Windows.Forms.Label
        Me.lblListColG = New System.Windows.Forms.Label
        Me.lblListCol2 = New System.Windows.Forms.Label
        Me.lblListColZ = New System.Windows.Forms.Label
        Me.lblListCol7 = New System.Windows.Forms.Label
        Me.lblListCol6 = New System.Windows.Forms.Label
        Me.lblListCol5 = New System.Windows.Forms.Label
        Me.lblListCol1 = New System.Windows.Forms.Label
        Me.lblListColY = New System.Windows.Forms.Label
        Me.lblListCol8 = New System.Windows.Forms.Label
        Me.lblListColX = New System.Windows.Forms.Label
        Me.lblListColW = New System.Windows.Forms.Label
        Me.lblListColV = New System.Windows.Forms.Label
        Me.lblListColU = New System.Windows.Forms.Label
        Me.lblListColT = New System.Windows.Forms.Label
        Me.lblListColS = New System.Windows.Forms.Label
        Me.lblListColF = New System.Windows.Forms.Label
        Me.lblListColR = New System.Windows.Forms.Label
        Me.lblListColP = New System.Windows.Forms.Label
        Me.lblListColN = New System.Windows.Forms.Label
        Me.lblListColE = New System.Windows.Forms.Label
        Me.lblListColQ = New System.Windows.Forms.Label
        Me.lblListColO = New System.Windows.Forms.Label
        Me.lblListColM = New System.Windows.Forms.Label
        Me.lblListColL = New System.Windows.Forms.Label
        Me.lblListColK = New System.Windows.Forms.Label
        Me.lblListColD = New System.Windows.Forms.Label
        Me.lblListColC = New System.Windows.Forms.Label
        Me.lblListColB = New System.Windows.Forms.Label
        Me.lblListColA = New System.Windows.Forms.Label
        Me.cboListCol8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListColW = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListColX = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListCol1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListColZ = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboListColY = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtListColB = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColC = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColD = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColA = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColR = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColQ = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColE = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColF = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColG = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColH = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColP = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColN = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColL = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColI = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColJ = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColK = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColM = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColO = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColS = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColU = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColT = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColV = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColW = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColX = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColZ = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListCol4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColY = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailKey = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpDetails = New System.Windows.Forms.GroupBox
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
        Me.DataColumn22 = New System.Data.DataColumn
        Me.DataColumn23 = New System.Data.DataColumn
        Me.DataColumn24 = New System.Data.DataColumn
        Me.DataColumn25 = New System.Data.DataColumn
        Me.DataColumn26 = New System.Data.DataColumn
        Me.DataColumn27 = New System.Data.DataColumn
        Me.DataColumn28 = New System.Data.DataColumn
        Me.DataColumn29 = New System.Data.DataColumn
        Me.DataColumn30 = New System.Data.DataColumn
        Me.DataColumn31 = New System.Data.DataColumn
        Me.MrTmpl_Details11 = New mrTmpl_Details1
        Me.txtTotal3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal3 = New System.Windows.Forms.Label
        Me.lblTotal2 = New System.Windows.Forms.Label
        Me.lblTotal1 = New System.Windows.Forms.Label
        Me.toolBtn1 = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.toolbtnB = New System.Windows.Forms.ToolBar
        Me.toolbtnBack = New System.Windows.Forms.ToolBarButton
        Me.toolbtnNext = New System.Windows.Forms.ToolBarButton
        Me.toolbtnRec = New System.Windows.Forms.ToolBar
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel.SuspendLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWhere.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.LightGreen
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        Me.ctlImageList.Images.SetKeyName(5, "")
        Me.ctlImageList.Images.SetKeyName(6, "")
        Me.ctlImageList.Images.SetKeyName(7, "")
        Me.ctlImageList.Images.SetKeyName(8, "")
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.cboKeyNo)
        Me.ctlPanel.Controls.Add(Me.txtKeyNo)
        Me.ctlPanel.Controls.Add(Me.picBefore)
        Me.ctlPanel.Controls.Add(Me.lblPaging)
        Me.ctlPanel.Controls.Add(Me.txtPageNow)
        Me.ctlPanel.Controls.Add(Me.picNext)
        Me.ctlPanel.Controls.Add(Me.txtPageMax)
        Me.ctlPanel.Controls.Add(Me.lblKeyNo)
        Me.ctlPanel.Controls.Add(Me.grpWhere)
        Me.ctlPanel.Controls.Add(Me.grpList)
        Me.ctlPanel.Controls.Add(Me.grpDetails)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(1002, 648)
        Me.ctlPanel.TabIndex = 0
        '
        'cboKeyNo
        '
        Me.cboKeyNo.AllowLower = False
        Me.cboKeyNo.AllowNumber = False
        Me.cboKeyNo.AllowUpper = False
        Me.cboKeyNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.cboKeyNo.BackColorSet = ""
        Me.cboKeyNo.DecimalPlace = 0
        Me.cboKeyNo.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKeyNo.FormatText = "###,###,###.##"
        Me.cboKeyNo.Fraction_Mode = False
        Me.cboKeyNo.FractionType = 1
        Me.cboKeyNo.HankakuOnly = False
        Me.cboKeyNo.HighlightText = True
        Me.cboKeyNo.Location = New System.Drawing.Point(18, 33)
        Me.cboKeyNo.MaxLength = 20
        Me.cboKeyNo.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboKeyNo.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboKeyNo.MustBe = True
        Me.cboKeyNo.Name = "cboKeyNo"
        Me.cboKeyNo.ObjectJpName = ""
        Me.cboKeyNo.PressSearchMode = 1
        Me.cboKeyNo.Size = New System.Drawing.Size(142, 29)
        Me.cboKeyNo.SplitChr = ":"
        Me.cboKeyNo.SplitMode = 0
        Me.cboKeyNo.TabIndex = 0
        Me.cboKeyNo.Text = "0"
        Me.cboKeyNo.TextMode = 0
        Me.cboKeyNo.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboKeyNo.ZenkakuOnly = False
        '
        'txtKeyNo
        '
        Me.txtKeyNo.AllowLower = False
        Me.txtKeyNo.AllowNumber = False
        Me.txtKeyNo.AllowUpper = False
        Me.txtKeyNo.BackColorSet = ""
        Me.txtKeyNo.DecimalPlace = 0
        Me.txtKeyNo.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKeyNo.FormatText = "###,###,###.##"
        Me.txtKeyNo.FractionMode = False
        Me.txtKeyNo.FractionType = 1
        Me.txtKeyNo.HankakuOnly = False
        Me.txtKeyNo.HighlightText = True
        Me.txtKeyNo.Location = New System.Drawing.Point(18, 33)
        Me.txtKeyNo.MaxLength = 20
        Me.txtKeyNo.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtKeyNo.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtKeyNo.MustBe = False
        Me.txtKeyNo.Name = "txtKeyNo"
        Me.txtKeyNo.ObjectJpName = ""
        Me.txtKeyNo.ReadOnly = True
        Me.txtKeyNo.Size = New System.Drawing.Size(142, 28)
        Me.txtKeyNo.TabIndex = 249
        Me.txtKeyNo.TextMode = 0
        Me.txtKeyNo.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKeyNo.ZenkakuOnly = False
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(808, 272)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 248
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(880, 272)
        Me.lblPaging.Name = "lblPaging"
        Me.lblPaging.Size = New System.Drawing.Size(16, 19)
        Me.lblPaging.TabIndex = 247
        Me.lblPaging.Text = "／"
        Me.lblPaging.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPaging.Visible = False
        '
        'txtPageNow
        '
        Me.txtPageNow.AllowLower = False
        Me.txtPageNow.AllowNumber = False
        Me.txtPageNow.AllowUpper = False
        Me.txtPageNow.BackColorSet = ""
        Me.txtPageNow.DecimalPlace = 0
        Me.txtPageNow.FormatText = ""
        Me.txtPageNow.FractionMode = False
        Me.txtPageNow.FractionType = 1
        Me.txtPageNow.HankakuOnly = False
        Me.txtPageNow.HighlightText = True
        Me.txtPageNow.Location = New System.Drawing.Point(848, 272)
        Me.txtPageNow.MaxLength = 100
        Me.txtPageNow.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageNow.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageNow.MustBe = False
        Me.txtPageNow.Name = "txtPageNow"
        Me.txtPageNow.ObjectJpName = ""
        Me.txtPageNow.ReadOnly = True
        Me.txtPageNow.Size = New System.Drawing.Size(32, 19)
        Me.txtPageNow.TabIndex = 246
        Me.txtPageNow.TabStop = False
        Me.txtPageNow.Text = "1"
        Me.txtPageNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageNow.TextMode = 1
        Me.txtPageNow.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(936, 272)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(32, 16)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNext.TabIndex = 245
        Me.picNext.TabStop = False
        Me.picNext.Visible = False
        '
        'txtPageMax
        '
        Me.txtPageMax.AllowLower = False
        Me.txtPageMax.AllowNumber = False
        Me.txtPageMax.AllowUpper = False
        Me.txtPageMax.BackColorSet = ""
        Me.txtPageMax.DecimalPlace = 0
        Me.txtPageMax.FormatText = ""
        Me.txtPageMax.FractionMode = False
        Me.txtPageMax.FractionType = 1
        Me.txtPageMax.HankakuOnly = False
        Me.txtPageMax.HighlightText = True
        Me.txtPageMax.Location = New System.Drawing.Point(896, 272)
        Me.txtPageMax.MaxLength = 1000
        Me.txtPageMax.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageMax.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageMax.MustBe = False
        Me.txtPageMax.Name = "txtPageMax"
        Me.txtPageMax.ObjectJpName = ""
        Me.txtPageMax.ReadOnly = True
        Me.txtPageMax.Size = New System.Drawing.Size(32, 19)
        Me.txtPageMax.TabIndex = 244
        Me.txtPageMax.TabStop = False
        Me.txtPageMax.Text = "1"
        Me.txtPageMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageMax.TextMode = 1
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'lblKeyNo
        '
        Me.lblKeyNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblKeyNo.Location = New System.Drawing.Point(16, 8)
        Me.lblKeyNo.Name = "lblKeyNo"
        Me.lblKeyNo.Size = New System.Drawing.Size(100, 23)
        Me.lblKeyNo.TabIndex = 3
        Me.lblKeyNo.Text = "取引番号"
        Me.lblKeyNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpWhere
        '
        Me.grpWhere.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpWhere.Controls.Add(Me.lblWhere4)
        Me.grpWhere.Controls.Add(Me.cboWhere4)
        Me.grpWhere.Controls.Add(Me.lblWhere3)
        Me.grpWhere.Controls.Add(Me.lblWhere2)
        Me.grpWhere.Controls.Add(Me.cboWhere3)
        Me.grpWhere.Controls.Add(Me.cboWhere2)
        Me.grpWhere.Controls.Add(Me.cboWhere1)
        Me.grpWhere.Controls.Add(Me.lblWhere1)
        Me.grpWhere.Location = New System.Drawing.Point(224, 8)
        Me.grpWhere.Name = "grpWhere"
        Me.grpWhere.Size = New System.Drawing.Size(744, 72)
        Me.grpWhere.TabIndex = 0
        Me.grpWhere.TabStop = False
        Me.grpWhere.Text = "取引番号絞込条件"
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(512, 16)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(100, 23)
        Me.lblWhere4.TabIndex = 7
        Me.lblWhere4.Text = "条件４"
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
        Me.cboWhere4.Location = New System.Drawing.Point(512, 40)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = 0
        Me.cboWhere4.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = 1
        Me.cboWhere4.TabIndex = 4
        Me.cboWhere4.TextMode = 0
        Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.ZenkakuOnly = False
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(352, 16)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(100, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "条件３"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(192, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(100, 23)
        Me.lblWhere2.TabIndex = 4
        Me.lblWhere2.Text = "納品先"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.cboWhere3.Location = New System.Drawing.Point(352, 40)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = 0
        Me.cboWhere3.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere3.SplitChr = ":"
        Me.cboWhere3.SplitMode = 0
        Me.cboWhere3.TabIndex = 3
        Me.cboWhere3.TextMode = 0
        Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.ZenkakuOnly = False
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
        Me.cboWhere2.Location = New System.Drawing.Point(192, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = 0
        Me.cboWhere2.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = 1
        Me.cboWhere2.TabIndex = 2
        Me.cboWhere2.TextMode = 0
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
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
        Me.cboWhere1.Location = New System.Drawing.Point(32, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = 0
        Me.cboWhere1.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = 0
        Me.cboWhere1.TabIndex = 1
        Me.cboWhere1.TextMode = 0
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(32, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(100, 23)
        Me.lblWhere1.TabIndex = 0
        Me.lblWhere1.Text = "納品日"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpList.Controls.Add(Me.lblListColJ)
        Me.grpList.Controls.Add(Me.lblListColI)
        Me.grpList.Controls.Add(Me.lblListCol4)
        Me.grpList.Controls.Add(Me.lblListCol3)
        Me.grpList.Controls.Add(Me.lblListColH)
        Me.grpList.Controls.Add(Me.lblListColG)
        Me.grpList.Controls.Add(Me.lblListCol2)
        Me.grpList.Controls.Add(Me.lblListColZ)
        Me.grpList.Controls.Add(Me.lblListCol7)
        Me.grpList.Controls.Add(Me.lblListCol6)
        Me.grpList.Controls.Add(Me.lblListCol5)
        Me.grpList.Controls.Add(Me.lblListCol1)
        Me.grpList.Controls.Add(Me.lblListColY)
        Me.grpList.Controls.Add(Me.lblListCol8)
        Me.grpList.Controls.Add(Me.lblListColX)
        Me.grpList.Controls.Add(Me.lblListColW)
        Me.grpList.Controls.Add(Me.lblListColV)
        Me.grpList.Controls.Add(Me.lblListColU)
        Me.grpList.Controls.Add(Me.lblListColT)
        Me.grpList.Controls.Add(Me.lblListColS)
        Me.grpList.Controls.Add(Me.lblListColF)
        Me.grpList.Controls.Add(Me.lblListColR)
        Me.grpList.Controls.Add(Me.lblListColP)
        Me.grpList.Controls.Add(Me.lblListColN)
        Me.grpList.Controls.Add(Me.lblListColE)
        Me.grpList.Controls.Add(Me.lblListColQ)
        Me.grpList.Controls.Add(Me.lblListColO)
        Me.grpList.Controls.Add(Me.lblListColM)
        Me.grpList.Controls.Add(Me.lblListColL)
        Me.grpList.Controls.Add(Me.lblListColK)
        Me.grpList.Controls.Add(Me.lblListColD)
        Me.grpList.Controls.Add(Me.lblListColC)
        Me.grpList.Controls.Add(Me.lblListColB)
        Me.grpList.Controls.Add(Me.lblListColA)
        Me.grpList.Controls.Add(Me.cboListCol8)
        Me.grpList.Controls.Add(Me.cboListColW)
        Me.grpList.Controls.Add(Me.cboListColX)
        Me.grpList.Controls.Add(Me.cboListCol2)
        Me.grpList.Controls.Add(Me.cboListCol7)
        Me.grpList.Controls.Add(Me.cboListCol6)
        Me.grpList.Controls.Add(Me.cboListCol5)
        Me.grpList.Controls.Add(Me.cboListCol4)
        Me.grpList.Controls.Add(Me.cboListCol3)
        Me.grpList.Controls.Add(Me.cboListCol1)
        Me.grpList.Controls.Add(Me.cboListColZ)
        Me.grpList.Controls.Add(Me.cboListColY)
        Me.grpList.Controls.Add(Me.txtListColB)
        Me.grpList.Controls.Add(Me.txtListColC)
        Me.grpList.Controls.Add(Me.txtListColD)
        Me.grpList.Controls.Add(Me.txtListColA)
        Me.grpList.Controls.Add(Me.txtListColR)
        Me.grpList.Controls.Add(Me.txtListColQ)
        Me.grpList.Controls.Add(Me.txtListColE)
        Me.grpList.Controls.Add(Me.txtListColF)
        Me.grpList.Controls.Add(Me.txtListColG)
        Me.grpList.Controls.Add(Me.txtListColH)
        Me.grpList.Controls.Add(Me.txtListColP)
        Me.grpList.Controls.Add(Me.txtListColN)
        Me.grpList.Controls.Add(Me.txtListColL)
        Me.grpList.Controls.Add(Me.txtListColI)
        Me.grpList.Controls.Add(Me.txtListColJ)
        Me.grpList.Controls.Add(Me.txtListColK)
        Me.grpList.Controls.Add(Me.txtListColM)
        Me.grpList.Controls.Add(Me.txtListColO)
        Me.grpList.Controls.Add(Me.txtListColS)
        Me.grpList.Controls.Add(Me.txtListColU)
        Me.grpList.Controls.Add(Me.txtListColT)
        Me.grpList.Controls.Add(Me.txtListColV)
        Me.grpList.Controls.Add(Me.txtListCol6)
        Me.grpList.Controls.Add(Me.txtListCol5)
        Me.grpList.Controls.Add(Me.txtListCol7)
        Me.grpList.Controls.Add(Me.txtListCol8)
        Me.grpList.Controls.Add(Me.txtListCol2)
        Me.grpList.Controls.Add(Me.txtListColW)
        Me.grpList.Controls.Add(Me.txtListColX)
        Me.grpList.Controls.Add(Me.txtListColZ)
        Me.grpList.Controls.Add(Me.txtListCol1)
        Me.grpList.Controls.Add(Me.txtListCol3)
        Me.grpList.Controls.Add(Me.txtListCol4)
        Me.grpList.Controls.Add(Me.txtListColY)
        Me.grpList.Controls.Add(Me.txtDetailKey)
        Me.grpList.Location = New System.Drawing.Point(8, 83)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(975, 184)
        Me.grpList.TabIndex = 1
        Me.grpList.TabStop = False
        Me.grpList.Text = "取引情報"
        '
        'lblListColJ
        '
        Me.lblListColJ.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColJ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColJ.Location = New System.Drawing.Point(410, 43)
        Me.lblListColJ.Name = "lblListColJ"
        Me.lblListColJ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColJ.TabIndex = 584
        Me.lblListColJ.Text = "通過在庫区分"
        Me.lblListColJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColI
        '
        Me.lblListColI.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColI.Location = New System.Drawing.Point(410, 24)
        Me.lblListColI.Name = "lblListColI"
        Me.lblListColI.Size = New System.Drawing.Size(100, 19)
        Me.lblListColI.TabIndex = 583
        Me.lblListColI.Text = "納品経路"
        Me.lblListColI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol4
        '
        Me.lblListCol4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol4.Location = New System.Drawing.Point(510, 121)
        Me.lblListCol4.Name = "lblListCol4"
        Me.lblListCol4.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol4.TabIndex = 578
        Me.lblListCol4.Text = "税区分"
        Me.lblListCol4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol3
        '
        Me.lblListCol3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol3.Location = New System.Drawing.Point(510, 102)
        Me.lblListCol3.Name = "lblListCol3"
        Me.lblListCol3.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol3.TabIndex = 577
        Me.lblListCol3.Text = "処理種別"
        Me.lblListCol3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColH
        '
        Me.lblListColH.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColH.Location = New System.Drawing.Point(310, 43)
        Me.lblListColH.Name = "lblListColH"
        Me.lblListColH.Size = New System.Drawing.Size(100, 19)
        Me.lblListColH.TabIndex = 572
        Me.lblListColH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColG
        '
        Me.lblListColG.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColG.Location = New System.Drawing.Point(310, 24)
        Me.lblListColG.Name = "lblListColG"
        Me.lblListColG.Size = New System.Drawing.Size(100, 19)
        Me.lblListColG.TabIndex = 571
        Me.lblListColG.Text = "支払法人コード"
        Me.lblListColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol2
        '
        Me.lblListCol2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol2.Location = New System.Drawing.Point(410, 121)
        Me.lblListCol2.Name = "lblListCol2"
        Me.lblListCol2.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol2.TabIndex = 77
        Me.lblListCol2.Text = "納品区分"
        Me.lblListCol2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColZ
        '
        Me.lblListColZ.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColZ.Location = New System.Drawing.Point(310, 121)
        Me.lblListColZ.Name = "lblListColZ"
        Me.lblListColZ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColZ.TabIndex = 76
        Me.lblListColZ.Text = "商品区分"
        Me.lblListColZ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol7
        '
        Me.lblListCol7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol7.Location = New System.Drawing.Point(850, 102)
        Me.lblListCol7.Name = "lblListCol7"
        Me.lblListCol7.Size = New System.Drawing.Size(110, 19)
        Me.lblListCol7.TabIndex = 75
        Me.lblListCol7.Text = "酒区分"
        Me.lblListCol7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol6
        '
        Me.lblListCol6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol6.Location = New System.Drawing.Point(730, 102)
        Me.lblListCol6.Name = "lblListCol6"
        Me.lblListCol6.Size = New System.Drawing.Size(120, 19)
        Me.lblListCol6.TabIndex = 74
        Me.lblListCol6.Text = "配送温度区分"
        Me.lblListCol6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol5
        '
        Me.lblListCol5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol5.Location = New System.Drawing.Point(610, 102)
        Me.lblListCol5.Name = "lblListCol5"
        Me.lblListCol5.Size = New System.Drawing.Size(120, 19)
        Me.lblListCol5.TabIndex = 73
        Me.lblListCol5.Text = "ＰＢ区分"
        Me.lblListCol5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol1
        '
        Me.lblListCol1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol1.Location = New System.Drawing.Point(410, 102)
        Me.lblListCol1.Name = "lblListCol1"
        Me.lblListCol1.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol1.TabIndex = 72
        Me.lblListCol1.Text = "便№"
        Me.lblListCol1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColY
        '
        Me.lblListColY.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColY.Location = New System.Drawing.Point(310, 102)
        Me.lblListColY.Name = "lblListColY"
        Me.lblListColY.Size = New System.Drawing.Size(100, 19)
        Me.lblListColY.TabIndex = 71
        Me.lblListColY.Text = "発注区分"
        Me.lblListColY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol8
        '
        Me.lblListCol8.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListCol8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListCol8.Location = New System.Drawing.Point(610, 121)
        Me.lblListCol8.Name = "lblListCol8"
        Me.lblListCol8.Size = New System.Drawing.Size(350, 19)
        Me.lblListCol8.TabIndex = 70
        Me.lblListCol8.Text = "自由使用欄"
        Me.lblListCol8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColX
        '
        Me.lblListColX.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColX.Location = New System.Drawing.Point(210, 121)
        Me.lblListColX.Name = "lblListColX"
        Me.lblListColX.Size = New System.Drawing.Size(100, 19)
        Me.lblListColX.TabIndex = 69
        Me.lblListColX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColW
        '
        Me.lblListColW.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColW.Location = New System.Drawing.Point(210, 102)
        Me.lblListColW.Name = "lblListColW"
        Me.lblListColW.Size = New System.Drawing.Size(100, 19)
        Me.lblListColW.TabIndex = 68
        Me.lblListColW.Text = "発注日"
        Me.lblListColW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColV
        '
        Me.lblListColV.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColV.Location = New System.Drawing.Point(110, 121)
        Me.lblListColV.Name = "lblListColV"
        Me.lblListColV.Size = New System.Drawing.Size(100, 19)
        Me.lblListColV.TabIndex = 67
        Me.lblListColV.Text = "最終納品日"
        Me.lblListColV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColU
        '
        Me.lblListColU.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColU.Location = New System.Drawing.Point(110, 102)
        Me.lblListColU.Name = "lblListColU"
        Me.lblListColU.Size = New System.Drawing.Size(100, 19)
        Me.lblListColU.TabIndex = 66
        Me.lblListColU.Text = "直接納品日"
        Me.lblListColU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColT
        '
        Me.lblListColT.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColT.Location = New System.Drawing.Point(10, 121)
        Me.lblListColT.Name = "lblListColT"
        Me.lblListColT.Size = New System.Drawing.Size(100, 19)
        Me.lblListColT.TabIndex = 65
        Me.lblListColT.Text = "商品分類（中）"
        Me.lblListColT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColS
        '
        Me.lblListColS.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColS.Location = New System.Drawing.Point(10, 102)
        Me.lblListColS.Name = "lblListColS"
        Me.lblListColS.Size = New System.Drawing.Size(100, 19)
        Me.lblListColS.TabIndex = 64
        Me.lblListColS.Text = "商品分類（大）"
        Me.lblListColS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColF
        '
        Me.lblListColF.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColF.Location = New System.Drawing.Point(210, 43)
        Me.lblListColF.Name = "lblListColF"
        Me.lblListColF.Size = New System.Drawing.Size(100, 19)
        Me.lblListColF.TabIndex = 63
        Me.lblListColF.Text = "発注者名"
        Me.lblListColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColR
        '
        Me.lblListColR.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColR.Location = New System.Drawing.Point(860, 43)
        Me.lblListColR.Name = "lblListColR"
        Me.lblListColR.Size = New System.Drawing.Size(100, 19)
        Me.lblListColR.TabIndex = 62
        Me.lblListColR.Text = "陳列場所名称"
        Me.lblListColR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColP
        '
        Me.lblListColP.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColP.Location = New System.Drawing.Point(750, 43)
        Me.lblListColP.Name = "lblListColP"
        Me.lblListColP.Size = New System.Drawing.Size(110, 19)
        Me.lblListColP.TabIndex = 61
        Me.lblListColP.Text = "計上部署名称"
        Me.lblListColP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColN
        '
        Me.lblListColN.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColN.Location = New System.Drawing.Point(630, 43)
        Me.lblListColN.Name = "lblListColN"
        Me.lblListColN.Size = New System.Drawing.Size(120, 19)
        Me.lblListColN.TabIndex = 60
        Me.lblListColN.Text = "直接納品先名称"
        Me.lblListColN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColE
        '
        Me.lblListColE.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColE.Location = New System.Drawing.Point(210, 24)
        Me.lblListColE.Name = "lblListColE"
        Me.lblListColE.Size = New System.Drawing.Size(100, 19)
        Me.lblListColE.TabIndex = 59
        Me.lblListColE.Text = "発注者コード"
        Me.lblListColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColQ
        '
        Me.lblListColQ.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColQ.Location = New System.Drawing.Point(860, 24)
        Me.lblListColQ.Name = "lblListColQ"
        Me.lblListColQ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColQ.TabIndex = 58
        Me.lblListColQ.Text = "陳列場所コード"
        Me.lblListColQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColO
        '
        Me.lblListColO.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColO.Location = New System.Drawing.Point(750, 24)
        Me.lblListColO.Name = "lblListColO"
        Me.lblListColO.Size = New System.Drawing.Size(110, 19)
        Me.lblListColO.TabIndex = 57
        Me.lblListColO.Text = "計上部署コード"
        Me.lblListColO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColM
        '
        Me.lblListColM.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColM.Location = New System.Drawing.Point(630, 24)
        Me.lblListColM.Name = "lblListColM"
        Me.lblListColM.Size = New System.Drawing.Size(120, 19)
        Me.lblListColM.TabIndex = 56
        Me.lblListColM.Text = "直接納品先コード"
        Me.lblListColM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColL
        '
        Me.lblListColL.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColL.Location = New System.Drawing.Point(510, 43)
        Me.lblListColL.Name = "lblListColL"
        Me.lblListColL.Size = New System.Drawing.Size(120, 19)
        Me.lblListColL.TabIndex = 55
        Me.lblListColL.Text = "最終納品先名称"
        Me.lblListColL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColK
        '
        Me.lblListColK.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColK.Location = New System.Drawing.Point(510, 24)
        Me.lblListColK.Name = "lblListColK"
        Me.lblListColK.Size = New System.Drawing.Size(120, 19)
        Me.lblListColK.TabIndex = 54
        Me.lblListColK.Text = "最終納品先コード"
        Me.lblListColK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColD
        '
        Me.lblListColD.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColD.Location = New System.Drawing.Point(110, 43)
        Me.lblListColD.Name = "lblListColD"
        Me.lblListColD.Size = New System.Drawing.Size(100, 19)
        Me.lblListColD.TabIndex = 53
        Me.lblListColD.Text = "枝番"
        Me.lblListColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColC
        '
        Me.lblListColC.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColC.Location = New System.Drawing.Point(110, 24)
        Me.lblListColC.Name = "lblListColC"
        Me.lblListColC.Size = New System.Drawing.Size(100, 19)
        Me.lblListColC.TabIndex = 52
        Me.lblListColC.Text = "出荷先コード"
        Me.lblListColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColB
        '
        Me.lblListColB.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColB.Location = New System.Drawing.Point(10, 43)
        Me.lblListColB.Name = "lblListColB"
        Me.lblListColB.Size = New System.Drawing.Size(100, 19)
        Me.lblListColB.TabIndex = 51
        Me.lblListColB.Text = "取引先名称"
        Me.lblListColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColA
        '
        Me.lblListColA.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblListColA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListColA.Location = New System.Drawing.Point(10, 24)
        Me.lblListColA.Name = "lblListColA"
        Me.lblListColA.Size = New System.Drawing.Size(100, 19)
        Me.lblListColA.TabIndex = 50
        Me.lblListColA.Text = "取引先コード"
        Me.lblListColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboListCol8
        '
        Me.cboListCol8.AllowLower = False
        Me.cboListCol8.AllowNumber = False
        Me.cboListCol8.AllowUpper = False
        Me.cboListCol8.BackColorSet = ""
        Me.cboListCol8.DecimalPlace = 0
        Me.cboListCol8.FormatText = "###,###,###.##"
        Me.cboListCol8.Fraction_Mode = False
        Me.cboListCol8.FractionType = 1
        Me.cboListCol8.HankakuOnly = False
        Me.cboListCol8.HighlightText = True
        Me.cboListCol8.Location = New System.Drawing.Point(610, 160)
        Me.cboListCol8.MaxLength = 20
        Me.cboListCol8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol8.MustBe = False
        Me.cboListCol8.Name = "cboListCol8"
        Me.cboListCol8.ObjectJpName = ""
        Me.cboListCol8.PressSearchMode = 0
        Me.cboListCol8.Size = New System.Drawing.Size(350, 20)
        Me.cboListCol8.SplitChr = ":"
        Me.cboListCol8.SplitMode = 0
        Me.cboListCol8.TabIndex = 78
        Me.cboListCol8.Text = "0"
        Me.cboListCol8.TextMode = 0
        Me.cboListCol8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol8.Visible = False
        Me.cboListCol8.ZenkakuOnly = False
        '
        'cboListColW
        '
        Me.cboListColW.AllowLower = False
        Me.cboListColW.AllowNumber = False
        Me.cboListColW.AllowUpper = False
        Me.cboListColW.BackColorSet = ""
        Me.cboListColW.DecimalPlace = 0
        Me.cboListColW.FormatText = "###,###,###.##"
        Me.cboListColW.Fraction_Mode = False
        Me.cboListColW.FractionType = 1
        Me.cboListColW.HankakuOnly = False
        Me.cboListColW.HighlightText = True
        Me.cboListColW.Location = New System.Drawing.Point(210, 140)
        Me.cboListColW.MaxLength = 20
        Me.cboListColW.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColW.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColW.MustBe = False
        Me.cboListColW.Name = "cboListColW"
        Me.cboListColW.ObjectJpName = ""
        Me.cboListColW.PressSearchMode = 0
        Me.cboListColW.Size = New System.Drawing.Size(100, 20)
        Me.cboListColW.SplitChr = ":"
        Me.cboListColW.SplitMode = 0
        Me.cboListColW.TabIndex = 56
        Me.cboListColW.Text = "0"
        Me.cboListColW.TextMode = 0
        Me.cboListColW.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColW.Visible = False
        Me.cboListColW.ZenkakuOnly = False
        '
        'cboListColX
        '
        Me.cboListColX.AllowLower = False
        Me.cboListColX.AllowNumber = False
        Me.cboListColX.AllowUpper = False
        Me.cboListColX.BackColorSet = ""
        Me.cboListColX.DecimalPlace = 0
        Me.cboListColX.FormatText = "###,###,###.##"
        Me.cboListColX.Fraction_Mode = False
        Me.cboListColX.FractionType = 1
        Me.cboListColX.HankakuOnly = False
        Me.cboListColX.HighlightText = True
        Me.cboListColX.Location = New System.Drawing.Point(210, 160)
        Me.cboListColX.MaxLength = 20
        Me.cboListColX.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColX.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColX.MustBe = False
        Me.cboListColX.Name = "cboListColX"
        Me.cboListColX.ObjectJpName = ""
        Me.cboListColX.PressSearchMode = 0
        Me.cboListColX.Size = New System.Drawing.Size(100, 20)
        Me.cboListColX.SplitChr = ":"
        Me.cboListColX.SplitMode = 0
        Me.cboListColX.TabIndex = 58
        Me.cboListColX.Text = "0"
        Me.cboListColX.TextMode = 0
        Me.cboListColX.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColX.Visible = False
        Me.cboListColX.ZenkakuOnly = False
        '
        'cboListCol2
        '
        Me.cboListCol2.AllowLower = False
        Me.cboListCol2.AllowNumber = False
        Me.cboListCol2.AllowUpper = False
        Me.cboListCol2.BackColorSet = ""
        Me.cboListCol2.DecimalPlace = 0
        Me.cboListCol2.FormatText = "###,###,###.##"
        Me.cboListCol2.Fraction_Mode = False
        Me.cboListCol2.FractionType = 1
        Me.cboListCol2.HankakuOnly = False
        Me.cboListCol2.HighlightText = True
        Me.cboListCol2.Location = New System.Drawing.Point(410, 160)
        Me.cboListCol2.MaxLength = 20
        Me.cboListCol2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol2.MustBe = False
        Me.cboListCol2.Name = "cboListCol2"
        Me.cboListCol2.ObjectJpName = ""
        Me.cboListCol2.PressSearchMode = 0
        Me.cboListCol2.Size = New System.Drawing.Size(100, 20)
        Me.cboListCol2.SplitChr = ":"
        Me.cboListCol2.SplitMode = 0
        Me.cboListCol2.TabIndex = 66
        Me.cboListCol2.Text = "0"
        Me.cboListCol2.TextMode = 0
        Me.cboListCol2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol2.Visible = False
        Me.cboListCol2.ZenkakuOnly = False
        '
        'cboListCol7
        '
        Me.cboListCol7.AllowLower = False
        Me.cboListCol7.AllowNumber = False
        Me.cboListCol7.AllowUpper = False
        Me.cboListCol7.BackColorSet = ""
        Me.cboListCol7.DecimalPlace = 0
        Me.cboListCol7.FormatText = "###,###,###.##"
        Me.cboListCol7.Fraction_Mode = False
        Me.cboListCol7.FractionType = 1
        Me.cboListCol7.HankakuOnly = False
        Me.cboListCol7.HighlightText = True
        Me.cboListCol7.Location = New System.Drawing.Point(850, 140)
        Me.cboListCol7.MaxLength = 20
        Me.cboListCol7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol7.MustBe = False
        Me.cboListCol7.Name = "cboListCol7"
        Me.cboListCol7.ObjectJpName = ""
        Me.cboListCol7.PressSearchMode = 0
        Me.cboListCol7.Size = New System.Drawing.Size(110, 20)
        Me.cboListCol7.SplitChr = ":"
        Me.cboListCol7.SplitMode = 0
        Me.cboListCol7.TabIndex = 76
        Me.cboListCol7.Text = "0"
        Me.cboListCol7.TextMode = 0
        Me.cboListCol7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol7.Visible = False
        Me.cboListCol7.ZenkakuOnly = False
        '
        'cboListCol6
        '
        Me.cboListCol6.AllowLower = False
        Me.cboListCol6.AllowNumber = False
        Me.cboListCol6.AllowUpper = False
        Me.cboListCol6.BackColorSet = ""
        Me.cboListCol6.DecimalPlace = 0
        Me.cboListCol6.FormatText = "###,###,###.##"
        Me.cboListCol6.Fraction_Mode = False
        Me.cboListCol6.FractionType = 1
        Me.cboListCol6.HankakuOnly = False
        Me.cboListCol6.HighlightText = True
        Me.cboListCol6.Location = New System.Drawing.Point(730, 140)
        Me.cboListCol6.MaxLength = 20
        Me.cboListCol6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol6.MustBe = False
        Me.cboListCol6.Name = "cboListCol6"
        Me.cboListCol6.ObjectJpName = ""
        Me.cboListCol6.PressSearchMode = 0
        Me.cboListCol6.Size = New System.Drawing.Size(120, 20)
        Me.cboListCol6.SplitChr = ":"
        Me.cboListCol6.SplitMode = 0
        Me.cboListCol6.TabIndex = 74
        Me.cboListCol6.Text = "0"
        Me.cboListCol6.TextMode = 0
        Me.cboListCol6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol6.Visible = False
        Me.cboListCol6.ZenkakuOnly = False
        '
        'cboListCol5
        '
        Me.cboListCol5.AllowLower = False
        Me.cboListCol5.AllowNumber = False
        Me.cboListCol5.AllowUpper = False
        Me.cboListCol5.BackColorSet = ""
        Me.cboListCol5.DecimalPlace = 0
        Me.cboListCol5.FormatText = "###,###,###.##"
        Me.cboListCol5.Fraction_Mode = False
        Me.cboListCol5.FractionType = 1
        Me.cboListCol5.HankakuOnly = False
        Me.cboListCol5.HighlightText = True
        Me.cboListCol5.Location = New System.Drawing.Point(610, 140)
        Me.cboListCol5.MaxLength = 20
        Me.cboListCol5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol5.MustBe = False
        Me.cboListCol5.Name = "cboListCol5"
        Me.cboListCol5.ObjectJpName = ""
        Me.cboListCol5.PressSearchMode = 0
        Me.cboListCol5.Size = New System.Drawing.Size(120, 20)
        Me.cboListCol5.SplitChr = ":"
        Me.cboListCol5.SplitMode = 0
        Me.cboListCol5.TabIndex = 72
        Me.cboListCol5.Text = "0"
        Me.cboListCol5.TextMode = 0
        Me.cboListCol5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol5.Visible = False
        Me.cboListCol5.ZenkakuOnly = False
        '
        'cboListCol4
        '
        Me.cboListCol4.AllowLower = False
        Me.cboListCol4.AllowNumber = False
        Me.cboListCol4.AllowUpper = False
        Me.cboListCol4.BackColorSet = ""
        Me.cboListCol4.DecimalPlace = 0
        Me.cboListCol4.FormatText = "###,###,###.##"
        Me.cboListCol4.Fraction_Mode = False
        Me.cboListCol4.FractionType = 1
        Me.cboListCol4.HankakuOnly = False
        Me.cboListCol4.HighlightText = True
        Me.cboListCol4.Location = New System.Drawing.Point(510, 160)
        Me.cboListCol4.MaxLength = 20
        Me.cboListCol4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol4.MustBe = False
        Me.cboListCol4.Name = "cboListCol4"
        Me.cboListCol4.ObjectJpName = ""
        Me.cboListCol4.PressSearchMode = 0
        Me.cboListCol4.Size = New System.Drawing.Size(100, 20)
        Me.cboListCol4.SplitChr = ":"
        Me.cboListCol4.SplitMode = 0
        Me.cboListCol4.TabIndex = 70
        Me.cboListCol4.Text = "0"
        Me.cboListCol4.TextMode = 0
        Me.cboListCol4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol4.Visible = False
        Me.cboListCol4.ZenkakuOnly = False
        '
        'cboListCol3
        '
        Me.cboListCol3.AllowLower = False
        Me.cboListCol3.AllowNumber = False
        Me.cboListCol3.AllowUpper = False
        Me.cboListCol3.BackColorSet = ""
        Me.cboListCol3.DecimalPlace = 0
        Me.cboListCol3.FormatText = "###,###,###.##"
        Me.cboListCol3.Fraction_Mode = False
        Me.cboListCol3.FractionType = 1
        Me.cboListCol3.HankakuOnly = False
        Me.cboListCol3.HighlightText = True
        Me.cboListCol3.Location = New System.Drawing.Point(510, 140)
        Me.cboListCol3.MaxLength = 20
        Me.cboListCol3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol3.MustBe = False
        Me.cboListCol3.Name = "cboListCol3"
        Me.cboListCol3.ObjectJpName = ""
        Me.cboListCol3.PressSearchMode = 0
        Me.cboListCol3.Size = New System.Drawing.Size(100, 20)
        Me.cboListCol3.SplitChr = ":"
        Me.cboListCol3.SplitMode = 0
        Me.cboListCol3.TabIndex = 68
        Me.cboListCol3.Text = "0"
        Me.cboListCol3.TextMode = 0
        Me.cboListCol3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol3.Visible = False
        Me.cboListCol3.ZenkakuOnly = False
        '
        'cboListCol1
        '
        Me.cboListCol1.AllowLower = False
        Me.cboListCol1.AllowNumber = False
        Me.cboListCol1.AllowUpper = False
        Me.cboListCol1.BackColorSet = ""
        Me.cboListCol1.DecimalPlace = 0
        Me.cboListCol1.FormatText = "###,###,###.##"
        Me.cboListCol1.Fraction_Mode = False
        Me.cboListCol1.FractionType = 1
        Me.cboListCol1.HankakuOnly = False
        Me.cboListCol1.HighlightText = True
        Me.cboListCol1.Location = New System.Drawing.Point(410, 140)
        Me.cboListCol1.MaxLength = 20
        Me.cboListCol1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol1.MustBe = False
        Me.cboListCol1.Name = "cboListCol1"
        Me.cboListCol1.ObjectJpName = ""
        Me.cboListCol1.PressSearchMode = 0
        Me.cboListCol1.Size = New System.Drawing.Size(100, 20)
        Me.cboListCol1.SplitChr = ":"
        Me.cboListCol1.SplitMode = 0
        Me.cboListCol1.TabIndex = 64
        Me.cboListCol1.Text = "0"
        Me.cboListCol1.TextMode = 0
        Me.cboListCol1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol1.Visible = False
        Me.cboListCol1.ZenkakuOnly = False
        '
        'cboListColZ
        '
        Me.cboListColZ.AllowLower = False
        Me.cboListColZ.AllowNumber = False
        Me.cboListColZ.AllowUpper = False
        Me.cboListColZ.BackColorSet = ""
        Me.cboListColZ.DecimalPlace = 0
        Me.cboListColZ.FormatText = "###,###,###.##"
        Me.cboListColZ.Fraction_Mode = False
        Me.cboListColZ.FractionType = 1
        Me.cboListColZ.HankakuOnly = False
        Me.cboListColZ.HighlightText = True
        Me.cboListColZ.Location = New System.Drawing.Point(310, 160)
        Me.cboListColZ.MaxLength = 20
        Me.cboListColZ.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColZ.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColZ.MustBe = False
        Me.cboListColZ.Name = "cboListColZ"
        Me.cboListColZ.ObjectJpName = ""
        Me.cboListColZ.PressSearchMode = 0
        Me.cboListColZ.Size = New System.Drawing.Size(100, 20)
        Me.cboListColZ.SplitChr = ":"
        Me.cboListColZ.SplitMode = 0
        Me.cboListColZ.TabIndex = 62
        Me.cboListColZ.Text = "0"
        Me.cboListColZ.TextMode = 0
        Me.cboListColZ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColZ.Visible = False
        Me.cboListColZ.ZenkakuOnly = False
        '
        'cboListColY
        '
        Me.cboListColY.AllowLower = False
        Me.cboListColY.AllowNumber = False
        Me.cboListColY.AllowUpper = False
        Me.cboListColY.BackColorSet = ""
        Me.cboListColY.DecimalPlace = 0
        Me.cboListColY.FormatText = "###,###,###.##"
        Me.cboListColY.Fraction_Mode = False
        Me.cboListColY.FractionType = 1
        Me.cboListColY.HankakuOnly = False
        Me.cboListColY.HighlightText = True
        Me.cboListColY.Location = New System.Drawing.Point(310, 140)
        Me.cboListColY.MaxLength = 20
        Me.cboListColY.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColY.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColY.MustBe = False
        Me.cboListColY.Name = "cboListColY"
        Me.cboListColY.ObjectJpName = ""
        Me.cboListColY.PressSearchMode = 0
        Me.cboListColY.Size = New System.Drawing.Size(100, 20)
        Me.cboListColY.SplitChr = ":"
        Me.cboListColY.SplitMode = 0
        Me.cboListColY.TabIndex = 60
        Me.cboListColY.Text = "0"
        Me.cboListColY.TextMode = 0
        Me.cboListColY.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColY.Visible = False
        Me.cboListColY.ZenkakuOnly = False
        '
        'txtListColB
        '
        Me.txtListColB.AllowLower = False
        Me.txtListColB.AllowNumber = False
        Me.txtListColB.AllowUpper = False
        Me.txtListColB.BackColorSet = ""
        Me.txtListColB.DecimalPlace = 0
        Me.txtListColB.FormatText = "###,###,###.##"
        Me.txtListColB.FractionMode = False
        Me.txtListColB.FractionType = 1
        Me.txtListColB.HankakuOnly = False
        Me.txtListColB.HighlightText = True
        Me.txtListColB.Location = New System.Drawing.Point(10, 82)
        Me.txtListColB.MaxLength = 20
        Me.txtListColB.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColB.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColB.MustBe = False
        Me.txtListColB.Name = "txtListColB"
        Me.txtListColB.ObjectJpName = ""
        Me.txtListColB.ReadOnly = True
        Me.txtListColB.Size = New System.Drawing.Size(100, 19)
        Me.txtListColB.TabIndex = 13
        Me.txtListColB.TextMode = 0
        Me.txtListColB.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColB.ZenkakuOnly = False
        '
        'txtListColC
        '
        Me.txtListColC.AllowLower = False
        Me.txtListColC.AllowNumber = False
        Me.txtListColC.AllowUpper = False
        Me.txtListColC.BackColorSet = ""
        Me.txtListColC.DecimalPlace = 0
        Me.txtListColC.FormatText = "###,###,###.##"
        Me.txtListColC.FractionMode = False
        Me.txtListColC.FractionType = 1
        Me.txtListColC.HankakuOnly = False
        Me.txtListColC.HighlightText = True
        Me.txtListColC.Location = New System.Drawing.Point(110, 62)
        Me.txtListColC.MaxLength = 20
        Me.txtListColC.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColC.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColC.MustBe = False
        Me.txtListColC.Name = "txtListColC"
        Me.txtListColC.ObjectJpName = ""
        Me.txtListColC.Size = New System.Drawing.Size(100, 19)
        Me.txtListColC.TabIndex = 15
        Me.txtListColC.TextMode = 0
        Me.txtListColC.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColC.ZenkakuOnly = False
        '
        'txtListColD
        '
        Me.txtListColD.AllowLower = False
        Me.txtListColD.AllowNumber = False
        Me.txtListColD.AllowUpper = False
        Me.txtListColD.BackColorSet = ""
        Me.txtListColD.DecimalPlace = 0
        Me.txtListColD.FormatText = "###,###,###.##"
        Me.txtListColD.FractionMode = False
        Me.txtListColD.FractionType = 1
        Me.txtListColD.HankakuOnly = False
        Me.txtListColD.HighlightText = True
        Me.txtListColD.Location = New System.Drawing.Point(110, 82)
        Me.txtListColD.MaxLength = 20
        Me.txtListColD.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColD.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColD.MustBe = False
        Me.txtListColD.Name = "txtListColD"
        Me.txtListColD.ObjectJpName = ""
        Me.txtListColD.Size = New System.Drawing.Size(100, 19)
        Me.txtListColD.TabIndex = 17
        Me.txtListColD.TextMode = 0
        Me.txtListColD.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColD.ZenkakuOnly = False
        '
        'txtListColA
        '
        Me.txtListColA.AllowLower = False
        Me.txtListColA.AllowNumber = False
        Me.txtListColA.AllowUpper = False
        Me.txtListColA.BackColorSet = ""
        Me.txtListColA.DecimalPlace = 0
        Me.txtListColA.FormatText = "###,###,###.##"
        Me.txtListColA.FractionMode = False
        Me.txtListColA.FractionType = 1
        Me.txtListColA.HankakuOnly = False
        Me.txtListColA.HighlightText = True
        Me.txtListColA.Location = New System.Drawing.Point(10, 62)
        Me.txtListColA.MaxLength = 20
        Me.txtListColA.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColA.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColA.MustBe = False
        Me.txtListColA.Name = "txtListColA"
        Me.txtListColA.ObjectJpName = ""
        Me.txtListColA.Size = New System.Drawing.Size(100, 19)
        Me.txtListColA.TabIndex = 11
        Me.txtListColA.TextMode = 0
        Me.txtListColA.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColA.ZenkakuOnly = False
        '
        'txtListColR
        '
        Me.txtListColR.AllowLower = False
        Me.txtListColR.AllowNumber = False
        Me.txtListColR.AllowUpper = False
        Me.txtListColR.BackColorSet = ""
        Me.txtListColR.DecimalPlace = 0
        Me.txtListColR.FormatText = "###,###,###.##"
        Me.txtListColR.FractionMode = False
        Me.txtListColR.FractionType = 1
        Me.txtListColR.HankakuOnly = False
        Me.txtListColR.HighlightText = True
        Me.txtListColR.Location = New System.Drawing.Point(860, 82)
        Me.txtListColR.MaxLength = 20
        Me.txtListColR.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColR.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColR.MustBe = False
        Me.txtListColR.Name = "txtListColR"
        Me.txtListColR.ObjectJpName = ""
        Me.txtListColR.Size = New System.Drawing.Size(100, 19)
        Me.txtListColR.TabIndex = 45
        Me.txtListColR.TextMode = 0
        Me.txtListColR.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColR.ZenkakuOnly = False
        '
        'txtListColQ
        '
        Me.txtListColQ.AllowLower = False
        Me.txtListColQ.AllowNumber = False
        Me.txtListColQ.AllowUpper = False
        Me.txtListColQ.BackColorSet = ""
        Me.txtListColQ.DecimalPlace = 0
        Me.txtListColQ.FormatText = "###,###,###.##"
        Me.txtListColQ.FractionMode = False
        Me.txtListColQ.FractionType = 1
        Me.txtListColQ.HankakuOnly = False
        Me.txtListColQ.HighlightText = True
        Me.txtListColQ.Location = New System.Drawing.Point(860, 62)
        Me.txtListColQ.MaxLength = 20
        Me.txtListColQ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColQ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColQ.MustBe = False
        Me.txtListColQ.Name = "txtListColQ"
        Me.txtListColQ.ObjectJpName = ""
        Me.txtListColQ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColQ.TabIndex = 43
        Me.txtListColQ.TextMode = 0
        Me.txtListColQ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColQ.ZenkakuOnly = False
        '
        'txtListColE
        '
        Me.txtListColE.AllowLower = False
        Me.txtListColE.AllowNumber = False
        Me.txtListColE.AllowUpper = False
        Me.txtListColE.BackColorSet = ""
        Me.txtListColE.DecimalPlace = 0
        Me.txtListColE.FormatText = "###,###,###.##"
        Me.txtListColE.FractionMode = False
        Me.txtListColE.FractionType = 1
        Me.txtListColE.HankakuOnly = False
        Me.txtListColE.HighlightText = True
        Me.txtListColE.Location = New System.Drawing.Point(210, 62)
        Me.txtListColE.MaxLength = 20
        Me.txtListColE.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColE.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColE.MustBe = False
        Me.txtListColE.Name = "txtListColE"
        Me.txtListColE.ObjectJpName = ""
        Me.txtListColE.Size = New System.Drawing.Size(100, 19)
        Me.txtListColE.TabIndex = 19
        Me.txtListColE.TextMode = 0
        Me.txtListColE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColE.ZenkakuOnly = False
        '
        'txtListColF
        '
        Me.txtListColF.AllowLower = False
        Me.txtListColF.AllowNumber = False
        Me.txtListColF.AllowUpper = False
        Me.txtListColF.BackColorSet = ""
        Me.txtListColF.DecimalPlace = 0
        Me.txtListColF.FormatText = "###,###,###.##"
        Me.txtListColF.FractionMode = False
        Me.txtListColF.FractionType = 1
        Me.txtListColF.HankakuOnly = False
        Me.txtListColF.HighlightText = True
        Me.txtListColF.Location = New System.Drawing.Point(210, 82)
        Me.txtListColF.MaxLength = 20
        Me.txtListColF.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColF.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColF.MustBe = False
        Me.txtListColF.Name = "txtListColF"
        Me.txtListColF.ObjectJpName = ""
        Me.txtListColF.ReadOnly = True
        Me.txtListColF.Size = New System.Drawing.Size(100, 19)
        Me.txtListColF.TabIndex = 21
        Me.txtListColF.TextMode = 0
        Me.txtListColF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColF.ZenkakuOnly = False
        '
        'txtListColG
        '
        Me.txtListColG.AllowLower = False
        Me.txtListColG.AllowNumber = False
        Me.txtListColG.AllowUpper = False
        Me.txtListColG.BackColorSet = ""
        Me.txtListColG.DecimalPlace = 0
        Me.txtListColG.FormatText = "###,###,###.##"
        Me.txtListColG.FractionMode = False
        Me.txtListColG.FractionType = 1
        Me.txtListColG.HankakuOnly = False
        Me.txtListColG.HighlightText = True
        Me.txtListColG.Location = New System.Drawing.Point(310, 62)
        Me.txtListColG.MaxLength = 20
        Me.txtListColG.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColG.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColG.MustBe = False
        Me.txtListColG.Name = "txtListColG"
        Me.txtListColG.ObjectJpName = ""
        Me.txtListColG.Size = New System.Drawing.Size(100, 19)
        Me.txtListColG.TabIndex = 23
        Me.txtListColG.TextMode = 0
        Me.txtListColG.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColG.ZenkakuOnly = False
        '
        'txtListColH
        '
        Me.txtListColH.AllowLower = False
        Me.txtListColH.AllowNumber = False
        Me.txtListColH.AllowUpper = False
        Me.txtListColH.BackColorSet = ""
        Me.txtListColH.DecimalPlace = 0
        Me.txtListColH.FormatText = "###,###,###.##"
        Me.txtListColH.FractionMode = False
        Me.txtListColH.FractionType = 1
        Me.txtListColH.HankakuOnly = False
        Me.txtListColH.HighlightText = True
        Me.txtListColH.Location = New System.Drawing.Point(310, 82)
        Me.txtListColH.MaxLength = 20
        Me.txtListColH.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColH.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColH.MustBe = False
        Me.txtListColH.Name = "txtListColH"
        Me.txtListColH.ObjectJpName = ""
        Me.txtListColH.Size = New System.Drawing.Size(100, 19)
        Me.txtListColH.TabIndex = 25
        Me.txtListColH.TextMode = 0
        Me.txtListColH.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColH.ZenkakuOnly = False
        '
        'txtListColP
        '
        Me.txtListColP.AllowLower = False
        Me.txtListColP.AllowNumber = False
        Me.txtListColP.AllowUpper = False
        Me.txtListColP.BackColorSet = ""
        Me.txtListColP.DecimalPlace = 0
        Me.txtListColP.FormatText = "###,###,###.##"
        Me.txtListColP.FractionMode = False
        Me.txtListColP.FractionType = 1
        Me.txtListColP.HankakuOnly = False
        Me.txtListColP.HighlightText = True
        Me.txtListColP.Location = New System.Drawing.Point(750, 82)
        Me.txtListColP.MaxLength = 20
        Me.txtListColP.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColP.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColP.MustBe = False
        Me.txtListColP.Name = "txtListColP"
        Me.txtListColP.ObjectJpName = ""
        Me.txtListColP.ReadOnly = True
        Me.txtListColP.Size = New System.Drawing.Size(110, 19)
        Me.txtListColP.TabIndex = 41
        Me.txtListColP.TextMode = 0
        Me.txtListColP.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColP.ZenkakuOnly = False
        '
        'txtListColN
        '
        Me.txtListColN.AllowLower = False
        Me.txtListColN.AllowNumber = False
        Me.txtListColN.AllowUpper = False
        Me.txtListColN.BackColorSet = ""
        Me.txtListColN.DecimalPlace = 0
        Me.txtListColN.FormatText = "###,###,###.##"
        Me.txtListColN.FractionMode = False
        Me.txtListColN.FractionType = 1
        Me.txtListColN.HankakuOnly = False
        Me.txtListColN.HighlightText = True
        Me.txtListColN.Location = New System.Drawing.Point(630, 82)
        Me.txtListColN.MaxLength = 20
        Me.txtListColN.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColN.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColN.MustBe = False
        Me.txtListColN.Name = "txtListColN"
        Me.txtListColN.ObjectJpName = ""
        Me.txtListColN.ReadOnly = True
        Me.txtListColN.Size = New System.Drawing.Size(120, 19)
        Me.txtListColN.TabIndex = 37
        Me.txtListColN.TextMode = 0
        Me.txtListColN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColN.ZenkakuOnly = False
        '
        'txtListColL
        '
        Me.txtListColL.AllowLower = False
        Me.txtListColL.AllowNumber = False
        Me.txtListColL.AllowUpper = False
        Me.txtListColL.BackColorSet = ""
        Me.txtListColL.DecimalPlace = 0
        Me.txtListColL.FormatText = "###,###,###.##"
        Me.txtListColL.FractionMode = False
        Me.txtListColL.FractionType = 1
        Me.txtListColL.HankakuOnly = False
        Me.txtListColL.HighlightText = True
        Me.txtListColL.Location = New System.Drawing.Point(510, 82)
        Me.txtListColL.MaxLength = 20
        Me.txtListColL.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColL.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColL.MustBe = False
        Me.txtListColL.Name = "txtListColL"
        Me.txtListColL.ObjectJpName = ""
        Me.txtListColL.ReadOnly = True
        Me.txtListColL.Size = New System.Drawing.Size(120, 19)
        Me.txtListColL.TabIndex = 33
        Me.txtListColL.TextMode = 0
        Me.txtListColL.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColL.ZenkakuOnly = False
        '
        'txtListColI
        '
        Me.txtListColI.AllowLower = False
        Me.txtListColI.AllowNumber = False
        Me.txtListColI.AllowUpper = False
        Me.txtListColI.BackColorSet = ""
        Me.txtListColI.DecimalPlace = 0
        Me.txtListColI.FormatText = "###,###,###.##"
        Me.txtListColI.FractionMode = False
        Me.txtListColI.FractionType = 1
        Me.txtListColI.HankakuOnly = False
        Me.txtListColI.HighlightText = True
        Me.txtListColI.Location = New System.Drawing.Point(410, 62)
        Me.txtListColI.MaxLength = 20
        Me.txtListColI.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColI.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColI.MustBe = False
        Me.txtListColI.Name = "txtListColI"
        Me.txtListColI.ObjectJpName = ""
        Me.txtListColI.Size = New System.Drawing.Size(100, 19)
        Me.txtListColI.TabIndex = 27
        Me.txtListColI.TextMode = 0
        Me.txtListColI.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColI.ZenkakuOnly = False
        '
        'txtListColJ
        '
        Me.txtListColJ.AllowLower = False
        Me.txtListColJ.AllowNumber = False
        Me.txtListColJ.AllowUpper = False
        Me.txtListColJ.BackColorSet = ""
        Me.txtListColJ.DecimalPlace = 0
        Me.txtListColJ.FormatText = "###,###,###.##"
        Me.txtListColJ.FractionMode = False
        Me.txtListColJ.FractionType = 1
        Me.txtListColJ.HankakuOnly = False
        Me.txtListColJ.HighlightText = True
        Me.txtListColJ.Location = New System.Drawing.Point(410, 82)
        Me.txtListColJ.MaxLength = 20
        Me.txtListColJ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColJ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColJ.MustBe = False
        Me.txtListColJ.Name = "txtListColJ"
        Me.txtListColJ.ObjectJpName = ""
        Me.txtListColJ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColJ.TabIndex = 29
        Me.txtListColJ.TextMode = 0
        Me.txtListColJ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColJ.ZenkakuOnly = False
        '
        'txtListColK
        '
        Me.txtListColK.AllowLower = False
        Me.txtListColK.AllowNumber = False
        Me.txtListColK.AllowUpper = False
        Me.txtListColK.BackColorSet = ""
        Me.txtListColK.DecimalPlace = 0
        Me.txtListColK.FormatText = "###,###,###.##"
        Me.txtListColK.FractionMode = False
        Me.txtListColK.FractionType = 1
        Me.txtListColK.HankakuOnly = False
        Me.txtListColK.HighlightText = True
        Me.txtListColK.Location = New System.Drawing.Point(510, 62)
        Me.txtListColK.MaxLength = 20
        Me.txtListColK.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColK.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColK.MustBe = False
        Me.txtListColK.Name = "txtListColK"
        Me.txtListColK.ObjectJpName = ""
        Me.txtListColK.Size = New System.Drawing.Size(120, 19)
        Me.txtListColK.TabIndex = 31
        Me.txtListColK.TextMode = 0
        Me.txtListColK.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColK.ZenkakuOnly = False
        '
        'txtListColM
        '
        Me.txtListColM.AllowLower = False
        Me.txtListColM.AllowNumber = False
        Me.txtListColM.AllowUpper = False
        Me.txtListColM.BackColorSet = ""
        Me.txtListColM.DecimalPlace = 0
        Me.txtListColM.FormatText = "###,###,###.##"
        Me.txtListColM.FractionMode = False
        Me.txtListColM.FractionType = 1
        Me.txtListColM.HankakuOnly = False
        Me.txtListColM.HighlightText = True
        Me.txtListColM.Location = New System.Drawing.Point(630, 62)
        Me.txtListColM.MaxLength = 20
        Me.txtListColM.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColM.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColM.MustBe = False
        Me.txtListColM.Name = "txtListColM"
        Me.txtListColM.ObjectJpName = ""
        Me.txtListColM.Size = New System.Drawing.Size(120, 19)
        Me.txtListColM.TabIndex = 35
        Me.txtListColM.TextMode = 0
        Me.txtListColM.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColM.ZenkakuOnly = False
        '
        'txtListColO
        '
        Me.txtListColO.AllowLower = False
        Me.txtListColO.AllowNumber = False
        Me.txtListColO.AllowUpper = False
        Me.txtListColO.BackColorSet = ""
        Me.txtListColO.DecimalPlace = 0
        Me.txtListColO.FormatText = "###,###,###.##"
        Me.txtListColO.FractionMode = False
        Me.txtListColO.FractionType = 1
        Me.txtListColO.HankakuOnly = False
        Me.txtListColO.HighlightText = True
        Me.txtListColO.Location = New System.Drawing.Point(750, 62)
        Me.txtListColO.MaxLength = 20
        Me.txtListColO.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColO.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColO.MustBe = False
        Me.txtListColO.Name = "txtListColO"
        Me.txtListColO.ObjectJpName = ""
        Me.txtListColO.Size = New System.Drawing.Size(110, 19)
        Me.txtListColO.TabIndex = 39
        Me.txtListColO.TextMode = 0
        Me.txtListColO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColO.ZenkakuOnly = False
        '
        'txtListColS
        '
        Me.txtListColS.AllowLower = False
        Me.txtListColS.AllowNumber = False
        Me.txtListColS.AllowUpper = False
        Me.txtListColS.BackColorSet = ""
        Me.txtListColS.DecimalPlace = 0
        Me.txtListColS.FormatText = "###,###,###.##"
        Me.txtListColS.FractionMode = False
        Me.txtListColS.FractionType = 1
        Me.txtListColS.HankakuOnly = False
        Me.txtListColS.HighlightText = True
        Me.txtListColS.Location = New System.Drawing.Point(10, 140)
        Me.txtListColS.MaxLength = 20
        Me.txtListColS.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColS.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColS.MustBe = False
        Me.txtListColS.Name = "txtListColS"
        Me.txtListColS.ObjectJpName = ""
        Me.txtListColS.Size = New System.Drawing.Size(100, 19)
        Me.txtListColS.TabIndex = 47
        Me.txtListColS.TextMode = 0
        Me.txtListColS.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColS.ZenkakuOnly = False
        '
        'txtListColU
        '
        Me.txtListColU.AllowLower = False
        Me.txtListColU.AllowNumber = False
        Me.txtListColU.AllowUpper = False
        Me.txtListColU.BackColorSet = ""
        Me.txtListColU.DecimalPlace = 0
        Me.txtListColU.FormatText = "###,###,###.##"
        Me.txtListColU.FractionMode = False
        Me.txtListColU.FractionType = 1
        Me.txtListColU.HankakuOnly = False
        Me.txtListColU.HighlightText = True
        Me.txtListColU.Location = New System.Drawing.Point(110, 140)
        Me.txtListColU.MaxLength = 20
        Me.txtListColU.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColU.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColU.MustBe = False
        Me.txtListColU.Name = "txtListColU"
        Me.txtListColU.ObjectJpName = ""
        Me.txtListColU.Size = New System.Drawing.Size(100, 19)
        Me.txtListColU.TabIndex = 51
        Me.txtListColU.TextMode = 0
        Me.txtListColU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColU.ZenkakuOnly = False
        '
        'txtListColT
        '
        Me.txtListColT.AllowLower = False
        Me.txtListColT.AllowNumber = False
        Me.txtListColT.AllowUpper = False
        Me.txtListColT.BackColorSet = ""
        Me.txtListColT.DecimalPlace = 0
        Me.txtListColT.FormatText = "###,###,###.##"
        Me.txtListColT.FractionMode = False
        Me.txtListColT.FractionType = 1
        Me.txtListColT.HankakuOnly = False
        Me.txtListColT.HighlightText = True
        Me.txtListColT.Location = New System.Drawing.Point(10, 160)
        Me.txtListColT.MaxLength = 20
        Me.txtListColT.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColT.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColT.MustBe = False
        Me.txtListColT.Name = "txtListColT"
        Me.txtListColT.ObjectJpName = ""
        Me.txtListColT.Size = New System.Drawing.Size(100, 19)
        Me.txtListColT.TabIndex = 49
        Me.txtListColT.TextMode = 0
        Me.txtListColT.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColT.ZenkakuOnly = False
        '
        'txtListColV
        '
        Me.txtListColV.AllowLower = False
        Me.txtListColV.AllowNumber = False
        Me.txtListColV.AllowUpper = False
        Me.txtListColV.BackColorSet = ""
        Me.txtListColV.DecimalPlace = 0
        Me.txtListColV.FormatText = "###,###,###.##"
        Me.txtListColV.FractionMode = False
        Me.txtListColV.FractionType = 1
        Me.txtListColV.HankakuOnly = False
        Me.txtListColV.HighlightText = True
        Me.txtListColV.Location = New System.Drawing.Point(110, 160)
        Me.txtListColV.MaxLength = 20
        Me.txtListColV.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColV.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColV.MustBe = False
        Me.txtListColV.Name = "txtListColV"
        Me.txtListColV.ObjectJpName = ""
        Me.txtListColV.Size = New System.Drawing.Size(100, 19)
        Me.txtListColV.TabIndex = 53
        Me.txtListColV.TextMode = 0
        Me.txtListColV.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColV.ZenkakuOnly = False
        '
        'txtListCol6
        '
        Me.txtListCol6.AllowLower = False
        Me.txtListCol6.AllowNumber = False
        Me.txtListCol6.AllowUpper = False
        Me.txtListCol6.BackColorSet = ""
        Me.txtListCol6.DecimalPlace = 0
        Me.txtListCol6.FormatText = "###,###,###.##"
        Me.txtListCol6.FractionMode = False
        Me.txtListCol6.FractionType = 1
        Me.txtListCol6.HankakuOnly = False
        Me.txtListCol6.HighlightText = True
        Me.txtListCol6.Location = New System.Drawing.Point(730, 140)
        Me.txtListCol6.MaxLength = 20
        Me.txtListCol6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol6.MustBe = False
        Me.txtListCol6.Name = "txtListCol6"
        Me.txtListCol6.ObjectJpName = ""
        Me.txtListCol6.Size = New System.Drawing.Size(120, 19)
        Me.txtListCol6.TabIndex = 73
        Me.txtListCol6.TextMode = 0
        Me.txtListCol6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol6.ZenkakuOnly = False
        '
        'txtListCol5
        '
        Me.txtListCol5.AllowLower = False
        Me.txtListCol5.AllowNumber = False
        Me.txtListCol5.AllowUpper = False
        Me.txtListCol5.BackColorSet = ""
        Me.txtListCol5.DecimalPlace = 0
        Me.txtListCol5.FormatText = "###,###,###.##"
        Me.txtListCol5.FractionMode = False
        Me.txtListCol5.FractionType = 1
        Me.txtListCol5.HankakuOnly = False
        Me.txtListCol5.HighlightText = True
        Me.txtListCol5.Location = New System.Drawing.Point(610, 140)
        Me.txtListCol5.MaxLength = 20
        Me.txtListCol5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol5.MustBe = False
        Me.txtListCol5.Name = "txtListCol5"
        Me.txtListCol5.ObjectJpName = ""
        Me.txtListCol5.Size = New System.Drawing.Size(120, 19)
        Me.txtListCol5.TabIndex = 71
        Me.txtListCol5.TextMode = 0
        Me.txtListCol5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol5.ZenkakuOnly = False
        '
        'txtListCol7
        '
        Me.txtListCol7.AllowLower = False
        Me.txtListCol7.AllowNumber = False
        Me.txtListCol7.AllowUpper = False
        Me.txtListCol7.BackColorSet = ""
        Me.txtListCol7.DecimalPlace = 0
        Me.txtListCol7.FormatText = "###,###,###.##"
        Me.txtListCol7.FractionMode = False
        Me.txtListCol7.FractionType = 1
        Me.txtListCol7.HankakuOnly = False
        Me.txtListCol7.HighlightText = True
        Me.txtListCol7.Location = New System.Drawing.Point(850, 140)
        Me.txtListCol7.MaxLength = 20
        Me.txtListCol7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol7.MustBe = False
        Me.txtListCol7.Name = "txtListCol7"
        Me.txtListCol7.ObjectJpName = ""
        Me.txtListCol7.Size = New System.Drawing.Size(110, 19)
        Me.txtListCol7.TabIndex = 75
        Me.txtListCol7.TextMode = 0
        Me.txtListCol7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol7.ZenkakuOnly = False
        '
        'txtListCol8
        '
        Me.txtListCol8.AllowLower = False
        Me.txtListCol8.AllowNumber = False
        Me.txtListCol8.AllowUpper = False
        Me.txtListCol8.BackColorSet = ""
        Me.txtListCol8.DecimalPlace = 0
        Me.txtListCol8.FormatText = "###,###,###.##"
        Me.txtListCol8.FractionMode = False
        Me.txtListCol8.FractionType = 1
        Me.txtListCol8.HankakuOnly = False
        Me.txtListCol8.HighlightText = True
        Me.txtListCol8.Location = New System.Drawing.Point(610, 160)
        Me.txtListCol8.MaxLength = 20
        Me.txtListCol8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol8.MustBe = False
        Me.txtListCol8.Name = "txtListCol8"
        Me.txtListCol8.ObjectJpName = ""
        Me.txtListCol8.Size = New System.Drawing.Size(350, 19)
        Me.txtListCol8.TabIndex = 77
        Me.txtListCol8.TextMode = 0
        Me.txtListCol8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol8.ZenkakuOnly = False
        '
        'txtListCol2
        '
        Me.txtListCol2.AllowLower = False
        Me.txtListCol2.AllowNumber = False
        Me.txtListCol2.AllowUpper = False
        Me.txtListCol2.BackColorSet = ""
        Me.txtListCol2.DecimalPlace = 0
        Me.txtListCol2.FormatText = "###,###,###.##"
        Me.txtListCol2.FractionMode = False
        Me.txtListCol2.FractionType = 1
        Me.txtListCol2.HankakuOnly = False
        Me.txtListCol2.HighlightText = True
        Me.txtListCol2.Location = New System.Drawing.Point(410, 160)
        Me.txtListCol2.MaxLength = 20
        Me.txtListCol2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol2.MustBe = False
        Me.txtListCol2.Name = "txtListCol2"
        Me.txtListCol2.ObjectJpName = ""
        Me.txtListCol2.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol2.TabIndex = 65
        Me.txtListCol2.TextMode = 0
        Me.txtListCol2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol2.ZenkakuOnly = False
        '
        'txtListColW
        '
        Me.txtListColW.AllowLower = False
        Me.txtListColW.AllowNumber = False
        Me.txtListColW.AllowUpper = False
        Me.txtListColW.BackColorSet = ""
        Me.txtListColW.DecimalPlace = 0
        Me.txtListColW.FormatText = "###,###,###.##"
        Me.txtListColW.FractionMode = False
        Me.txtListColW.FractionType = 1
        Me.txtListColW.HankakuOnly = False
        Me.txtListColW.HighlightText = True
        Me.txtListColW.Location = New System.Drawing.Point(210, 140)
        Me.txtListColW.MaxLength = 20
        Me.txtListColW.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColW.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColW.MustBe = False
        Me.txtListColW.Name = "txtListColW"
        Me.txtListColW.ObjectJpName = ""
        Me.txtListColW.Size = New System.Drawing.Size(100, 19)
        Me.txtListColW.TabIndex = 55
        Me.txtListColW.TextMode = 0
        Me.txtListColW.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColW.ZenkakuOnly = False
        '
        'txtListColX
        '
        Me.txtListColX.AllowLower = False
        Me.txtListColX.AllowNumber = False
        Me.txtListColX.AllowUpper = False
        Me.txtListColX.BackColorSet = ""
        Me.txtListColX.DecimalPlace = 0
        Me.txtListColX.FormatText = "###,###,###.##"
        Me.txtListColX.FractionMode = False
        Me.txtListColX.FractionType = 1
        Me.txtListColX.HankakuOnly = False
        Me.txtListColX.HighlightText = True
        Me.txtListColX.Location = New System.Drawing.Point(210, 160)
        Me.txtListColX.MaxLength = 20
        Me.txtListColX.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColX.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColX.MustBe = False
        Me.txtListColX.Name = "txtListColX"
        Me.txtListColX.ObjectJpName = ""
        Me.txtListColX.Size = New System.Drawing.Size(100, 19)
        Me.txtListColX.TabIndex = 57
        Me.txtListColX.TextMode = 0
        Me.txtListColX.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColX.ZenkakuOnly = False
        '
        'txtListColZ
        '
        Me.txtListColZ.AllowLower = False
        Me.txtListColZ.AllowNumber = False
        Me.txtListColZ.AllowUpper = False
        Me.txtListColZ.BackColorSet = ""
        Me.txtListColZ.DecimalPlace = 0
        Me.txtListColZ.FormatText = "###,###,###.##"
        Me.txtListColZ.FractionMode = False
        Me.txtListColZ.FractionType = 1
        Me.txtListColZ.HankakuOnly = False
        Me.txtListColZ.HighlightText = True
        Me.txtListColZ.Location = New System.Drawing.Point(310, 160)
        Me.txtListColZ.MaxLength = 20
        Me.txtListColZ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColZ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColZ.MustBe = False
        Me.txtListColZ.Name = "txtListColZ"
        Me.txtListColZ.ObjectJpName = ""
        Me.txtListColZ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColZ.TabIndex = 61
        Me.txtListColZ.TextMode = 0
        Me.txtListColZ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColZ.ZenkakuOnly = False
        '
        'txtListCol1
        '
        Me.txtListCol1.AllowLower = False
        Me.txtListCol1.AllowNumber = False
        Me.txtListCol1.AllowUpper = False
        Me.txtListCol1.BackColorSet = ""
        Me.txtListCol1.DecimalPlace = 0
        Me.txtListCol1.FormatText = "###,###,###.##"
        Me.txtListCol1.FractionMode = False
        Me.txtListCol1.FractionType = 1
        Me.txtListCol1.HankakuOnly = False
        Me.txtListCol1.HighlightText = True
        Me.txtListCol1.Location = New System.Drawing.Point(410, 140)
        Me.txtListCol1.MaxLength = 20
        Me.txtListCol1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol1.MustBe = False
        Me.txtListCol1.Name = "txtListCol1"
        Me.txtListCol1.ObjectJpName = ""
        Me.txtListCol1.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol1.TabIndex = 63
        Me.txtListCol1.TextMode = 0
        Me.txtListCol1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol1.ZenkakuOnly = False
        '
        'txtListCol3
        '
        Me.txtListCol3.AllowLower = False
        Me.txtListCol3.AllowNumber = False
        Me.txtListCol3.AllowUpper = False
        Me.txtListCol3.BackColorSet = ""
        Me.txtListCol3.DecimalPlace = 0
        Me.txtListCol3.FormatText = "###,###,###.##"
        Me.txtListCol3.FractionMode = False
        Me.txtListCol3.FractionType = 1
        Me.txtListCol3.HankakuOnly = False
        Me.txtListCol3.HighlightText = True
        Me.txtListCol3.Location = New System.Drawing.Point(510, 140)
        Me.txtListCol3.MaxLength = 20
        Me.txtListCol3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol3.MustBe = False
        Me.txtListCol3.Name = "txtListCol3"
        Me.txtListCol3.ObjectJpName = ""
        Me.txtListCol3.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol3.TabIndex = 67
        Me.txtListCol3.TextMode = 0
        Me.txtListCol3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol3.ZenkakuOnly = False
        '
        'txtListCol4
        '
        Me.txtListCol4.AllowLower = False
        Me.txtListCol4.AllowNumber = False
        Me.txtListCol4.AllowUpper = False
        Me.txtListCol4.BackColorSet = ""
        Me.txtListCol4.DecimalPlace = 0
        Me.txtListCol4.FormatText = "###,###,###.##"
        Me.txtListCol4.FractionMode = False
        Me.txtListCol4.FractionType = 1
        Me.txtListCol4.HankakuOnly = False
        Me.txtListCol4.HighlightText = True
        Me.txtListCol4.Location = New System.Drawing.Point(510, 160)
        Me.txtListCol4.MaxLength = 20
        Me.txtListCol4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListCol4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListCol4.MustBe = False
        Me.txtListCol4.Name = "txtListCol4"
        Me.txtListCol4.ObjectJpName = ""
        Me.txtListCol4.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol4.TabIndex = 69
        Me.txtListCol4.TextMode = 0
        Me.txtListCol4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListCol4.ZenkakuOnly = False
        '
        'txtListColY
        '
        Me.txtListColY.AllowLower = False
        Me.txtListColY.AllowNumber = False
        Me.txtListColY.AllowUpper = False
        Me.txtListColY.BackColorSet = ""
        Me.txtListColY.DecimalPlace = 0
        Me.txtListColY.FormatText = "###,###,###.##"
        Me.txtListColY.FractionMode = False
        Me.txtListColY.FractionType = 1
        Me.txtListColY.HankakuOnly = False
        Me.txtListColY.HighlightText = True
        Me.txtListColY.Location = New System.Drawing.Point(310, 140)
        Me.txtListColY.MaxLength = 20
        Me.txtListColY.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColY.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColY.MustBe = False
        Me.txtListColY.Name = "txtListColY"
        Me.txtListColY.ObjectJpName = ""
        Me.txtListColY.Size = New System.Drawing.Size(100, 19)
        Me.txtListColY.TabIndex = 59
        Me.txtListColY.TextMode = 0
        Me.txtListColY.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColY.ZenkakuOnly = False
        '
        'txtDetailKey
        '
        Me.txtDetailKey.AllowLower = False
        Me.txtDetailKey.AllowNumber = False
        Me.txtDetailKey.AllowUpper = False
        Me.txtDetailKey.BackColorSet = ""
        Me.txtDetailKey.DecimalPlace = 0
        Me.txtDetailKey.FormatText = "###,###,###.##"
        Me.txtDetailKey.FractionMode = False
        Me.txtDetailKey.FractionType = 1
        Me.txtDetailKey.HankakuOnly = False
        Me.txtDetailKey.HighlightText = True
        Me.txtDetailKey.Location = New System.Drawing.Point(40, 32)
        Me.txtDetailKey.MaxLength = 20
        Me.txtDetailKey.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailKey.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailKey.MustBe = False
        Me.txtDetailKey.Name = "txtDetailKey"
        Me.txtDetailKey.ObjectJpName = ""
        Me.txtDetailKey.Size = New System.Drawing.Size(32, 19)
        Me.txtDetailKey.TabIndex = 585
        Me.txtDetailKey.TextMode = 0
        Me.txtDetailKey.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailKey.ZenkakuOnly = False
        '
        'grpDetails
        '
        Me.grpDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpDetails.Controls.Add(Me.GcMultiRow1)
        Me.grpDetails.Controls.Add(Me.txtTotal3)
        Me.grpDetails.Controls.Add(Me.txtTotal2)
        Me.grpDetails.Controls.Add(Me.txtTotal1)
        Me.grpDetails.Controls.Add(Me.lblTotal3)
        Me.grpDetails.Controls.Add(Me.lblTotal2)
        Me.grpDetails.Controls.Add(Me.lblTotal1)
        Me.grpDetails.Location = New System.Drawing.Point(7, 289)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(975, 352)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Tag = "txtDetailC"
        Me.grpDetails.Text = "取引明細情報"
        '
        'GcMultiRow1
        '
        Me.GcMultiRow1.AllowUserToAddRows = False
        Me.GcMultiRow1.AllowUserToDeleteRows = False
        Me.GcMultiRow1.AllowUserToResize = False
        Me.GcMultiRow1.AllowUserToZoom = False
        CellStyle1.BackColor = System.Drawing.Color.Khaki
        CellStyle1.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        Me.GcMultiRow1.ColumnHeadersDefaultHeaderCellStyle = CellStyle1
        Me.GcMultiRow1.DataMember = "Table1"
        Me.GcMultiRow1.DataSource = Me.DataSet1
        CellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GcMultiRow1.DefaultCellStyle = CellStyle2
        Me.GcMultiRow1.Location = New System.Drawing.Point(11, 21)
        Me.GcMultiRow1.Name = "GcMultiRow1"
        Me.GcMultiRow1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcMultiRow1.Size = New System.Drawing.Size(955, 298)
        Me.GcMultiRow1.TabIndex = 529
        Me.GcMultiRow1.Template = Me.MrTmpl_Details11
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
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21, Me.DataColumn22, Me.DataColumn23, Me.DataColumn24, Me.DataColumn25, Me.DataColumn26, Me.DataColumn27, Me.DataColumn28, Me.DataColumn29, Me.DataColumn30, Me.DataColumn31})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ColKey"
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
        'DataColumn22
        '
        Me.DataColumn22.ColumnName = "Column21"
        '
        'DataColumn23
        '
        Me.DataColumn23.ColumnName = "Column22"
        '
        'DataColumn24
        '
        Me.DataColumn24.ColumnName = "Column23"
        '
        'DataColumn25
        '
        Me.DataColumn25.ColumnName = "Column24"
        '
        'DataColumn26
        '
        Me.DataColumn26.ColumnName = "Column25"
        '
        'DataColumn27
        '
        Me.DataColumn27.ColumnName = "Column26"
        '
        'DataColumn28
        '
        Me.DataColumn28.ColumnName = "Column27"
        '
        'DataColumn29
        '
        Me.DataColumn29.ColumnName = "Column28"
        '
        'DataColumn30
        '
        Me.DataColumn30.ColumnName = "Column29"
        '
        'DataColumn31
        '
        Me.DataColumn31.ColumnName = "Column30"
        '
        'txtTotal3
        '
        Me.txtTotal3.AllowLower = False
        Me.txtTotal3.AllowNumber = False
        Me.txtTotal3.AllowUpper = False
        Me.txtTotal3.BackColorSet = ""
        Me.txtTotal3.DecimalPlace = 0
        Me.txtTotal3.FormatText = "###,###,###,##0"
        Me.txtTotal3.FractionMode = False
        Me.txtTotal3.FractionType = 1
        Me.txtTotal3.HankakuOnly = False
        Me.txtTotal3.HighlightText = True
        Me.txtTotal3.Location = New System.Drawing.Point(816, 326)
        Me.txtTotal3.MaxLength = 20
        Me.txtTotal3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal3.MustBe = False
        Me.txtTotal3.Name = "txtTotal3"
        Me.txtTotal3.ObjectJpName = ""
        Me.txtTotal3.ReadOnly = True
        Me.txtTotal3.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal3.TabIndex = 528
        Me.txtTotal3.TabStop = False
        Me.txtTotal3.Text = "0"
        Me.txtTotal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal3.TextMode = 1
        Me.txtTotal3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal3.ZenkakuOnly = False
        '
        'txtTotal2
        '
        Me.txtTotal2.AllowLower = False
        Me.txtTotal2.AllowNumber = False
        Me.txtTotal2.AllowUpper = False
        Me.txtTotal2.BackColorSet = ""
        Me.txtTotal2.DecimalPlace = 0
        Me.txtTotal2.FormatText = "###,###,##0"
        Me.txtTotal2.FractionMode = False
        Me.txtTotal2.FractionType = 1
        Me.txtTotal2.HankakuOnly = False
        Me.txtTotal2.HighlightText = True
        Me.txtTotal2.Location = New System.Drawing.Point(640, 326)
        Me.txtTotal2.MaxLength = 20
        Me.txtTotal2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal2.MustBe = False
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.ObjectJpName = ""
        Me.txtTotal2.ReadOnly = True
        Me.txtTotal2.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal2.TabIndex = 527
        Me.txtTotal2.TabStop = False
        Me.txtTotal2.Text = "0"
        Me.txtTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal2.TextMode = 1
        Me.txtTotal2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal2.ZenkakuOnly = False
        '
        'txtTotal1
        '
        Me.txtTotal1.AllowLower = False
        Me.txtTotal1.AllowNumber = False
        Me.txtTotal1.AllowUpper = False
        Me.txtTotal1.BackColorSet = ""
        Me.txtTotal1.DecimalPlace = 0
        Me.txtTotal1.FormatText = "###,###,##0"
        Me.txtTotal1.FractionMode = False
        Me.txtTotal1.FractionType = 1
        Me.txtTotal1.HankakuOnly = False
        Me.txtTotal1.HighlightText = True
        Me.txtTotal1.Location = New System.Drawing.Point(456, 326)
        Me.txtTotal1.MaxLength = 20
        Me.txtTotal1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal1.MustBe = False
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.ObjectJpName = ""
        Me.txtTotal1.ReadOnly = True
        Me.txtTotal1.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal1.TabIndex = 526
        Me.txtTotal1.TabStop = False
        Me.txtTotal1.Text = "0"
        Me.txtTotal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal1.TextMode = 1
        Me.txtTotal1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal1.ZenkakuOnly = False
        '
        'lblTotal3
        '
        Me.lblTotal3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal3.Location = New System.Drawing.Point(728, 326)
        Me.lblTotal3.Name = "lblTotal3"
        Me.lblTotal3.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal3.TabIndex = 525
        Me.lblTotal3.Text = "売価金額合計"
        Me.lblTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal2
        '
        Me.lblTotal2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal2.Location = New System.Drawing.Point(552, 326)
        Me.lblTotal2.Name = "lblTotal2"
        Me.lblTotal2.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal2.TabIndex = 524
        Me.lblTotal2.Text = "原価金額合計"
        Me.lblTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal1
        '
        Me.lblTotal1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal1.Location = New System.Drawing.Point(384, 326)
        Me.lblTotal1.Name = "lblTotal1"
        Me.lblTotal1.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal1.TabIndex = 523
        Me.lblTotal1.Text = "数量合計"
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'toolBtn1
        '
        Me.toolBtn1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBtn1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.toolBtn1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolBtn1.Divider = False
        Me.toolBtn1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBtn1.DropDownArrows = True
        Me.toolBtn1.ImageList = Me.ctlImageList
        Me.toolBtn1.Location = New System.Drawing.Point(935, 1)
        Me.toolBtn1.Name = "toolBtn1"
        Me.toolBtn1.ShowToolTips = True
        Me.toolBtn1.Size = New System.Drawing.Size(65, 55)
        Me.toolBtn1.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 5
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'toolbtnB
        '
        Me.toolbtnB.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolbtnB.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbtnBack, Me.toolbtnNext})
        Me.toolbtnB.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolbtnB.Divider = False
        Me.toolbtnB.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbtnB.DropDownArrows = True
        Me.toolbtnB.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.toolbtnB.ImageList = Me.ctlImageList
        Me.toolbtnB.Location = New System.Drawing.Point(280, 1)
        Me.toolbtnB.Name = "toolbtnB"
        Me.toolbtnB.ShowToolTips = True
        Me.toolbtnB.Size = New System.Drawing.Size(120, 55)
        Me.toolbtnB.TabIndex = 13
        '
        'toolbtnBack
        '
        Me.toolbtnBack.ImageIndex = 7
        Me.toolbtnBack.Name = "toolbtnBack"
        Me.toolbtnBack.Text = "前へ(F2)"
        Me.toolbtnBack.ToolTipText = "1伝票前へ移動します"
        '
        'toolbtnNext
        '
        Me.toolbtnNext.ImageIndex = 8
        Me.toolbtnNext.Name = "toolbtnNext"
        Me.toolbtnNext.Text = "次へ(F3)"
        Me.toolbtnNext.ToolTipText = "1伝票次へ移動します"
        '
        'toolbtnRec
        '
        Me.toolbtnRec.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolbtnRec.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2})
        Me.toolbtnRec.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolbtnRec.Divider = False
        Me.toolbtnRec.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbtnRec.DropDownArrows = True
        Me.toolbtnRec.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.toolbtnRec.ImageList = Me.ctlImageList
        Me.toolbtnRec.Location = New System.Drawing.Point(8, 1)
        Me.toolbtnRec.Name = "toolbtnRec"
        Me.toolbtnRec.ShowToolTips = True
        Me.toolbtnRec.Size = New System.Drawing.Size(112, 55)
        Me.toolbtnRec.TabIndex = 14
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 2
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Text = "保存(F4)"
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'frmBaseDetailsMR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Controls.Add(Me.toolbtnRec)
        Me.Controls.Add(Me.toolbtnB)
        Me.Controls.Add(Me.toolBtn1)
        Me.Controls.Add(Me.ctlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmBaseDetailsMR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オンライン受注訂正"
        Me.ctlPanel.ResumeLayout(False)
        Me.ctlPanel.PerformLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWhere.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.grpList.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
