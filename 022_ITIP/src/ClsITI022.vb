' Declares the state of a Windows Forms screen. It holds fixed code-to-name tables for the sale
' type, correction, unit and tax fields, plus status and approval texts. It also holds DataSet and
' DataTable fields for slip rows, and the labels, text boxes, scroll bar and toolbar on the form.
' Within each group, a code constant matches the name constant with the same suffix number, so tax
' code "2" goes with 内税. The scroll flag, mode, start row and count fields get no starting value
' here, so they begin as Nothing or zero.
Option Strict Off
Option Explicit On

Imports ITBP '共通処理を呼び出す為に追加
Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form
    '共通定数
    Private Const c_INTMAXDETAIL As Integer = 9
    Private Const c_STRFUNCCONF As String = "ITI022"                'THIS画面のMenu.Config上のID
    Private Const c_strSep As String = ":"                      '項目内容の区切り文字
    ''' <summary>
    ''' c_INTKEY and c_INTDATA take the two different values 0 and 1, so they can tell apart the two
    ''' entries of a two-element pair.
    ''' </summary>
    Private Const c_INTKEY As Integer = 0
    Private Const c_INTDATA As Integer = 1
    ''' <summary>
    ''' Load and scroll are told apart by 0 and 1. These are the same values as the key and data
    ''' constants, so each pair has meaning only within its own use.
    ''' </summary>
    Private Const c_INTONLOAD As Integer = 0
    Private Const c_INTSCROLL As Integer = 1
    Private Const c_STRMODCONF As String = "ClsITI022"          'ThisクラスのModule.Config上のID

    '状況
    Private Const c_STRJOUKYO1 As String = "違算有"
    Private Const c_STRJOUKYO2 As String = "差異有"
    Private Const c_STRJOUKYO3 As String = "諸伝票分"
    Private Const c_STRJOUKYO4 As String = "仕入計上無"
    Private Const c_STRJOUKYO5 As String = "一致"
    ''' <summary>
    ''' Yes and no are the strings "1" and "0". The sale-type codes below reuse these same values,
    ''' so a bare "1" has no meaning until you know which field it came from.
    ''' </summary>
    Private Const c_STRYES As String = "1"
    Private Const c_STRNO As String = "0"
    ''' <summary>
    ''' The approval texts have no code constants of their own.
    ''' </summary>
    Private Const c_STRSHOUNIN1 As String = "承認済"
    Private Const c_STRSHOUNIN2 As String = "未承認"
    ''' <summary>
    ''' For sale type, code "0" shows 通常 and code "1" shows 特売.
    ''' </summary>
    Private Const c_STRTUJO As String = "0"
    Private Const c_STRTOKBAI As String = "1"
    Private Const c_STRTUJONM As String = "通常"
    Private Const c_STRTOKBAINM As String = "特売"
    ''' <summary>
    ''' Correction codes start at "0", while the unit and tax codes start at "1". For example, code
    ''' "2" is 金額訂正 here but 内税 in the tax group.
    ''' </summary>
    Private Const c_STRTEI1 As String = "0"
    Private Const c_STRTEI2 As String = "1"
    Private Const c_STRTEI3 As String = "2"
    Private Const c_STRTEINM1 As String = "通常納品"
    Private Const c_STRTEINM2 As String = "納品数訂正"
    Private Const c_STRTEINM3 As String = "金額訂正"
    ''' <summary>
    ''' Unit codes "1" to "4" match the four names below in order, and "4" is the catch-all name.
    ''' </summary>
    Private Const c_STRTANI1 As String = "1"
    Private Const c_STRTANI2 As String = "2"
    Private Const c_STRTANI3 As String = "3"
    Private Const c_STRTANI4 As String = "4"
    Private Const c_STRTANINM1 As String = "ケース"
    Private Const c_STRTANINM2 As String = "ボール"
    Private Const c_STRTANINM3 As String = "パック"
    Private Const c_STRTANINM4 As String = "その他"
    ''' <summary>
    ''' Tax codes "1" to "4" match, in the same order, the outside-tax, inside-tax, non-taxable and
    ''' not-taxable names below.
    ''' </summary>
    Private Const c_STRZEI1 As String = "1"
    Private Const c_STRZEI2 As String = "2"
    Private Const c_STRZEI3 As String = "3"
    Private Const c_STRZEI4 As String = "4"
    Private Const c_STRZEINM1 As String = "外税"
    Private Const c_STRZEINM2 As String = "内税"
    Private Const c_STRZEINM3 As String = "非課税"
    Private Const c_STRZEINM4 As String = "不課税"

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITI099 As ClsITI099

    ''' <summary>
    ''' This is a mutable String, despite its constant-style prefix, and it starts as Nothing.
    ''' </summary>
    Private c_STRSCROLLFLG As String         'スクロール状態管理

    '明細情報保持用コレクション
    '画面モード
    Private intGamenMode As Integer
    ''' <summary>
    ''' It has no starting value, so it is 0 until assigned.
    ''' </summary>
    Private intStartRow As Integer
    '一覧の件数
    Private G_intDataCount As Integer

    ''' <summary>
    ''' dsDen holds tables. dtDen and dtDenTemp each have their own row-collection field, drcDen and
    ''' drcDenTemp, and all of these stay Nothing until set.
    ''' </summary>
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private dtDenTemp As DataTable
    Private drcDen As DataRowCollection
    Private drcDenTemp As DataRowCollection

    '仕入先マスタ
    Private drcSiire As DataRow

    ''' <summary>
    ''' These four generically named labels are declared outside the designer region.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    Private Const c_STRSSH As String = "SSH"

#Region "Windows フォーム デザイナで生成されたコード "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents lblTani As System.Windows.Forms.Label
    Friend WithEvents lblIrisu As System.Windows.Forms.Label
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblNounyuNM As System.Windows.Forms.Label
    Friend WithEvents lblKaiinNM As System.Windows.Forms.Label
    Friend WithEvents lblHattyubi As System.Windows.Forms.Label
    Friend WithEvents lblSNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoKBN As System.Windows.Forms.Label
    Friend WithEvents lblSGoukei As System.Windows.Forms.Label
    Friend WithEvents lblKikaku As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCD As System.Windows.Forms.Label
    Friend WithEvents lblHatCD As System.Windows.Forms.Label
    Friend WithEvents lblTokubai As System.Windows.Forms.Label
    Friend WithEvents lblSimebi As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblKDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    Friend WithEvents lblHatJigyoCD As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigyoCD As System.Windows.Forms.Label
    Friend WithEvents lblSiteiNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblKNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblKGoukei As System.Windows.Forms.Label
    Friend WithEvents lblRenNO As System.Windows.Forms.Label
    Friend WithEvents lblTeisei As System.Windows.Forms.Label
    Friend WithEvents lblShounin As System.Windows.Forms.Label
    ''' <summary>
    ''' The text fields are of type ITYP.ClsITY011 rather than the framework TextBox, so their
    ''' behaviour comes from that type.
    ''' </summary>
    Friend WithEvents txtKaiinNM As ITYP.ClsITY011
    Friend WithEvents txtSimebi As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM As ITYP.ClsITY011
    Friend WithEvents txtHatCD As ITYP.ClsITY011
    Friend WithEvents txtHatJigyoCD As ITYP.ClsITY011
    Friend WithEvents txtHattyubi As ITYP.ClsITY011
    Friend WithEvents txtDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtKDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtJokyo As ITYP.ClsITY011
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblNMsg As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCD As ITYP.ClsITY011
    Friend WithEvents txtTokubai As ITYP.ClsITY011
    Friend WithEvents txtKikaku As ITYP.ClsITY011
    Friend WithEvents txtKaiinJigyoCD As ITYP.ClsITY011
    Friend WithEvents txtSiteiNouhinbi As ITYP.ClsITY011
    Friend WithEvents txtRenNO As ITYP.ClsITY011
    Friend WithEvents txtTeisei As ITYP.ClsITY011
    Friend WithEvents txtShounin As ITYP.ClsITY011
    Friend WithEvents txtDenpyoKBN As ITYP.ClsITY011
    Friend WithEvents txtMsg As ITYP.ClsITY011
    Friend WithEvents txtNMsg As ITYP.ClsITY011
    Friend WithEvents lblNGentanka As System.Windows.Forms.Label
    Friend WithEvents lblZeiKBN As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo As System.Windows.Forms.Label
    Friend WithEvents lblNShoCD As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu As System.Windows.Forms.Label
    Friend WithEvents lblJANCD As System.Windows.Forms.Label
    Friend WithEvents lblShoNM As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the only scroll bar declared on the form.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents lblKTanisu As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo As System.Windows.Forms.Label
    Friend WithEvents lblKGenka As System.Windows.Forms.Label
    Friend WithEvents lblZeirit As System.Windows.Forms.Label
    Friend WithEvents lblSiharai As System.Windows.Forms.Label
    ''' <summary>
    ''' The detail name and code boxes declared here are only those with suffix 1.
    ''' </summary>
    Friend WithEvents txtShoNM1 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD1 As ITYP.ClsITY011
#End Region
End Class
