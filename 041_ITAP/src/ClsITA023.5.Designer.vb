Partial Class ClsITA023
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboShohin = New System.Windows.Forms.ComboBox
        Me.lblShohin = New System.Windows.Forms.Label
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.numGentan34 = New ITYP.ClsITY012
        Me.numBaitan34 = New ITYP.ClsITY012
        Me.numGentan33 = New ITYP.ClsITY012
        Me.numBaitan33 = New ITYP.ClsITY012
        Me.numGentan31 = New ITYP.ClsITY012
        Me.numBaitan31 = New ITYP.ClsITY012
        Me.numGentan32 = New ITYP.ClsITY012
        Me.numBaitan32 = New ITYP.ClsITY012
        Me.numGentan12 = New ITYP.ClsITY012
        Me.numBaitan12 = New ITYP.ClsITY012
        Me.numGentan13 = New ITYP.ClsITY012
        Me.numBaitan13 = New ITYP.ClsITY012
        Me.numGentan14 = New ITYP.ClsITY012
        Me.numBaitan14 = New ITYP.ClsITY012
        Me.numGentan21 = New ITYP.ClsITY012
        Me.numBaitan21 = New ITYP.ClsITY012
        Me.numGentan22 = New ITYP.ClsITY012
        Me.numBaitan22 = New ITYP.ClsITY012
        Me.numGentan23 = New ITYP.ClsITY012
        Me.numBaitan23 = New ITYP.ClsITY012
        Me.numGentan24 = New ITYP.ClsITY012
        Me.numBaitan24 = New ITYP.ClsITY012
        Me.numGentan61 = New ITYP.ClsITY012
        Me.numBaitan61 = New ITYP.ClsITY012
        Me.numGentan62 = New ITYP.ClsITY012
        Me.numBaitan62 = New ITYP.ClsITY012
        Me.numGentan64 = New ITYP.ClsITY012
        Me.numBaitan64 = New ITYP.ClsITY012
        Me.numGentan63 = New ITYP.ClsITY012
        Me.numBaitan63 = New ITYP.ClsITY012
        Me.numGentan51 = New ITYP.ClsITY012
        Me.numBaitan51 = New ITYP.ClsITY012
        Me.numGentan52 = New ITYP.ClsITY012
        Me.numBaitan52 = New ITYP.ClsITY012
        Me.numGentan53 = New ITYP.ClsITY012
        Me.numBaitan53 = New ITYP.ClsITY012
        Me.numGentan54 = New ITYP.ClsITY012
        Me.numBaitan54 = New ITYP.ClsITY012
        Me.numGentan41 = New ITYP.ClsITY012
        Me.numBaitan41 = New ITYP.ClsITY012
        Me.numGentan42 = New ITYP.ClsITY012
        Me.numBaitan42 = New ITYP.ClsITY012
        Me.numGentan43 = New ITYP.ClsITY012
        Me.numBaitan43 = New ITYP.ClsITY012
        Me.numGentan44 = New ITYP.ClsITY012
        Me.numBaitan44 = New ITYP.ClsITY012
        Me.numGentan11 = New ITYP.ClsITY012
        Me.numBaitan11 = New ITYP.ClsITY012
        Me.numBaikin63 = New ITYP.ClsITY012
        Me.numGenkin63 = New ITYP.ClsITY012
        Me.numTanisu63 = New ITYP.ClsITY012
        Me.numIrisu63 = New ITYP.ClsITY012
        Me.numSuryoBF63 = New ITYP.ClsITY012
        Me.numSuryoAF63 = New ITYP.ClsITY012
        Me.txtMiseCD63 = New ITYP.ClsITY011
        Me.txtMiseNM63 = New ITYP.ClsITY011
        Me.numBaikin53 = New ITYP.ClsITY012
        Me.numGenkin53 = New ITYP.ClsITY012
        Me.numTanisu53 = New ITYP.ClsITY012
        Me.numIrisu53 = New ITYP.ClsITY012
        Me.numSuryoBF53 = New ITYP.ClsITY012
        Me.numSuryoAF53 = New ITYP.ClsITY012
        Me.txtMiseCD53 = New ITYP.ClsITY011
        Me.txtMiseNM53 = New ITYP.ClsITY011
        Me.numBaikin43 = New ITYP.ClsITY012
        Me.numGenkin43 = New ITYP.ClsITY012
        Me.numTanisu43 = New ITYP.ClsITY012
        Me.numIrisu43 = New ITYP.ClsITY012
        Me.numSuryoBF43 = New ITYP.ClsITY012
        Me.numSuryoAF43 = New ITYP.ClsITY012
        Me.txtMiseCD43 = New ITYP.ClsITY011
        Me.txtMiseNM43 = New ITYP.ClsITY011
        Me.numBaikin33 = New ITYP.ClsITY012
        Me.numGenkin33 = New ITYP.ClsITY012
        Me.numTanisu33 = New ITYP.ClsITY012
        Me.numIrisu33 = New ITYP.ClsITY012
        Me.numSuryoBF33 = New ITYP.ClsITY012
        Me.numSuryoAF33 = New ITYP.ClsITY012
        Me.txtMiseCD33 = New ITYP.ClsITY011
        Me.txtMiseNM33 = New ITYP.ClsITY011
        Me.numBaikin23 = New ITYP.ClsITY012
        Me.numGenkin23 = New ITYP.ClsITY012
        Me.numTanisu23 = New ITYP.ClsITY012
        Me.numIrisu23 = New ITYP.ClsITY012
        Me.numSuryoBF23 = New ITYP.ClsITY012
        Me.numSuryoAF23 = New ITYP.ClsITY012
        Me.txtMiseCD23 = New ITYP.ClsITY011
        Me.txtMiseNM23 = New ITYP.ClsITY011
        Me.numSubTotal3 = New ITYP.ClsITY012
        Me.numBaikin13 = New ITYP.ClsITY012
        Me.numGenkin13 = New ITYP.ClsITY012
        Me.numTanisu13 = New ITYP.ClsITY012
        Me.numIrisu13 = New ITYP.ClsITY012
        Me.numSuryoBF13 = New ITYP.ClsITY012
        Me.numSuryoAF13 = New ITYP.ClsITY012
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.txtKKK3 = New ITYP.ClsITY011
        Me.txtMiseCD13 = New ITYP.ClsITY011
        Me.txtMiseNM13 = New ITYP.ClsITY011
        Me.numBaikin64 = New ITYP.ClsITY012
        Me.numGenkin64 = New ITYP.ClsITY012
        Me.numTanisu64 = New ITYP.ClsITY012
        Me.numIrisu64 = New ITYP.ClsITY012
        Me.numSuryoBF64 = New ITYP.ClsITY012
        Me.numSuryoAF64 = New ITYP.ClsITY012
        Me.txtMiseCD64 = New ITYP.ClsITY011
        Me.txtMiseNM64 = New ITYP.ClsITY011
        Me.numBaikin54 = New ITYP.ClsITY012
        Me.numGenkin54 = New ITYP.ClsITY012
        Me.numTanisu54 = New ITYP.ClsITY012
        Me.numIrisu54 = New ITYP.ClsITY012
        Me.numSuryoBF54 = New ITYP.ClsITY012
        Me.numSuryoAF54 = New ITYP.ClsITY012
        Me.txtMiseCD54 = New ITYP.ClsITY011
        Me.txtMiseNM54 = New ITYP.ClsITY011
        Me.numBaikin44 = New ITYP.ClsITY012
        Me.numGenkin44 = New ITYP.ClsITY012
        Me.numTanisu44 = New ITYP.ClsITY012
        Me.numIrisu44 = New ITYP.ClsITY012
        Me.numSuryoBF44 = New ITYP.ClsITY012
        Me.numSuryoAF44 = New ITYP.ClsITY012
        Me.txtMiseCD44 = New ITYP.ClsITY011
        Me.txtMiseNM44 = New ITYP.ClsITY011
        Me.numBaikin34 = New ITYP.ClsITY012
        Me.numGenkin34 = New ITYP.ClsITY012
        Me.numTanisu34 = New ITYP.ClsITY012
        Me.numIrisu34 = New ITYP.ClsITY012
        Me.numSuryoBF34 = New ITYP.ClsITY012
        Me.numSuryoAF34 = New ITYP.ClsITY012
        Me.txtMiseCD34 = New ITYP.ClsITY011
        Me.txtMiseNM34 = New ITYP.ClsITY011
        Me.numBaikin24 = New ITYP.ClsITY012
        Me.numGenkin24 = New ITYP.ClsITY012
        Me.numTanisu24 = New ITYP.ClsITY012
        Me.numIrisu24 = New ITYP.ClsITY012
        Me.numSuryoBF24 = New ITYP.ClsITY012
        Me.numSuryoAF24 = New ITYP.ClsITY012
        Me.txtMiseCD24 = New ITYP.ClsITY011
        Me.txtMiseNM24 = New ITYP.ClsITY011
        Me.numSubTotal4 = New ITYP.ClsITY012
        Me.numBaikin14 = New ITYP.ClsITY012
        Me.numGenkin14 = New ITYP.ClsITY012
        Me.numTanisu14 = New ITYP.ClsITY012
        Me.numIrisu14 = New ITYP.ClsITY012
        Me.numSuryoBF14 = New ITYP.ClsITY012
        Me.numSuryoAF14 = New ITYP.ClsITY012
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.txtKKK4 = New ITYP.ClsITY011
        Me.txtMiseCD14 = New ITYP.ClsITY011
        Me.txtMiseNM14 = New ITYP.ClsITY011
        Me.numBaikin62 = New ITYP.ClsITY012
        Me.numGenkin62 = New ITYP.ClsITY012
        Me.numTanisu62 = New ITYP.ClsITY012
        Me.numIrisu62 = New ITYP.ClsITY012
        Me.numSuryoBF62 = New ITYP.ClsITY012
        Me.numSuryoAF62 = New ITYP.ClsITY012
        Me.txtMiseCD62 = New ITYP.ClsITY011
        Me.txtMiseNM62 = New ITYP.ClsITY011
        Me.numBaikin52 = New ITYP.ClsITY012
        Me.numGenkin52 = New ITYP.ClsITY012
        Me.numTanisu52 = New ITYP.ClsITY012
        Me.numIrisu52 = New ITYP.ClsITY012
        Me.numSuryoBF52 = New ITYP.ClsITY012
        Me.numSuryoAF52 = New ITYP.ClsITY012
        Me.txtMiseCD52 = New ITYP.ClsITY011
        Me.txtMiseNM52 = New ITYP.ClsITY011
        Me.numBaikin42 = New ITYP.ClsITY012
        Me.numGenkin42 = New ITYP.ClsITY012
        Me.numTanisu42 = New ITYP.ClsITY012
        Me.numIrisu42 = New ITYP.ClsITY012
        Me.numSuryoBF42 = New ITYP.ClsITY012
        Me.numSuryoAF42 = New ITYP.ClsITY012
        Me.txtMiseCD42 = New ITYP.ClsITY011
        Me.txtMiseNM42 = New ITYP.ClsITY011
        Me.numBaikin32 = New ITYP.ClsITY012
        Me.numGenkin32 = New ITYP.ClsITY012
        Me.numTanisu32 = New ITYP.ClsITY012
        Me.numIrisu32 = New ITYP.ClsITY012
        Me.numSuryoBF32 = New ITYP.ClsITY012
        Me.numSuryoAF32 = New ITYP.ClsITY012
        Me.txtMiseCD32 = New ITYP.ClsITY011
        Me.txtMiseNM32 = New ITYP.ClsITY011
        Me.numBaikin22 = New ITYP.ClsITY012
        Me.numGenkin22 = New ITYP.ClsITY012
        Me.numTanisu22 = New ITYP.ClsITY012
        Me.numIrisu22 = New ITYP.ClsITY012
        Me.numSuryoBF22 = New ITYP.ClsITY012
        Me.numSuryoAF22 = New ITYP.ClsITY012
        Me.txtMiseCD22 = New ITYP.ClsITY011
        Me.txtMiseNM22 = New ITYP.ClsITY011
        Me.numSubTotal2 = New ITYP.ClsITY012
        Me.numBaikin12 = New ITYP.ClsITY012
        Me.numGenkin12 = New ITYP.ClsITY012
        Me.numTanisu12 = New ITYP.ClsITY012
        Me.numIrisu12 = New ITYP.ClsITY012
        Me.numSuryoBF12 = New ITYP.ClsITY012
        Me.numSuryoAF12 = New ITYP.ClsITY012
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.txtKKK2 = New ITYP.ClsITY011
        Me.txtMiseCD12 = New ITYP.ClsITY011
        Me.txtMiseNM12 = New ITYP.ClsITY011
        Me.numBaikin61 = New ITYP.ClsITY012
        Me.numGenkin61 = New ITYP.ClsITY012
        Me.numTanisu61 = New ITYP.ClsITY012
        Me.numIrisu61 = New ITYP.ClsITY012
        Me.lblSuryoAF6 = New System.Windows.Forms.Label
        Me.numSuryoBF61 = New ITYP.ClsITY012
        Me.numSuryoAF61 = New ITYP.ClsITY012
        Me.lblSuryoBF6 = New System.Windows.Forms.Label
        Me.txtMiseCD61 = New ITYP.ClsITY011
        Me.lblMiseNM6 = New System.Windows.Forms.Label
        Me.lblMiseCD6 = New System.Windows.Forms.Label
        Me.txtMiseNM61 = New ITYP.ClsITY011
        Me.numBaikin51 = New ITYP.ClsITY012
        Me.numGenkin51 = New ITYP.ClsITY012
        Me.numTanisu51 = New ITYP.ClsITY012
        Me.numIrisu51 = New ITYP.ClsITY012
        Me.lblSuryoAF5 = New System.Windows.Forms.Label
        Me.numSuryoBF51 = New ITYP.ClsITY012
        Me.numSuryoAF51 = New ITYP.ClsITY012
        Me.lblSuryoBF5 = New System.Windows.Forms.Label
        Me.txtMiseCD51 = New ITYP.ClsITY011
        Me.lblMiseNM5 = New System.Windows.Forms.Label
        Me.lblMiseCD5 = New System.Windows.Forms.Label
        Me.txtMiseNM51 = New ITYP.ClsITY011
        Me.numBaikin41 = New ITYP.ClsITY012
        Me.numGenkin41 = New ITYP.ClsITY012
        Me.numTanisu41 = New ITYP.ClsITY012
        Me.numIrisu41 = New ITYP.ClsITY012
        Me.lblSuryoAF4 = New System.Windows.Forms.Label
        Me.numSuryoBF41 = New ITYP.ClsITY012
        Me.numSuryoAF41 = New ITYP.ClsITY012
        Me.lblSuryoBF4 = New System.Windows.Forms.Label
        Me.txtMiseCD41 = New ITYP.ClsITY011
        Me.lblMiseNM4 = New System.Windows.Forms.Label
        Me.lblMiseCD4 = New System.Windows.Forms.Label
        Me.txtMiseNM41 = New ITYP.ClsITY011
        Me.numBaikin31 = New ITYP.ClsITY012
        Me.numGenkin31 = New ITYP.ClsITY012
        Me.numTanisu31 = New ITYP.ClsITY012
        Me.numIrisu31 = New ITYP.ClsITY012
        Me.lblSuryoAF3 = New System.Windows.Forms.Label
        Me.numSuryoBF31 = New ITYP.ClsITY012
        Me.numSuryoAF31 = New ITYP.ClsITY012
        Me.lblSuryoBF3 = New System.Windows.Forms.Label
        Me.txtMiseCD31 = New ITYP.ClsITY011
        Me.lblMiseNM3 = New System.Windows.Forms.Label
        Me.lblMiseCD3 = New System.Windows.Forms.Label
        Me.txtMiseNM31 = New ITYP.ClsITY011
        Me.numBaikin21 = New ITYP.ClsITY012
        Me.numGenkin21 = New ITYP.ClsITY012
        Me.numTanisu21 = New ITYP.ClsITY012
        Me.numIrisu21 = New ITYP.ClsITY012
        Me.lblSuryoAF2 = New System.Windows.Forms.Label
        Me.numSuryoBF21 = New ITYP.ClsITY012
        Me.numSuryoAF21 = New ITYP.ClsITY012
        Me.lblSuryoBF2 = New System.Windows.Forms.Label
        Me.txtMiseCD21 = New ITYP.ClsITY011
        Me.lblMiseNM2 = New System.Windows.Forms.Label
        Me.lblMiseCD2 = New System.Windows.Forms.Label
        Me.txtMiseNM21 = New ITYP.ClsITY011
        Me.numSubTotal1 = New ITYP.ClsITY012
        Me.lblSubTotal = New System.Windows.Forms.Label
        Me.numBaikin11 = New ITYP.ClsITY012
        Me.numGenkin11 = New ITYP.ClsITY012
        Me.numTanisu11 = New ITYP.ClsITY012
        Me.numIrisu11 = New ITYP.ClsITY012
        ' Mono では Minimum を後から上げると ValueChanged が起き、まだ組み立て前の画面の処理が走るので、作るときに与える
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.lblSuryoAF1 = New System.Windows.Forms.Label
        Me.numSuryoBF11 = New ITYP.ClsITY012
        Me.numSuryoAF11 = New ITYP.ClsITY012
        Me.lblSuryoBF1 = New System.Windows.Forms.Label
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtKKK1 = New ITYP.ClsITY011
        Me.lblKKK = New System.Windows.Forms.Label
        Me.txtMiseCD11 = New ITYP.ClsITY011
        Me.lblMiseNM1 = New System.Windows.Forms.Label
        Me.lblMiseCD1 = New System.Windows.Forms.Label
        Me.txtMiseNM11 = New ITYP.ClsITY011
        Me.ctlSyukkazumi11 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi21 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi31 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi41 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi51 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi61 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi12 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi22 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi32 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi42 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi52 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi62 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi13 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi23 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi33 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi43 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi53 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi63 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi14 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi24 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi34 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi44 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi54 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi64 = New System.Windows.Forms.PictureBox
        Me.grpAssist = New System.Windows.Forms.GroupBox
        Me.numBaikinSumAF = New ITYP.ClsITY012
        Me.numGenkinSumAF = New ITYP.ClsITY012
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.numSuryoSumAF = New ITYP.ClsITY012
        Me.numBaikinSum = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.numSuryoSum = New ITYP.ClsITY012
        Me.numRows = New ITYP.ClsITY012
        Me.lblBaikinSum = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.lblSuryoSum = New System.Windows.Forms.Label
        Me.lblRows = New System.Windows.Forms.Label
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar5xit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpAssist.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Controls.Add(Me.grpAssist)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(792, 519)
        Me.ctlPanel.TabIndex = 0
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.Add(Me.cboShohin)
        Me.grpCriteria.Controls.Add(Me.lblShohin)
        Me.grpCriteria.Controls.Add(Me.cboNouhin)
        Me.grpCriteria.Controls.Add(Me.lblNouhin)
        Me.grpCriteria.Location = New System.Drawing.Point(10, 13)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(374, 136)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "検索条件"
        '
        'cboShohin
        '
        Me.cboShohin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShohin.DropDownWidth = 210
        Me.cboShohin.Location = New System.Drawing.Point(113, 78)
        Me.cboShohin.MaxLength = 9
        Me.cboShohin.Name = "cboShohin"
        Me.cboShohin.Size = New System.Drawing.Size(210, 20)
        Me.cboShohin.Sorted = True
        Me.cboShohin.TabIndex = 3
        '
        'lblShohin
        '
        Me.lblShohin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShohin.Location = New System.Drawing.Point(20, 78)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(88, 19)
        Me.lblShohin.TabIndex = 2
        Me.lblShohin.Text = "ＳＫＵ"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(113, 41)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(210, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 1
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(20, 41)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(88, 19)
        Me.lblNouhin.TabIndex = 0
        Me.lblNouhin.Text = "納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.numGentan34)
        Me.grpDetail.Controls.Add(Me.numBaitan34)
        Me.grpDetail.Controls.Add(Me.numGentan33)
        Me.grpDetail.Controls.Add(Me.numBaitan33)
        Me.grpDetail.Controls.Add(Me.numGentan31)
        Me.grpDetail.Controls.Add(Me.numBaitan31)
        Me.grpDetail.Controls.Add(Me.numGentan32)
        Me.grpDetail.Controls.Add(Me.numBaitan32)
        Me.grpDetail.Controls.Add(Me.numGentan12)
        Me.grpDetail.Controls.Add(Me.numBaitan12)
        Me.grpDetail.Controls.Add(Me.numGentan13)
        Me.grpDetail.Controls.Add(Me.numBaitan13)
        Me.grpDetail.Controls.Add(Me.numGentan14)
        Me.grpDetail.Controls.Add(Me.numBaitan14)
        Me.grpDetail.Controls.Add(Me.numGentan21)
        Me.grpDetail.Controls.Add(Me.numBaitan21)
        Me.grpDetail.Controls.Add(Me.numGentan22)
        Me.grpDetail.Controls.Add(Me.numBaitan22)
        Me.grpDetail.Controls.Add(Me.numGentan23)
        Me.grpDetail.Controls.Add(Me.numBaitan23)
        Me.grpDetail.Controls.Add(Me.numGentan24)
        Me.grpDetail.Controls.Add(Me.numBaitan24)
        Me.grpDetail.Controls.Add(Me.numGentan61)
        Me.grpDetail.Controls.Add(Me.numBaitan61)
        Me.grpDetail.Controls.Add(Me.numGentan62)
        Me.grpDetail.Controls.Add(Me.numBaitan62)
        Me.grpDetail.Controls.Add(Me.numGentan64)
        Me.grpDetail.Controls.Add(Me.numBaitan64)
        Me.grpDetail.Controls.Add(Me.numGentan63)
        Me.grpDetail.Controls.Add(Me.numBaitan63)
        Me.grpDetail.Controls.Add(Me.numGentan51)
        Me.grpDetail.Controls.Add(Me.numBaitan51)
        Me.grpDetail.Controls.Add(Me.numGentan52)
        Me.grpDetail.Controls.Add(Me.numBaitan52)
        Me.grpDetail.Controls.Add(Me.numGentan53)
        Me.grpDetail.Controls.Add(Me.numBaitan53)
        Me.grpDetail.Controls.Add(Me.numGentan54)
        Me.grpDetail.Controls.Add(Me.numBaitan54)
        Me.grpDetail.Controls.Add(Me.numGentan41)
        Me.grpDetail.Controls.Add(Me.numBaitan41)
        Me.grpDetail.Controls.Add(Me.numGentan42)
        Me.grpDetail.Controls.Add(Me.numBaitan42)
        Me.grpDetail.Controls.Add(Me.numGentan43)
        Me.grpDetail.Controls.Add(Me.numBaitan43)
        Me.grpDetail.Controls.Add(Me.numGentan44)
        Me.grpDetail.Controls.Add(Me.numBaitan44)
        Me.grpDetail.Controls.Add(Me.numGentan11)
        Me.grpDetail.Controls.Add(Me.numBaitan11)
        Me.grpDetail.Controls.Add(Me.numBaikin63)
        Me.grpDetail.Controls.Add(Me.numGenkin63)
        Me.grpDetail.Controls.Add(Me.numTanisu63)
        Me.grpDetail.Controls.Add(Me.numIrisu63)
        Me.grpDetail.Controls.Add(Me.numSuryoBF63)
        Me.grpDetail.Controls.Add(Me.numSuryoAF63)
        Me.grpDetail.Controls.Add(Me.txtMiseCD63)
        Me.grpDetail.Controls.Add(Me.txtMiseNM63)
        Me.grpDetail.Controls.Add(Me.numBaikin53)
        Me.grpDetail.Controls.Add(Me.numGenkin53)
        Me.grpDetail.Controls.Add(Me.numTanisu53)
        Me.grpDetail.Controls.Add(Me.numIrisu53)
        Me.grpDetail.Controls.Add(Me.numSuryoBF53)
        Me.grpDetail.Controls.Add(Me.numSuryoAF53)
        Me.grpDetail.Controls.Add(Me.txtMiseCD53)
        Me.grpDetail.Controls.Add(Me.txtMiseNM53)
        Me.grpDetail.Controls.Add(Me.numBaikin43)
        Me.grpDetail.Controls.Add(Me.numGenkin43)
        Me.grpDetail.Controls.Add(Me.numTanisu43)
        Me.grpDetail.Controls.Add(Me.numIrisu43)
        Me.grpDetail.Controls.Add(Me.numSuryoBF43)
        Me.grpDetail.Controls.Add(Me.numSuryoAF43)
        Me.grpDetail.Controls.Add(Me.txtMiseCD43)
        Me.grpDetail.Controls.Add(Me.txtMiseNM43)
        Me.grpDetail.Controls.Add(Me.numBaikin33)
        Me.grpDetail.Controls.Add(Me.numGenkin33)
        Me.grpDetail.Controls.Add(Me.numTanisu33)
        Me.grpDetail.Controls.Add(Me.numIrisu33)
        Me.grpDetail.Controls.Add(Me.numSuryoBF33)
        Me.grpDetail.Controls.Add(Me.numSuryoAF33)
        Me.grpDetail.Controls.Add(Me.txtMiseCD33)
        Me.grpDetail.Controls.Add(Me.txtMiseNM33)
        Me.grpDetail.Controls.Add(Me.numBaikin23)
        Me.grpDetail.Controls.Add(Me.numGenkin23)
        Me.grpDetail.Controls.Add(Me.numTanisu23)
        Me.grpDetail.Controls.Add(Me.numIrisu23)
        Me.grpDetail.Controls.Add(Me.numSuryoBF23)
        Me.grpDetail.Controls.Add(Me.numSuryoAF23)
        Me.grpDetail.Controls.Add(Me.txtMiseCD23)
        Me.grpDetail.Controls.Add(Me.txtMiseNM23)
        Me.grpDetail.Controls.Add(Me.numSubTotal3)
        Me.grpDetail.Controls.Add(Me.numBaikin13)
        Me.grpDetail.Controls.Add(Me.numGenkin13)
        Me.grpDetail.Controls.Add(Me.numTanisu13)
        Me.grpDetail.Controls.Add(Me.numIrisu13)
        Me.grpDetail.Controls.Add(Me.numSuryoBF13)
        Me.grpDetail.Controls.Add(Me.numSuryoAF13)
        Me.grpDetail.Controls.Add(Me.txtShoNM3)
        Me.grpDetail.Controls.Add(Me.txtKKK3)
        Me.grpDetail.Controls.Add(Me.txtMiseCD13)
        Me.grpDetail.Controls.Add(Me.txtMiseNM13)
        Me.grpDetail.Controls.Add(Me.numBaikin64)
        Me.grpDetail.Controls.Add(Me.numGenkin64)
        Me.grpDetail.Controls.Add(Me.numTanisu64)
        Me.grpDetail.Controls.Add(Me.numIrisu64)
        Me.grpDetail.Controls.Add(Me.numSuryoBF64)
        Me.grpDetail.Controls.Add(Me.numSuryoAF64)
        Me.grpDetail.Controls.Add(Me.txtMiseCD64)
        Me.grpDetail.Controls.Add(Me.txtMiseNM64)
        Me.grpDetail.Controls.Add(Me.numBaikin54)
        Me.grpDetail.Controls.Add(Me.numGenkin54)
        Me.grpDetail.Controls.Add(Me.numTanisu54)
        Me.grpDetail.Controls.Add(Me.numIrisu54)
        Me.grpDetail.Controls.Add(Me.numSuryoBF54)
        Me.grpDetail.Controls.Add(Me.numSuryoAF54)
        Me.grpDetail.Controls.Add(Me.txtMiseCD54)
        Me.grpDetail.Controls.Add(Me.txtMiseNM54)
        Me.grpDetail.Controls.Add(Me.numBaikin44)
        Me.grpDetail.Controls.Add(Me.numGenkin44)
        Me.grpDetail.Controls.Add(Me.numTanisu44)
        Me.grpDetail.Controls.Add(Me.numIrisu44)
        Me.grpDetail.Controls.Add(Me.numSuryoBF44)
        Me.grpDetail.Controls.Add(Me.numSuryoAF44)
        Me.grpDetail.Controls.Add(Me.txtMiseCD44)
        Me.grpDetail.Controls.Add(Me.txtMiseNM44)
        Me.grpDetail.Controls.Add(Me.numBaikin34)
        Me.grpDetail.Controls.Add(Me.numGenkin34)
        Me.grpDetail.Controls.Add(Me.numTanisu34)
        Me.grpDetail.Controls.Add(Me.numIrisu34)
        Me.grpDetail.Controls.Add(Me.numSuryoBF34)
        Me.grpDetail.Controls.Add(Me.numSuryoAF34)
        Me.grpDetail.Controls.Add(Me.txtMiseCD34)
        Me.grpDetail.Controls.Add(Me.txtMiseNM34)
        Me.grpDetail.Controls.Add(Me.numBaikin24)
        Me.grpDetail.Controls.Add(Me.numGenkin24)
        Me.grpDetail.Controls.Add(Me.numTanisu24)
        Me.grpDetail.Controls.Add(Me.numIrisu24)
        Me.grpDetail.Controls.Add(Me.numSuryoBF24)
        Me.grpDetail.Controls.Add(Me.numSuryoAF24)
        Me.grpDetail.Controls.Add(Me.txtMiseCD24)
        Me.grpDetail.Controls.Add(Me.txtMiseNM24)
        Me.grpDetail.Controls.Add(Me.numSubTotal4)
        Me.grpDetail.Controls.Add(Me.numBaikin14)
        Me.grpDetail.Controls.Add(Me.numGenkin14)
        Me.grpDetail.Controls.Add(Me.numTanisu14)
        Me.grpDetail.Controls.Add(Me.numIrisu14)
        Me.grpDetail.Controls.Add(Me.numSuryoBF14)
        Me.grpDetail.Controls.Add(Me.numSuryoAF14)
        Me.grpDetail.Controls.Add(Me.txtShoNM4)
        Me.grpDetail.Controls.Add(Me.txtKKK4)
        Me.grpDetail.Controls.Add(Me.txtMiseCD14)
        Me.grpDetail.Controls.Add(Me.txtMiseNM14)
        Me.grpDetail.Controls.Add(Me.numBaikin62)
        Me.grpDetail.Controls.Add(Me.numGenkin62)
        Me.grpDetail.Controls.Add(Me.numTanisu62)
        Me.grpDetail.Controls.Add(Me.numIrisu62)
        Me.grpDetail.Controls.Add(Me.numSuryoBF62)
        Me.grpDetail.Controls.Add(Me.numSuryoAF62)
        Me.grpDetail.Controls.Add(Me.txtMiseCD62)
        Me.grpDetail.Controls.Add(Me.txtMiseNM62)
        Me.grpDetail.Controls.Add(Me.numBaikin52)
        Me.grpDetail.Controls.Add(Me.numGenkin52)
        Me.grpDetail.Controls.Add(Me.numTanisu52)
        Me.grpDetail.Controls.Add(Me.numIrisu52)
        Me.grpDetail.Controls.Add(Me.numSuryoBF52)
        Me.grpDetail.Controls.Add(Me.numSuryoAF52)
        Me.grpDetail.Controls.Add(Me.txtMiseCD52)
        Me.grpDetail.Controls.Add(Me.txtMiseNM52)
        Me.grpDetail.Controls.Add(Me.numBaikin42)
        Me.grpDetail.Controls.Add(Me.numGenkin42)
        Me.grpDetail.Controls.Add(Me.numTanisu42)
        Me.grpDetail.Controls.Add(Me.numIrisu42)
        Me.grpDetail.Controls.Add(Me.numSuryoBF42)
        Me.grpDetail.Controls.Add(Me.numSuryoAF42)
        Me.grpDetail.Controls.Add(Me.txtMiseCD42)
        Me.grpDetail.Controls.Add(Me.txtMiseNM42)
        Me.grpDetail.Controls.Add(Me.numBaikin32)
        Me.grpDetail.Controls.Add(Me.numGenkin32)
        Me.grpDetail.Controls.Add(Me.numTanisu32)
        Me.grpDetail.Controls.Add(Me.numIrisu32)
        Me.grpDetail.Controls.Add(Me.numSuryoBF32)
        Me.grpDetail.Controls.Add(Me.numSuryoAF32)
        Me.grpDetail.Controls.Add(Me.txtMiseCD32)
        Me.grpDetail.Controls.Add(Me.txtMiseNM32)
        Me.grpDetail.Controls.Add(Me.numBaikin22)
        Me.grpDetail.Controls.Add(Me.numGenkin22)
        Me.grpDetail.Controls.Add(Me.numTanisu22)
        Me.grpDetail.Controls.Add(Me.numIrisu22)
        Me.grpDetail.Controls.Add(Me.numSuryoBF22)
        Me.grpDetail.Controls.Add(Me.numSuryoAF22)
        Me.grpDetail.Controls.Add(Me.txtMiseCD22)
        Me.grpDetail.Controls.Add(Me.txtMiseNM22)
        Me.grpDetail.Controls.Add(Me.numSubTotal2)
        Me.grpDetail.Controls.Add(Me.numBaikin12)
        Me.grpDetail.Controls.Add(Me.numGenkin12)
        Me.grpDetail.Controls.Add(Me.numTanisu12)
        Me.grpDetail.Controls.Add(Me.numIrisu12)
        Me.grpDetail.Controls.Add(Me.numSuryoBF12)
        Me.grpDetail.Controls.Add(Me.numSuryoAF12)
        Me.grpDetail.Controls.Add(Me.txtShoNM2)
        Me.grpDetail.Controls.Add(Me.txtKKK2)
        Me.grpDetail.Controls.Add(Me.txtMiseCD12)
        Me.grpDetail.Controls.Add(Me.txtMiseNM12)
        Me.grpDetail.Controls.Add(Me.numBaikin61)
        Me.grpDetail.Controls.Add(Me.numGenkin61)
        Me.grpDetail.Controls.Add(Me.numTanisu61)
        Me.grpDetail.Controls.Add(Me.numIrisu61)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF6)
        Me.grpDetail.Controls.Add(Me.numSuryoBF61)
        Me.grpDetail.Controls.Add(Me.numSuryoAF61)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF6)
        Me.grpDetail.Controls.Add(Me.txtMiseCD61)
        Me.grpDetail.Controls.Add(Me.lblMiseNM6)
        Me.grpDetail.Controls.Add(Me.lblMiseCD6)
        Me.grpDetail.Controls.Add(Me.txtMiseNM61)
        Me.grpDetail.Controls.Add(Me.numBaikin51)
        Me.grpDetail.Controls.Add(Me.numGenkin51)
        Me.grpDetail.Controls.Add(Me.numTanisu51)
        Me.grpDetail.Controls.Add(Me.numIrisu51)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF5)
        Me.grpDetail.Controls.Add(Me.numSuryoBF51)
        Me.grpDetail.Controls.Add(Me.numSuryoAF51)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF5)
        Me.grpDetail.Controls.Add(Me.txtMiseCD51)
        Me.grpDetail.Controls.Add(Me.lblMiseNM5)
        Me.grpDetail.Controls.Add(Me.lblMiseCD5)
        Me.grpDetail.Controls.Add(Me.txtMiseNM51)
        Me.grpDetail.Controls.Add(Me.numBaikin41)
        Me.grpDetail.Controls.Add(Me.numGenkin41)
        Me.grpDetail.Controls.Add(Me.numTanisu41)
        Me.grpDetail.Controls.Add(Me.numIrisu41)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF4)
        Me.grpDetail.Controls.Add(Me.numSuryoBF41)
        Me.grpDetail.Controls.Add(Me.numSuryoAF41)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF4)
        Me.grpDetail.Controls.Add(Me.txtMiseCD41)
        Me.grpDetail.Controls.Add(Me.lblMiseNM4)
        Me.grpDetail.Controls.Add(Me.lblMiseCD4)
        Me.grpDetail.Controls.Add(Me.txtMiseNM41)
        Me.grpDetail.Controls.Add(Me.numBaikin31)
        Me.grpDetail.Controls.Add(Me.numGenkin31)
        Me.grpDetail.Controls.Add(Me.numTanisu31)
        Me.grpDetail.Controls.Add(Me.numIrisu31)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF3)
        Me.grpDetail.Controls.Add(Me.numSuryoBF31)
        Me.grpDetail.Controls.Add(Me.numSuryoAF31)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF3)
        Me.grpDetail.Controls.Add(Me.txtMiseCD31)
        Me.grpDetail.Controls.Add(Me.lblMiseNM3)
        Me.grpDetail.Controls.Add(Me.lblMiseCD3)
        Me.grpDetail.Controls.Add(Me.txtMiseNM31)
        Me.grpDetail.Controls.Add(Me.numBaikin21)
        Me.grpDetail.Controls.Add(Me.numGenkin21)
        Me.grpDetail.Controls.Add(Me.numTanisu21)
        Me.grpDetail.Controls.Add(Me.numIrisu21)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF2)
        Me.grpDetail.Controls.Add(Me.numSuryoBF21)
        Me.grpDetail.Controls.Add(Me.numSuryoAF21)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF2)
        Me.grpDetail.Controls.Add(Me.txtMiseCD21)
        Me.grpDetail.Controls.Add(Me.lblMiseNM2)
        Me.grpDetail.Controls.Add(Me.lblMiseCD2)
        Me.grpDetail.Controls.Add(Me.txtMiseNM21)
        Me.grpDetail.Controls.Add(Me.numSubTotal1)
        Me.grpDetail.Controls.Add(Me.lblSubTotal)
        Me.grpDetail.Controls.Add(Me.numBaikin11)
        Me.grpDetail.Controls.Add(Me.numGenkin11)
        Me.grpDetail.Controls.Add(Me.numTanisu11)
        Me.grpDetail.Controls.Add(Me.numIrisu11)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF1)
        Me.grpDetail.Controls.Add(Me.numSuryoBF11)
        Me.grpDetail.Controls.Add(Me.numSuryoAF11)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF1)
        Me.grpDetail.Controls.Add(Me.txtShoNM1)
        Me.grpDetail.Controls.Add(Me.lblShoNM)
        Me.grpDetail.Controls.Add(Me.txtKKK1)
        Me.grpDetail.Controls.Add(Me.lblKKK)
        Me.grpDetail.Controls.Add(Me.txtMiseCD11)
        Me.grpDetail.Controls.Add(Me.lblMiseNM1)
        Me.grpDetail.Controls.Add(Me.lblMiseCD1)
        Me.grpDetail.Controls.Add(Me.txtMiseNM11)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi11)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi21)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi31)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi41)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi51)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi61)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi12)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi22)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi32)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi42)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi52)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi62)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi13)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi23)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi33)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi43)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi53)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi63)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi14)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi24)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi34)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi44)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi54)
        Me.grpDetail.Controls.Add(Me.ctlSyukkazumi64)
        Me.grpDetail.Location = New System.Drawing.Point(10, 163)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(769, 335)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'numGentan34
        '
        Me.numGentan34.DecimalPlace = 3
        Me.numGentan34.FormatText = "#,###.###"
        Me.numGentan34.HighlightText = True
        Me.numGentan34.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan34.Location = New System.Drawing.Point(392, 280)
        Me.numGentan34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan34.Name = "numGentan34"
        Me.numGentan34.ReadOnly = True
        Me.numGentan34.Size = New System.Drawing.Size(20, 19)
        Me.numGentan34.TabIndex = 244
        Me.numGentan34.TabStop = False
        Me.numGentan34.Text = ""
        Me.numGentan34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan34.Visible = False
        '
        'numBaitan34
        '
        Me.numBaitan34.AutoSize = False
        Me.numBaitan34.DecimalPlace = 3
        Me.numBaitan34.FormatText = "#,###.###"
        Me.numBaitan34.HighlightText = True
        Me.numBaitan34.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan34.Location = New System.Drawing.Point(392, 299)
        Me.numBaitan34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan34.Name = "numBaitan34"
        Me.numBaitan34.ReadOnly = True
        Me.numBaitan34.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan34.TabIndex = 248
        Me.numBaitan34.TabStop = False
        Me.numBaitan34.Text = ""
        Me.numBaitan34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan34.Visible = False
        '
        'numGentan33
        '
        Me.numGentan33.DecimalPlace = 3
        Me.numGentan33.FormatText = "#,###.###"
        Me.numGentan33.HighlightText = True
        Me.numGentan33.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan33.Location = New System.Drawing.Point(392, 221)
        Me.numGentan33.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan33.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan33.Name = "numGentan33"
        Me.numGentan33.ReadOnly = True
        Me.numGentan33.Size = New System.Drawing.Size(20, 19)
        Me.numGentan33.TabIndex = 181
        Me.numGentan33.TabStop = False
        Me.numGentan33.Text = ""
        Me.numGentan33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan33.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan33.Visible = False
        '
        'numBaitan33
        '
        Me.numBaitan33.AutoSize = False
        Me.numBaitan33.DecimalPlace = 3
        Me.numBaitan33.FormatText = "#,###.###"
        Me.numBaitan33.HighlightText = True
        Me.numBaitan33.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan33.Location = New System.Drawing.Point(392, 240)
        Me.numBaitan33.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan33.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan33.Name = "numBaitan33"
        Me.numBaitan33.ReadOnly = True
        Me.numBaitan33.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan33.TabIndex = 185
        Me.numBaitan33.TabStop = False
        Me.numBaitan33.Text = ""
        Me.numBaitan33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan33.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan33.Visible = False
        '
        'numGentan31
        '
        Me.numGentan31.DecimalPlace = 3
        Me.numGentan31.FormatText = "#,###.###"
        Me.numGentan31.HighlightText = True
        Me.numGentan31.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan31.Location = New System.Drawing.Point(392, 103)
        Me.numGentan31.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan31.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan31.Name = "numGentan31"
        Me.numGentan31.ReadOnly = True
        Me.numGentan31.Size = New System.Drawing.Size(20, 19)
        Me.numGentan31.TabIndex = 55
        Me.numGentan31.TabStop = False
        Me.numGentan31.Text = ""
        Me.numGentan31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan31.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan31.Visible = False
        '
        'numBaitan31
        '
        Me.numBaitan31.AutoSize = False
        Me.numBaitan31.DecimalPlace = 3
        Me.numBaitan31.FormatText = "#,###.###"
        Me.numBaitan31.HighlightText = True
        Me.numBaitan31.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan31.Location = New System.Drawing.Point(392, 122)
        Me.numBaitan31.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan31.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan31.Name = "numBaitan31"
        Me.numBaitan31.ReadOnly = True
        Me.numBaitan31.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan31.TabIndex = 59
        Me.numBaitan31.TabStop = False
        Me.numBaitan31.Text = ""
        Me.numBaitan31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan31.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan31.Visible = False
        '
        'numGentan32
        '
        Me.numGentan32.DecimalPlace = 3
        Me.numGentan32.FormatText = "#,###.###"
        Me.numGentan32.HighlightText = True
        Me.numGentan32.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan32.Location = New System.Drawing.Point(392, 162)
        Me.numGentan32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan32.Name = "numGentan32"
        Me.numGentan32.ReadOnly = True
        Me.numGentan32.Size = New System.Drawing.Size(20, 19)
        Me.numGentan32.TabIndex = 118
        Me.numGentan32.TabStop = False
        Me.numGentan32.Text = ""
        Me.numGentan32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan32.Visible = False
        '
        'numBaitan32
        '
        Me.numBaitan32.AutoSize = False
        Me.numBaitan32.DecimalPlace = 3
        Me.numBaitan32.FormatText = "#,###.###"
        Me.numBaitan32.HighlightText = True
        Me.numBaitan32.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan32.Location = New System.Drawing.Point(392, 181)
        Me.numBaitan32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan32.Name = "numBaitan32"
        Me.numBaitan32.ReadOnly = True
        Me.numBaitan32.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan32.TabIndex = 122
        Me.numBaitan32.TabStop = False
        Me.numBaitan32.Text = ""
        Me.numBaitan32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan32.Visible = False
        '
        'numGentan12
        '
        Me.numGentan12.DecimalPlace = 3
        Me.numGentan12.FormatText = "#,###.###"
        Me.numGentan12.HighlightText = True
        Me.numGentan12.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan12.Location = New System.Drawing.Point(198, 162)
        Me.numGentan12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan12.Name = "numGentan12"
        Me.numGentan12.ReadOnly = True
        Me.numGentan12.Size = New System.Drawing.Size(20, 19)
        Me.numGentan12.TabIndex = 98
        Me.numGentan12.TabStop = False
        Me.numGentan12.Text = ""
        Me.numGentan12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan12.Visible = False
        '
        'numBaitan12
        '
        Me.numBaitan12.AutoSize = False
        Me.numBaitan12.DecimalPlace = 3
        Me.numBaitan12.FormatText = "#,###.###"
        Me.numBaitan12.HighlightText = True
        Me.numBaitan12.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan12.Location = New System.Drawing.Point(198, 181)
        Me.numBaitan12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan12.Name = "numBaitan12"
        Me.numBaitan12.ReadOnly = True
        Me.numBaitan12.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan12.TabIndex = 102
        Me.numBaitan12.TabStop = False
        Me.numBaitan12.Text = ""
        Me.numBaitan12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan12.Visible = False
        '
        'numGentan13
        '
        Me.numGentan13.DecimalPlace = 3
        Me.numGentan13.FormatText = "#,###.###"
        Me.numGentan13.HighlightText = True
        Me.numGentan13.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan13.Location = New System.Drawing.Point(198, 221)
        Me.numGentan13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan13.Name = "numGentan13"
        Me.numGentan13.ReadOnly = True
        Me.numGentan13.Size = New System.Drawing.Size(20, 19)
        Me.numGentan13.TabIndex = 161
        Me.numGentan13.TabStop = False
        Me.numGentan13.Text = ""
        Me.numGentan13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan13.Visible = False
        '
        'numBaitan13
        '
        Me.numBaitan13.AutoSize = False
        Me.numBaitan13.DecimalPlace = 3
        Me.numBaitan13.FormatText = "#,###.###"
        Me.numBaitan13.HighlightText = True
        Me.numBaitan13.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan13.Location = New System.Drawing.Point(198, 240)
        Me.numBaitan13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan13.Name = "numBaitan13"
        Me.numBaitan13.ReadOnly = True
        Me.numBaitan13.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan13.TabIndex = 165
        Me.numBaitan13.TabStop = False
        Me.numBaitan13.Text = ""
        Me.numBaitan13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan13.Visible = False
        '
        'numGentan14
        '
        Me.numGentan14.DecimalPlace = 3
        Me.numGentan14.FormatText = "#,###.###"
        Me.numGentan14.HighlightText = True
        Me.numGentan14.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan14.Location = New System.Drawing.Point(198, 280)
        Me.numGentan14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan14.Name = "numGentan14"
        Me.numGentan14.ReadOnly = True
        Me.numGentan14.Size = New System.Drawing.Size(20, 19)
        Me.numGentan14.TabIndex = 224
        Me.numGentan14.TabStop = False
        Me.numGentan14.Text = ""
        Me.numGentan14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan14.Visible = False
        '
        'numBaitan14
        '
        Me.numBaitan14.AutoSize = False
        Me.numBaitan14.DecimalPlace = 3
        Me.numBaitan14.FormatText = "#,###.###"
        Me.numBaitan14.HighlightText = True
        Me.numBaitan14.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan14.Location = New System.Drawing.Point(198, 299)
        Me.numBaitan14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan14.Name = "numBaitan14"
        Me.numBaitan14.ReadOnly = True
        Me.numBaitan14.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan14.TabIndex = 228
        Me.numBaitan14.TabStop = False
        Me.numBaitan14.Text = ""
        Me.numBaitan14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan14.Visible = False
        '
        'numGentan21
        '
        Me.numGentan21.DecimalPlace = 3
        Me.numGentan21.FormatText = "#,###.###"
        Me.numGentan21.HighlightText = True
        Me.numGentan21.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan21.Location = New System.Drawing.Point(295, 103)
        Me.numGentan21.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan21.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan21.Name = "numGentan21"
        Me.numGentan21.ReadOnly = True
        Me.numGentan21.Size = New System.Drawing.Size(20, 19)
        Me.numGentan21.TabIndex = 45
        Me.numGentan21.TabStop = False
        Me.numGentan21.Text = ""
        Me.numGentan21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan21.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan21.Visible = False
        '
        'numBaitan21
        '
        Me.numBaitan21.AutoSize = False
        Me.numBaitan21.DecimalPlace = 3
        Me.numBaitan21.FormatText = "#,###.###"
        Me.numBaitan21.HighlightText = True
        Me.numBaitan21.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan21.Location = New System.Drawing.Point(295, 122)
        Me.numBaitan21.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan21.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan21.Name = "numBaitan21"
        Me.numBaitan21.ReadOnly = True
        Me.numBaitan21.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan21.TabIndex = 49
        Me.numBaitan21.TabStop = False
        Me.numBaitan21.Text = ""
        Me.numBaitan21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan21.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan21.Visible = False
        '
        'numGentan22
        '
        Me.numGentan22.DecimalPlace = 3
        Me.numGentan22.FormatText = "#,###.###"
        Me.numGentan22.HighlightText = True
        Me.numGentan22.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan22.Location = New System.Drawing.Point(295, 162)
        Me.numGentan22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan22.Name = "numGentan22"
        Me.numGentan22.ReadOnly = True
        Me.numGentan22.Size = New System.Drawing.Size(20, 19)
        Me.numGentan22.TabIndex = 108
        Me.numGentan22.TabStop = False
        Me.numGentan22.Text = ""
        Me.numGentan22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan22.Visible = False
        '
        'numBaitan22
        '
        Me.numBaitan22.AutoSize = False
        Me.numBaitan22.DecimalPlace = 3
        Me.numBaitan22.FormatText = "#,###.###"
        Me.numBaitan22.HighlightText = True
        Me.numBaitan22.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan22.Location = New System.Drawing.Point(295, 181)
        Me.numBaitan22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan22.Name = "numBaitan22"
        Me.numBaitan22.ReadOnly = True
        Me.numBaitan22.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan22.TabIndex = 112
        Me.numBaitan22.TabStop = False
        Me.numBaitan22.Text = ""
        Me.numBaitan22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan22.Visible = False
        '
        'numGentan23
        '
        Me.numGentan23.DecimalPlace = 3
        Me.numGentan23.FormatText = "#,###.###"
        Me.numGentan23.HighlightText = True
        Me.numGentan23.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan23.Location = New System.Drawing.Point(295, 221)
        Me.numGentan23.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan23.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan23.Name = "numGentan23"
        Me.numGentan23.ReadOnly = True
        Me.numGentan23.Size = New System.Drawing.Size(20, 19)
        Me.numGentan23.TabIndex = 171
        Me.numGentan23.TabStop = False
        Me.numGentan23.Text = ""
        Me.numGentan23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan23.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan23.Visible = False
        '
        'numBaitan23
        '
        Me.numBaitan23.AutoSize = False
        Me.numBaitan23.DecimalPlace = 3
        Me.numBaitan23.FormatText = "#,###.###"
        Me.numBaitan23.HighlightText = True
        Me.numBaitan23.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan23.Location = New System.Drawing.Point(295, 240)
        Me.numBaitan23.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan23.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan23.Name = "numBaitan23"
        Me.numBaitan23.ReadOnly = True
        Me.numBaitan23.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan23.TabIndex = 175
        Me.numBaitan23.TabStop = False
        Me.numBaitan23.Text = ""
        Me.numBaitan23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan23.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan23.Visible = False
        '
        'numGentan24
        '
        Me.numGentan24.DecimalPlace = 3
        Me.numGentan24.FormatText = "#,###.###"
        Me.numGentan24.HighlightText = True
        Me.numGentan24.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan24.Location = New System.Drawing.Point(295, 280)
        Me.numGentan24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan24.Name = "numGentan24"
        Me.numGentan24.ReadOnly = True
        Me.numGentan24.Size = New System.Drawing.Size(20, 19)
        Me.numGentan24.TabIndex = 234
        Me.numGentan24.TabStop = False
        Me.numGentan24.Text = ""
        Me.numGentan24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan24.Visible = False
        '
        'numBaitan24
        '
        Me.numBaitan24.AutoSize = False
        Me.numBaitan24.DecimalPlace = 3
        Me.numBaitan24.FormatText = "#,###.###"
        Me.numBaitan24.HighlightText = True
        Me.numBaitan24.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan24.Location = New System.Drawing.Point(295, 299)
        Me.numBaitan24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan24.Name = "numBaitan24"
        Me.numBaitan24.ReadOnly = True
        Me.numBaitan24.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan24.TabIndex = 238
        Me.numBaitan24.TabStop = False
        Me.numBaitan24.Text = ""
        Me.numBaitan24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan24.Visible = False
        '
        'numGentan61
        '
        Me.numGentan61.DecimalPlace = 3
        Me.numGentan61.FormatText = "#,###.###"
        Me.numGentan61.HighlightText = True
        Me.numGentan61.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan61.Location = New System.Drawing.Point(683, 103)
        Me.numGentan61.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan61.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan61.Name = "numGentan61"
        Me.numGentan61.ReadOnly = True
        Me.numGentan61.Size = New System.Drawing.Size(20, 19)
        Me.numGentan61.TabIndex = 85
        Me.numGentan61.TabStop = False
        Me.numGentan61.Text = ""
        Me.numGentan61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan61.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan61.Visible = False
        '
        'numBaitan61
        '
        Me.numBaitan61.AutoSize = False
        Me.numBaitan61.DecimalPlace = 3
        Me.numBaitan61.FormatText = "#,###.###"
        Me.numBaitan61.HighlightText = True
        Me.numBaitan61.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan61.Location = New System.Drawing.Point(683, 122)
        Me.numBaitan61.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan61.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan61.Name = "numBaitan61"
        Me.numBaitan61.ReadOnly = True
        Me.numBaitan61.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan61.TabIndex = 89
        Me.numBaitan61.TabStop = False
        Me.numBaitan61.Text = ""
        Me.numBaitan61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan61.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan61.Visible = False
        '
        'numGentan62
        '
        Me.numGentan62.DecimalPlace = 3
        Me.numGentan62.FormatText = "#,###.###"
        Me.numGentan62.HighlightText = True
        Me.numGentan62.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan62.Location = New System.Drawing.Point(683, 162)
        Me.numGentan62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan62.Name = "numGentan62"
        Me.numGentan62.ReadOnly = True
        Me.numGentan62.Size = New System.Drawing.Size(20, 19)
        Me.numGentan62.TabIndex = 148
        Me.numGentan62.TabStop = False
        Me.numGentan62.Text = ""
        Me.numGentan62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan62.Visible = False
        '
        'numBaitan62
        '
        Me.numBaitan62.AutoSize = False
        Me.numBaitan62.DecimalPlace = 3
        Me.numBaitan62.FormatText = "#,###.###"
        Me.numBaitan62.HighlightText = True
        Me.numBaitan62.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan62.Location = New System.Drawing.Point(683, 181)
        Me.numBaitan62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan62.Name = "numBaitan62"
        Me.numBaitan62.ReadOnly = True
        Me.numBaitan62.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan62.TabIndex = 152
        Me.numBaitan62.TabStop = False
        Me.numBaitan62.Text = ""
        Me.numBaitan62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan62.Visible = False
        '
        'numGentan64
        '
        Me.numGentan64.DecimalPlace = 3
        Me.numGentan64.FormatText = "#,###.###"
        Me.numGentan64.HighlightText = True
        Me.numGentan64.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan64.Location = New System.Drawing.Point(683, 280)
        Me.numGentan64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan64.Name = "numGentan64"
        Me.numGentan64.ReadOnly = True
        Me.numGentan64.Size = New System.Drawing.Size(20, 19)
        Me.numGentan64.TabIndex = 274
        Me.numGentan64.TabStop = False
        Me.numGentan64.Text = ""
        Me.numGentan64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan64.Visible = False
        '
        'numBaitan64
        '
        Me.numBaitan64.AutoSize = False
        Me.numBaitan64.DecimalPlace = 3
        Me.numBaitan64.FormatText = "#,###.###"
        Me.numBaitan64.HighlightText = True
        Me.numBaitan64.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan64.Location = New System.Drawing.Point(683, 299)
        Me.numBaitan64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan64.Name = "numBaitan64"
        Me.numBaitan64.ReadOnly = True
        Me.numBaitan64.Size = New System.Drawing.Size(20, 19)
        Me.numBaitan64.TabIndex = 278
        Me.numBaitan64.TabStop = False
        Me.numBaitan64.Text = ""
        Me.numBaitan64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan64.Visible = False
        '
        'numGentan63
        '
        Me.numGentan63.DecimalPlace = 3
        Me.numGentan63.FormatText = "#,###.###"
        Me.numGentan63.HighlightText = True
        Me.numGentan63.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan63.Location = New System.Drawing.Point(683, 221)
        Me.numGentan63.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan63.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan63.Name = "numGentan63"
        Me.numGentan63.ReadOnly = True
        Me.numGentan63.Size = New System.Drawing.Size(20, 19)
        Me.numGentan63.TabIndex = 211
        Me.numGentan63.TabStop = False
        Me.numGentan63.Text = ""
        Me.numGentan63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan63.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan63.Visible = False
        '
        'numBaitan63
        '
        Me.numBaitan63.AutoSize = False
        Me.numBaitan63.DecimalPlace = 3
        Me.numBaitan63.FormatText = "#,###.###"
        Me.numBaitan63.HighlightText = True
        Me.numBaitan63.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan63.Location = New System.Drawing.Point(683, 240)
        Me.numBaitan63.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan63.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

#End Region

End Class
