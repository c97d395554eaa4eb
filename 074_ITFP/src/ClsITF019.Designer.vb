Partial Class ClsITF019
    Inherits System.Windows.Forms.Form

    ''The component's container, which manages the component's life time.
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    'Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使用しないでください。
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlData As System.Windows.Forms.Panel
    Friend WithEvents tbbIchiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlKey As System.Windows.Forms.Panel
    Friend WithEvents grp_ORG_TBL As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_100b2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_100b1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_REC_SIZE As System.Windows.Forms.Label
    Friend WithEvents lbl_DB_SIZE As System.Windows.Forms.Label
    Friend WithEvents lbl_DATA_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_File_ID As System.Windows.Forms.Label
    Friend WithEvents cbo_File_ID As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SR_KBN As System.Windows.Forms.Label
    Friend WithEvents rdo_RCV As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_SND As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_ORG_TBL As System.Windows.Forms.Label
    Friend WithEvents lblSJIS As System.Windows.Forms.Label
    Friend WithEvents cbo_SJIS As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SJIS_RCV As System.Windows.Forms.Label
    Friend WithEvents lbl_SJIS_SND As System.Windows.Forms.Label
    Friend WithEvents lbl_SJISRcv As System.Windows.Forms.Label
    Friend WithEvents lbl_SJISSnd As System.Windows.Forms.Label
    Friend WithEvents lbl_SJIS As System.Windows.Forms.Label
    Friend WithEvents num_REC_SIZE As ITYP.ClsITY012
    Friend WithEvents lbl_DATA_TYPE As System.Windows.Forms.Label
    Friend WithEvents lbl_ZFA_KEY As System.Windows.Forms.Label
    Friend WithEvents lbl_PC_FILE_NM1 As System.Windows.Forms.Label
    Friend WithEvents txt_DATA_NM As ITYP.ClsITY011
    Friend WithEvents num_LOCAL_NO As ITYP.ClsITY012
    Friend WithEvents txt_ZFA_KEY As ITYP.ClsITY011
    Friend WithEvents num_DB_SIZE As ITYP.ClsITY012
    Friend WithEvents txt_DATA_TYPE As ITYP.ClsITY011
    Friend WithEvents txt_PC_FILE_NM As ITYP.ClsITY011
    Friend WithEvents lbl_PC_FILE_NM2 As System.Windows.Forms.Label
    Friend WithEvents lbl_CT_FILE_NM As System.Windows.Forms.Label
    Friend WithEvents txt_CT_FILE_NM As ITYP.ClsITY011
    Friend WithEvents grp_SR_KBN As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_LOCAL_NO2 As System.Windows.Forms.Label
    Friend WithEvents lbl_LOCAL_NO1 As System.Windows.Forms.Label
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF019))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbIchiran = New System.Windows.Forms.ToolBarButton
        Me.tbbReset = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.ctlData = New System.Windows.Forms.Panel
        Me.lbl_PC_FILE_NM2 = New System.Windows.Forms.Label
        Me.txt_PC_FILE_NM = New ITYP.ClsITY011
        Me.txt_CT_FILE_NM = New ITYP.ClsITY011
        Me.txt_DATA_TYPE = New ITYP.ClsITY011
        Me.num_DB_SIZE = New ITYP.ClsITY012
        Me.txt_ZFA_KEY = New ITYP.ClsITY011
        Me.num_LOCAL_NO = New ITYP.ClsITY012
        Me.lbl_LOCAL_NO2 = New System.Windows.Forms.Label
        Me.lbl_ORG_TBL = New System.Windows.Forms.Label
        Me.lblSJIS = New System.Windows.Forms.Label
        Me.cbo_SJIS = New System.Windows.Forms.ComboBox
        Me.lbl_SJIS_RCV = New System.Windows.Forms.Label
        Me.lbl_SJIS_SND = New System.Windows.Forms.Label
        Me.lbl_SJISRcv = New System.Windows.Forms.Label
        Me.lbl_SJISSnd = New System.Windows.Forms.Label
        Me.lbl_SJIS = New System.Windows.Forms.Label
        Me.lbl_LOCAL_NO1 = New System.Windows.Forms.Label
        Me.num_REC_SIZE = New ITYP.ClsITY012
        Me.grp_ORG_TBL = New System.Windows.Forms.GroupBox
        Me.rdo_100b2 = New System.Windows.Forms.RadioButton
        Me.rdo_100b1 = New System.Windows.Forms.RadioButton
        Me.lbl_DATA_TYPE = New System.Windows.Forms.Label
        Me.lbl_REC_SIZE = New System.Windows.Forms.Label
        Me.lbl_ZFA_KEY = New System.Windows.Forms.Label
        Me.lbl_DB_SIZE = New System.Windows.Forms.Label
        Me.lbl_PC_FILE_NM1 = New System.Windows.Forms.Label
        Me.lbl_CT_FILE_NM = New System.Windows.Forms.Label
        Me.txt_DATA_NM = New ITYP.ClsITY011
        Me.lbl_DATA_NM = New System.Windows.Forms.Label
        Me.ctlKey = New System.Windows.Forms.Panel
        Me.grp_SR_KBN = New System.Windows.Forms.GroupBox
        Me.rdo_RCV = New System.Windows.Forms.RadioButton
        Me.rdo_SND = New System.Windows.Forms.RadioButton
        Me.lbl_SR_KBN = New System.Windows.Forms.Label
        Me.cbo_File_ID = New System.Windows.Forms.ComboBox
        Me.lbl_File_ID = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlData.SuspendLayout()
        Me.grp_ORG_TBL.SuspendLayout()
        Me.ctlKey.SuspendLayout()
        Me.grp_SR_KBN.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbIchiran, Me.tbbReset, Me.tbbSave})
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbHome
        '
        Me.tbbHome.ImageIndex = 3
        Me.tbbHome.Text = "戻る"
        '
        'tbbIchiran
        '
        Me.tbbIchiran.ImageIndex = 4
        Me.tbbIchiran.Text = "表示"
        '
        'tbbReset
        '
        Me.tbbReset.ImageIndex = 1
        Me.tbbReset.Tag = "画面の内容をリセットします"
        Me.tbbReset.Text = "リセット"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 2
        Me.tbbSave.Tag = "画面の内容を保存します"
        Me.tbbSave.Text = "保存"
        '
        'ctlData
        '
        Me.ctlData.BackColor = System.Drawing.Color.Beige
        Me.ctlData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlData.Controls.Add(Me.lbl_PC_FILE_NM2)
        Me.ctlData.Controls.Add(Me.txt_PC_FILE_NM)
        Me.ctlData.Controls.Add(Me.txt_CT_FILE_NM)
        Me.ctlData.Controls.Add(Me.txt_DATA_TYPE)
        Me.ctlData.Controls.Add(Me.num_DB_SIZE)
        Me.ctlData.Controls.Add(Me.txt_ZFA_KEY)
        Me.ctlData.Controls.Add(Me.num_LOCAL_NO)
        Me.ctlData.Controls.Add(Me.lbl_LOCAL_NO2)
        Me.ctlData.Controls.Add(Me.lbl_ORG_TBL)
        Me.ctlData.Controls.Add(Me.lblSJIS)
        Me.ctlData.Controls.Add(Me.cbo_SJIS)
        Me.ctlData.Controls.Add(Me.lbl_SJIS_RCV)
        Me.ctlData.Controls.Add(Me.lbl_SJIS_SND)
        Me.ctlData.Controls.Add(Me.lbl_SJISRcv)
        Me.ctlData.Controls.Add(Me.lbl_SJISSnd)
        Me.ctlData.Controls.Add(Me.lbl_SJIS)
        Me.ctlData.Controls.Add(Me.lbl_LOCAL_NO1)
        Me.ctlData.Controls.Add(Me.num_REC_SIZE)
        Me.ctlData.Controls.Add(Me.grp_ORG_TBL)
        Me.ctlData.Controls.Add(Me.lbl_DATA_TYPE)
        Me.ctlData.Controls.Add(Me.lbl_REC_SIZE)
        Me.ctlData.Controls.Add(Me.lbl_ZFA_KEY)
        Me.ctlData.Controls.Add(Me.lbl_DB_SIZE)
        Me.ctlData.Controls.Add(Me.lbl_PC_FILE_NM1)
        Me.ctlData.Controls.Add(Me.lbl_CT_FILE_NM)
        Me.ctlData.Controls.Add(Me.txt_DATA_NM)
        Me.ctlData.Controls.Add(Me.lbl_DATA_NM)
        Me.ctlData.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlData.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlData.Location = New System.Drawing.Point(0, 109)
        Me.ctlData.Name = "ctlData"
        Me.ctlData.Size = New System.Drawing.Size(632, 344)
        Me.ctlData.TabIndex = 2
        '
        'lbl_PC_FILE_NM2
        '
        Me.lbl_PC_FILE_NM2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_PC_FILE_NM2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PC_FILE_NM2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PC_FILE_NM2.Location = New System.Drawing.Point(368, 64)
        Me.lbl_PC_FILE_NM2.Name = "lbl_PC_FILE_NM2"
        Me.lbl_PC_FILE_NM2.Size = New System.Drawing.Size(248, 20)
        Me.lbl_PC_FILE_NM2.TabIndex = 106
        '
        'txt_PC_FILE_NM
        '
        Me.txt_PC_FILE_NM.AllowLower = False
        Me.txt_PC_FILE_NM.AllowNumber = False
        Me.txt_PC_FILE_NM.AllowUpper = False
        Me.txt_PC_FILE_NM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_PC_FILE_NM.HankakuOnly = False
        Me.txt_PC_FILE_NM.HighlightText = True
        Me.txt_PC_FILE_NM.Location = New System.Drawing.Point(368, 40)
        Me.txt_PC_FILE_NM.MaxLength = 256
        Me.txt_PC_FILE_NM.Name = "txt_PC_FILE_NM"
        Me.txt_PC_FILE_NM.Size = New System.Drawing.Size(88, 20)
        Me.txt_PC_FILE_NM.TabIndex = 9
        Me.txt_PC_FILE_NM.Text = ""
        Me.txt_PC_FILE_NM.ZenkakuOnly = False
        '
        'txt_CT_FILE_NM
        '
        Me.txt_CT_FILE_NM.AllowLower = False
        Me.txt_CT_FILE_NM.AllowNumber = False
        Me.txt_CT_FILE_NM.AllowUpper = False
        Me.txt_CT_FILE_NM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_CT_FILE_NM.HankakuOnly = False
        Me.txt_CT_FILE_NM.HighlightText = True
        Me.txt_CT_FILE_NM.Location = New System.Drawing.Point(112, 136)
        Me.txt_CT_FILE_NM.MaxLength = 20
        Me.txt_CT_FILE_NM.Name = "txt_CT_FILE_NM"
        Me.txt_CT_FILE_NM.Size = New System.Drawing.Size(104, 20)
        Me.txt_CT_FILE_NM.TabIndex = 5
        Me.txt_CT_FILE_NM.Text = ""
        Me.txt_CT_FILE_NM.ZenkakuOnly = False
        '
        'txt_DATA_TYPE
        '
        Me.txt_DATA_TYPE.AllowLower = False
        Me.txt_DATA_TYPE.AllowNumber = False
        Me.txt_DATA_TYPE.AllowUpper = False
        Me.txt_DATA_TYPE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_DATA_TYPE.HankakuOnly = False
        Me.txt_DATA_TYPE.HighlightText = True
        Me.txt_DATA_TYPE.Location = New System.Drawing.Point(112, 104)
        Me.txt_DATA_TYPE.MaxLength = 2
        Me.txt_DATA_TYPE.Name = "txt_DATA_TYPE"
        Me.txt_DATA_TYPE.Size = New System.Drawing.Size(24, 20)
        Me.txt_DATA_TYPE.TabIndex = 4
        Me.txt_DATA_TYPE.Text = ""
        Me.txt_DATA_TYPE.ZenkakuOnly = False
        '
        'num_DB_SIZE
        '
        Me.num_DB_SIZE.DecimalPlace = 0
        Me.num_DB_SIZE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_DB_SIZE.FormatText = "0#"
        Me.num_DB_SIZE.HighlightText = True
        Me.num_DB_SIZE.Location = New System.Drawing.Point(112, 72)
        Me.num_DB_SIZE.MaxLength = 5
        Me.num_DB_SIZE.MaxValue = New Decimal(New Integer() {32007, 0, 0, 0})
        Me.num_DB_SIZE.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_DB_SIZE.Name = "num_DB_SIZE"
        Me.num_DB_SIZE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.num_DB_SIZE.Size = New System.Drawing.Size(48, 20)
        Me.num_DB_SIZE.TabIndex = 3
        Me.num_DB_SIZE.Text = "00"
        Me.num_DB_SIZE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_DB_SIZE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_ZFA_KEY
        '
        Me.txt_ZFA_KEY.AllowLower = False
        Me.txt_ZFA_KEY.AllowNumber = False
        Me.txt_ZFA_KEY.AllowUpper = False
        Me.txt_ZFA_KEY.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ZFA_KEY.HankakuOnly = False
        Me.txt_ZFA_KEY.HighlightText = True
        Me.txt_ZFA_KEY.Location = New System.Drawing.Point(112, 168)
        Me.txt_ZFA_KEY.MaxLength = 6
        Me.txt_ZFA_KEY.Name = "txt_ZFA_KEY"
        Me.txt_ZFA_KEY.Size = New System.Drawing.Size(56, 20)
        Me.txt_ZFA_KEY.TabIndex = 6
        Me.txt_ZFA_KEY.Text = ""
        Me.txt_ZFA_KEY.ZenkakuOnly = False
        '
        'num_LOCAL_NO
        '
        Me.num_LOCAL_NO.DecimalPlace = 0
        Me.num_LOCAL_NO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_LOCAL_NO.FormatText = "00"
        Me.num_LOCAL_NO.HighlightText = True
        Me.num_LOCAL_NO.Location = New System.Drawing.Point(368, 104)
        Me.num_LOCAL_NO.MaxLength = 2
        Me.num_LOCAL_NO.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_LOCAL_NO.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_LOCAL_NO.Name = "num_LOCAL_NO"
        Me.num_LOCAL_NO.Size = New System.Drawing.Size(24, 20)
        Me.num_LOCAL_NO.TabIndex = 10
        Me.num_LOCAL_NO.Text = "00"
        Me.num_LOCAL_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_LOCAL_NO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_LOCAL_NO2
        '
        Me.lbl_LOCAL_NO2.Location = New System.Drawing.Point(400, 104)
        Me.lbl_LOCAL_NO2.Name = "lbl_LOCAL_NO2"
        Me.lbl_LOCAL_NO2.Size = New System.Drawing.Size(152, 40)
        Me.lbl_LOCAL_NO2.TabIndex = 99
        Me.lbl_LOCAL_NO2.Text = "iTeran付属以外の送受信アプリを使用する場合のみ入力"
        '
        'lbl_ORG_TBL
        '
        Me.lbl_ORG_TBL.BackColor = System.Drawing.Color.Beige
        Me.lbl_ORG_TBL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ORG_TBL.Location = New System.Drawing.Point(16, 288)
        Me.lbl_ORG_TBL.Name = "lbl_ORG_TBL"
        Me.lbl_ORG_TBL.Size = New System.Drawing.Size(80, 32)
        Me.lbl_ORG_TBL.TabIndex = 98
        Me.lbl_ORG_TBL.Text = "コード変換テーブル種別"
        '
        'lblSJIS
        '
        Me.lblSJIS.BackColor = System.Drawing.Color.Beige
        Me.lblSJIS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSJIS.Location = New System.Drawing.Point(168, 208)
        Me.lblSJIS.Name = "lblSJIS"
        Me.lblSJIS.Size = New System.Drawing.Size(200, 20)
        Me.lblSJIS.TabIndex = 97
        Me.lblSJIS.Text = "(設定値：送信時設定：受信時設定)"
        '
        'cbo_SJIS
        '
        Me.cbo_SJIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_SJIS.DropDownWidth = 500
        Me.cbo_SJIS.Items.AddRange(New Object() {"", _
                "0 ： コード変換を行わない                                               ： コード変換を行わない", _
                "1 ： シフトJISをJISに変換　ESC, $, @/ESC, ( ,B                    ： シフトJISをJISに変換(漢字のみ)", _
                "2 ： シフトJISをJISに変換　ESC, $, B/ESC, ( ,J                    ： シフトJISをJISに変換(漢字のみ)", _
                "3 ： シフトJISをJISに変換　ESC, $, B/ESC, ( ,H                    ： シフトJISをJISに変換(漢字のみ)", _
                "4 ： JIS８をEBCDICに変換                                         　    ： EBCDICをJIS８に変換", _
                "5 ： 送信時は無効                                                     　  ： １～３と同じ、シフトコードをスペースに変換（詰めない）", _
                "6 ： シフトJISは新JISに、JIS８はEBCDICに変換                    ：　新JISはｼﾌﾄJISに、EBCDICはJIS８に変換", _
                "7 ： シフトJISはJEFに、JIS８はEBCDICに変換                      ： JEFはｼﾌﾄJISに、EBCDICはJIS８に変換", _
                "8 ： 送信時は無効                                                       　： 新JISはｼﾌﾄJISに、ｼﾌﾄｺｰﾄﾞをｽﾍﾟｰｽに変換", _
                "9 ： シフトJISを新JISに変換(漢字のみ)　ﾚｺｰﾄﾞ区切りでｼﾌﾄｱｳﾄ ： 新JISをｼﾌﾄJISに変換(漢字のみ),ﾚｺｰﾄﾞ区切りでｼﾌﾄｱｳﾄ", _
                "A ： SJIS->IBM漢字, JIS(ANK)->EBC, ｽﾍﾟｰｽ->ｼﾌﾄｲﾝ / ｱｳﾄ： IBM漢字->SJIS, EBC(ANK)->JIS, ｼﾌﾄｲﾝ / ｱｳﾄ->ｽﾍﾟｰｽ", _
                "B ： SJIS->IBM漢字, JIS(ANK)->EBC, ｼﾌﾄｲﾝ / ｱｳﾄ挿入      ： IBM漢字->SJIS, EBC(ANK)->JIS, ｼﾌﾄｲﾝ / ｱｳﾄ-削除", _
                "C ： SJIS->KEIS漢字, JIS(ANK)->EBC, ｼﾌﾄｲﾝ / ｱｳﾄ挿入     ： KEIS漢字->SJIS, EBC(ANK)->JIS, ｼﾌﾄｲﾝ / ｱｳﾄ-削除"})
        Me.cbo_SJIS.Location = New System.Drawing.Point(128, 208)
        Me.cbo_SJIS.Name = "cbo_SJIS"
        Me.cbo_SJIS.Size = New System.Drawing.Size(40, 21)
        Me.cbo_SJIS.TabIndex = 7
        '
        'lbl_SJIS_RCV
        '
        Me.lbl_SJIS_RCV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SJIS_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SJIS_RCV.Location = New System.Drawing.Point(128, 256)
        Me.lbl_SJIS_RCV.Name = "lbl_SJIS_RCV"
        Me.lbl_SJIS_RCV.Size = New System.Drawing.Size(350, 20)
        Me.lbl_SJIS_RCV.TabIndex = 96
        '
        'lbl_SJIS_SND
        '
        Me.lbl_SJIS_SND.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SJIS_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SJIS_SND.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_SJIS_SND.Location = New System.Drawing.Point(128, 232)
        Me.lbl_SJIS_SND.Name = "lbl_SJIS_SND"
        Me.lbl_SJIS_SND.Size = New System.Drawing.Size(350, 20)
        Me.lbl_SJIS_SND.TabIndex = 95
        '
        'lbl_SJISRcv
        '
        Me.lbl_SJISRcv.BackColor = System.Drawing.Color.Beige
        Me.lbl_SJISRcv.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SJISRcv.Location = New System.Drawing.Point(16, 256)
        Me.lbl_SJISRcv.Name = "lbl_SJISRcv"
        Me.lbl_SJISRcv.Size = New System.Drawing.Size(96, 20)
        Me.lbl_SJISRcv.TabIndex = 94
        Me.lbl_SJISRcv.Text = "受信時設定"
        '
        'lbl_SJISSnd
        '
        Me.lbl_SJISSnd.BackColor = System.Drawing.Color.Beige
        Me.lbl_SJISSnd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SJISSnd.Location = New System.Drawing.Point(16, 232)
        Me.lbl_SJISSnd.Name = "lbl_SJISSnd"
        Me.lbl_SJISSnd.Size = New System.Drawing.Size(96, 20)
        Me.lbl_SJISSnd.TabIndex = 93
        Me.lbl_SJISSnd.Text = "送信時設定"
        '
        'lbl_SJIS
        '
        Me.lbl_SJIS.BackColor = System.Drawing.Color.Beige
        Me.lbl_SJIS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SJIS.Location = New System.Drawing.Point(16, 208)
        Me.lbl_SJIS.Name = "lbl_SJIS"
        Me.lbl_SJIS.Size = New System.Drawing.Size(96, 20)
        Me.lbl_SJIS.TabIndex = 92
        Me.lbl_SJIS.Text = "コード変換種別"
        '
        'lbl_LOCAL_NO1
        '
        Me.lbl_LOCAL_NO1.BackColor = System.Drawing.Color.Beige
        Me.lbl_LOCAL_NO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_LOCAL_NO1.Location = New System.Drawing.Point(256, 104)
        Me.lbl_LOCAL_NO1.Name = "lbl_LOCAL_NO1"
        Me.lbl_LOCAL_NO1.Size = New System.Drawing.Size(112, 20)
        Me.lbl_LOCAL_NO1.TabIndex = 88
        Me.lbl_LOCAL_NO1.Text = "送信先番号"
        '
        'num_REC_SIZE
        '
        Me.num_REC_SIZE.DecimalPlace = 0
        Me.num_REC_SIZE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_REC_SIZE.FormatText = "0#"
        Me.num_REC_SIZE.HighlightText = True
        Me.num_REC_SIZE.Location = New System.Drawing.Point(112, 40)
        Me.num_REC_SIZE.MaxLength = 5
        Me.num_REC_SIZE.MaxValue = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.num_REC_SIZE.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_REC_SIZE.Name = "num_REC_SIZE"
        Me.num_REC_SIZE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.num_REC_SIZE.Size = New System.Drawing.Size(48, 20)
        Me.num_REC_SIZE.TabIndex = 2
        Me.num_REC_SIZE.Text = "00"
        Me.num_REC_SIZE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_REC_SIZE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'grp_ORG_TBL
        '
        Me.grp_ORG_TBL.Controls.Add(Me.rdo_100b2)
        Me.grp_ORG_TBL.Controls.Add(Me.rdo_100b1)
        Me.grp_ORG_TBL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_ORG_TBL.Location = New System.Drawing.Point(128, 280)
        Me.grp_ORG_TBL.Name = "grp_ORG_TBL"
        Me.grp_ORG_TBL.Size = New System.Drawing.Size(128, 48)
        Me.grp_ORG_TBL.TabIndex = 8
        Me.grp_ORG_TBL.TabStop = False
        '
        'rdo_100b2
        '
        Me.rdo_100b2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_100b2.Location = New System.Drawing.Point(8, 26)
        Me.rdo_100b2.Name = "rdo_100b2"
        Me.rdo_100b2.Size = New System.Drawing.Size(104, 16)
        Me.rdo_100b2.TabIndex = 1
        Me.rdo_100b2.Text = "100bwin標準2"
        '
        'rdo_100b1
        '
        Me.rdo_100b1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_100b1.Location = New System.Drawing.Point(8, 8)
        Me.rdo_100b1.Name = "rdo_100b1"
        Me.rdo_100b1.Size = New System.Drawing.Size(104, 16)
        Me.rdo_100b1.TabIndex = 0
        Me.rdo_100b1.Text = "100bwin標準1"
        '
        'lbl_DATA_TYPE
        '
        Me.lbl_DATA_TYPE.BackColor = System.Drawing.Color.Beige
        Me.lbl_DATA_TYPE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_TYPE.Location = New System.Drawing.Point(8, 104)
        Me.lbl_DATA_TYPE.Name = "lbl_DATA_TYPE"
        Me.lbl_DATA_TYPE.Size = New System.Drawing.Size(107, 20)
        Me.lbl_DATA_TYPE.TabIndex = 45
        Me.lbl_DATA_TYPE.Text = "データ種別"
        '
        'lbl_REC_SIZE
        '
        Me.lbl_REC_SIZE.BackColor = System.Drawing.Color.Beige
        Me.lbl_REC_SIZE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_REC_SIZE.Location = New System.Drawing.Point(5, 40)
        Me.lbl_REC_SIZE.Name = "lbl_REC_SIZE"
        Me.lbl_REC_SIZE.Size = New System.Drawing.Size(112, 20)
        Me.lbl_REC_SIZE.TabIndex = 40
        Me.lbl_REC_SIZE.Text = "レコード長"
        '
        'lbl_ZFA_KEY
        '
        Me.lbl_ZFA_KEY.BackColor = System.Drawing.Color.Beige
        Me.lbl_ZFA_KEY.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ZFA_KEY.Location = New System.Drawing.Point(8, 168)
        Me.lbl_ZFA_KEY.Name = "lbl_ZFA_KEY"
        Me.lbl_ZFA_KEY.Size = New System.Drawing.Size(96, 20)
        Me.lbl_ZFA_KEY.TabIndex = 38
        Me.lbl_ZFA_KEY.Text = "アクセスキー"
        '
        'lbl_DB_SIZE
        '
        Me.lbl_DB_SIZE.BackColor = System.Drawing.Color.Beige
        Me.lbl_DB_SIZE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DB_SIZE.Location = New System.Drawing.Point(5, 72)
        Me.lbl_DB_SIZE.Name = "lbl_DB_SIZE"
        Me.lbl_DB_SIZE.Size = New System.Drawing.Size(104, 20)
        Me.lbl_DB_SIZE.TabIndex = 34
        Me.lbl_DB_SIZE.Text = "ブロック長"
        '
        'lbl_PC_FILE_NM1
        '
        Me.lbl_PC_FILE_NM1.BackColor = System.Drawing.Color.Beige
        Me.lbl_PC_FILE_NM1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PC_FILE_NM1.Location = New System.Drawing.Point(256, 40)
        Me.lbl_PC_FILE_NM1.Name = "lbl_PC_FILE_NM1"
        Me.lbl_PC_FILE_NM1.Size = New System.Drawing.Size(104, 20)
        Me.lbl_PC_FILE_NM1.TabIndex = 31
        Me.lbl_PC_FILE_NM1.Text = "PCファイル名"
        '
        'lbl_CT_FILE_NM
        '
        Me.lbl_CT_FILE_NM.BackColor = System.Drawing.Color.Beige
        Me.lbl_CT_FILE_NM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CT_FILE_NM.Location = New System.Drawing.Point(8, 136)
        Me.lbl_CT_FILE_NM.Name = "lbl_CT_FILE_NM"
        Me.lbl_CT_FILE_NM.Size = New System.Drawing.Size(104, 20)
        Me.lbl_CT_FILE_NM.TabIndex = 30
        Me.lbl_CT_FILE_NM.Text = "センターファイル名"
        '
        'txt_DATA_NM
        '
        Me.txt_DATA_NM.AllowLower = False
        Me.txt_DATA_NM.AllowNumber = False
        Me.txt_DATA_NM.AllowUpper = False
        Me.txt_DATA_NM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_DATA_NM.HankakuOnly = False
        Me.txt_DATA_NM.HighlightText = True
        Me.txt_DATA_NM.Location = New System.Drawing.Point(112, 16)
        Me.txt_DATA_NM.MaxLength = 50
        Me.txt_DATA_NM.Name = "txt_DATA_NM"
        Me.txt_DATA_NM.Size = New System.Drawing.Size(232, 20)
        Me.txt_DATA_NM.TabIndex = 1
        Me.txt_DATA_NM.Text = ""
        Me.txt_DATA_NM.ZenkakuOnly = False
        '
        'lbl_DATA_NM
        '
        Me.lbl_DATA_NM.BackColor = System.Drawing.Color.Beige
        Me.lbl_DATA_NM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_NM.Location = New System.Drawing.Point(5, 16)
        Me.lbl_DATA_NM.Name = "lbl_DATA_NM"
        Me.lbl_DATA_NM.Size = New System.Drawing.Size(100, 20)
        Me.lbl_DATA_NM.TabIndex = 25
        Me.lbl_DATA_NM.Text = "データ名称"
        '
        'ctlKey
        '
        Me.ctlKey.BackColor = System.Drawing.Color.Beige
        Me.ctlKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlKey.Controls.Add(Me.grp_SR_KBN)
        Me.ctlKey.Controls.Add(Me.lbl_SR_KBN)
        Me.ctlKey.Controls.Add(Me.cbo_File_ID)
        Me.ctlKey.Controls.Add(Me.lbl_File_ID)
        Me.ctlKey.Location = New System.Drawing.Point(0, 54)
        Me.ctlKey.Name = "ctlKey"
        Me.ctlKey.Size = New System.Drawing.Size(632, 55)
        Me.ctlKey.TabIndex = 3
        '
        'grp_SR_KBN
        '
        Me.grp_SR_KBN.Controls.Add(Me.rdo_RCV)
        Me.grp_SR_KBN.Controls.Add(Me.rdo_SND)
        Me.grp_SR_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_SR_KBN.Location = New System.Drawing.Point(376, 2)
        Me.grp_SR_KBN.Name = "grp_SR_KBN"
        Me.grp_SR_KBN.Size = New System.Drawing.Size(136, 38)
        Me.grp_SR_KBN.TabIndex = 2
        Me.grp_SR_KBN.TabStop = False
        '
        'rdo_RCV
        '
        Me.rdo_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_RCV.Location = New System.Drawing.Point(72, 14)
        Me.rdo_RCV.Name = "rdo_RCV"
        Me.rdo_RCV.Size = New System.Drawing.Size(56, 18)
        Me.rdo_RCV.TabIndex = 1
        Me.rdo_RCV.Text = "受信"
        '
        'rdo_SND
        '
        Me.rdo_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_SND.Location = New System.Drawing.Point(8, 14)
        Me.rdo_SND.Name = "rdo_SND"
        Me.rdo_SND.Size = New System.Drawing.Size(56, 18)
        Me.rdo_SND.TabIndex = 0
        Me.rdo_SND.Text = "送信"
        '
        'lbl_SR_KBN
        '
        Me.lbl_SR_KBN.BackColor = System.Drawing.Color.Beige
        Me.lbl_SR_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SR_KBN.Location = New System.Drawing.Point(280, 16)
        Me.lbl_SR_KBN.Name = "lbl_SR_KBN"
        Me.lbl_SR_KBN.Size = New System.Drawing.Size(100, 20)
        Me.lbl_SR_KBN.TabIndex = 64
        Me.lbl_SR_KBN.Text = "送受信区分"
        '
        'cbo_File_ID
        '
        Me.cbo_File_ID.DropDownWidth = 150
        Me.cbo_File_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_File_ID.Location = New System.Drawing.Point(112, 16)
        Me.cbo_File_ID.Name = "cbo_File_ID"
        Me.cbo_File_ID.Size = New System.Drawing.Size(128, 21)
        Me.cbo_File_ID.TabIndex = 1
        '
        'lbl_File_ID
        '
        Me.lbl_File_ID.BackColor = System.Drawing.Color.Beige
        Me.lbl_File_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_File_ID.Location = New System.Drawing.Point(8, 16)
        Me.lbl_File_ID.Name = "lbl_File_ID"
        Me.lbl_File_ID.Size = New System.Drawing.Size(100, 20)
        Me.lbl_File_ID.TabIndex = 26
        Me.lbl_File_ID.Text = "ファイルID"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(580, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 55)
        Me.ctlToolBar_Exit.TabIndex = 4
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Tag = "画面を終了します"
        Me.tbbExit.Text = "閉じる"
        '
        'ClsITF019
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlData)
        Me.Controls.Add(Me.ctlKey)
        Me.Controls.Add(Me.ctlToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITF019"
        Me.Text = "ClsITF019"
        Me.ctlData.ResumeLayout(False)
        Me.grp_ORG_TBL.ResumeLayout(False)
        Me.ctlKey.ResumeLayout(False)
        Me.grp_SR_KBN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
