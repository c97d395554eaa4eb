Imports System.Data.SqlClient
Imports ITBP.ClsValueCLS
Imports ITBP.ClsStrCLS
Imports ITBP.ClsConfirmMes
Imports ITBP.ClsMessageSection
Imports ITYP.ClsITN014
Imports ITZP.ClsITZ766
Imports ITZP.ClsITZ919

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO012))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbbAllCommit = New System.Windows.Forms.ToolBarButton()
        Me.ctlToolBer = New System.Windows.Forms.ToolBar()
        Me.tbbAllCansel = New System.Windows.Forms.ToolBarButton()
        Me.ctlGamen = New System.Windows.Forms.Panel()
        Me.grpItiran = New System.Windows.Forms.GroupBox()
        Me.lblWarningFLG8 = New System.Windows.Forms.Label()
        Me.lblWarningFLG7 = New System.Windows.Forms.Label()
        Me.lblWarningFLG6 = New System.Windows.Forms.Label()
        Me.lblWarningFLG5 = New System.Windows.Forms.Label()
        Me.lblWarningFLG2 = New System.Windows.Forms.Label()
        Me.lblWarningFLG3 = New System.Windows.Forms.Label()
        Me.lblWarningFLG4 = New System.Windows.Forms.Label()
        Me.lblWarningFLG1 = New System.Windows.Forms.Label()
        Me.lblJoukyo2 = New System.Windows.Forms.Label()
        Me.lblJoukyo3 = New System.Windows.Forms.Label()
        Me.lblJoukyo4 = New System.Windows.Forms.Label()
        Me.lblJoukyo5 = New System.Windows.Forms.Label()
        Me.lblJoukyo6 = New System.Windows.Forms.Label()
        Me.lblJoukyo7 = New System.Windows.Forms.Label()
        Me.lblJoukyo8 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD8 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD7 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD6 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD5 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD2 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD3 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD4 = New System.Windows.Forms.Label()
        Me.lblHacJigCD8 = New System.Windows.Forms.Label()
        Me.lblHacJigCD7 = New System.Windows.Forms.Label()
        Me.lblHacJigCD6 = New System.Windows.Forms.Label()
        Me.lblHacJigCD5 = New System.Windows.Forms.Label()
        Me.lblHacJigCD2 = New System.Windows.Forms.Label()
        Me.lblHacJigCD3 = New System.Windows.Forms.Label()
        Me.lblHacJigCD4 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD2 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD8 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD7 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD6 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD5 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD4 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD3 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD8 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD7 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD6 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD5 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD2 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD3 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD4 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM8 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM7 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM6 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM5 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM4 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM3 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM2 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM8 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM7 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM6 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM5 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM4 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM3 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM2 = New System.Windows.Forms.Label()
        Me.lblRenDenNO2 = New System.Windows.Forms.Label()
        Me.lblRenDenNO8 = New System.Windows.Forms.Label()
        Me.lblRenDenNO7 = New System.Windows.Forms.Label()
        Me.lblRenDenNO6 = New System.Windows.Forms.Label()
        Me.lblRenDenNO5 = New System.Windows.Forms.Label()
        Me.lblRenDenNO4 = New System.Windows.Forms.Label()
        Me.lblRenDenNO3 = New System.Windows.Forms.Label()
        Me.lblDenNO8 = New System.Windows.Forms.Label()
        Me.lblDenNO7 = New System.Windows.Forms.Label()
        Me.lblDenNO6 = New System.Windows.Forms.Label()
        Me.lblDenNO5 = New System.Windows.Forms.Label()
        Me.lblDenNO4 = New System.Windows.Forms.Label()
        Me.lblDenNO3 = New System.Windows.Forms.Label()
        Me.lblDenNO2 = New System.Windows.Forms.Label()
        Me.chkUPD8 = New System.Windows.Forms.CheckBox()
        Me.chkUPD7 = New System.Windows.Forms.CheckBox()
        Me.chkUPD6 = New System.Windows.Forms.CheckBox()
        Me.chkUPD5 = New System.Windows.Forms.CheckBox()
        Me.chkUPD4 = New System.Windows.Forms.CheckBox()
        Me.chkUPD3 = New System.Windows.Forms.CheckBox()
        Me.chkUPD2 = New System.Windows.Forms.CheckBox()
        Me.lblNouhinDT8 = New System.Windows.Forms.Label()
        Me.lblShukaDT8 = New System.Windows.Forms.Label()
        Me.lblNouhinDT7 = New System.Windows.Forms.Label()
        Me.lblShukaDT7 = New System.Windows.Forms.Label()
        Me.lblNouhinDT6 = New System.Windows.Forms.Label()
        Me.lblShukaDT6 = New System.Windows.Forms.Label()
        Me.lblNouhinDT5 = New System.Windows.Forms.Label()
        Me.lblShukaDT5 = New System.Windows.Forms.Label()
        Me.lblNouhinDT4 = New System.Windows.Forms.Label()
        Me.lblShukaDT4 = New System.Windows.Forms.Label()
        Me.lblNouhinDT3 = New System.Windows.Forms.Label()
        Me.lblShukaDT3 = New System.Windows.Forms.Label()
        Me.lblNouhinDT2 = New System.Windows.Forms.Label()
        Me.lblShukaDT2 = New System.Windows.Forms.Label()
        Me.lblNouhinDT1 = New System.Windows.Forms.Label()
        Me.lblShukaDT1 = New System.Windows.Forms.Label()
        Me.lblRenDenNO1 = New System.Windows.Forms.Label()
        Me.lblDenNO1 = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM1 = New System.Windows.Forms.Label()
        Me.lblKaiinSeiNM1 = New System.Windows.Forms.Label()
        Me.lblNounyusakiCD1 = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD1 = New System.Windows.Forms.Label()
        Me.lblKaiinJigCD1 = New System.Windows.Forms.Label()
        Me.lblKaiinCD = New System.Windows.Forms.Label()
        Me.lblNounyuCD = New System.Windows.Forms.Label()
        Me.lblJokyo = New System.Windows.Forms.Label()
        Me.lblHacJigCD = New System.Windows.Forms.Label()
        Me.lblHachuSeiCD = New System.Windows.Forms.Label()
        Me.lblNounyusakiNM = New System.Windows.Forms.Label()
        Me.lblRenDen = New System.Windows.Forms.Label()
        Me.lblNouDT = New System.Windows.Forms.Label()
        Me.ctlScrollBar = New System.Windows.Forms.VScrollBar()
        Me.lblHacJigCD1 = New System.Windows.Forms.Label()
        Me.lblJoukyo1 = New System.Windows.Forms.Label()
        Me.lblKaiinSeikyoNM = New System.Windows.Forms.Label()
        Me.lblKoumoku2 = New System.Windows.Forms.Label()
        Me.lblShukaDT = New System.Windows.Forms.Label()
        Me.lblKoumokuChk = New System.Windows.Forms.Label()
        Me.chkUPD1 = New System.Windows.Forms.CheckBox()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.cboRenDenNO = New System.Windows.Forms.ComboBox()
        Me.lblRenDenNO = New System.Windows.Forms.Label()
        Me.cboDenNO = New System.Windows.Forms.ComboBox()
        Me.lblDenNO = New System.Windows.Forms.Label()
        Me.cboNouhinDT = New System.Windows.Forms.ComboBox()
        Me.cboKaiinJigCD = New System.Windows.Forms.ComboBox()
        Me.lblKaiinJigCD = New System.Windows.Forms.Label()
        Me.lblNouhinDT = New System.Windows.Forms.Label()
        Me.cboNounyusaki = New System.Windows.Forms.ComboBox()
        Me.cboKaiinSeikyo = New System.Windows.Forms.ComboBox()
        Me.lblNounyu = New System.Windows.Forms.Label()
        Me.lblKaiinSeikyo = New System.Windows.Forms.Label()
        Me.cboJoukyo = New System.Windows.Forms.ComboBox()
        Me.lblJoukyo = New System.Windows.Forms.Label()
        Me.lblShuka = New System.Windows.Forms.Label()
        Me.cboShukaDT = New System.Windows.Forms.ComboBox()
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.ctlToolBer2 = New System.Windows.Forms.ToolBar()
        Me.tbbAllSelect = New System.Windows.Forms.ToolBarButton()
        Me.tbbRelease = New System.Windows.Forms.ToolBarButton()
        Me.tbbDummy1 = New System.Windows.Forms.ToolBarButton()
        Me.tbbDummy2 = New System.Windows.Forms.ToolBarButton()
        Me.tbbDisplay = New System.Windows.Forms.ToolBarButton()
        Me.ctlGamen.SuspendLayout()
        Me.grpItiran.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'tbbAllCommit
        '
        Me.tbbAllCommit.ImageIndex = 4
        Me.tbbAllCommit.Text = "出荷確定"
        Me.tbbAllCommit.ToolTipText = "出荷確定します"
        '
        'ctlToolBer
        '
        Me.ctlToolBer.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbAllCommit, Me.tbbAllCansel})
        Me.ctlToolBer.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer.Divider = False
        Me.ctlToolBer.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer.DropDownArrows = True
        Me.ctlToolBer.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer.ImageList = Me.ctlImageList
        Me.ctlToolBer.Name = "ctlToolBer"
        Me.ctlToolBer.ShowToolTips = True
        Me.ctlToolBer.Size = New System.Drawing.Size(128, 52)
        Me.ctlToolBer.TabIndex = 9
        '
        'tbbAllCansel
        '
        Me.tbbAllCansel.ImageIndex = 5
        Me.tbbAllCansel.Text = "出荷解除"
        Me.tbbAllCansel.ToolTipText = "出荷解除します"
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Beige
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpItiran, Me.grpKey})
        Me.ctlGamen.Location = New System.Drawing.Point(0, 55)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(794, 575)
        Me.ctlGamen.TabIndex = 1
        '
        'grpItiran
        '
        Me.grpItiran.BackColor = System.Drawing.Color.Beige
        Me.grpItiran.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWarningFLG8, Me.lblWarningFLG7, Me.lblWarningFLG6, Me.lblWarningFLG5, Me.lblWarningFLG2, Me.lblWarningFLG3, Me.lblWarningFLG4, Me.lblWarningFLG1, Me.lblJoukyo2, Me.lblJoukyo3, Me.lblJoukyo4, Me.lblJoukyo5, Me.lblJoukyo6, Me.lblJoukyo7, Me.lblJoukyo8, Me.lblKaiinJigCD8, Me.lblKaiinJigCD7, Me.lblKaiinJigCD6, Me.lblKaiinJigCD5, Me.lblKaiinJigCD2, Me.lblKaiinJigCD3, Me.lblKaiinJigCD4, Me.lblHacJigCD8, Me.lblHacJigCD7, Me.lblHacJigCD6, Me.lblHacJigCD5, Me.lblHacJigCD2, Me.lblHacJigCD3, Me.lblHacJigCD4, Me.lblNounyusakiCD2, Me.lblNounyusakiCD8, Me.lblNounyusakiCD7, Me.lblNounyusakiCD6, Me.lblNounyusakiCD5, Me.lblNounyusakiCD4, Me.lblNounyusakiCD3, Me.lblHachuSeiCD8, Me.lblHachuSeiCD7, Me.lblHachuSeiCD6, Me.lblHachuSeiCD5, Me.lblHachuSeiCD2, Me.lblHachuSeiCD3, Me.lblHachuSeiCD4, Me.lblNounyusakiNM8, Me.lblNounyusakiNM7, Me.lblNounyusakiNM6, Me.lblNounyusakiNM5, Me.lblNounyusakiNM4, Me.lblNounyusakiNM3, Me.lblNounyusakiNM2, Me.lblKaiinSeiNM8, Me.lblKaiinSeiNM7, Me.lblKaiinSeiNM6, Me.lblKaiinSeiNM5, Me.lblKaiinSeiNM4, Me.lblKaiinSeiNM3, Me.lblKaiinSeiNM2, Me.lblRenDenNO2, Me.lblRenDenNO8, Me.lblRenDenNO7, Me.lblRenDenNO6, Me.lblRenDenNO5, Me.lblRenDenNO4, Me.lblRenDenNO3, Me.lblDenNO8, Me.lblDenNO7, Me.lblDenNO6, Me.lblDenNO5, Me.lblDenNO4, Me.lblDenNO3, Me.lblDenNO2, Me.chkUPD8, Me.chkUPD7, Me.chkUPD6, Me.chkUPD5, Me.chkUPD4, Me.chkUPD3, Me.chkUPD2, Me.lblNouhinDT8, Me.lblShukaDT8, Me.lblNouhinDT7, Me.lblShukaDT7, Me.lblNouhinDT6, Me.lblShukaDT6, Me.lblNouhinDT5, Me.lblShukaDT5, Me.lblNouhinDT4, Me.lblShukaDT4, Me.lblNouhinDT3, Me.lblShukaDT3, Me.lblNouhinDT2, Me.lblShukaDT2, Me.lblNouhinDT1, Me.lblShukaDT1, Me.lblRenDenNO1, Me.lblDenNO1, Me.lblNounyusakiNM1, Me.lblKaiinSeiNM1, Me.lblNounyusakiCD1, Me.lblHachuSeiCD1, Me.lblKaiinJigCD1, Me.lblKaiinCD, Me.lblNounyuCD, Me.lblJokyo, Me.lblHacJigCD, Me.lblHachuSeiCD, Me.lblNounyusakiNM, Me.lblRenDen, Me.lblNouDT, Me.ctlScrollBar, Me.lblHacJigCD1, Me.lblJoukyo1, Me.lblKaiinSeikyoNM, Me.lblKoumoku2, Me.lblShukaDT, Me.lblKoumokuChk, Me.chkUPD1})
        Me.grpItiran.Location = New System.Drawing.Point(2, 100)
        Me.grpItiran.Name = "grpItiran"
        Me.grpItiran.Size = New System.Drawing.Size(800, 409)
        Me.grpItiran.TabIndex = 236
        Me.grpItiran.TabStop = False
        '
        'lblWarningFLG8
        '
        Me.lblWarningFLG8.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG8.Location = New System.Drawing.Point(424, 376)
        Me.lblWarningFLG8.Name = "lblWarningFLG8"
        Me.lblWarningFLG8.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG8.TabIndex = 474
        Me.lblWarningFLG8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG8.Visible = False
        '
        'lblWarningFLG7
        '
        Me.lblWarningFLG7.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG7.Location = New System.Drawing.Point(424, 328)
        Me.lblWarningFLG7.Name = "lblWarningFLG7"
        Me.lblWarningFLG7.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG7.TabIndex = 473
        Me.lblWarningFLG7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG7.Visible = False
        '
        'lblWarningFLG6
        '
        Me.lblWarningFLG6.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG6.Location = New System.Drawing.Point(424, 288)
        Me.lblWarningFLG6.Name = "lblWarningFLG6"
        Me.lblWarningFLG6.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG6.TabIndex = 472
        Me.lblWarningFLG6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG6.Visible = False
        '
        'lblWarningFLG5
        '
        Me.lblWarningFLG5.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG5.Location = New System.Drawing.Point(424, 248)
        Me.lblWarningFLG5.Name = "lblWarningFLG5"
        Me.lblWarningFLG5.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG5.TabIndex = 471
        Me.lblWarningFLG5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG5.Visible = False
        '
        'lblWarningFLG2
        '
        Me.lblWarningFLG2.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG2.Location = New System.Drawing.Point(424, 112)
        Me.lblWarningFLG2.Name = "lblWarningFLG2"
        Me.lblWarningFLG2.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG2.TabIndex = 470
        Me.lblWarningFLG2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG2.Visible = False
        '
        'lblWarningFLG3
        '
        Me.lblWarningFLG3.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG3.Location = New System.Drawing.Point(424, 160)
        Me.lblWarningFLG3.Name = "lblWarningFLG3"
        Me.lblWarningFLG3.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG3.TabIndex = 469
        Me.lblWarningFLG3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG3.Visible = False
        '
        'lblWarningFLG4
        '
        Me.lblWarningFLG4.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG4.Location = New System.Drawing.Point(424, 200)
        Me.lblWarningFLG4.Name = "lblWarningFLG4"
        Me.lblWarningFLG4.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG4.TabIndex = 468
        Me.lblWarningFLG4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG4.Visible = False
        '
        'lblWarningFLG1
        '
        Me.lblWarningFLG1.BackColor = System.Drawing.Color.Gray
        Me.lblWarningFLG1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarningFLG1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarningFLG1.Location = New System.Drawing.Point(424, 72)
        Me.lblWarningFLG1.Name = "lblWarningFLG1"
        Me.lblWarningFLG1.Size = New System.Drawing.Size(78, 20)
        Me.lblWarningFLG1.TabIndex = 467
        Me.lblWarningFLG1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningFLG1.Visible = False
        '
        'lblJoukyo2
        '
        Me.lblJoukyo2.BackColor = System.Drawing.Color.Moccasin
        Me.lblJoukyo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo2.Location = New System.Drawing.Point(724, 102)
        Me.lblJoukyo2.Name = "lblJoukyo2"
        Me.lblJoukyo2.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo2.TabIndex = 466
        Me.lblJoukyo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo3
        '
        Me.lblJoukyo3.BackColor = System.Drawing.Color.White
        Me.lblJoukyo3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo3.Location = New System.Drawing.Point(724, 145)
        Me.lblJoukyo3.Name = "lblJoukyo3"
        Me.lblJoukyo3.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo3.TabIndex = 465
        Me.lblJoukyo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo4
        '
        Me.lblJoukyo4.BackColor = System.Drawing.Color.Moccasin
        Me.lblJoukyo4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo4.Location = New System.Drawing.Point(724, 188)
        Me.lblJoukyo4.Name = "lblJoukyo4"
        Me.lblJoukyo4.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo4.TabIndex = 464
        Me.lblJoukyo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo5
        '
        Me.lblJoukyo5.BackColor = System.Drawing.Color.White
        Me.lblJoukyo5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo5.Location = New System.Drawing.Point(724, 231)
        Me.lblJoukyo5.Name = "lblJoukyo5"
        Me.lblJoukyo5.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo5.TabIndex = 463
        Me.lblJoukyo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo6
        '
        Me.lblJoukyo6.BackColor = System.Drawing.Color.Moccasin
        Me.lblJoukyo6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo6.Location = New System.Drawing.Point(724, 274)
        Me.lblJoukyo6.Name = "lblJoukyo6"
        Me.lblJoukyo6.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo6.TabIndex = 462
        Me.lblJoukyo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo7
        '
        Me.lblJoukyo7.BackColor = System.Drawing.Color.White
        Me.lblJoukyo7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo7.Location = New System.Drawing.Point(724, 317)
        Me.lblJoukyo7.Name = "lblJoukyo7"
        Me.lblJoukyo7.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo7.TabIndex = 461
        Me.lblJoukyo7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo8
        '
        Me.lblJoukyo8.BackColor = System.Drawing.Color.Moccasin
        Me.lblJoukyo8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo8.Location = New System.Drawing.Point(724, 360)
        Me.lblJoukyo8.Name = "lblJoukyo8"
        Me.lblJoukyo8.Size = New System.Drawing.Size(44, 42)
        Me.lblJoukyo8.TabIndex = 460
        Me.lblJoukyo8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD8
        '
        Me.lblKaiinJigCD8.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinJigCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD8.Location = New System.Drawing.Point(613, 381)
        Me.lblKaiinJigCD8.Name = "lblKaiinJigCD8"
        Me.lblKaiinJigCD8.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD8.TabIndex = 459
        Me.lblKaiinJigCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD7
        '
        Me.lblKaiinJigCD7.BackColor = System.Drawing.Color.White
        Me.lblKaiinJigCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD7.Location = New System.Drawing.Point(613, 338)
        Me.lblKaiinJigCD7.Name = "lblKaiinJigCD7"
        Me.lblKaiinJigCD7.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD7.TabIndex = 458
        Me.lblKaiinJigCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD6
        '
        Me.lblKaiinJigCD6.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinJigCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD6.Location = New System.Drawing.Point(613, 295)
        Me.lblKaiinJigCD6.Name = "lblKaiinJigCD6"
        Me.lblKaiinJigCD6.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD6.TabIndex = 457
        Me.lblKaiinJigCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD5
        '
        Me.lblKaiinJigCD5.BackColor = System.Drawing.Color.White
        Me.lblKaiinJigCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD5.Location = New System.Drawing.Point(613, 252)
        Me.lblKaiinJigCD5.Name = "lblKaiinJigCD5"
        Me.lblKaiinJigCD5.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD5.TabIndex = 456
        Me.lblKaiinJigCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD2
        '
        Me.lblKaiinJigCD2.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinJigCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD2.Location = New System.Drawing.Point(613, 123)
        Me.lblKaiinJigCD2.Name = "lblKaiinJigCD2"
        Me.lblKaiinJigCD2.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD2.TabIndex = 455
        Me.lblKaiinJigCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD3
        '
        Me.lblKaiinJigCD3.BackColor = System.Drawing.Color.White
        Me.lblKaiinJigCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD3.Location = New System.Drawing.Point(613, 166)
        Me.lblKaiinJigCD3.Name = "lblKaiinJigCD3"
        Me.lblKaiinJigCD3.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD3.TabIndex = 454
        Me.lblKaiinJigCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD4
        '
        Me.lblKaiinJigCD4.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinJigCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD4.Location = New System.Drawing.Point(613, 209)
        Me.lblKaiinJigCD4.Name = "lblKaiinJigCD4"
        Me.lblKaiinJigCD4.Size = New System.Drawing.Size(112, 20)
        Me.lblKaiinJigCD4.TabIndex = 453
        Me.lblKaiinJigCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD8
        '
        Me.lblHacJigCD8.BackColor = System.Drawing.Color.Moccasin
        Me.lblHacJigCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD8.Location = New System.Drawing.Point(613, 360)
        Me.lblHacJigCD8.Name = "lblHacJigCD8"
        Me.lblHacJigCD8.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD8.TabIndex = 452
        Me.lblHacJigCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD7
        '
        Me.lblHacJigCD7.BackColor = System.Drawing.Color.White
        Me.lblHacJigCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD7.Location = New System.Drawing.Point(613, 317)
        Me.lblHacJigCD7.Name = "lblHacJigCD7"
        Me.lblHacJigCD7.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD7.TabIndex = 451
        Me.lblHacJigCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD6
        '
        Me.lblHacJigCD6.BackColor = System.Drawing.Color.Moccasin
        Me.lblHacJigCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD6.Location = New System.Drawing.Point(613, 274)
        Me.lblHacJigCD6.Name = "lblHacJigCD6"
        Me.lblHacJigCD6.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD6.TabIndex = 450
        Me.lblHacJigCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD5
        '
        Me.lblHacJigCD5.BackColor = System.Drawing.Color.White
        Me.lblHacJigCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD5.Location = New System.Drawing.Point(613, 231)
        Me.lblHacJigCD5.Name = "lblHacJigCD5"
        Me.lblHacJigCD5.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD5.TabIndex = 449
        Me.lblHacJigCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD2
        '
        Me.lblHacJigCD2.BackColor = System.Drawing.Color.Moccasin
        Me.lblHacJigCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD2.Location = New System.Drawing.Point(613, 102)
        Me.lblHacJigCD2.Name = "lblHacJigCD2"
        Me.lblHacJigCD2.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD2.TabIndex = 448
        Me.lblHacJigCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD3
        '
        Me.lblHacJigCD3.BackColor = System.Drawing.Color.White
        Me.lblHacJigCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD3.Location = New System.Drawing.Point(613, 145)
        Me.lblHacJigCD3.Name = "lblHacJigCD3"
        Me.lblHacJigCD3.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD3.TabIndex = 447
        Me.lblHacJigCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHacJigCD4
        '
        Me.lblHacJigCD4.BackColor = System.Drawing.Color.Moccasin
        Me.lblHacJigCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD4.Location = New System.Drawing.Point(613, 188)
        Me.lblHacJigCD4.Name = "lblHacJigCD4"
        Me.lblHacJigCD4.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD4.TabIndex = 446
        Me.lblHacJigCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD2
        '
        Me.lblNounyusakiCD2.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD2.Location = New System.Drawing.Point(499, 123)
        Me.lblNounyusakiCD2.Name = "lblNounyusakiCD2"
        Me.lblNounyusakiCD2.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD2.TabIndex = 445
        Me.lblNounyusakiCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD8
        '
        Me.lblNounyusakiCD8.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD8.Location = New System.Drawing.Point(499, 381)
        Me.lblNounyusakiCD8.Name = "lblNounyusakiCD8"
        Me.lblNounyusakiCD8.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD8.TabIndex = 444
        Me.lblNounyusakiCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD7
        '
        Me.lblNounyusakiCD7.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD7.Location = New System.Drawing.Point(499, 338)
        Me.lblNounyusakiCD7.Name = "lblNounyusakiCD7"
        Me.lblNounyusakiCD7.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD7.TabIndex = 443
        Me.lblNounyusakiCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD6
        '
        Me.lblNounyusakiCD6.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD6.Location = New System.Drawing.Point(499, 295)
        Me.lblNounyusakiCD6.Name = "lblNounyusakiCD6"
        Me.lblNounyusakiCD6.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD6.TabIndex = 442
        Me.lblNounyusakiCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD5
        '
        Me.lblNounyusakiCD5.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD5.Location = New System.Drawing.Point(499, 252)
        Me.lblNounyusakiCD5.Name = "lblNounyusakiCD5"
        Me.lblNounyusakiCD5.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD5.TabIndex = 441
        Me.lblNounyusakiCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD4
        '
        Me.lblNounyusakiCD4.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD4.Location = New System.Drawing.Point(499, 209)
        Me.lblNounyusakiCD4.Name = "lblNounyusakiCD4"
        Me.lblNounyusakiCD4.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD4.TabIndex = 440
        Me.lblNounyusakiCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD3
        '
        Me.lblNounyusakiCD3.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD3.Location = New System.Drawing.Point(499, 166)
        Me.lblNounyusakiCD3.Name = "lblNounyusakiCD3"
        Me.lblNounyusakiCD3.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD3.TabIndex = 439
        Me.lblNounyusakiCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD8
        '
        Me.lblHachuSeiCD8.BackColor = System.Drawing.Color.Moccasin
        Me.lblHachuSeiCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD8.Location = New System.Drawing.Point(499, 360)
        Me.lblHachuSeiCD8.Name = "lblHachuSeiCD8"
        Me.lblHachuSeiCD8.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD8.TabIndex = 438
        Me.lblHachuSeiCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD7
        '
        Me.lblHachuSeiCD7.BackColor = System.Drawing.Color.White
        Me.lblHachuSeiCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD7.Location = New System.Drawing.Point(499, 317)
        Me.lblHachuSeiCD7.Name = "lblHachuSeiCD7"
        Me.lblHachuSeiCD7.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD7.TabIndex = 437
        Me.lblHachuSeiCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD6
        '
        Me.lblHachuSeiCD6.BackColor = System.Drawing.Color.Moccasin
        Me.lblHachuSeiCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD6.Location = New System.Drawing.Point(499, 274)
        Me.lblHachuSeiCD6.Name = "lblHachuSeiCD6"
        Me.lblHachuSeiCD6.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD6.TabIndex = 436
        Me.lblHachuSeiCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD5
        '
        Me.lblHachuSeiCD5.BackColor = System.Drawing.Color.White
        Me.lblHachuSeiCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD5.Location = New System.Drawing.Point(499, 231)
        Me.lblHachuSeiCD5.Name = "lblHachuSeiCD5"
        Me.lblHachuSeiCD5.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD5.TabIndex = 435
        Me.lblHachuSeiCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD2
        '
        Me.lblHachuSeiCD2.BackColor = System.Drawing.Color.Moccasin
        Me.lblHachuSeiCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD2.Location = New System.Drawing.Point(499, 102)
        Me.lblHachuSeiCD2.Name = "lblHachuSeiCD2"
        Me.lblHachuSeiCD2.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD2.TabIndex = 434
        Me.lblHachuSeiCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD3
        '
        Me.lblHachuSeiCD3.BackColor = System.Drawing.Color.White
        Me.lblHachuSeiCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD3.Location = New System.Drawing.Point(499, 145)
        Me.lblHachuSeiCD3.Name = "lblHachuSeiCD3"
        Me.lblHachuSeiCD3.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD3.TabIndex = 433
        Me.lblHachuSeiCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD4
        '
        Me.lblHachuSeiCD4.BackColor = System.Drawing.Color.Moccasin
        Me.lblHachuSeiCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD4.Location = New System.Drawing.Point(499, 188)
        Me.lblHachuSeiCD4.Name = "lblHachuSeiCD4"
        Me.lblHachuSeiCD4.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD4.TabIndex = 432
        Me.lblHachuSeiCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM8
        '
        Me.lblNounyusakiNM8.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiNM8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM8.Location = New System.Drawing.Point(209, 381)
        Me.lblNounyusakiNM8.Name = "lblNounyusakiNM8"
        Me.lblNounyusakiNM8.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM8.TabIndex = 431
        Me.lblNounyusakiNM8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM7
        '
        Me.lblNounyusakiNM7.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiNM7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM7.Location = New System.Drawing.Point(209, 338)
        Me.lblNounyusakiNM7.Name = "lblNounyusakiNM7"
        Me.lblNounyusakiNM7.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM7.TabIndex = 430
        Me.lblNounyusakiNM7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM6
        '
        Me.lblNounyusakiNM6.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiNM6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM6.Location = New System.Drawing.Point(209, 295)
        Me.lblNounyusakiNM6.Name = "lblNounyusakiNM6"
        Me.lblNounyusakiNM6.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM6.TabIndex = 429
        Me.lblNounyusakiNM6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM5
        '
        Me.lblNounyusakiNM5.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiNM5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM5.Location = New System.Drawing.Point(209, 252)
        Me.lblNounyusakiNM5.Name = "lblNounyusakiNM5"
        Me.lblNounyusakiNM5.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM5.TabIndex = 428
        Me.lblNounyusakiNM5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM4
        '
        Me.lblNounyusakiNM4.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiNM4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM4.Location = New System.Drawing.Point(209, 209)
        Me.lblNounyusakiNM4.Name = "lblNounyusakiNM4"
        Me.lblNounyusakiNM4.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM4.TabIndex = 427
        Me.lblNounyusakiNM4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM3
        '
        Me.lblNounyusakiNM3.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiNM3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM3.Location = New System.Drawing.Point(209, 166)
        Me.lblNounyusakiNM3.Name = "lblNounyusakiNM3"
        Me.lblNounyusakiNM3.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM3.TabIndex = 426
        Me.lblNounyusakiNM3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM2
        '
        Me.lblNounyusakiNM2.BackColor = System.Drawing.Color.Moccasin
        Me.lblNounyusakiNM2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM2.Location = New System.Drawing.Point(209, 123)
        Me.lblNounyusakiNM2.Name = "lblNounyusakiNM2"
        Me.lblNounyusakiNM2.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM2.TabIndex = 425
        Me.lblNounyusakiNM2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM8
        '
        Me.lblKaiinSeiNM8.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinSeiNM8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM8.Location = New System.Drawing.Point(209, 360)
        Me.lblKaiinSeiNM8.Name = "lblKaiinSeiNM8"
        Me.lblKaiinSeiNM8.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM8.TabIndex = 424
        Me.lblKaiinSeiNM8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM7
        '
        Me.lblKaiinSeiNM7.BackColor = System.Drawing.Color.White
        Me.lblKaiinSeiNM7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM7.Location = New System.Drawing.Point(209, 317)
        Me.lblKaiinSeiNM7.Name = "lblKaiinSeiNM7"
        Me.lblKaiinSeiNM7.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM7.TabIndex = 423
        Me.lblKaiinSeiNM7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM6
        '
        Me.lblKaiinSeiNM6.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinSeiNM6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM6.Location = New System.Drawing.Point(209, 274)
        Me.lblKaiinSeiNM6.Name = "lblKaiinSeiNM6"
        Me.lblKaiinSeiNM6.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM6.TabIndex = 422
        Me.lblKaiinSeiNM6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM5
        '
        Me.lblKaiinSeiNM5.BackColor = System.Drawing.Color.White
        Me.lblKaiinSeiNM5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM5.Location = New System.Drawing.Point(209, 231)
        Me.lblKaiinSeiNM5.Name = "lblKaiinSeiNM5"
        Me.lblKaiinSeiNM5.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM5.TabIndex = 421
        Me.lblKaiinSeiNM5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM4
        '
        Me.lblKaiinSeiNM4.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinSeiNM4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM4.Location = New System.Drawing.Point(209, 188)
        Me.lblKaiinSeiNM4.Name = "lblKaiinSeiNM4"
        Me.lblKaiinSeiNM4.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM4.TabIndex = 420
        Me.lblKaiinSeiNM4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM3
        '
        Me.lblKaiinSeiNM3.BackColor = System.Drawing.Color.White
        Me.lblKaiinSeiNM3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM3.Location = New System.Drawing.Point(209, 145)
        Me.lblKaiinSeiNM3.Name = "lblKaiinSeiNM3"
        Me.lblKaiinSeiNM3.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM3.TabIndex = 419
        Me.lblKaiinSeiNM3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM2
        '
        Me.lblKaiinSeiNM2.BackColor = System.Drawing.Color.Moccasin
        Me.lblKaiinSeiNM2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM2.Location = New System.Drawing.Point(209, 102)
        Me.lblKaiinSeiNM2.Name = "lblKaiinSeiNM2"
        Me.lblKaiinSeiNM2.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM2.TabIndex = 418
        Me.lblKaiinSeiNM2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO2
        '
        Me.lblRenDenNO2.BackColor = System.Drawing.Color.Moccasin
        Me.lblRenDenNO2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO2.Location = New System.Drawing.Point(122, 123)
        Me.lblRenDenNO2.Name = "lblRenDenNO2"
        Me.lblRenDenNO2.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO2.TabIndex = 417
        Me.lblRenDenNO2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO8
        '
        Me.lblRenDenNO8.BackColor = System.Drawing.Color.Moccasin
        Me.lblRenDenNO8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO8.Location = New System.Drawing.Point(122, 381)
        Me.lblRenDenNO8.Name = "lblRenDenNO8"
        Me.lblRenDenNO8.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO8.TabIndex = 416
        Me.lblRenDenNO8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO7
        '
        Me.lblRenDenNO7.BackColor = System.Drawing.Color.White
        Me.lblRenDenNO7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO7.Location = New System.Drawing.Point(122, 338)
        Me.lblRenDenNO7.Name = "lblRenDenNO7"
        Me.lblRenDenNO7.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO7.TabIndex = 415
        Me.lblRenDenNO7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO6
        '
        Me.lblRenDenNO6.BackColor = System.Drawing.Color.Moccasin
        Me.lblRenDenNO6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO6.Location = New System.Drawing.Point(122, 295)
        Me.lblRenDenNO6.Name = "lblRenDenNO6"
        Me.lblRenDenNO6.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO6.TabIndex = 414
        Me.lblRenDenNO6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO5
        '
        Me.lblRenDenNO5.BackColor = System.Drawing.Color.White
        Me.lblRenDenNO5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO5.Location = New System.Drawing.Point(122, 252)
        Me.lblRenDenNO5.Name = "lblRenDenNO5"
        Me.lblRenDenNO5.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO5.TabIndex = 413
        Me.lblRenDenNO5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO4
        '
        Me.lblRenDenNO4.BackColor = System.Drawing.Color.Moccasin
        Me.lblRenDenNO4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO4.Location = New System.Drawing.Point(122, 209)
        Me.lblRenDenNO4.Name = "lblRenDenNO4"
        Me.lblRenDenNO4.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO4.TabIndex = 412
        Me.lblRenDenNO4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO3
        '
        Me.lblRenDenNO3.BackColor = System.Drawing.Color.White
        Me.lblRenDenNO3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO3.Location = New System.Drawing.Point(122, 166)
        Me.lblRenDenNO3.Name = "lblRenDenNO3"
        Me.lblRenDenNO3.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO3.TabIndex = 411
        Me.lblRenDenNO3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO8
        '
        Me.lblDenNO8.BackColor = System.Drawing.Color.Moccasin
        Me.lblDenNO8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO8.Location = New System.Drawing.Point(122, 360)
        Me.lblDenNO8.Name = "lblDenNO8"
        Me.lblDenNO8.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO8.TabIndex = 410
        Me.lblDenNO8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO7
        '
        Me.lblDenNO7.BackColor = System.Drawing.Color.White
        Me.lblDenNO7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO7.Location = New System.Drawing.Point(122, 317)
        Me.lblDenNO7.Name = "lblDenNO7"
        Me.lblDenNO7.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO7.TabIndex = 409
        Me.lblDenNO7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO6
        '
        Me.lblDenNO6.BackColor = System.Drawing.Color.Moccasin
        Me.lblDenNO6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO6.Location = New System.Drawing.Point(122, 274)
        Me.lblDenNO6.Name = "lblDenNO6"
        Me.lblDenNO6.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO6.TabIndex = 408
        Me.lblDenNO6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO5
        '
        Me.lblDenNO5.BackColor = System.Drawing.Color.White
        Me.lblDenNO5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO5.Location = New System.Drawing.Point(122, 231)
        Me.lblDenNO5.Name = "lblDenNO5"
        Me.lblDenNO5.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO5.TabIndex = 407
        Me.lblDenNO5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO4
        '
        Me.lblDenNO4.BackColor = System.Drawing.Color.Moccasin
        Me.lblDenNO4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO4.Location = New System.Drawing.Point(122, 188)
        Me.lblDenNO4.Name = "lblDenNO4"
        Me.lblDenNO4.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO4.TabIndex = 406
        Me.lblDenNO4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO3
        '
        Me.lblDenNO3.BackColor = System.Drawing.Color.White
        Me.lblDenNO3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO3.Location = New System.Drawing.Point(122, 145)
        Me.lblDenNO3.Name = "lblDenNO3"
        Me.lblDenNO3.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO3.TabIndex = 405
        Me.lblDenNO3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO2
        '
        Me.lblDenNO2.BackColor = System.Drawing.Color.Moccasin
        Me.lblDenNO2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO2.Location = New System.Drawing.Point(122, 102)
        Me.lblDenNO2.Name = "lblDenNO2"
        Me.lblDenNO2.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO2.TabIndex = 404
        Me.lblDenNO2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUPD8
        '
        Me.chkUPD8.BackColor = System.Drawing.Color.Moccasin
        Me.chkUPD8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD8.Location = New System.Drawing.Point(1, 361)
        Me.chkUPD8.Name = "chkUPD8"
        Me.chkUPD8.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD8.TabIndex = 403
        '
        'chkUPD7
        '
        Me.chkUPD7.BackColor = System.Drawing.Color.White
        Me.chkUPD7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD7.Location = New System.Drawing.Point(1, 318)
        Me.chkUPD7.Name = "chkUPD7"
        Me.chkUPD7.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD7.TabIndex = 402
        '
        'chkUPD6
        '
        Me.chkUPD6.BackColor = System.Drawing.Color.Moccasin
        Me.chkUPD6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD6.Location = New System.Drawing.Point(1, 275)
        Me.chkUPD6.Name = "chkUPD6"
        Me.chkUPD6.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD6.TabIndex = 401
        '
        'chkUPD5
        '
        Me.chkUPD5.BackColor = System.Drawing.Color.White
        Me.chkUPD5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD5.Location = New System.Drawing.Point(1, 232)
        Me.chkUPD5.Name = "chkUPD5"
        Me.chkUPD5.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD5.TabIndex = 400
        '
        'chkUPD4
        '
        Me.chkUPD4.BackColor = System.Drawing.Color.Moccasin
        Me.chkUPD4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD4.Location = New System.Drawing.Point(1, 189)
        Me.chkUPD4.Name = "chkUPD4"
        Me.chkUPD4.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD4.TabIndex = 399
        '
        'chkUPD3
        '
        Me.chkUPD3.BackColor = System.Drawing.Color.White
        Me.chkUPD3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD3.Location = New System.Drawing.Point(1, 146)
        Me.chkUPD3.Name = "chkUPD3"
        Me.chkUPD3.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD3.TabIndex = 398
        '
        'chkUPD2
        '
        Me.chkUPD2.BackColor = System.Drawing.Color.Moccasin
        Me.chkUPD2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD2.Location = New System.Drawing.Point(1, 103)
        Me.chkUPD2.Name = "chkUPD2"
        Me.chkUPD2.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD2.TabIndex = 397
        '
        'lblNouhinDT8
        '
        Me.lblNouhinDT8.BackColor = System.Drawing.Color.Moccasin
        Me.lblNouhinDT8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT8.Location = New System.Drawing.Point(35, 381)
        Me.lblNouhinDT8.Name = "lblNouhinDT8"
        Me.lblNouhinDT8.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT8.TabIndex = 396
        Me.lblNouhinDT8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT8
        '
        Me.lblShukaDT8.BackColor = System.Drawing.Color.Moccasin
        Me.lblShukaDT8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT8.Location = New System.Drawing.Point(35, 360)
        Me.lblShukaDT8.Name = "lblShukaDT8"
        Me.lblShukaDT8.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT8.TabIndex = 395
        Me.lblShukaDT8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT7
        '
        Me.lblNouhinDT7.BackColor = System.Drawing.Color.White
        Me.lblNouhinDT7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT7.Location = New System.Drawing.Point(35, 338)
        Me.lblNouhinDT7.Name = "lblNouhinDT7"
        Me.lblNouhinDT7.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT7.TabIndex = 394
        Me.lblNouhinDT7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT7
        '
        Me.lblShukaDT7.BackColor = System.Drawing.Color.White
        Me.lblShukaDT7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT7.Location = New System.Drawing.Point(35, 317)
        Me.lblShukaDT7.Name = "lblShukaDT7"
        Me.lblShukaDT7.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT7.TabIndex = 393
        Me.lblShukaDT7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT6
        '
        Me.lblNouhinDT6.BackColor = System.Drawing.Color.Moccasin
        Me.lblNouhinDT6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT6.Location = New System.Drawing.Point(35, 295)
        Me.lblNouhinDT6.Name = "lblNouhinDT6"
        Me.lblNouhinDT6.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT6.TabIndex = 392
        Me.lblNouhinDT6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT6
        '
        Me.lblShukaDT6.BackColor = System.Drawing.Color.Moccasin
        Me.lblShukaDT6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT6.Location = New System.Drawing.Point(35, 274)
        Me.lblShukaDT6.Name = "lblShukaDT6"
        Me.lblShukaDT6.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT6.TabIndex = 391
        Me.lblShukaDT6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT5
        '
        Me.lblNouhinDT5.BackColor = System.Drawing.Color.White
        Me.lblNouhinDT5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT5.Location = New System.Drawing.Point(35, 252)
        Me.lblNouhinDT5.Name = "lblNouhinDT5"
        Me.lblNouhinDT5.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT5.TabIndex = 390
        Me.lblNouhinDT5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT5
        '
        Me.lblShukaDT5.BackColor = System.Drawing.Color.White
        Me.lblShukaDT5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT5.Location = New System.Drawing.Point(35, 231)
        Me.lblShukaDT5.Name = "lblShukaDT5"
        Me.lblShukaDT5.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT5.TabIndex = 389
        Me.lblShukaDT5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT4
        '
        Me.lblNouhinDT4.BackColor = System.Drawing.Color.Moccasin
        Me.lblNouhinDT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT4.Location = New System.Drawing.Point(35, 209)
        Me.lblNouhinDT4.Name = "lblNouhinDT4"
        Me.lblNouhinDT4.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT4.TabIndex = 388
        Me.lblNouhinDT4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT4
        '
        Me.lblShukaDT4.BackColor = System.Drawing.Color.Moccasin
        Me.lblShukaDT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT4.Location = New System.Drawing.Point(35, 188)
        Me.lblShukaDT4.Name = "lblShukaDT4"
        Me.lblShukaDT4.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT4.TabIndex = 387
        Me.lblShukaDT4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT3
        '
        Me.lblNouhinDT3.BackColor = System.Drawing.Color.White
        Me.lblNouhinDT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT3.Location = New System.Drawing.Point(35, 166)
        Me.lblNouhinDT3.Name = "lblNouhinDT3"
        Me.lblNouhinDT3.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT3.TabIndex = 386
        Me.lblNouhinDT3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT3
        '
        Me.lblShukaDT3.BackColor = System.Drawing.Color.White
        Me.lblShukaDT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT3.Location = New System.Drawing.Point(35, 145)
        Me.lblShukaDT3.Name = "lblShukaDT3"
        Me.lblShukaDT3.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT3.TabIndex = 385
        Me.lblShukaDT3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT2
        '
        Me.lblNouhinDT2.BackColor = System.Drawing.Color.Moccasin
        Me.lblNouhinDT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT2.Location = New System.Drawing.Point(35, 123)
        Me.lblNouhinDT2.Name = "lblNouhinDT2"
        Me.lblNouhinDT2.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT2.TabIndex = 384
        Me.lblNouhinDT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT2
        '
        Me.lblShukaDT2.BackColor = System.Drawing.Color.Moccasin
        Me.lblShukaDT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT2.Location = New System.Drawing.Point(35, 102)
        Me.lblShukaDT2.Name = "lblShukaDT2"
        Me.lblShukaDT2.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT2.TabIndex = 383
        Me.lblShukaDT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouhinDT1
        '
        Me.lblNouhinDT1.BackColor = System.Drawing.Color.White
        Me.lblNouhinDT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinDT1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT1.Location = New System.Drawing.Point(35, 80)
        Me.lblNouhinDT1.Name = "lblNouhinDT1"
        Me.lblNouhinDT1.Size = New System.Drawing.Size(87, 20)
        Me.lblNouhinDT1.TabIndex = 382
        Me.lblNouhinDT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShukaDT1
        '
        Me.lblShukaDT1.BackColor = System.Drawing.Color.White
        Me.lblShukaDT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT1.Location = New System.Drawing.Point(35, 59)
        Me.lblShukaDT1.Name = "lblShukaDT1"
        Me.lblShukaDT1.Size = New System.Drawing.Size(87, 20)
        Me.lblShukaDT1.TabIndex = 381
        Me.lblShukaDT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRenDenNO1
        '
        Me.lblRenDenNO1.BackColor = System.Drawing.Color.White
        Me.lblRenDenNO1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO1.Location = New System.Drawing.Point(122, 80)
        Me.lblRenDenNO1.Name = "lblRenDenNO1"
        Me.lblRenDenNO1.Size = New System.Drawing.Size(87, 20)
        Me.lblRenDenNO1.TabIndex = 380
        Me.lblRenDenNO1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenNO1
        '
        Me.lblDenNO1.BackColor = System.Drawing.Color.White
        Me.lblDenNO1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO1.Location = New System.Drawing.Point(122, 59)
        Me.lblDenNO1.Name = "lblDenNO1"
        Me.lblDenNO1.Size = New System.Drawing.Size(87, 20)
        Me.lblDenNO1.TabIndex = 379
        Me.lblDenNO1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiNM1
        '
        Me.lblNounyusakiNM1.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiNM1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM1.Location = New System.Drawing.Point(209, 80)
        Me.lblNounyusakiNM1.Name = "lblNounyusakiNM1"
        Me.lblNounyusakiNM1.Size = New System.Drawing.Size(290, 20)
        Me.lblNounyusakiNM1.TabIndex = 377
        Me.lblNounyusakiNM1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeiNM1
        '
        Me.lblKaiinSeiNM1.BackColor = System.Drawing.Color.White
        Me.lblKaiinSeiNM1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeiNM1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeiNM1.Location = New System.Drawing.Point(209, 59)
        Me.lblKaiinSeiNM1.Name = "lblKaiinSeiNM1"
        Me.lblKaiinSeiNM1.Size = New System.Drawing.Size(290, 20)
        Me.lblKaiinSeiNM1.TabIndex = 376
        Me.lblKaiinSeiNM1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyusakiCD1
        '
        Me.lblNounyusakiCD1.BackColor = System.Drawing.Color.White
        Me.lblNounyusakiCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiCD1.Location = New System.Drawing.Point(499, 80)
        Me.lblNounyusakiCD1.Name = "lblNounyusakiCD1"
        Me.lblNounyusakiCD1.Size = New System.Drawing.Size(113, 20)
        Me.lblNounyusakiCD1.TabIndex = 375
        Me.lblNounyusakiCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHachuSeiCD1
        '
        Me.lblHachuSeiCD1.BackColor = System.Drawing.Color.White
        Me.lblHachuSeiCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD1.Location = New System.Drawing.Point(499, 59)
        Me.lblHachuSeiCD1.Name = "lblHachuSeiCD1"
        Me.lblHachuSeiCD1.Size = New System.Drawing.Size(113, 20)
        Me.lblHachuSeiCD1.TabIndex = 374
        Me.lblHachuSeiCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinJigCD1
        '
        Me.lblKaiinJigCD1.BackColor = System.Drawing.Color.White
        Me.lblKaiinJigCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD1.Location = New System.Drawing.Point(613, 80)
        Me.lblKaiinJigCD1.Name = "lblKaiinJigCD1"
        Me.lblKaiinJigCD1.Size = New System.Drawing.Size(111, 20)
        Me.lblKaiinJigCD1.TabIndex = 373
        Me.lblKaiinJigCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinCD
        '
        Me.lblKaiinCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinCD.Location = New System.Drawing.Point(612, 37)
        Me.lblKaiinCD.Name = "lblKaiinCD"
        Me.lblKaiinCD.Size = New System.Drawing.Size(112, 21)
        Me.lblKaiinCD.TabIndex = 372
        Me.lblKaiinCD.Text = "会員事業所ｺｰﾄﾞ"
        Me.lblKaiinCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuCD
        '
        Me.lblNounyuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyuCD.Location = New System.Drawing.Point(499, 37)
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Size = New System.Drawing.Size(113, 21)
        Me.lblNounyuCD.TabIndex = 371
        Me.lblNounyuCD.Text = "納入先ｺｰﾄﾞ"
        Me.lblNounyuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJokyo
        '
        Me.lblJokyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJokyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJokyo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJokyo.Location = New System.Drawing.Point(724, 16)
        Me.lblJokyo.Name = "lblJokyo"
        Me.lblJokyo.Size = New System.Drawing.Size(44, 42)
        Me.lblJokyo.TabIndex = 370
        Me.lblJokyo.Text = "状況"
        Me.lblJokyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHacJigCD
        '
        Me.lblHacJigCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHacJigCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD.Location = New System.Drawing.Point(612, 16)
        Me.lblHacJigCD.Name = "lblHacJigCD"
        Me.lblHacJigCD.Size = New System.Drawing.Size(112, 21)
        Me.lblHacJigCD.TabIndex = 369
        Me.lblHacJigCD.Text = "発注事業所ｺｰﾄﾞ"
        Me.lblHacJigCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHachuSeiCD
        '
        Me.lblHachuSeiCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHachuSeiCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHachuSeiCD.Location = New System.Drawing.Point(499, 16)
        Me.lblHachuSeiCD.Name = "lblHachuSeiCD"
        Me.lblHachuSeiCD.Size = New System.Drawing.Size(113, 21)
        Me.lblHachuSeiCD.TabIndex = 368
        Me.lblHachuSeiCD.Text = "発注生協ｺｰﾄﾞ"
        Me.lblHachuSeiCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyusakiNM
        '
        Me.lblNounyusakiNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyusakiNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyusakiNM.Location = New System.Drawing.Point(209, 37)
        Me.lblNounyusakiNM.Name = "lblNounyusakiNM"
        Me.lblNounyusakiNM.Size = New System.Drawing.Size(290, 21)
        Me.lblNounyusakiNM.TabIndex = 367
        Me.lblNounyusakiNM.Text = "納入先名"
        Me.lblNounyusakiNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRenDen
        '
        Me.lblRenDen.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRenDen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDen.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDen.Location = New System.Drawing.Point(122, 37)
        Me.lblRenDen.Name = "lblRenDen"
        Me.lblRenDen.Size = New System.Drawing.Size(87, 21)
        Me.lblRenDen.TabIndex = 366
        Me.lblRenDen.Text = "連合会伝票№"
        Me.lblRenDen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNouDT
        '
        Me.lblNouDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNouDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT.Location = New System.Drawing.Point(35, 37)
        Me.lblNouDT.Name = "lblNouDT"
        Me.lblNouDT.Size = New System.Drawing.Size(87, 21)
        Me.lblNouDT.TabIndex = 365
        Me.lblNouDT.Text = "訂正後納品日"
        Me.lblNouDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlScrollBar
        '
        Me.ctlScrollBar.LargeChange = 8
        Me.ctlScrollBar.Location = New System.Drawing.Point(769, 56)
        Me.ctlScrollBar.Maximum = 8
        Me.ctlScrollBar.Minimum = 1
        Me.ctlScrollBar.Name = "ctlScrollBar"
        Me.ctlScrollBar.Size = New System.Drawing.Size(16, 344)
        Me.ctlScrollBar.TabIndex = 364
        Me.ctlScrollBar.Value = 1
        '
        'lblHacJigCD1
        '
        Me.lblHacJigCD1.BackColor = System.Drawing.Color.White
        Me.lblHacJigCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHacJigCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHacJigCD1.Location = New System.Drawing.Point(612, 59)
        Me.lblHacJigCD1.Name = "lblHacJigCD1"
        Me.lblHacJigCD1.Size = New System.Drawing.Size(112, 20)
        Me.lblHacJigCD1.TabIndex = 277
        Me.lblHacJigCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJoukyo1
        '
        Me.lblJoukyo1.BackColor = System.Drawing.Color.White
        Me.lblJoukyo1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJoukyo1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo1.Location = New System.Drawing.Point(724, 59)
        Me.lblJoukyo1.Name = "lblJoukyo1"
        Me.lblJoukyo1.Size = New System.Drawing.Size(44, 41)
        Me.lblJoukyo1.TabIndex = 270
        Me.lblJoukyo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiinSeikyoNM
        '
        Me.lblKaiinSeikyoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinSeikyoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinSeikyoNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeikyoNM.Location = New System.Drawing.Point(209, 16)
        Me.lblKaiinSeikyoNM.Name = "lblKaiinSeikyoNM"
        Me.lblKaiinSeikyoNM.Size = New System.Drawing.Size(290, 21)
        Me.lblKaiinSeikyoNM.TabIndex = 255
        Me.lblKaiinSeikyoNM.Text = "会員生協名"
        Me.lblKaiinSeikyoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku2
        '
        Me.lblKoumoku2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku2.Location = New System.Drawing.Point(122, 16)
        Me.lblKoumoku2.Name = "lblKoumoku2"
        Me.lblKoumoku2.Size = New System.Drawing.Size(87, 21)
        Me.lblKoumoku2.TabIndex = 254
        Me.lblKoumoku2.Text = "伝票番号"
        Me.lblKoumoku2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShukaDT
        '
        Me.lblShukaDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShukaDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShukaDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShukaDT.Location = New System.Drawing.Point(35, 16)
        Me.lblShukaDT.Name = "lblShukaDT"
        Me.lblShukaDT.Size = New System.Drawing.Size(87, 21)
        Me.lblShukaDT.TabIndex = 253
        Me.lblShukaDT.Text = "出荷日"
        Me.lblShukaDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumokuChk
        '
        Me.lblKoumokuChk.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumokuChk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumokuChk.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumokuChk.Location = New System.Drawing.Point(0, 16)
        Me.lblKoumokuChk.Name = "lblKoumokuChk"
        Me.lblKoumokuChk.Size = New System.Drawing.Size(35, 42)
        Me.lblKoumokuChk.TabIndex = 252
        Me.lblKoumokuChk.Text = "ﾁｪｯｸ"
        Me.lblKoumokuChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkUPD1
        '
        Me.chkUPD1.BackColor = System.Drawing.Color.White
        Me.chkUPD1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUPD1.Location = New System.Drawing.Point(1, 60)
        Me.chkUPD1.Name = "chkUPD1"
        Me.chkUPD1.Size = New System.Drawing.Size(34, 40)
        Me.chkUPD1.TabIndex = 238
        '
        'grpKey
        '
        Me.grpKey.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboRenDenNO, Me.lblRenDenNO, Me.cboDenNO, Me.lblDenNO, Me.cboNouhinDT, Me.cboKaiinJigCD, Me.lblKaiinJigCD, Me.lblNouhinDT, Me.cboNounyusaki, Me.cboKaiinSeikyo, Me.lblNounyu, Me.lblKaiinSeikyo, Me.cboJoukyo, Me.lblJoukyo, Me.lblShuka, Me.cboShukaDT})
        Me.grpKey.Location = New System.Drawing.Point(3, 10)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(784, 88)
        Me.grpKey.TabIndex = 235
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "検索条件"
        '
        'cboRenDenNO
        '
        Me.cboRenDenNO.Location = New System.Drawing.Point(664, 56)
        Me.cboRenDenNO.MaxLength = 10
        Me.cboRenDenNO.Name = "cboRenDenNO"
        Me.cboRenDenNO.Size = New System.Drawing.Size(112, 20)
        Me.cboRenDenNO.TabIndex = 8
        '
        'lblRenDenNO
        '
        Me.lblRenDenNO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenNO.Location = New System.Drawing.Point(584, 59)
        Me.lblRenDenNO.Name = "lblRenDenNO"
        Me.lblRenDenNO.Size = New System.Drawing.Size(80, 16)
        Me.lblRenDenNO.TabIndex = 14
        Me.lblRenDenNO.Text = "連合会伝票№"
        '
        'cboDenNO
        '
        Me.cboDenNO.Location = New System.Drawing.Point(664, 24)
        Me.cboDenNO.MaxLength = 9
        Me.cboDenNO.Name = "cboDenNO"
        Me.cboDenNO.Size = New System.Drawing.Size(112, 20)
        Me.cboDenNO.TabIndex = 7
        '
        'lblDenNO
        '
        Me.lblDenNO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO.Location = New System.Drawing.Point(584, 27)
        Me.lblDenNO.Name = "lblDenNO"
        Me.lblDenNO.Size = New System.Drawing.Size(56, 16)
        Me.lblDenNO.TabIndex = 12
        Me.lblDenNO.Text = "伝票番号"
        '
        'cboNouhinDT
        '
        Me.cboNouhinDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinDT.Location = New System.Drawing.Point(488, 24)
        Me.cboNouhinDT.Name = "cboNouhinDT"
        Me.cboNouhinDT.Size = New System.Drawing.Size(88, 20)
        Me.cboNouhinDT.TabIndex = 5
        '
        'cboKaiinJigCD
        '
        Me.cboKaiinJigCD.Location = New System.Drawing.Point(488, 56)
        Me.cboKaiinJigCD.MaxLength = 7
        Me.cboKaiinJigCD.Name = "cboKaiinJigCD"
        Me.cboKaiinJigCD.Size = New System.Drawing.Size(88, 20)
        Me.cboKaiinJigCD.TabIndex = 6
        '
        'lblKaiinJigCD
        '
        Me.lblKaiinJigCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigCD.Location = New System.Drawing.Point(392, 59)
        Me.lblKaiinJigCD.Name = "lblKaiinJigCD"
        Me.lblKaiinJigCD.Size = New System.Drawing.Size(96, 16)
        Me.lblKaiinJigCD.TabIndex = 9
        Me.lblKaiinJigCD.Text = "会員事業所ｺｰﾄﾞ"
        '
        'lblNouhinDT
        '
        Me.lblNouhinDT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT.Location = New System.Drawing.Point(392, 27)
        Me.lblNouhinDT.Name = "lblNouhinDT"
        Me.lblNouhinDT.Size = New System.Drawing.Size(80, 16)
        Me.lblNouhinDT.TabIndex = 8
        Me.lblNouhinDT.Text = "訂正後納品日"
        '
        'cboNounyusaki
        '
        Me.cboNounyusaki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNounyusaki.Location = New System.Drawing.Point(208, 56)
        Me.cboNounyusaki.Name = "cboNounyusaki"
        Me.cboNounyusaki.Size = New System.Drawing.Size(176, 20)
        Me.cboNounyusaki.TabIndex = 4
        '
        'cboKaiinSeikyo
        '
        Me.cboKaiinSeikyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKaiinSeikyo.Location = New System.Drawing.Point(208, 24)
        Me.cboKaiinSeikyo.Name = "cboKaiinSeikyo"
        Me.cboKaiinSeikyo.Size = New System.Drawing.Size(176, 20)
        Me.cboKaiinSeikyo.TabIndex = 3
        '
        'lblNounyu
        '
        Me.lblNounyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu.Location = New System.Drawing.Point(152, 59)
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Size = New System.Drawing.Size(56, 16)
        Me.lblNounyu.TabIndex = 5
        Me.lblNounyu.Text = "納入先"
        '
        'lblKaiinSeikyo
        '
        Me.lblKaiinSeikyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeikyo.Location = New System.Drawing.Point(152, 27)
        Me.lblKaiinSeikyo.Name = "lblKaiinSeikyo"
        Me.lblKaiinSeikyo.Size = New System.Drawing.Size(56, 16)
        Me.lblKaiinSeikyo.TabIndex = 4
        Me.lblKaiinSeikyo.Text = "会員生協"
        '
        'cboJoukyo
        '
        Me.cboJoukyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoukyo.Location = New System.Drawing.Point(56, 56)
        Me.cboJoukyo.Name = "cboJoukyo"
        Me.cboJoukyo.Size = New System.Drawing.Size(88, 20)
        Me.cboJoukyo.TabIndex = 2
        '
        'lblJoukyo
        '
        Me.lblJoukyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo.Location = New System.Drawing.Point(8, 59)
        Me.lblJoukyo.Name = "lblJoukyo"
        Me.lblJoukyo.Size = New System.Drawing.Size(56, 16)
        Me.lblJoukyo.TabIndex = 2
        Me.lblJoukyo.Text = "状況"
        '
        'lblShuka
        '
        Me.lblShuka.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShuka.Location = New System.Drawing.Point(8, 27)
        Me.lblShuka.Name = "lblShuka"
        Me.lblShuka.Size = New System.Drawing.Size(48, 16)
        Me.lblShuka.TabIndex = 1
        Me.lblShuka.Text = "出荷日"
        '
        'cboShukaDT
        '
        Me.cboShukaDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShukaDT.Location = New System.Drawing.Point(56, 24)
        Me.cboShukaDT.Name = "cboShukaDT"
        Me.cboShukaDT.Size = New System.Drawing.Size(88, 20)
        Me.cboShukaDT.TabIndex = 1
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(740, 0)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBer_Exit.TabIndex = 10
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlToolBer2
        '
        Me.ctlToolBer2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbAllSelect, Me.tbbRelease, Me.tbbDummy1, Me.tbbDummy2, Me.tbbDisplay})
        Me.ctlToolBer2.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer2.Divider = False
        Me.ctlToolBer2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer2.DropDownArrows = True
        Me.ctlToolBer2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer2.ImageList = Me.ctlImageList
        Me.ctlToolBer2.Location = New System.Drawing.Point(176, 0)
        Me.ctlToolBer2.Name = "ctlToolBer2"
        Me.ctlToolBer2.ShowToolTips = True
        Me.ctlToolBer2.Size = New System.Drawing.Size(280, 52)
        Me.ctlToolBer2.TabIndex = 11
        '
        'tbbAllSelect
        '
        Me.tbbAllSelect.ImageIndex = 3
        Me.tbbAllSelect.Text = "全選択"
        Me.tbbAllSelect.ToolTipText = "全選択します"
        '
        'tbbRelease
        '
        Me.tbbRelease.ImageIndex = 1
        Me.tbbRelease.Text = "選択解除"
        Me.tbbRelease.ToolTipText = "選択解除します"
        '
        'tbbDisplay
        '
        Me.tbbDisplay.ImageIndex = 2
        Me.tbbDisplay.Text = "表示"
        Me.tbbDisplay.ToolTipText = "表示します"
        '
        'ClsPRISATRO012
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(794, 568)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBer2, Me.ctlToolBer_Exit, Me.ctlToolBer, Me.ctlGamen})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = c_STRMODCONF
        Me.ShowInTaskbar = False
        Me.Text = "出荷確定"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpItiran.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
