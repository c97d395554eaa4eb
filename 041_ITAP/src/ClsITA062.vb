' Declares the constants, state fields and Windows Forms controls for one part of the ClsITA062
' form, and holds no methods. The constants fix the layout of received data: the key is at index
' 0, the data is at index 1, fields are split on a colon, and there are at most six detail lines.
' They also encode the update kind as 0, 1 or 2. State fields hold the header and detail
' DataTables with their Temp copies, four object-array output buffers and three integer position
' counters. Because the controls are declared WithEvents, Handles clauses in the class can attach
' to their events.
Imports ITZP
Imports ITYP
Imports System.Windows.Forms

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

#Region "【定数宣言】"

    '最大受信データ数(1データの最大行数)
    Private Const c_INTMAXDETAIL As Integer = 6

    Private Const c_STRFUNCCONF As String = "CLSITA062"

    '区切り文字定数
    Private Const c_strSep As String = ":"


    '受信配列の要素番号定数
    Private Const c_INTKEY As Integer = 0
    ''' <summary>
    ''' Only two positions are defined, so a received array is read as the key at element 0 and the
    ''' data at element 1, and any further elements are never indexed.
    ''' </summary>
    Private Const c_INTDATA As Integer = 1

    '更新区分
    Private Const c_INTSINKI As Integer = 0     '新規
    Private Const c_INTSYUSEI As Integer = 1    '修正
    ''' <summary>
    ''' The codes run 0, 1, 2 without gaps, so a value outside 0 to 2 matches none of the three
    ''' update kinds.
    ''' </summary>
    Private Const c_INTSAKUJYO As Integer = 2   '削除

#End Region


#Region "【メンバー宣言】"

    '共通クラスモジュール

    'ボタンクラス

    'コントロール項目保持クラス

    '移動状態管理フラグ
    Private intGamenMode As Integer





    ''' <summary>
    ''' Like every VB Boolean field, it starts as False until code sets it.
    ''' </summary>
    Private blnChange As Boolean

    '伝票、見出・明細
    ''' <summary>
    ''' The header and detail tables each have a Temp counterpart, so two copies of each table
    ''' exist at once. Code must pick the pair it means to read or change.
    ''' </summary>
    Private dtDSH As DataTable
    Private dtDSM As DataTable
    Private dtDSHTemp As DataTable
    Private dtDSMTemp As DataTable

    '伝票見出・明細配列最大要素数


    '注文書、受領書、納品書、検収書の出力項目
    Private objBufTri As Object()
    ''' <summary>
    ''' These arrays are Nothing until assigned, so reading an element before creating the array
    ''' throws a NullReferenceException.
    ''' </summary>
    Private objBufBst As Object()
    Private objBufNos As Object()
    Private objBufUns As Object()

    Private strNosNM As String


    'add start 2010.05.24
    '修正中の伝票を判定するフラグ
    Private blnEdit As Boolean

    Private intDataPos As Integer
    Private intDataPos_T As Integer
    ''' <summary>
    ''' All three counters start at 0, so a first position and a maximum of 0 coincide until one is
    ''' set.
    ''' </summary>
    Private intDataMax As Integer

    'add end 2010.05.24

    ' [Ver3.2]ダイナミックスラッシュの有無自動設定対応 2011.12.12 start
    Private strNow As String
    ' [Ver3.2]ダイナミックスラッシュの有無自動設定対応 2011.12.12 end

    Private ITA098 As ClsITA098

#End Region

    ''' <summary>
    ''' The container is Nothing until created, and the field is declared without WithEvents, so it
    ''' raises no handled events.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As Panel
    Friend WithEvents grpHeader As GroupBox
    Friend WithEvents grpDetail As GroupBox
    Friend WithEvents grpDen As GroupBox
    Friend WithEvents cboDen As ComboBox
    Friend WithEvents lblDen As Label
    Friend WithEvents lblBaikin As Label
    Friend WithEvents lblBaitan As Label
    Friend WithEvents lblGenkin As Label
    Friend WithEvents lblGentan As Label
    Friend WithEvents lblSuryoSum As Label
    Friend WithEvents lblGenkinSum As Label
    Friend WithEvents lblBaikinSum As Label
    Friend WithEvents numBaikin1 As ClsITY012
    Friend WithEvents numGenkin1 As ClsITY012
    Friend WithEvents numBaitan1 As ClsITY012
    Friend WithEvents numGentan1 As ClsITY012
    ''' <summary>
    ''' A ToolBarButton has no Click event of its own, so presses reach code through the owning
    ''' ToolBar's ButtonClick event, which reports which button was pressed.
    ''' </summary>
    Friend WithEvents tbbDenhakkou As ToolBarButton
    Friend WithEvents ctlVScrollBar As VScrollBar
    Friend WithEvents ctlImageList As ImageList
    Friend WithEvents ctlToolBar_Exit As ToolBar
    Friend WithEvents tbbExit As ToolBarButton
    Friend WithEvents lblKSeikyoCD As Label
    Friend WithEvents ctlPictureBox As PictureBox
    Friend WithEvents ctlToolBar2 As ToolBar
    Friend WithEvents tbbForward As ToolBarButton
    Friend WithEvents cboKSeikyoCD As ComboBox
    Friend WithEvents txtSyaNM As ClsITY011
    Friend WithEvents txtSyaCD As ClsITY011
    Friend WithEvents lblSyaNM As Label
    Friend WithEvents lblSyaCD As Label
    Friend WithEvents txtTriNM As ClsITY011
    Friend WithEvents cboTriCD As ComboBox
    Friend WithEvents txtNounyuKANA As ClsITY011
    Friend WithEvents cboNounyuCD As ComboBox
    Friend WithEvents txtMseNM As ClsITY011
    Friend WithEvents txtMseCD As ClsITY011
    Friend WithEvents lblNounyuKANA As Label
    Friend WithEvents lblNounyuCD As Label
    Friend WithEvents lblMseNM As Label
    Friend WithEvents lblMseCD As Label
    Friend WithEvents txtKToriCD As ClsITY011
    Friend WithEvents lblKToriCD As Label
    Friend WithEvents cboNDenKbn As ComboBox
    Friend WithEvents lblNDenKbn As Label
    Friend WithEvents txtBstNM As ClsITY011
    Friend WithEvents cboBstKbn As ComboBox
    Friend WithEvents lblBstKbn As Label
    Friend WithEvents lblRenNo As Label
    Friend WithEvents txtKDenKbn As ClsITY011
    Friend WithEvents lblKDenKbn As Label
    Friend WithEvents txtHattyubi As ClsITY011
    Friend WithEvents lblHattyubi As Label
    Friend WithEvents txtNouhinbi As ClsITY011
    Friend WithEvents lblNouhinbi As Label
    Friend WithEvents txtSyukabi As ClsITY011
    Friend WithEvents lblSyukabi As Label
    Friend WithEvents cboUnsoten As ComboBox
    Friend WithEvents lblUnsoten As Label
End Class
