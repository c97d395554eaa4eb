' Declares the constants, state fields and controls of a Windows Forms screen with a header block
' and nine fixed detail rows. The rows line up with c_INTMAXDETAIL = 9 and sit beside a vertical
' scroll bar. Per-row values appear in paired S- and K-prefixed labels, and a row's status can be
' reported with one of three comparison strings. Only declarations appear here; the partial
' class's other parts must fill and read these fields. Option Strict Off permits late binding and
' implicit narrowing conversions throughout, so type mismatches in this class surface at run time
' rather than at compile time.
Option Strict Off
Option Explicit On
Imports ITBP.ClsITB000
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ012
Imports ITYP.ClsITY001
Imports ITYP.ClsITY011
Imports ITOP.ClsITO99Z

Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

#Region " 定数宣言 "
    ''' <summary>１画面の表示件数</summary>
    Private Const c_INTMAXDETAIL As Integer = 9
    ''' <summary>自身の画面ＩＤ</summary>
    Private Const c_STRFUNCCONF As String = "ITOPEP022"
    ''' <summary>結合文字</summary>
    Private Const c_strSep As String = ":"
    ''' <summary>キー情報</summary>
    Private Const c_INTKEY As Integer = 0
    ''' <summary>データ情報</summary>
    Private Const c_INTDATA As Integer = 1
    ''' <summary>初期表示（呼び出し）</summary>
    Private Const c_INTONLOAD As Integer = 0
    ''' <summary>表示時スクロール（呼び出し）</summary>
    Private Const c_INTSCROLL As Integer = 1
    ''' <summary>自身のモジュールＩＤ</summary>
    Private Const c_STRMODCONF As String = "ITOPEP022"
    ''' <summary>
    ''' The three status texts mean "match", "difference present" and "no comparison target". Any
    ''' code that tests a status against them must use these exact strings, since they are plain
    ''' literals rather than an enumeration.
    ''' </summary>
    Private Const c_STRJOKYO1 As String = "一致"
    Private Const c_STRJOKYO2 As String = "差異有り"
    Private Const c_STRJOKYO3 As String = "比較対象無し"

    ''' <summary>ITZ99Z用インターフェース</summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>ITO99Z用インターフェース</summary>
    Private ITO99Z As ITOP.ClsITO99Z
#End Region

#Region " クラス変数宣言 "
    ''' <summary>スクロールする画面定数</summary>
    Private ITOPEP098 As ITOPEP.ClsITOPEP098
    ''' <summary>スクロールする画面定数 </summary>
    Private c_STRSCROLLFLG As String
    ''' <summary>
    ''' Only a bare Integer is declared here. Like every numeric field, it starts at 0 until
    ''' assigned, which equals c_INTONLOAD and c_INTKEY.
    ''' </summary>
    Private intGamenMode As Integer
    ''' <summary>
    ''' Also starts at 0 until assigned.
    ''' </summary>
    Private intStartRow As Integer
    ''' <summary>取得結果件数</summary>
    Private G_intDataCount As Integer
    ''' <summary>
    ''' Defaults to Nothing, as do the tables and row collections below, so any access before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private dtDenTemp As DataTable
    ''' <summary>
    ''' A DataRowCollection is a live view of its table's rows rather than a snapshot, so rows added
    ''' to or removed from the table show up through this field.
    ''' </summary>
    Private drcDen As DataRowCollection
    Private drcDenTemp As DataRowCollection
    ''' <summary>
    ''' Despite the drc prefix shared with the two collections above, this holds a single DataRow,
    ''' not a collection.
    ''' </summary>
    Private drcSiire As DataRow
    ''' <summary>
    ''' Declared among the class variables, but being a Const it is fixed at compile time like the
    ''' constants region.
    ''' </summary>
    Private Const c_STRSSH As String = "ITTSJHM"
    Private DEN_NO As String
    Private MSE_CD As String
#End Region


    ''' <summary>
    ''' Declared without initialization, so it remains Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Friend exposes each control to the whole assembly, and WithEvents lets procedures bind to
    ''' their events with Handles clauses. Assigning a new instance to such a field re-attaches
    ''' those handlers to the new control.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblKaiinNM As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoKBN As System.Windows.Forms.Label
    Friend WithEvents lblSGoukei As System.Windows.Forms.Label
    Friend WithEvents lblTokubai As System.Windows.Forms.Label
    Friend WithEvents lblSimebi As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblKDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    Friend WithEvents lblHatJigyoCD As System.Windows.Forms.Label
    Friend WithEvents lblKGoukei As System.Windows.Forms.Label
    ''' <summary>
    ''' These eight header text boxes show single values for the whole screen, not per row. The
    ''' controls also appear in the class only through this field list.
    ''' </summary>
    Friend WithEvents txtKaiinNM As ITYP.ClsITY011
    Friend WithEvents txtSimebi As ITYP.ClsITY011
    Friend WithEvents txtHatJigyoCD As ITYP.ClsITY011
    Friend WithEvents txtDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtKDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtJokyo As ITYP.ClsITY011
    Friend WithEvents txtTokubai As ITYP.ClsITY011
    Friend WithEvents txtDenpyoKBN As ITYP.ClsITY011
    ''' <summary>
    ''' The 1-suffixed total labels are the single S and K counterparts of lblSGoukei and
    ''' lblKGoukei; they are not part of the numbered detail rows.
    ''' </summary>
    Friend WithEvents lblSGoukei1 As System.Windows.Forms.Label
    Friend WithEvents lblKGoukei1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each detail row i has eleven controls: lblKGenka, lblKSuryo, lblKTanisu, lblSGenka,
    ''' lblSSuryo, lblSTanisu, txtNShoCD, txtShoNM, txtJANCD, txtFree and txtNouhinCD, each suffixed
    ''' with i. Nine rows give 99 row controls. Declaration order is irregular, with row 9 first and
    ''' row 1 scattered near the end. Adding a row means adding all eleven fields and raising
    ''' c_INTMAXDETAIL to match.
    ''' </summary>
    Friend WithEvents lblKGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu9 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu9 As System.Windows.Forms.Label
    Friend WithEvents txtNShoCD9 As ITYP.ClsITY011
    Friend WithEvents txtShoNM9 As ITYP.ClsITY011
    Friend WithEvents txtJANCD9 As ITYP.ClsITY011
    Friend WithEvents lblKGenka8 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo8 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu8 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka7 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo7 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu7 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka6 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo6 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu6 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka5 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo5 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu5 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka4 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo4 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu4 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka3 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo3 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu3 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka2 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo2 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu2 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka5 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka8 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka7 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka6 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka4 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka3 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka2 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo6 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo8 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo7 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo5 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo4 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo3 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo2 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu8 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu7 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu6 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu5 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu4 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu3 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Row 1's K and S labels are declared here. Its three text boxes appear later, at txtShoNM1,
    ''' txtNShoCD1 and txtJANCD1.
    ''' </summary>
    Friend WithEvents lblKGenka1 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka1 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo1 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo1 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu1 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu1 As System.Windows.Forms.Label
    Friend WithEvents txtNShoCD8 As ITYP.ClsITY011
    Friend WithEvents txtShoNM8 As ITYP.ClsITY011
    Friend WithEvents txtJANCD8 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD7 As ITYP.ClsITY011
    Friend WithEvents txtShoNM7 As ITYP.ClsITY011
    Friend WithEvents txtJANCD7 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD6 As ITYP.ClsITY011
    Friend WithEvents txtShoNM6 As ITYP.ClsITY011
    Friend WithEvents txtJANCD6 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD5 As ITYP.ClsITY011
    Friend WithEvents txtShoNM5 As ITYP.ClsITY011
    Friend WithEvents txtJANCD5 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD4 As ITYP.ClsITY011
    Friend WithEvents txtShoNM4 As ITYP.ClsITY011
    Friend WithEvents txtJANCD4 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD3 As ITYP.ClsITY011
    Friend WithEvents txtShoNM3 As ITYP.ClsITY011
    Friend WithEvents txtJANCD3 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD2 As ITYP.ClsITY011
    Friend WithEvents txtShoNM2 As ITYP.ClsITY011
    Friend WithEvents txtJANCD2 As ITYP.ClsITY011
    ''' <summary>
    ''' These unnumbered labels share their stems with the numbered per-row labels and sit outside
    ''' the row numbering.
    ''' </summary>
    Friend WithEvents lblKGenka As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the form's only scrolling control. The detail area itself has just nine fixed slots.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents txtShoNM1 As ITYP.ClsITY011
    Friend WithEvents txtNShoCD1 As ITYP.ClsITY011
    Friend WithEvents lblSGenka As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo As System.Windows.Forms.Label
    Friend WithEvents lblNShoCD As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu As System.Windows.Forms.Label
    Friend WithEvents lblShoNM As System.Windows.Forms.Label
    Friend WithEvents txtJANCD1 As ITYP.ClsITY011
    Friend WithEvents lblJANCD As System.Windows.Forms.Label
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The Free column runs 9 down to 1. Its suffix still matches the row number used by the other
    ''' row controls, so txtFree3 belongs to row 3.
    ''' </summary>
    Friend WithEvents txtFree9 As ITYP.ClsITY011
    Friend WithEvents txtFree8 As ITYP.ClsITY011
    Friend WithEvents txtFree7 As ITYP.ClsITY011
    Friend WithEvents txtFree6 As ITYP.ClsITY011
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents lblFree As System.Windows.Forms.Label
    ''' <summary>
    ''' The delivery-code column is declared the same descending way and is indexed by the same row
    ''' number.
    ''' </summary>
    Friend WithEvents txtNouhinCD9 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD8 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD7 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD6 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD5 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD4 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD3 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD2 As ITYP.ClsITY011
    Friend WithEvents txtNouhinCD1 As ITYP.ClsITY011
    ''' <summary>
    ''' Heading label for the txtNouhinCD column, declared separately from lblNShoCD and the other
    ''' heading labels above.
    ''' </summary>
    Friend WithEvents lblNouhinkekkaCD As System.Windows.Forms.Label
End Class
