Option Explicit On 

Imports ZenmeRa.EXCdataAccess
Imports WeldeVio.Common
Imports IT2ShareInfo.modShareInfo
Imports System.Data.SqlClient

Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使って変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseDetails))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboKeyNo = New WeldeVio.IT2EXCcmbBox(Me.components)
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
        Me.lblDetailN = New System.Windows.Forms.Label
        Me.lblDetailM = New System.Windows.Forms.Label
        Me.lblNo = New System.Windows.Forms.Label
        Me.txtTotal3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal3 = New System.Windows.Forms.Label
        Me.lblTotal2 = New System.Windows.Forms.Label
        Me.lblTotal1 = New System.Windows.Forms.Label
        Me.ScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblDetailL = New System.Windows.Forms.Label
        Me.lblDetailJ = New System.Windows.Forms.Label
        Me.lblDetailT = New System.Windows.Forms.Label
        Me.lblDetailH = New System.Windows.Forms.Label
        Me.lblDetailF = New System.Windows.Forms.Label
        Me.lblDetailS = New System.Windows.Forms.Label
        Me.lblDetailK = New System.Windows.Forms.Label
        Me.lblDetailI = New System.Windows.Forms.Label
        Me.lblDetailE = New System.Windows.Forms.Label
        Me.lblDetailC = New System.Windows.Forms.Label
        Me.lblDetailB = New System.Windows.Forms.Label
        Me.lblDetailR = New System.Windows.Forms.Label
        Me.lblDetailQ = New System.Windows.Forms.Label
        Me.lblDetailP = New System.Windows.Forms.Label
        Me.lblDetailO = New System.Windows.Forms.Label
        Me.lblDetailG = New System.Windows.Forms.Label
        Me.lblDetailD = New System.Windows.Forms.Label
        Me.lblDetailA = New System.Windows.Forms.Label
        Me.txtDetailP1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailC1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailH1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailR1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtDetailD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailP2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Pfix1 = New System.Windows.Forms.PictureBox
        Me.cboDetailR2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtDetailD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailP3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailC3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailH3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailR3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Pfix3 = New System.Windows.Forms.PictureBox
        Me.txtDetailD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailP4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailC4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailH4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailR4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Pfix4 = New System.Windows.Forms.PictureBox
        Me.txtDetailD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailP5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailC5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailH5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailR5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Pfix5 = New System.Windows.Forms.PictureBox
        Me.txtDetailC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtNo6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailO6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailP6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailK6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailL6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailJ6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailM6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailN6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailQ6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailR6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailS6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailT6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailC6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailH6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailQ6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailR6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailT6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailS6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Pfix6 = New System.Windows.Forms.PictureBox
        Me.txtDetailH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboDetailH2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailG2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailF2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailE2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboDetailC2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.Pfix2 = New System.Windows.Forms.PictureBox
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
        CType(Me.Pfix1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pfix3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pfix4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pfix5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pfix6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pfix2, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BackgroundImage = CType(resources.GetObject("ctlPanel.BackgroundImage"), System.Drawing.Image)
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.picBefore)
        Me.ctlPanel.Controls.Add(Me.lblPaging)
        Me.ctlPanel.Controls.Add(Me.txtPageNow)
        Me.ctlPanel.Controls.Add(Me.picNext)
        Me.ctlPanel.Controls.Add(Me.txtPageMax)
        Me.ctlPanel.Controls.Add(Me.cboKeyNo)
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
        'cboKeyNo
        '
        Me.cboKeyNo.AllowLower = False
        Me.cboKeyNo.AllowNumber = False
        Me.cboKeyNo.AllowUpper = False
        Me.cboKeyNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.cboKeyNo.DecimalPlace = 0
        Me.cboKeyNo.FormatText = "###,###,###.##"
        Me.cboKeyNo.Fraction_Mode = False
        Me.cboKeyNo.FractionType = 1
        Me.cboKeyNo.HankakuOnly = False
        Me.cboKeyNo.HighlightText = True
        Me.cboKeyNo.Location = New System.Drawing.Point(24, 40)
        Me.cboKeyNo.MaxLength = 20
        Me.cboKeyNo.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboKeyNo.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboKeyNo.MustBe = True
        Me.cboKeyNo.Name = "cboKeyNo"
        Me.cboKeyNo.ObjectJpName = ""
        Me.cboKeyNo.PressSearchMode = 1
        Me.cboKeyNo.Size = New System.Drawing.Size(144, 20)
        Me.cboKeyNo.SplitChr = ":"
        Me.cboKeyNo.SplitMode = 0
        Me.cboKeyNo.TabIndex = 0
        Me.cboKeyNo.TextMode = 0
        Me.cboKeyNo.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboKeyNo.ZenkakuOnly = False
        Me.cboKeyNo.Text = ""
        '
        'lblKeyNo
        '
        Me.lblKeyNo.BackColor = System.Drawing.Color.Transparent
        Me.lblKeyNo.Location = New System.Drawing.Point(16, 8)
        Me.lblKeyNo.Name = "lblKeyNo"
        Me.lblKeyNo.Size = New System.Drawing.Size(100, 23)
        Me.lblKeyNo.TabIndex = 3
        Me.lblKeyNo.Text = "取引番号"
        Me.lblKeyNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpWhere
        '
        Me.grpWhere.BackColor = System.Drawing.Color.Transparent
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
        Me.grpList.BackColor = System.Drawing.Color.Transparent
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
        Me.lblListColJ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColJ.Location = New System.Drawing.Point(410, 43)
        Me.lblListColJ.Name = "lblListColJ"
        Me.lblListColJ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColJ.TabIndex = 584
        Me.lblListColJ.Text = "通過在庫区分"
        Me.lblListColJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColI
        '
        Me.lblListColI.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColI.Location = New System.Drawing.Point(410, 24)
        Me.lblListColI.Name = "lblListColI"
        Me.lblListColI.Size = New System.Drawing.Size(100, 19)
        Me.lblListColI.TabIndex = 583
        Me.lblListColI.Text = "納品経路"
        Me.lblListColI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol4
        '
        Me.lblListCol4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol4.Location = New System.Drawing.Point(510, 121)
        Me.lblListCol4.Name = "lblListCol4"
        Me.lblListCol4.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol4.TabIndex = 578
        Me.lblListCol4.Text = "税区分"
        Me.lblListCol4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol3
        '
        Me.lblListCol3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol3.Location = New System.Drawing.Point(510, 102)
        Me.lblListCol3.Name = "lblListCol3"
        Me.lblListCol3.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol3.TabIndex = 577
        Me.lblListCol3.Text = "処理種別"
        Me.lblListCol3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColH
        '
        Me.lblListColH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColH.Location = New System.Drawing.Point(310, 43)
        Me.lblListColH.Name = "lblListColH"
        Me.lblListColH.Size = New System.Drawing.Size(100, 19)
        Me.lblListColH.TabIndex = 572
        Me.lblListColH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColG
        '
        Me.lblListColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColG.Location = New System.Drawing.Point(310, 24)
        Me.lblListColG.Name = "lblListColG"
        Me.lblListColG.Size = New System.Drawing.Size(100, 19)
        Me.lblListColG.TabIndex = 571
        Me.lblListColG.Text = "支払法人コード"
        Me.lblListColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol2
        '
        Me.lblListCol2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol2.Location = New System.Drawing.Point(410, 121)
        Me.lblListCol2.Name = "lblListCol2"
        Me.lblListCol2.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol2.TabIndex = 77
        Me.lblListCol2.Text = "納品区分"
        Me.lblListCol2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColZ
        '
        Me.lblListColZ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColZ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColZ.Location = New System.Drawing.Point(310, 121)
        Me.lblListColZ.Name = "lblListColZ"
        Me.lblListColZ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColZ.TabIndex = 76
        Me.lblListColZ.Text = "商品区分"
        Me.lblListColZ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol7
        '
        Me.lblListCol7.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol7.Location = New System.Drawing.Point(850, 102)
        Me.lblListCol7.Name = "lblListCol7"
        Me.lblListCol7.Size = New System.Drawing.Size(110, 19)
        Me.lblListCol7.TabIndex = 75
        Me.lblListCol7.Text = "酒区分"
        Me.lblListCol7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol6
        '
        Me.lblListCol6.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol6.Location = New System.Drawing.Point(730, 102)
        Me.lblListCol6.Name = "lblListCol6"
        Me.lblListCol6.Size = New System.Drawing.Size(120, 19)
        Me.lblListCol6.TabIndex = 74
        Me.lblListCol6.Text = "配送温度区分"
        Me.lblListCol6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol5
        '
        Me.lblListCol5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol5.Location = New System.Drawing.Point(610, 102)
        Me.lblListCol5.Name = "lblListCol5"
        Me.lblListCol5.Size = New System.Drawing.Size(120, 19)
        Me.lblListCol5.TabIndex = 73
        Me.lblListCol5.Text = "ＰＢ区分"
        Me.lblListCol5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol1
        '
        Me.lblListCol1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol1.Location = New System.Drawing.Point(410, 102)
        Me.lblListCol1.Name = "lblListCol1"
        Me.lblListCol1.Size = New System.Drawing.Size(100, 19)
        Me.lblListCol1.TabIndex = 72
        Me.lblListCol1.Text = "便№"
        Me.lblListCol1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColY
        '
        Me.lblListColY.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColY.Location = New System.Drawing.Point(310, 102)
        Me.lblListColY.Name = "lblListColY"
        Me.lblListColY.Size = New System.Drawing.Size(100, 19)
        Me.lblListColY.TabIndex = 71
        Me.lblListColY.Text = "発注区分"
        Me.lblListColY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListCol8
        '
        Me.lblListCol8.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListCol8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListCol8.Location = New System.Drawing.Point(610, 121)
        Me.lblListCol8.Name = "lblListCol8"
        Me.lblListCol8.Size = New System.Drawing.Size(350, 19)
        Me.lblListCol8.TabIndex = 70
        Me.lblListCol8.Text = "自由使用欄"
        Me.lblListCol8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColX
        '
        Me.lblListColX.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColX.Location = New System.Drawing.Point(210, 121)
        Me.lblListColX.Name = "lblListColX"
        Me.lblListColX.Size = New System.Drawing.Size(100, 19)
        Me.lblListColX.TabIndex = 69
        Me.lblListColX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColW
        '
        Me.lblListColW.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColW.Location = New System.Drawing.Point(210, 102)
        Me.lblListColW.Name = "lblListColW"
        Me.lblListColW.Size = New System.Drawing.Size(100, 19)
        Me.lblListColW.TabIndex = 68
        Me.lblListColW.Text = "発注日"
        Me.lblListColW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColV
        '
        Me.lblListColV.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColV.Location = New System.Drawing.Point(110, 121)
        Me.lblListColV.Name = "lblListColV"
        Me.lblListColV.Size = New System.Drawing.Size(100, 19)
        Me.lblListColV.TabIndex = 67
        Me.lblListColV.Text = "最終納品日"
        Me.lblListColV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColU
        '
        Me.lblListColU.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColU.Location = New System.Drawing.Point(110, 102)
        Me.lblListColU.Name = "lblListColU"
        Me.lblListColU.Size = New System.Drawing.Size(100, 19)
        Me.lblListColU.TabIndex = 66
        Me.lblListColU.Text = "直接納品日"
        Me.lblListColU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColT
        '
        Me.lblListColT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColT.Location = New System.Drawing.Point(10, 121)
        Me.lblListColT.Name = "lblListColT"
        Me.lblListColT.Size = New System.Drawing.Size(100, 19)
        Me.lblListColT.TabIndex = 65
        Me.lblListColT.Text = "商品分類（中）"
        Me.lblListColT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColS
        '
        Me.lblListColS.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColS.Location = New System.Drawing.Point(10, 102)
        Me.lblListColS.Name = "lblListColS"
        Me.lblListColS.Size = New System.Drawing.Size(100, 19)
        Me.lblListColS.TabIndex = 64
        Me.lblListColS.Text = "商品分類（大）"
        Me.lblListColS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColF
        '
        Me.lblListColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColF.Location = New System.Drawing.Point(210, 43)
        Me.lblListColF.Name = "lblListColF"
        Me.lblListColF.Size = New System.Drawing.Size(100, 19)
        Me.lblListColF.TabIndex = 63
        Me.lblListColF.Text = "発注者名"
        Me.lblListColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColR
        '
        Me.lblListColR.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColR.Location = New System.Drawing.Point(860, 43)
        Me.lblListColR.Name = "lblListColR"
        Me.lblListColR.Size = New System.Drawing.Size(100, 19)
        Me.lblListColR.TabIndex = 62
        Me.lblListColR.Text = "陳列場所名称"
        Me.lblListColR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColP
        '
        Me.lblListColP.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColP.Location = New System.Drawing.Point(750, 43)
        Me.lblListColP.Name = "lblListColP"
        Me.lblListColP.Size = New System.Drawing.Size(110, 19)
        Me.lblListColP.TabIndex = 61
        Me.lblListColP.Text = "計上部署名称"
        Me.lblListColP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColN
        '
        Me.lblListColN.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColN.Location = New System.Drawing.Point(630, 43)
        Me.lblListColN.Name = "lblListColN"
        Me.lblListColN.Size = New System.Drawing.Size(120, 19)
        Me.lblListColN.TabIndex = 60
        Me.lblListColN.Text = "直接納品先名称"
        Me.lblListColN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColE
        '
        Me.lblListColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColE.Location = New System.Drawing.Point(210, 24)
        Me.lblListColE.Name = "lblListColE"
        Me.lblListColE.Size = New System.Drawing.Size(100, 19)
        Me.lblListColE.TabIndex = 59
        Me.lblListColE.Text = "発注者コード"
        Me.lblListColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColQ
        '
        Me.lblListColQ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColQ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColQ.Location = New System.Drawing.Point(860, 24)
        Me.lblListColQ.Name = "lblListColQ"
        Me.lblListColQ.Size = New System.Drawing.Size(100, 19)
        Me.lblListColQ.TabIndex = 58
        Me.lblListColQ.Text = "陳列場所コード"
        Me.lblListColQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColO
        '
        Me.lblListColO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColO.Location = New System.Drawing.Point(750, 24)
        Me.lblListColO.Name = "lblListColO"
        Me.lblListColO.Size = New System.Drawing.Size(110, 19)
        Me.lblListColO.TabIndex = 57
        Me.lblListColO.Text = "計上部署コード"
        Me.lblListColO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColM
        '
        Me.lblListColM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColM.Location = New System.Drawing.Point(630, 24)
        Me.lblListColM.Name = "lblListColM"
        Me.lblListColM.Size = New System.Drawing.Size(120, 19)
        Me.lblListColM.TabIndex = 56
        Me.lblListColM.Text = "直接納品先コード"
        Me.lblListColM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColL
        '
        Me.lblListColL.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColL.Location = New System.Drawing.Point(510, 43)
        Me.lblListColL.Name = "lblListColL"
        Me.lblListColL.Size = New System.Drawing.Size(120, 19)
        Me.lblListColL.TabIndex = 55
        Me.lblListColL.Text = "最終納品先名称"
        Me.lblListColL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColK
        '
        Me.lblListColK.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColK.Location = New System.Drawing.Point(510, 24)
        Me.lblListColK.Name = "lblListColK"
        Me.lblListColK.Size = New System.Drawing.Size(120, 19)
        Me.lblListColK.TabIndex = 54
        Me.lblListColK.Text = "最終納品先コード"
        Me.lblListColK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColD
        '
        Me.lblListColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColD.Location = New System.Drawing.Point(110, 43)
        Me.lblListColD.Name = "lblListColD"
        Me.lblListColD.Size = New System.Drawing.Size(100, 19)
        Me.lblListColD.TabIndex = 53
        Me.lblListColD.Text = "枝番"
        Me.lblListColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColC
        '
        Me.lblListColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColC.Location = New System.Drawing.Point(110, 24)
        Me.lblListColC.Name = "lblListColC"
        Me.lblListColC.Size = New System.Drawing.Size(100, 19)
        Me.lblListColC.TabIndex = 52
        Me.lblListColC.Text = "出荷先コード"
        Me.lblListColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColB
        '
        Me.lblListColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColB.Location = New System.Drawing.Point(10, 43)
        Me.lblListColB.Name = "lblListColB"
        Me.lblListColB.Size = New System.Drawing.Size(100, 19)
        Me.lblListColB.TabIndex = 51
        Me.lblListColB.Text = "取引先名称"
        Me.lblListColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColA
        '
        Me.lblListColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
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
        Me.cboListCol8.DecimalPlace = 0
        Me.cboListCol8.FormatText = "###,###,###.##"
        Me.cboListCol8.Fraction_Mode = False
        Me.cboListCol8.FractionType = 1
        Me.cboListCol8.HankakuOnly = False
        Me.cboListCol8.HighlightText = True
        Me.cboListCol8.Location = New System.Drawing.Point(610, 160)
        Me.cboListCol8.MaxLength = 20
        Me.cboListCol8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub

#End Region

End Class
