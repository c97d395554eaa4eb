Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Resources
Imports ITBP.ClsITB005
Imports ITZP.ClsITZ010
Imports ITYP.ClsITY010
Partial Public Class ClsITF042
	Inherits System.Windows.Forms.Form
#Region "フォーム部品定義"

#Region " Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使って変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF042))
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.grpHed = New System.Windows.Forms.GroupBox
		Me.lblIdent = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblprmFmt = New System.Windows.Forms.Label
		Me.lblFmt = New System.Windows.Forms.Label
		Me.lblStrPos = New System.Windows.Forms.Label
		Me.lblRLen = New System.Windows.Forms.Label
		Me.lblStartPos = New System.Windows.Forms.Label
		Me.lblRLengh = New System.Windows.Forms.Label
		Me.lblKihon = New System.Windows.Forms.Label
		Me.lblKihonlen = New System.Windows.Forms.Label
		Me.lblRdname = New System.Windows.Forms.Label
		Me.lblRecord = New System.Windows.Forms.Label
		Me.grpMeisai = New System.Windows.Forms.GroupBox
		Me.ctlScrollBar = New System.Windows.Forms.VScrollBar
		Me.cboDefault7 = New System.Windows.Forms.ComboBox
		Me.cboDefault6 = New System.Windows.Forms.ComboBox
		Me.cboDefault5 = New System.Windows.Forms.ComboBox
		Me.cboDefault4 = New System.Windows.Forms.ComboBox
		Me.cboDefault3 = New System.Windows.Forms.ComboBox
		Me.cboDefault2 = New System.Windows.Forms.ComboBox
		Me.cboDefault1 = New System.Windows.Forms.ComboBox
		Me.txtNameID7 = New ITYP.ClsITY011
		Me.txtNameID6 = New ITYP.ClsITY011
		Me.txtNameID5 = New ITYP.ClsITY011
		Me.txtNameID4 = New ITYP.ClsITY011
		Me.txtNameID3 = New ITYP.ClsITY011
		Me.txtNameID2 = New ITYP.ClsITY011
		Me.txtNameID1 = New ITYP.ClsITY011
		Me.lblNameID = New System.Windows.Forms.Label
		Me.txtStatic7 = New ITYP.ClsITY011
		Me.cboBindcol7 = New System.Windows.Forms.ComboBox
		Me.cboFormat7 = New System.Windows.Forms.ComboBox
		Me.numDecimal7 = New ITYP.ClsITY012
		Me.cboType7 = New System.Windows.Forms.ComboBox
		Me.numLen7 = New ITYP.ClsITY012
		Me.numPos7 = New ITYP.ClsITY012
		Me.txtName7 = New ITYP.ClsITY011
		Me.txtStatic6 = New ITYP.ClsITY011
		Me.cboBindcol6 = New System.Windows.Forms.ComboBox
		Me.cboFormat6 = New System.Windows.Forms.ComboBox
		Me.numDecimal6 = New ITYP.ClsITY012
		Me.cboType6 = New System.Windows.Forms.ComboBox
		Me.numLen6 = New ITYP.ClsITY012
		Me.numPos6 = New ITYP.ClsITY012
		Me.txtName6 = New ITYP.ClsITY011
		Me.txtStatic5 = New ITYP.ClsITY011
		Me.cboBindcol5 = New System.Windows.Forms.ComboBox
		Me.cboFormat5 = New System.Windows.Forms.ComboBox
		Me.numDecimal5 = New ITYP.ClsITY012
		Me.cboType5 = New System.Windows.Forms.ComboBox
		Me.numLen5 = New ITYP.ClsITY012
		Me.numPos5 = New ITYP.ClsITY012
		Me.txtName5 = New ITYP.ClsITY011
		Me.txtStatic4 = New ITYP.ClsITY011
		Me.cboBindcol4 = New System.Windows.Forms.ComboBox
		Me.cboFormat4 = New System.Windows.Forms.ComboBox
		Me.numDecimal4 = New ITYP.ClsITY012
		Me.cboType4 = New System.Windows.Forms.ComboBox
		Me.numLen4 = New ITYP.ClsITY012
		Me.numPos4 = New ITYP.ClsITY012
		Me.txtName4 = New ITYP.ClsITY011
		Me.txtStatic3 = New ITYP.ClsITY011
		Me.cboBindcol3 = New System.Windows.Forms.ComboBox
		Me.cboFormat3 = New System.Windows.Forms.ComboBox
		Me.numDecimal3 = New ITYP.ClsITY012
		Me.cboType3 = New System.Windows.Forms.ComboBox
		Me.numLen3 = New ITYP.ClsITY012
		Me.numPos3 = New ITYP.ClsITY012
		Me.txtName3 = New ITYP.ClsITY011
		Me.txtStatic2 = New ITYP.ClsITY011
		Me.cboBindcol2 = New System.Windows.Forms.ComboBox
		Me.cboFormat2 = New System.Windows.Forms.ComboBox
		Me.numDecimal2 = New ITYP.ClsITY012
		Me.cboType2 = New System.Windows.Forms.ComboBox
		Me.numLen2 = New ITYP.ClsITY012
		Me.numPos2 = New ITYP.ClsITY012
		Me.txtName2 = New ITYP.ClsITY011
		Me.txtStatic1 = New ITYP.ClsITY011
		Me.cboBindcol1 = New System.Windows.Forms.ComboBox
		Me.cboFormat1 = New System.Windows.Forms.ComboBox
		Me.numDecimal1 = New ITYP.ClsITY012
		Me.cboType1 = New System.Windows.Forms.ComboBox
		Me.numLen1 = New ITYP.ClsITY012
		Me.numPos1 = New ITYP.ClsITY012
		Me.txtName1 = New ITYP.ClsITY011
		Me.lblStatic = New System.Windows.Forms.Label
		Me.lblBindcol = New System.Windows.Forms.Label
		Me.lblDefault = New System.Windows.Forms.Label
		Me.lblFormat = New System.Windows.Forms.Label
		Me.lblDecimal = New System.Windows.Forms.Label
		Me.lblType = New System.Windows.Forms.Label
		Me.lblLen = New System.Windows.Forms.Label
		Me.lblPos = New System.Windows.Forms.Label
		Me.lblName = New System.Windows.Forms.Label
		Me.ctlToolBar = New System.Windows.Forms.ToolBar
		Me.tbbReset = New System.Windows.Forms.ToolBarButton
		Me.tbbSave = New System.Windows.Forms.ToolBarButton
		Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
		Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
		Me.tbbExit = New System.Windows.Forms.ToolBarButton
		Me.Panel1.SuspendLayout()
		Me.grpHed.SuspendLayout()
		Me.grpMeisai.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Beige
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Controls.Add(Me.grpHed)
		Me.Panel1.Controls.Add(Me.grpMeisai)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Panel1.Location = New System.Drawing.Point(0, 54)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(664, 401)
		Me.Panel1.TabIndex = 1
		'
		'grpHed
		'
		Me.grpHed.Controls.Add(Me.lblIdent)
		Me.grpHed.Controls.Add(Me.Label1)
		Me.grpHed.Controls.Add(Me.lblprmFmt)
		Me.grpHed.Controls.Add(Me.lblFmt)
		Me.grpHed.Controls.Add(Me.lblStrPos)
		Me.grpHed.Controls.Add(Me.lblRLen)
		Me.grpHed.Controls.Add(Me.lblStartPos)
		Me.grpHed.Controls.Add(Me.lblRLengh)
		Me.grpHed.Controls.Add(Me.lblKihon)
		Me.grpHed.Controls.Add(Me.lblKihonlen)
		Me.grpHed.Controls.Add(Me.lblRdname)
		Me.grpHed.Controls.Add(Me.lblRecord)
		Me.grpHed.Location = New System.Drawing.Point(4, 11)
		Me.grpHed.Name = "grpHed"
		Me.grpHed.Size = New System.Drawing.Size(655, 34)
		Me.grpHed.TabIndex = 81
		Me.grpHed.TabStop = False
		Me.grpHed.Text = "レコード情報"
		'
		'lblIdent
		'
		Me.lblIdent.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblIdent.Location = New System.Drawing.Point(576, 16)
		Me.lblIdent.Name = "lblIdent"
		Me.lblIdent.Size = New System.Drawing.Size(50, 15)
		Me.lblIdent.TabIndex = 11
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.Location = New System.Drawing.Point(527, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(52, 15)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "識別子："
		'
		'lblprmFmt
		'
		Me.lblprmFmt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblprmFmt.Location = New System.Drawing.Point(183, 15)
		Me.lblprmFmt.Name = "lblprmFmt"
		Me.lblprmFmt.Size = New System.Drawing.Size(38, 16)
		Me.lblprmFmt.TabIndex = 9
		Me.lblprmFmt.Text = "CSV"
		'
		'lblFmt
		'
		Me.lblFmt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblFmt.Location = New System.Drawing.Point(145, 15)
		Me.lblFmt.Name = "lblFmt"
		Me.lblFmt.Size = New System.Drawing.Size(40, 16)
		Me.lblFmt.TabIndex = 8
		Me.lblFmt.Text = "形式："
		'
		'lblStrPos
		'
		Me.lblStrPos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblStrPos.Location = New System.Drawing.Point(503, 15)
		Me.lblStrPos.Name = "lblStrPos"
		Me.lblStrPos.Size = New System.Drawing.Size(22, 16)
		Me.lblStrPos.TabIndex = 7
		Me.lblStrPos.Text = "99"
		'
		'lblRLen
		'
		Me.lblRLen.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblRLen.Location = New System.Drawing.Point(391, 15)
		Me.lblRLen.Name = "lblRLen"
		Me.lblRLen.Size = New System.Drawing.Size(22, 15)
		Me.lblRLen.TabIndex = 6
		Me.lblRLen.Text = "99"
		'
		'lblStartPos
		'
		Me.lblStartPos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblStartPos.Location = New System.Drawing.Point(409, 15)
		Me.lblStartPos.Name = "lblStartPos"
		Me.lblStartPos.Size = New System.Drawing.Size(92, 16)
		Me.lblStartPos.TabIndex = 5
		Me.lblStartPos.Text = "識別開始位置："
		'
		'lblRLengh
		'
		Me.lblRLengh.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblRLengh.Location = New System.Drawing.Point(313, 15)
		Me.lblRLengh.Name = "lblRLengh"
		Me.lblRLengh.Size = New System.Drawing.Size(80, 15)
		Me.lblRLengh.TabIndex = 4
		Me.lblRLengh.Text = "識別項目長："
		'
		'lblKihon
		'
		Me.lblKihon.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKihon.Location = New System.Drawing.Point(279, 15)
		Me.lblKihon.Name = "lblKihon"
		Me.lblKihon.Size = New System.Drawing.Size(35, 16)
		Me.lblKihon.TabIndex = 3
		Me.lblKihon.Text = "9999"
		'
		'lblKihonlen
		'
		Me.lblKihonlen.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKihonlen.Location = New System.Drawing.Point(218, 15)
		Me.lblKihonlen.Name = "lblKihonlen"
		Me.lblKihonlen.Size = New System.Drawing.Size(65, 16)
		Me.lblKihonlen.TabIndex = 2
		Me.lblKihonlen.Text = "レコード長："
		'
		'lblRdname
		'
		Me.lblRdname.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblRdname.Location = New System.Drawing.Point(61, 15)
		Me.lblRdname.Name = "lblRdname"
		Me.lblRdname.Size = New System.Drawing.Size(83, 16)
		Me.lblRdname.TabIndex = 1
		Me.lblRdname.Text = "ファイルトレーラ"
		'
		'lblRecord
		'
		Me.lblRecord.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblRecord.Location = New System.Drawing.Point(1, 15)
		Me.lblRecord.Name = "lblRecord"
		Me.lblRecord.Size = New System.Drawing.Size(70, 16)
		Me.lblRecord.TabIndex = 0
		Me.lblRecord.Text = "レコード名："
		'
		'grpMeisai
		'
		Me.grpMeisai.Controls.Add(Me.ctlScrollBar)
		Me.grpMeisai.Controls.Add(Me.cboDefault7)
		Me.grpMeisai.Controls.Add(Me.cboDefault6)
		Me.grpMeisai.Controls.Add(Me.cboDefault5)
		Me.grpMeisai.Controls.Add(Me.cboDefault4)
		Me.grpMeisai.Controls.Add(Me.cboDefault3)
		Me.grpMeisai.Controls.Add(Me.cboDefault2)
		Me.grpMeisai.Controls.Add(Me.cboDefault1)
		Me.grpMeisai.Controls.Add(Me.txtNameID7)
		Me.grpMeisai.Controls.Add(Me.txtNameID6)
		Me.grpMeisai.Controls.Add(Me.txtNameID5)
		Me.grpMeisai.Controls.Add(Me.txtNameID4)
		Me.grpMeisai.Controls.Add(Me.txtNameID3)
		Me.grpMeisai.Controls.Add(Me.txtNameID2)
		Me.grpMeisai.Controls.Add(Me.txtNameID1)
		Me.grpMeisai.Controls.Add(Me.lblNameID)
		Me.grpMeisai.Controls.Add(Me.txtStatic7)
		Me.grpMeisai.Controls.Add(Me.cboBindcol7)
		Me.grpMeisai.Controls.Add(Me.cboFormat7)
		Me.grpMeisai.Controls.Add(Me.numDecimal7)
		Me.grpMeisai.Controls.Add(Me.cboType7)
		Me.grpMeisai.Controls.Add(Me.numLen7)
		Me.grpMeisai.Controls.Add(Me.numPos7)
		Me.grpMeisai.Controls.Add(Me.txtName7)
		Me.grpMeisai.Controls.Add(Me.txtStatic6)
		Me.grpMeisai.Controls.Add(Me.cboBindcol6)
		Me.grpMeisai.Controls.Add(Me.cboFormat6)
		Me.grpMeisai.Controls.Add(Me.numDecimal6)
		Me.grpMeisai.Controls.Add(Me.cboType6)
		Me.grpMeisai.Controls.Add(Me.numLen6)
		Me.grpMeisai.Controls.Add(Me.numPos6)
		Me.grpMeisai.Controls.Add(Me.txtName6)
		Me.grpMeisai.Controls.Add(Me.txtStatic5)
		Me.grpMeisai.Controls.Add(Me.cboBindcol5)
		Me.grpMeisai.Controls.Add(Me.cboFormat5)
		Me.grpMeisai.Controls.Add(Me.numDecimal5)
		Me.grpMeisai.Controls.Add(Me.cboType5)
		Me.grpMeisai.Controls.Add(Me.numLen5)
		Me.grpMeisai.Controls.Add(Me.numPos5)
		Me.grpMeisai.Controls.Add(Me.txtName5)
		Me.grpMeisai.Controls.Add(Me.txtStatic4)
		Me.grpMeisai.Controls.Add(Me.cboBindcol4)
		Me.grpMeisai.Controls.Add(Me.cboFormat4)
		Me.grpMeisai.Controls.Add(Me.numDecimal4)
		Me.grpMeisai.Controls.Add(Me.cboType4)
		Me.grpMeisai.Controls.Add(Me.numLen4)
		Me.grpMeisai.Controls.Add(Me.numPos4)
		Me.grpMeisai.Controls.Add(Me.txtName4)
		Me.grpMeisai.Controls.Add(Me.txtStatic3)
		Me.grpMeisai.Controls.Add(Me.cboBindcol3)
		Me.grpMeisai.Controls.Add(Me.cboFormat3)
		Me.grpMeisai.Controls.Add(Me.numDecimal3)
		Me.grpMeisai.Controls.Add(Me.cboType3)
		Me.grpMeisai.Controls.Add(Me.numLen3)
		Me.grpMeisai.Controls.Add(Me.numPos3)
		Me.grpMeisai.Controls.Add(Me.txtName3)
		Me.grpMeisai.Controls.Add(Me.txtStatic2)
		Me.grpMeisai.Controls.Add(Me.cboBindcol2)
		Me.grpMeisai.Controls.Add(Me.cboFormat2)
		Me.grpMeisai.Controls.Add(Me.numDecimal2)
		Me.grpMeisai.Controls.Add(Me.cboType2)
		Me.grpMeisai.Controls.Add(Me.numLen2)
		Me.grpMeisai.Controls.Add(Me.numPos2)
		Me.grpMeisai.Controls.Add(Me.txtName2)
		Me.grpMeisai.Controls.Add(Me.txtStatic1)
		Me.grpMeisai.Controls.Add(Me.cboBindcol1)
		Me.grpMeisai.Controls.Add(Me.cboFormat1)
		Me.grpMeisai.Controls.Add(Me.numDecimal1)
		Me.grpMeisai.Controls.Add(Me.cboType1)
		Me.grpMeisai.Controls.Add(Me.numLen1)
		Me.grpMeisai.Controls.Add(Me.numPos1)
		Me.grpMeisai.Controls.Add(Me.txtName1)
		Me.grpMeisai.Controls.Add(Me.lblStatic)
		Me.grpMeisai.Controls.Add(Me.lblBindcol)
		Me.grpMeisai.Controls.Add(Me.lblDefault)
		Me.grpMeisai.Controls.Add(Me.lblFormat)
		Me.grpMeisai.Controls.Add(Me.lblDecimal)
		Me.grpMeisai.Controls.Add(Me.lblType)
		Me.grpMeisai.Controls.Add(Me.lblLen)
		Me.grpMeisai.Controls.Add(Me.lblPos)
		Me.grpMeisai.Controls.Add(Me.lblName)
		Me.grpMeisai.Location = New System.Drawing.Point(4, 48)
		Me.grpMeisai.Name = "grpMeisai"
		Me.grpMeisai.Size = New System.Drawing.Size(655, 352)
		Me.grpMeisai.TabIndex = 82
		Me.grpMeisai.TabStop = False
		Me.grpMeisai.Text = "構成"
		'
		'ctlScrollBar
		'
		Me.ctlScrollBar.LargeChange = 20
		Me.ctlScrollBar.Location = New System.Drawing.Point(638, 58)
		Me.ctlScrollBar.Maximum = 140
		Me.ctlScrollBar.Name = "ctlScrollBar"
		Me.ctlScrollBar.Size = New System.Drawing.Size(15, 280)
		Me.ctlScrollBar.TabIndex = 161
		'
		'cboDefault7
		'
		Me.cboDefault7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault7.ItemHeight = 13
		Me.cboDefault7.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault7.Location = New System.Drawing.Point(400, 320)
		Me.cboDefault7.Name = "cboDefault7"
		Me.cboDefault7.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault7.TabIndex = 68
		'
		'cboDefault6
		'
		Me.cboDefault6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault6.ItemHeight = 13
		Me.cboDefault6.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault6.Location = New System.Drawing.Point(400, 280)
		Me.cboDefault6.Name = "cboDefault6"
		Me.cboDefault6.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault6.TabIndex = 58
		'
		'cboDefault5
		'
		Me.cboDefault5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault5.ItemHeight = 13
		Me.cboDefault5.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault5.Location = New System.Drawing.Point(400, 240)
		Me.cboDefault5.Name = "cboDefault5"
		Me.cboDefault5.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault5.TabIndex = 48
		'
		'cboDefault4
		'
		Me.cboDefault4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault4.ItemHeight = 13
		Me.cboDefault4.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault4.Location = New System.Drawing.Point(400, 200)
		Me.cboDefault4.Name = "cboDefault4"
		Me.cboDefault4.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault4.TabIndex = 38
		'
		'cboDefault3
		'
		Me.cboDefault3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault3.ItemHeight = 13
		Me.cboDefault3.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault3.Location = New System.Drawing.Point(400, 160)
		Me.cboDefault3.Name = "cboDefault3"
		Me.cboDefault3.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault3.TabIndex = 28
		'
		'cboDefault2
		'
		Me.cboDefault2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault2.ItemHeight = 13
		Me.cboDefault2.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault2.Location = New System.Drawing.Point(400, 120)
		Me.cboDefault2.Name = "cboDefault2"
		Me.cboDefault2.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault2.TabIndex = 18
		'
		'cboDefault1
		'
		Me.cboDefault1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboDefault1.ItemHeight = 13
		Me.cboDefault1.Items.AddRange(New Object() {"", "SYSDATE", "SYSYMD", "SYSTIME"})
		Me.cboDefault1.Location = New System.Drawing.Point(400, 80)
		Me.cboDefault1.Name = "cboDefault1"
		Me.cboDefault1.Size = New System.Drawing.Size(88, 21)
		Me.cboDefault1.TabIndex = 8
		'
		'txtNameID7
		'
		Me.txtNameID7.AllowLower = False
		Me.txtNameID7.AllowNumber = False
		Me.txtNameID7.AllowUpper = False
		Me.txtNameID7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID7.HankakuOnly = False
		Me.txtNameID7.HighlightText = True
		Me.txtNameID7.Location = New System.Drawing.Point(2, 300)
		Me.txtNameID7.MaxLength = 10
		Me.txtNameID7.Name = "txtNameID7"
		Me.txtNameID7.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID7.TabIndex = 61
		Me.txtNameID7.Text = ""
		Me.txtNameID7.ZenkakuOnly = False
		'
		'txtNameID6
		'
		Me.txtNameID6.AllowLower = False
		Me.txtNameID6.AllowNumber = False
		Me.txtNameID6.AllowUpper = False
		Me.txtNameID6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID6.HankakuOnly = False
		Me.txtNameID6.HighlightText = True
		Me.txtNameID6.Location = New System.Drawing.Point(2, 260)
		Me.txtNameID6.MaxLength = 10
		Me.txtNameID6.Name = "txtNameID6"
		Me.txtNameID6.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID6.TabIndex = 51
		Me.txtNameID6.Text = ""
		Me.txtNameID6.ZenkakuOnly = False
		'
		'txtNameID5
		'
		Me.txtNameID5.AllowLower = False
		Me.txtNameID5.AllowNumber = False
		Me.txtNameID5.AllowUpper = False
		Me.txtNameID5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID5.HankakuOnly = False
		Me.txtNameID5.HighlightText = True
		Me.txtNameID5.Location = New System.Drawing.Point(2, 220)
		Me.txtNameID5.MaxLength = 10
		Me.txtNameID5.Name = "txtNameID5"
		Me.txtNameID5.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID5.TabIndex = 41
		Me.txtNameID5.Text = ""
		Me.txtNameID5.ZenkakuOnly = False
		'
		'txtNameID4
		'
		Me.txtNameID4.AllowLower = False
		Me.txtNameID4.AllowNumber = False
		Me.txtNameID4.AllowUpper = False
		Me.txtNameID4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID4.HankakuOnly = False
		Me.txtNameID4.HighlightText = True
		Me.txtNameID4.Location = New System.Drawing.Point(2, 180)
		Me.txtNameID4.MaxLength = 10
		Me.txtNameID4.Name = "txtNameID4"
		Me.txtNameID4.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID4.TabIndex = 31
		Me.txtNameID4.Text = ""
		Me.txtNameID4.ZenkakuOnly = False
		'
		'txtNameID3
		'
		Me.txtNameID3.AllowLower = False
		Me.txtNameID3.AllowNumber = False
		Me.txtNameID3.AllowUpper = False
		Me.txtNameID3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID3.HankakuOnly = False
		Me.txtNameID3.HighlightText = True
		Me.txtNameID3.Location = New System.Drawing.Point(2, 140)
		Me.txtNameID3.MaxLength = 10
		Me.txtNameID3.Name = "txtNameID3"
		Me.txtNameID3.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID3.TabIndex = 21
		Me.txtNameID3.Text = ""
		Me.txtNameID3.ZenkakuOnly = False
		'
		'txtNameID2
		'
		Me.txtNameID2.AllowLower = False
		Me.txtNameID2.AllowNumber = False
		Me.txtNameID2.AllowUpper = False
		Me.txtNameID2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID2.HankakuOnly = False
		Me.txtNameID2.HighlightText = True
		Me.txtNameID2.Location = New System.Drawing.Point(2, 100)
		Me.txtNameID2.MaxLength = 10
		Me.txtNameID2.Name = "txtNameID2"
		Me.txtNameID2.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID2.TabIndex = 11
		Me.txtNameID2.Text = ""
		Me.txtNameID2.ZenkakuOnly = False
		'
		'txtNameID1
		'
		Me.txtNameID1.AllowLower = False
		Me.txtNameID1.AllowNumber = False
		Me.txtNameID1.AllowUpper = False
		Me.txtNameID1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNameID1.HankakuOnly = False
		Me.txtNameID1.HighlightText = True
		Me.txtNameID1.Location = New System.Drawing.Point(2, 60)
		Me.txtNameID1.MaxLength = 10
		Me.txtNameID1.Name = "txtNameID1"
		Me.txtNameID1.Size = New System.Drawing.Size(88, 20)
		Me.txtNameID1.TabIndex = 1
		Me.txtNameID1.Text = "AAAAAAAAAA"
		Me.txtNameID1.ZenkakuOnly = False
		'
		'lblNameID
		'
		Me.lblNameID.BackColor = System.Drawing.Color.PowderBlue
		Me.lblNameID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblNameID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblNameID.Location = New System.Drawing.Point(2, 35)
		Me.lblNameID.Name = "lblNameID"
		Me.lblNameID.Size = New System.Drawing.Size(88, 22)
		Me.lblNameID.TabIndex = 153
		Me.lblNameID.Text = "項目ID"
		'
		'txtStatic7
		'
		Me.txtStatic7.AllowLower = False
		Me.txtStatic7.AllowNumber = False
		Me.txtStatic7.AllowUpper = False
		Me.txtStatic7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic7.HankakuOnly = False
		Me.txtStatic7.HighlightText = True
		Me.txtStatic7.Location = New System.Drawing.Point(488, 320)
		Me.txtStatic7.MaxLength = 20
		Me.txtStatic7.Name = "txtStatic7"
		Me.txtStatic7.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic7.TabIndex = 70
		Me.txtStatic7.Text = ""
		Me.txtStatic7.ZenkakuOnly = False
		'
		'cboBindcol7
		'
		Me.cboBindcol7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol7.DropDownWidth = 200
		Me.cboBindcol7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol7.ItemHeight = 13
		Me.cboBindcol7.Location = New System.Drawing.Point(488, 300)
		Me.cboBindcol7.MaxDropDownItems = 20
		Me.cboBindcol7.Name = "cboBindcol7"
		Me.cboBindcol7.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol7.TabIndex = 69
		'
		'cboFormat7
		'
		Me.cboFormat7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat7.ItemHeight = 13
		Me.cboFormat7.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat7.Location = New System.Drawing.Point(400, 300)
		Me.cboFormat7.Name = "cboFormat7"
		Me.cboFormat7.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat7.TabIndex = 67
		'
		'numDecimal7
		'
		Me.numDecimal7.DecimalPlace = 0
		Me.numDecimal7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal7.FormatText = Nothing
		Me.numDecimal7.HighlightText = True
		Me.numDecimal7.Location = New System.Drawing.Point(312, 320)
		Me.numDecimal7.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal7.Name = "numDecimal7"
		Me.numDecimal7.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal7.TabIndex = 66
		Me.numDecimal7.Text = "0"
		Me.numDecimal7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType7
		'
		Me.cboType7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType7.ItemHeight = 13
		Me.cboType7.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType7.Location = New System.Drawing.Point(312, 300)
		Me.cboType7.Name = "cboType7"
		Me.cboType7.Size = New System.Drawing.Size(88, 21)
		Me.cboType7.TabIndex = 65
		'
		'numLen7
		'
		Me.numLen7.DecimalPlace = 0
		Me.numLen7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen7.FormatText = Nothing
		Me.numLen7.HighlightText = True
		Me.numLen7.Location = New System.Drawing.Point(242, 320)
		Me.numLen7.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen7.Name = "numLen7"
		Me.numLen7.Size = New System.Drawing.Size(70, 20)
		Me.numLen7.TabIndex = 64
		Me.numLen7.Text = "0"
		Me.numLen7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos7
		'
		Me.numPos7.DecimalPlace = 0
		Me.numPos7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos7.FormatText = Nothing
		Me.numPos7.HighlightText = True
		Me.numPos7.Location = New System.Drawing.Point(242, 300)
		Me.numPos7.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos7.Name = "numPos7"
		Me.numPos7.Size = New System.Drawing.Size(70, 20)
		Me.numPos7.TabIndex = 63
		Me.numPos7.Text = "0"
		Me.numPos7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName7
		'
		Me.txtName7.AllowLower = False
		Me.txtName7.AllowNumber = False
		Me.txtName7.AllowUpper = False
		Me.txtName7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName7.HankakuOnly = False
		Me.txtName7.HighlightText = True
		Me.txtName7.Location = New System.Drawing.Point(90, 300)
		Me.txtName7.MaxLength = 20
		Me.txtName7.Name = "txtName7"
		Me.txtName7.Size = New System.Drawing.Size(152, 20)
		Me.txtName7.TabIndex = 62
		Me.txtName7.Text = ""
		Me.txtName7.ZenkakuOnly = False
		'
		'txtStatic6
		'
		Me.txtStatic6.AllowLower = False
		Me.txtStatic6.AllowNumber = False
		Me.txtStatic6.AllowUpper = False
		Me.txtStatic6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic6.HankakuOnly = False
		Me.txtStatic6.HighlightText = True
		Me.txtStatic6.Location = New System.Drawing.Point(488, 280)
		Me.txtStatic6.MaxLength = 20
		Me.txtStatic6.Name = "txtStatic6"
		Me.txtStatic6.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic6.TabIndex = 60
		Me.txtStatic6.Text = ""
		Me.txtStatic6.ZenkakuOnly = False
		'
		'cboBindcol6
		'
		Me.cboBindcol6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol6.DropDownWidth = 200
		Me.cboBindcol6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol6.ItemHeight = 13
		Me.cboBindcol6.Location = New System.Drawing.Point(488, 260)
		Me.cboBindcol6.MaxDropDownItems = 20
		Me.cboBindcol6.Name = "cboBindcol6"
		Me.cboBindcol6.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol6.TabIndex = 59
		'
		'cboFormat6
		'
		Me.cboFormat6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat6.ItemHeight = 13
		Me.cboFormat6.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat6.Location = New System.Drawing.Point(400, 260)
		Me.cboFormat6.Name = "cboFormat6"
		Me.cboFormat6.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat6.TabIndex = 57
		'
		'numDecimal6
		'
		Me.numDecimal6.DecimalPlace = 0
		Me.numDecimal6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal6.FormatText = Nothing
		Me.numDecimal6.HighlightText = True
		Me.numDecimal6.Location = New System.Drawing.Point(312, 280)
		Me.numDecimal6.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal6.Name = "numDecimal6"
		Me.numDecimal6.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal6.TabIndex = 56
		Me.numDecimal6.Text = "0"
		Me.numDecimal6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType6
		'
		Me.cboType6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType6.ItemHeight = 13
		Me.cboType6.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType6.Location = New System.Drawing.Point(312, 260)
		Me.cboType6.Name = "cboType6"
		Me.cboType6.Size = New System.Drawing.Size(88, 21)
		Me.cboType6.TabIndex = 55
		'
		'numLen6
		'
		Me.numLen6.DecimalPlace = 0
		Me.numLen6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen6.FormatText = Nothing
		Me.numLen6.HighlightText = True
		Me.numLen6.Location = New System.Drawing.Point(242, 280)
		Me.numLen6.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen6.Name = "numLen6"
		Me.numLen6.Size = New System.Drawing.Size(70, 20)
		Me.numLen6.TabIndex = 54
		Me.numLen6.Text = "0"
		Me.numLen6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos6
		'
		Me.numPos6.DecimalPlace = 0
		Me.numPos6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos6.FormatText = Nothing
		Me.numPos6.HighlightText = True
		Me.numPos6.Location = New System.Drawing.Point(242, 260)
		Me.numPos6.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos6.Name = "numPos6"
		Me.numPos6.Size = New System.Drawing.Size(70, 20)
		Me.numPos6.TabIndex = 53
		Me.numPos6.Text = "0"
		Me.numPos6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName6
		'
		Me.txtName6.AllowLower = False
		Me.txtName6.AllowNumber = False
		Me.txtName6.AllowUpper = False
		Me.txtName6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName6.HankakuOnly = False
		Me.txtName6.HighlightText = True
		Me.txtName6.Location = New System.Drawing.Point(90, 260)
		Me.txtName6.MaxLength = 20
		Me.txtName6.Name = "txtName6"
		Me.txtName6.Size = New System.Drawing.Size(152, 20)
		Me.txtName6.TabIndex = 52
		Me.txtName6.Text = ""
		Me.txtName6.ZenkakuOnly = False
		'
		'txtStatic5
		'
		Me.txtStatic5.AllowLower = False
		Me.txtStatic5.AllowNumber = False
		Me.txtStatic5.AllowUpper = False
		Me.txtStatic5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic5.HankakuOnly = False
		Me.txtStatic5.HighlightText = True
		Me.txtStatic5.Location = New System.Drawing.Point(488, 240)
		Me.txtStatic5.MaxLength = 20
		Me.txtStatic5.Name = "txtStatic5"
		Me.txtStatic5.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic5.TabIndex = 50
		Me.txtStatic5.Text = ""
		Me.txtStatic5.ZenkakuOnly = False
		'
		'cboBindcol5
		'
		Me.cboBindcol5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol5.DropDownWidth = 200
		Me.cboBindcol5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol5.ItemHeight = 13
		Me.cboBindcol5.Location = New System.Drawing.Point(488, 220)
		Me.cboBindcol5.MaxDropDownItems = 20
		Me.cboBindcol5.Name = "cboBindcol5"
		Me.cboBindcol5.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol5.TabIndex = 49
		'
		'cboFormat5
		'
		Me.cboFormat5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat5.ItemHeight = 13
		Me.cboFormat5.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMMM"})
		Me.cboFormat5.Location = New System.Drawing.Point(400, 220)
		Me.cboFormat5.Name = "cboFormat5"
		Me.cboFormat5.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat5.TabIndex = 47
		'
		'numDecimal5
		'
		Me.numDecimal5.DecimalPlace = 0
		Me.numDecimal5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal5.FormatText = Nothing
		Me.numDecimal5.HighlightText = True
		Me.numDecimal5.Location = New System.Drawing.Point(312, 240)
		Me.numDecimal5.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal5.Name = "numDecimal5"
		Me.numDecimal5.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal5.TabIndex = 46
		Me.numDecimal5.Text = "0"
		Me.numDecimal5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType5
		'
		Me.cboType5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType5.ItemHeight = 13
		Me.cboType5.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType5.Location = New System.Drawing.Point(312, 220)
		Me.cboType5.Name = "cboType5"
		Me.cboType5.Size = New System.Drawing.Size(88, 21)
		Me.cboType5.TabIndex = 45
		'
		'numLen5
		'
		Me.numLen5.DecimalPlace = 0
		Me.numLen5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen5.FormatText = Nothing
		Me.numLen5.HighlightText = True
		Me.numLen5.Location = New System.Drawing.Point(242, 240)
		Me.numLen5.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen5.Name = "numLen5"
		Me.numLen5.Size = New System.Drawing.Size(70, 20)
		Me.numLen5.TabIndex = 44
		Me.numLen5.Text = "0"
		Me.numLen5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos5
		'
		Me.numPos5.DecimalPlace = 0
		Me.numPos5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos5.FormatText = Nothing
		Me.numPos5.HighlightText = True
		Me.numPos5.Location = New System.Drawing.Point(242, 220)
		Me.numPos5.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos5.Name = "numPos5"
		Me.numPos5.Size = New System.Drawing.Size(70, 20)
		Me.numPos5.TabIndex = 43
		Me.numPos5.Text = "0"
		Me.numPos5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName5
		'
		Me.txtName5.AllowLower = False
		Me.txtName5.AllowNumber = False
		Me.txtName5.AllowUpper = False
		Me.txtName5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName5.HankakuOnly = False
		Me.txtName5.HighlightText = True
		Me.txtName5.Location = New System.Drawing.Point(90, 220)
		Me.txtName5.MaxLength = 20
		Me.txtName5.Name = "txtName5"
		Me.txtName5.Size = New System.Drawing.Size(152, 20)
		Me.txtName5.TabIndex = 42
		Me.txtName5.Text = ""
		Me.txtName5.ZenkakuOnly = False
		'
		'txtStatic4
		'
		Me.txtStatic4.AllowLower = False
		Me.txtStatic4.AllowNumber = False
		Me.txtStatic4.AllowUpper = False
		Me.txtStatic4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic4.HankakuOnly = False
		Me.txtStatic4.HighlightText = True
		Me.txtStatic4.Location = New System.Drawing.Point(488, 200)
		Me.txtStatic4.MaxLength = 20
		Me.txtStatic4.Name = "txtStatic4"
		Me.txtStatic4.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic4.TabIndex = 40
		Me.txtStatic4.Text = ""
		Me.txtStatic4.ZenkakuOnly = False
		'
		'cboBindcol4
		'
		Me.cboBindcol4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol4.DropDownWidth = 200
		Me.cboBindcol4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol4.ItemHeight = 13
		Me.cboBindcol4.Location = New System.Drawing.Point(488, 180)
		Me.cboBindcol4.MaxDropDownItems = 20
		Me.cboBindcol4.Name = "cboBindcol4"
		Me.cboBindcol4.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol4.TabIndex = 39
		'
		'cboFormat4
		'
		Me.cboFormat4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat4.ItemHeight = 13
		Me.cboFormat4.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat4.Location = New System.Drawing.Point(400, 180)
		Me.cboFormat4.Name = "cboFormat4"
		Me.cboFormat4.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat4.TabIndex = 37
		'
		'numDecimal4
		'
		Me.numDecimal4.DecimalPlace = 0
		Me.numDecimal4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal4.FormatText = Nothing
		Me.numDecimal4.HighlightText = True
		Me.numDecimal4.Location = New System.Drawing.Point(312, 200)
		Me.numDecimal4.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal4.Name = "numDecimal4"
		Me.numDecimal4.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal4.TabIndex = 36
		Me.numDecimal4.Text = "0"
		Me.numDecimal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType4
		'
		Me.cboType4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType4.ItemHeight = 13
		Me.cboType4.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType4.Location = New System.Drawing.Point(312, 180)
		Me.cboType4.Name = "cboType4"
		Me.cboType4.Size = New System.Drawing.Size(88, 21)
		Me.cboType4.TabIndex = 35
		'
		'numLen4
		'
		Me.numLen4.DecimalPlace = 0
		Me.numLen4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen4.FormatText = Nothing
		Me.numLen4.HighlightText = True
		Me.numLen4.Location = New System.Drawing.Point(242, 200)
		Me.numLen4.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen4.Name = "numLen4"
		Me.numLen4.Size = New System.Drawing.Size(70, 20)
		Me.numLen4.TabIndex = 34
		Me.numLen4.Text = "0"
		Me.numLen4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos4
		'
		Me.numPos4.DecimalPlace = 0
		Me.numPos4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos4.FormatText = Nothing
		Me.numPos4.HighlightText = True
		Me.numPos4.Location = New System.Drawing.Point(242, 180)
		Me.numPos4.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos4.Name = "numPos4"
		Me.numPos4.Size = New System.Drawing.Size(70, 20)
		Me.numPos4.TabIndex = 33
		Me.numPos4.Text = "0"
		Me.numPos4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName4
		'
		Me.txtName4.AllowLower = False
		Me.txtName4.AllowNumber = False
		Me.txtName4.AllowUpper = False
		Me.txtName4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName4.HankakuOnly = False
		Me.txtName4.HighlightText = True
		Me.txtName4.Location = New System.Drawing.Point(90, 180)
		Me.txtName4.MaxLength = 20
		Me.txtName4.Name = "txtName4"
		Me.txtName4.Size = New System.Drawing.Size(152, 20)
		Me.txtName4.TabIndex = 32
		Me.txtName4.Text = ""
		Me.txtName4.ZenkakuOnly = False
		'
		'txtStatic3
		'
		Me.txtStatic3.AllowLower = False
		Me.txtStatic3.AllowNumber = False
		Me.txtStatic3.AllowUpper = False
		Me.txtStatic3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic3.HankakuOnly = False
		Me.txtStatic3.HighlightText = True
		Me.txtStatic3.Location = New System.Drawing.Point(488, 160)
		Me.txtStatic3.MaxLength = 20
		Me.txtStatic3.Name = "txtStatic3"
		Me.txtStatic3.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic3.TabIndex = 30
		Me.txtStatic3.Text = ""
		Me.txtStatic3.ZenkakuOnly = False
		'
		'cboBindcol3
		'
		Me.cboBindcol3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol3.DropDownWidth = 200
		Me.cboBindcol3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol3.ItemHeight = 13
		Me.cboBindcol3.Location = New System.Drawing.Point(488, 140)
		Me.cboBindcol3.MaxDropDownItems = 20
		Me.cboBindcol3.Name = "cboBindcol3"
		Me.cboBindcol3.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol3.TabIndex = 29
		'
		'cboFormat3
		'
		Me.cboFormat3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat3.ItemHeight = 13
		Me.cboFormat3.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat3.Location = New System.Drawing.Point(400, 140)
		Me.cboFormat3.Name = "cboFormat3"
		Me.cboFormat3.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat3.TabIndex = 27
		'
		'numDecimal3
		'
		Me.numDecimal3.DecimalPlace = 0
		Me.numDecimal3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal3.FormatText = Nothing
		Me.numDecimal3.HighlightText = True
		Me.numDecimal3.Location = New System.Drawing.Point(312, 160)
		Me.numDecimal3.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal3.Name = "numDecimal3"
		Me.numDecimal3.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal3.TabIndex = 26
		Me.numDecimal3.Text = "0"
		Me.numDecimal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType3
		'
		Me.cboType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType3.ItemHeight = 13
		Me.cboType3.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType3.Location = New System.Drawing.Point(312, 140)
		Me.cboType3.Name = "cboType3"
		Me.cboType3.Size = New System.Drawing.Size(88, 21)
		Me.cboType3.TabIndex = 25
		'
		'numLen3
		'
		Me.numLen3.DecimalPlace = 0
		Me.numLen3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen3.FormatText = Nothing
		Me.numLen3.HighlightText = True
		Me.numLen3.Location = New System.Drawing.Point(242, 160)
		Me.numLen3.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen3.Name = "numLen3"
		Me.numLen3.Size = New System.Drawing.Size(70, 20)
		Me.numLen3.TabIndex = 24
		Me.numLen3.Text = "0"
		Me.numLen3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos3
		'
		Me.numPos3.DecimalPlace = 0
		Me.numPos3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos3.FormatText = Nothing
		Me.numPos3.HighlightText = True
		Me.numPos3.Location = New System.Drawing.Point(242, 140)
		Me.numPos3.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos3.Name = "numPos3"
		Me.numPos3.Size = New System.Drawing.Size(70, 20)
		Me.numPos3.TabIndex = 23
		Me.numPos3.Text = "0"
		Me.numPos3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName3
		'
		Me.txtName3.AllowLower = False
		Me.txtName3.AllowNumber = False
		Me.txtName3.AllowUpper = False
		Me.txtName3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName3.HankakuOnly = False
		Me.txtName3.HighlightText = True
		Me.txtName3.Location = New System.Drawing.Point(90, 140)
		Me.txtName3.MaxLength = 20
		Me.txtName3.Name = "txtName3"
		Me.txtName3.Size = New System.Drawing.Size(152, 20)
		Me.txtName3.TabIndex = 22
		Me.txtName3.Text = ""
		Me.txtName3.ZenkakuOnly = False
		'
		'txtStatic2
		'
		Me.txtStatic2.AllowLower = False
		Me.txtStatic2.AllowNumber = False
		Me.txtStatic2.AllowUpper = False
		Me.txtStatic2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic2.HankakuOnly = False
		Me.txtStatic2.HighlightText = True
		Me.txtStatic2.Location = New System.Drawing.Point(488, 120)
		Me.txtStatic2.MaxLength = 20
		Me.txtStatic2.Name = "txtStatic2"
		Me.txtStatic2.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic2.TabIndex = 20
		Me.txtStatic2.Text = ""
		Me.txtStatic2.ZenkakuOnly = False
		'
		'cboBindcol2
		'
		Me.cboBindcol2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol2.DropDownWidth = 200
		Me.cboBindcol2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol2.ItemHeight = 13
		Me.cboBindcol2.Location = New System.Drawing.Point(488, 100)
		Me.cboBindcol2.MaxDropDownItems = 20
		Me.cboBindcol2.Name = "cboBindcol2"
		Me.cboBindcol2.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol2.TabIndex = 19
		'
		'cboFormat2
		'
		Me.cboFormat2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat2.ItemHeight = 13
		Me.cboFormat2.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat2.Location = New System.Drawing.Point(400, 100)
		Me.cboFormat2.Name = "cboFormat2"
		Me.cboFormat2.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat2.TabIndex = 17
		'
		'numDecimal2
		'
		Me.numDecimal2.DecimalPlace = 0
		Me.numDecimal2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal2.FormatText = Nothing
		Me.numDecimal2.HighlightText = True
		Me.numDecimal2.Location = New System.Drawing.Point(312, 120)
		Me.numDecimal2.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal2.Name = "numDecimal2"
		Me.numDecimal2.Size = New System.Drawing.Size(89, 20)
		Me.numDecimal2.TabIndex = 16
		Me.numDecimal2.Text = "0"
		Me.numDecimal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType2
		'
		Me.cboType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType2.ItemHeight = 13
		Me.cboType2.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType2.Location = New System.Drawing.Point(312, 100)
		Me.cboType2.Name = "cboType2"
		Me.cboType2.Size = New System.Drawing.Size(88, 21)
		Me.cboType2.TabIndex = 15
		'
		'numLen2
		'
		Me.numLen2.DecimalPlace = 0
		Me.numLen2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen2.FormatText = Nothing
		Me.numLen2.HighlightText = True
		Me.numLen2.Location = New System.Drawing.Point(242, 120)
		Me.numLen2.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen2.Name = "numLen2"
		Me.numLen2.Size = New System.Drawing.Size(70, 20)
		Me.numLen2.TabIndex = 14
		Me.numLen2.Text = "0"
		Me.numLen2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos2
		'
		Me.numPos2.DecimalPlace = 0
		Me.numPos2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos2.FormatText = Nothing
		Me.numPos2.HighlightText = True
		Me.numPos2.Location = New System.Drawing.Point(242, 100)
		Me.numPos2.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos2.Name = "numPos2"
		Me.numPos2.Size = New System.Drawing.Size(70, 20)
		Me.numPos2.TabIndex = 13
		Me.numPos2.Text = "0"
		Me.numPos2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName2
		'
		Me.txtName2.AllowLower = False
		Me.txtName2.AllowNumber = False
		Me.txtName2.AllowUpper = False
		Me.txtName2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName2.HankakuOnly = False
		Me.txtName2.HighlightText = True
		Me.txtName2.Location = New System.Drawing.Point(90, 100)
		Me.txtName2.MaxLength = 20
		Me.txtName2.Name = "txtName2"
		Me.txtName2.Size = New System.Drawing.Size(152, 20)
		Me.txtName2.TabIndex = 12
		Me.txtName2.Text = ""
		Me.txtName2.ZenkakuOnly = False
		'
		'txtStatic1
		'
		Me.txtStatic1.AllowLower = False
		Me.txtStatic1.AllowNumber = False
		Me.txtStatic1.AllowUpper = False
		Me.txtStatic1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtStatic1.HankakuOnly = False
		Me.txtStatic1.HighlightText = True
		Me.txtStatic1.Location = New System.Drawing.Point(488, 80)
		Me.txtStatic1.MaxLength = 20
		Me.txtStatic1.Name = "txtStatic1"
		Me.txtStatic1.Size = New System.Drawing.Size(150, 20)
		Me.txtStatic1.TabIndex = 10
		Me.txtStatic1.Text = ""
		Me.txtStatic1.ZenkakuOnly = False
		'
		'cboBindcol1
		'
		Me.cboBindcol1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBindcol1.DropDownWidth = 200
		Me.cboBindcol1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboBindcol1.ItemHeight = 13
		Me.cboBindcol1.Location = New System.Drawing.Point(488, 60)
		Me.cboBindcol1.MaxDropDownItems = 20
		Me.cboBindcol1.Name = "cboBindcol1"
		Me.cboBindcol1.Size = New System.Drawing.Size(150, 21)
		Me.cboBindcol1.TabIndex = 9
		'
		'cboFormat1
		'
		Me.cboFormat1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboFormat1.ItemHeight = 13
		Me.cboFormat1.Items.AddRange(New Object() {"", "LYMD:YYYYMMDD", "SYMD:YYMMDD", "WYMD:YYMMDD", "LTIME:HHMMSS", "STIME:HHMM"})
		Me.cboFormat1.Location = New System.Drawing.Point(400, 60)
		Me.cboFormat1.Name = "cboFormat1"
		Me.cboFormat1.Size = New System.Drawing.Size(88, 21)
		Me.cboFormat1.TabIndex = 7
		'
		'numDecimal1
		'
		Me.numDecimal1.DecimalPlace = 0
		Me.numDecimal1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numDecimal1.FormatText = Nothing
		Me.numDecimal1.HighlightText = True
		Me.numDecimal1.Location = New System.Drawing.Point(312, 80)
		Me.numDecimal1.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
		Me.numDecimal1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numDecimal1.Name = "numDecimal1"
		Me.numDecimal1.Size = New System.Drawing.Size(88, 20)
		Me.numDecimal1.TabIndex = 6
		Me.numDecimal1.Text = "0"
		Me.numDecimal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numDecimal1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'cboType1
		'
		Me.cboType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboType1.ItemHeight = 13
		Me.cboType1.Items.AddRange(New Object() {"", "X:半角文字項目", "N:全角文字項目", "9:数値項目", "S9:符号付き数値項目。(前符号)", "9S:符号付き数値項目。(後符号)", "S9E:特殊符号付数値"})
		Me.cboType1.Location = New System.Drawing.Point(312, 60)
		Me.cboType1.Name = "cboType1"
		Me.cboType1.Size = New System.Drawing.Size(88, 21)
		Me.cboType1.TabIndex = 5
		'
		'numLen1
		'
		Me.numLen1.DecimalPlace = 0
		Me.numLen1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numLen1.FormatText = Nothing
		Me.numLen1.HighlightText = True
		Me.numLen1.Location = New System.Drawing.Point(242, 80)
		Me.numLen1.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
		Me.numLen1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numLen1.Name = "numLen1"
		Me.numLen1.Size = New System.Drawing.Size(70, 20)
		Me.numLen1.TabIndex = 4
		Me.numLen1.Text = "0"
		Me.numLen1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numLen1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'numPos1
		'
		Me.numPos1.DecimalPlace = 0
		Me.numPos1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.numPos1.FormatText = Nothing
		Me.numPos1.HighlightText = True
		Me.numPos1.Location = New System.Drawing.Point(242, 60)
		Me.numPos1.MaxLength = 3
		Me.numPos1.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
		Me.numPos1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.numPos1.Name = "numPos1"
		Me.numPos1.Size = New System.Drawing.Size(70, 20)
		Me.numPos1.TabIndex = 3
		Me.numPos1.Text = "0"
		Me.numPos1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.numPos1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtName1
		'
		Me.txtName1.AllowLower = False
		Me.txtName1.AllowNumber = False
		Me.txtName1.AllowUpper = False
		Me.txtName1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtName1.HankakuOnly = False
		Me.txtName1.HighlightText = True
		Me.txtName1.Location = New System.Drawing.Point(90, 60)
		Me.txtName1.MaxLength = 20
		Me.txtName1.Name = "txtName1"
		Me.txtName1.Size = New System.Drawing.Size(152, 20)
		Me.txtName1.TabIndex = 2
		Me.txtName1.Text = ""
		Me.txtName1.ZenkakuOnly = False
		'
		'lblStatic
		'
		Me.lblStatic.BackColor = System.Drawing.Color.PowderBlue
		Me.lblStatic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStatic.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblStatic.Location = New System.Drawing.Point(488, 35)
		Me.lblStatic.Name = "lblStatic"
		Me.lblStatic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStatic.Size = New System.Drawing.Size(150, 22)
		Me.lblStatic.TabIndex = 89
		Me.lblStatic.Text = "固定値"
		'
		'lblBindcol
		'
		Me.lblBindcol.BackColor = System.Drawing.Color.PowderBlue
		Me.lblBindcol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblBindcol.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblBindcol.Location = New System.Drawing.Point(488, 13)
		Me.lblBindcol.Name = "lblBindcol"
		Me.lblBindcol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBindcol.Size = New System.Drawing.Size(150, 22)
		Me.lblBindcol.TabIndex = 88
		Me.lblBindcol.Text = "結合列"
		'
		'lblDefault
		'
		Me.lblDefault.BackColor = System.Drawing.Color.PowderBlue
		Me.lblDefault.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDefault.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblDefault.Location = New System.Drawing.Point(400, 35)
		Me.lblDefault.Name = "lblDefault"
		Me.lblDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDefault.Size = New System.Drawing.Size(88, 22)
		Me.lblDefault.TabIndex = 87
		Me.lblDefault.Text = "規定値"
		'
		'lblFormat
		'
		Me.lblFormat.BackColor = System.Drawing.Color.PowderBlue
		Me.lblFormat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblFormat.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblFormat.Location = New System.Drawing.Point(400, 13)
		Me.lblFormat.Name = "lblFormat"
		Me.lblFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFormat.Size = New System.Drawing.Size(88, 22)
		Me.lblFormat.TabIndex = 86
		Me.lblFormat.Text = "書式"
		'
		'lblDecimal
		'
		Me.lblDecimal.BackColor = System.Drawing.Color.PowderBlue
		Me.lblDecimal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDecimal.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblDecimal.Location = New System.Drawing.Point(312, 35)
		Me.lblDecimal.Name = "lblDecimal"
		Me.lblDecimal.Size = New System.Drawing.Size(88, 22)
		Me.lblDecimal.TabIndex = 85
		Me.lblDecimal.Text = "小数点以下"
		'
		'lblType
		'
		Me.lblType.BackColor = System.Drawing.Color.PowderBlue
		Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblType.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblType.Location = New System.Drawing.Point(312, 13)
		Me.lblType.Name = "lblType"
		Me.lblType.Size = New System.Drawing.Size(88, 22)
		Me.lblType.TabIndex = 84
		Me.lblType.Text = "データ型"
		'
		'lblLen
		'
		Me.lblLen.BackColor = System.Drawing.Color.PowderBlue
		Me.lblLen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblLen.Location = New System.Drawing.Point(242, 35)
		Me.lblLen.Name = "lblLen"
		Me.lblLen.Size = New System.Drawing.Size(70, 22)
		Me.lblLen.TabIndex = 83
		Me.lblLen.Text = "項目長"
		'
		'lblPos
		'
		Me.lblPos.BackColor = System.Drawing.Color.PowderBlue
		Me.lblPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblPos.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblPos.Location = New System.Drawing.Point(242, 13)
		Me.lblPos.Name = "lblPos"
		Me.lblPos.Size = New System.Drawing.Size(70, 22)
		Me.lblPos.TabIndex = 82
		Me.lblPos.Text = "開始位置"
		'
		'lblName
		'
		Me.lblName.BackColor = System.Drawing.Color.PowderBlue
		Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblName.Location = New System.Drawing.Point(90, 35)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(152, 22)
		Me.lblName.TabIndex = 81
		Me.lblName.Text = "項目名"
		'
		'ctlToolBar
		'
		Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ctlToolBar.BackColor = System.Drawing.Color.Tan
		Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbReset, Me.tbbSave})
		Me.ctlToolBar.Divider = False
		Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
		Me.ctlToolBar.DropDownArrows = True
		Me.ctlToolBar.ImageList = Me.ctlImageList
		Me.ctlToolBar.Name = "ctlToolBar"
		Me.ctlToolBar.ShowToolTips = True
		Me.ctlToolBar.Size = New System.Drawing.Size(100, 52)
		Me.ctlToolBar.TabIndex = 0
		'
		'tbbReset
		'
		Me.tbbReset.ImageIndex = 1
		Me.tbbReset.Text = "リセット"
		'
		'tbbSave
		'
		Me.tbbSave.ImageIndex = 2
		Me.tbbSave.Text = "保存"
		'
		'ctlImageList
		'
		Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
		'
		'ctlToolBar_Exit
		'
		Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ctlToolBar_Exit.BackColor = System.Drawing.Color.Tan
		Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
		Me.ctlToolBar_Exit.Divider = False
		Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
		Me.ctlToolBar_Exit.DropDownArrows = True
		Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
		Me.ctlToolBar_Exit.Location = New System.Drawing.Point(610, 0)
		Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
		Me.ctlToolBar_Exit.ShowToolTips = True
		Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
		Me.ctlToolBar_Exit.TabIndex = 2
		'
		'tbbExit
		'
		Me.tbbExit.ImageIndex = 0
		Me.tbbExit.Text = "閉じる"
		'
		'ClsITF042
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.ClientSize = New System.Drawing.Size(664, 455)
		Me.Controls.Add(Me.ctlToolBar_Exit)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.ctlToolBar)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ClsITF042"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "レコード構成"
		Me.Panel1.ResumeLayout(False)
		Me.grpHed.ResumeLayout(False)
		Me.grpMeisai.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

#End Region

End Class
