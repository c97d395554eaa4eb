' Declares the state of a Windows Forms screen: fixed identifiers, a limit of twelve detail lines,
' mode codes, helper objects from the ITZP and ITOP libraries, three sets of DataSet-based work
' data, and the controls placed on the form. Because the class is Partial and inherits Form, every
' field here is shared with the other parts of ClsITOPIP011, which must create and fill them. None
' of the fields is given a value in this part, so the object references stay Nothing until other
' code assigns them.
Imports System.Data.SqlClient
Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z
Imports System.Windows.Forms

Partial Public Class ClsITOPIP011
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Twelve matches the count of the numbered per-line controls that reach 12 (txtDenNO,
    ''' numBaiTan, numKpnSu, txtKpnRiyu), so a change to this limit needs matching controls and
    ''' declarations.
    ''' </summary>
    Private Const c_INTMAXDETAIL As Integer = 12                    'マックス明細数定数
    Private Const c_SYSID As String = "ITOPIP"                           '処理対象
    Private Const c_SUBSYSID As String = "ITOPIP01"                      'サブシステムID
    Private Const c_CLSID As String = "ITOPIP01"                         'クラスID
    Private Const c_strSep As String = ":"
    ''' <summary>
    ''' These two codes reuse the values 0 and 1 that c_INTNEW and c_INTUPDATE also use, so a stored
    ''' integer cannot show which of the two sets of codes it came from.
    ''' </summary>
    Private Const c_INTKENSAKU As Integer = 0
    Private Const c_INTSYUSEI As Integer = 1
    Private Const c_STRMSG2 As String = "スクロール表示が正しく処理されていません。"

    ''' <summary>
    ''' The three codes are distinct, so one integer such as intGamenMode can hold exactly one of
    ''' them at a time.
    ''' </summary>
    Private Const c_INTNEW As Integer = 0
    Private Const c_INTUPDATE As Integer = 1
    Private Const c_INTDELETE As Integer = 2

    ''' <summary>
    ''' Held as fields so one instance of each helper can serve every method of the form instead of
    ''' being created per call.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z                                'ITためのITZ99Zクラス
    Private ITO99Z As ITOP.ClsITO99Z                                'ITためのITO99Zクラス

    ''' <summary>
    ''' A single Boolean covers the whole form, so it does not record which row or how many rows
    ''' changed.
    ''' </summary>
    Private blnChange As Boolean                                    '行変更フラグ(True=変化している)

    'DNHMから抽出したデータを保持するデータセット(fill)
    Private dsDNHMWork As DataSet
    ''' <summary>
    ''' Each of the three work sets below keeps a DataSet together with a table, a row collection
    ''' and a row array, and code must assign all four before reading through them.
    ''' </summary>
    Private dtDNHMWork As DataTable
    Private drcDNHMWork As DataRowCollection
    Private drDNHMWork() As DataRow
    'DNHMから抽出したデータを保持するデータセット(Fill)
    Private dsDNHMWork_NOUHIN As DataSet
    ''' <summary>
    ''' This second set has the same four-part shape as the first, so code that copies between the
    ''' sets can use the same steps for both.
    ''' </summary>
    Private dtDNHMWork_NOUHIN As DataTable
    Private drcDNHMWork_NOUHIN As DataRowCollection
    Private drDNHMWork_NOUHIN() As DataRow

    'DNHMからKPN行分抽出したデータを保持するデータセット
    Private dsDNHMWork_KPN As DataSet
    ''' <summary>
    ''' A third set of the same shape keeps these rows apart from the other two, so refilling one
    ''' set does not replace rows held by another.
    ''' </summary>
    Private dtDNHMWork_KPN As DataTable
    Private drcDNHMWork_KPN As DataRowCollection
    Private drDNHMWork_KPN() As DataRow

    ''' <summary>
    ''' A plain Integer with no value given starts at 0, which equals c_INTNEW and c_INTKENSAKU
    ''' until code sets it.
    ''' </summary>
    Private intGamenMode As Integer
    Private intStartRow As Integer                                  'レコード参照開始行
    ''' <summary>
    ''' Kept as a String, so any test of it is a text comparison rather than a Boolean one.
    ''' </summary>
    Private P_strScrollFLG As String                                'スクロールフラグ
    Private strNow As String
    Private strKEY_DT As String
    ''' <summary>
    ''' Separate from strNow and strKEY_DT so each detail can carry its own time value while the
    ''' others stay unchanged.
    ''' </summary>
    Private strUni_KEYDATE As String                                'detail毎にDataTime取得のため
    ''' <summary>
    ''' An array of rows rather than a table, so it holds whatever rows were last selected and is
    ''' Nothing until then.
    ''' </summary>
    Private drConf() As DataRow                                     '商品マスタ用データロウ

    ''' <summary>
    ''' An Integer starting at 0, so code that reads it before counting sees zero records.
    ''' </summary>
    Private G_intDataCount As Integer                               'Dnodataの件数カウントのため
    ''' <summary>
    ''' Public, unlike the other state, so code outside the form can read or set this value and the
    ''' next field directly.
    ''' </summary>
    Public p_STRUpdateTime As String
    Public G_strHeadBody As String

    ''' <summary>
    ''' The designer-style container whose contents are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers on these controls be attached with Handles clauses in the other
    ''' parts of the class.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With the ToolBar control, a ToolBarButton raises no Click of its own; presses arrive through
    ''' the ToolBar's ButtonClick event, which names the button.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblDenNO As System.Windows.Forms.Label
    Friend WithEvents tbbclear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbStart As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDum2 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The number at the end of these names is the line position, so a loop over lines must map an
    ''' index to the control by name or by an array built elsewhere.
    ''' </summary>
    Friend WithEvents txtDenNO1 As ITYP.ClsITY011
    Friend WithEvents txtDenNO2 As ITYP.ClsITY011
    Friend WithEvents txtDenNO3 As ITYP.ClsITY011
    Friend WithEvents txtDenNO4 As ITYP.ClsITY011
    Friend WithEvents txtDenNO5 As ITYP.ClsITY011
    Friend WithEvents txtDenNO6 As ITYP.ClsITY011
    Friend WithEvents txtDenNO7 As ITYP.ClsITY011
    Friend WithEvents txtDenNO8 As ITYP.ClsITY011
    Friend WithEvents txtDenNO9 As ITYP.ClsITY011
    Friend WithEvents txtDenNO10 As ITYP.ClsITY011
    Friend WithEvents txtDenNO11 As ITYP.ClsITY011
    Friend WithEvents txtDenNO12 As ITYP.ClsITY011
    Friend WithEvents cboSeiKbn12 As System.Windows.Forms.ComboBox
    Friend WithEvents GrpHeadSelect As System.Windows.Forms.GroupBox
    Friend WithEvents GrpSyoriSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rboNew As System.Windows.Forms.RadioButton
    Friend WithEvents rboUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents rboDelete As System.Windows.Forms.RadioButton
    Friend WithEvents lblSyukkaTime As System.Windows.Forms.Label
    Friend WithEvents lblSYU_DT As System.Windows.Forms.Label
    Friend WithEvents lblNOU_TIME As System.Windows.Forms.Label
    Friend WithEvents lblNOU_DT As System.Windows.Forms.Label
    Friend WithEvents cboNOU_DT As System.Windows.Forms.ComboBox
    Friend WithEvents lblTATE As System.Windows.Forms.Label
    Friend WithEvents lblCase_SIZ As System.Windows.Forms.Label
    Friend WithEvents lblMSE As System.Windows.Forms.Label
    Friend WithEvents cboMSE As System.Windows.Forms.ComboBox
    Friend WithEvents lblBUMON As System.Windows.Forms.Label
    Friend WithEvents cboBUMON As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Header values use the same ITYP control types as the detail lines: ClsITY011 here and
    ''' ClsITY012 for the numeric fields below.
    ''' </summary>
    Friend WithEvents txtNOU_TIME As ITYP.ClsITY011
    Friend WithEvents dtpSyukkabi As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSyuCase_SU As System.Windows.Forms.Label
    Friend WithEvents lblHako_SU As System.Windows.Forms.Label
    Friend WithEvents lblHIGH As System.Windows.Forms.Label
    Friend WithEvents lblYOKO As System.Windows.Forms.Label
    Friend WithEvents numTATE As ITYP.ClsITY012
    Friend WithEvents numYOKO As ITYP.ClsITY012
    Friend WithEvents numHIGH As ITYP.ClsITY012
    Friend WithEvents lblTATE_mm As System.Windows.Forms.Label
    Friend WithEvents lblYOKO_mm As System.Windows.Forms.Label
    Friend WithEvents lblHIGH_mm As System.Windows.Forms.Label
    Friend WithEvents lblCase_JR As System.Windows.Forms.Label
    Friend WithEvents numCase_JR As ITYP.ClsITY012
    Friend WithEvents rboMEI_ALL As System.Windows.Forms.RadioButton
    Friend WithEvents lblCase_Kg As System.Windows.Forms.Label
    Friend WithEvents rboNOU_ONLY As System.Windows.Forms.RadioButton
    Friend WithEvents rboKPN_ONLY As System.Windows.Forms.RadioButton
    Friend WithEvents lblGenTan As System.Windows.Forms.Label
    Friend WithEvents lbl_SU As System.Windows.Forms.Label
    ''' <summary>
    ''' Only five of these controls exist, numbered 1 to 5, so this column does not run the full
    ''' twelve lines.
    ''' </summary>
    Friend WithEvents txtGyoNo5 As ITYP.ClsITY011
    Friend WithEvents txtGyoNo4 As ITYP.ClsITY011
    Friend WithEvents txtGyoNo3 As ITYP.ClsITY011
    Friend WithEvents txtGyoNo2 As ITYP.ClsITY011
    Friend WithEvents txtGyoNo1 As ITYP.ClsITY011
    Friend WithEvents lblGyoNo As System.Windows.Forms.Label
    ''' <summary>
    ''' Only seven of these controls exist, fewer than c_INTMAXDETAIL, so code that loops to twelve
    ''' cannot reach a numGenTan8 or later.
    ''' </summary>
    Friend WithEvents numGenTan7 As ITYP.ClsITY012
    Friend WithEvents numGenTan6 As ITYP.ClsITY012
    Friend WithEvents numGenTan5 As ITYP.ClsITY012
    Friend WithEvents numGenTan4 As ITYP.ClsITY012
    Friend WithEvents numGenTan3 As ITYP.ClsITY012
    Friend WithEvents numGenTan2 As ITYP.ClsITY012
    Friend WithEvents numGenTan1 As ITYP.ClsITY012
    Friend WithEvents lblSyk_SU As System.Windows.Forms.Label
    ''' <summary>
    ''' These controls are declared out of numeric order and mixed with the numBaiTan group, so
    ''' declaration order gives no guide to screen order.
    ''' </summary>
    Friend WithEvents numKpnSu8 As ITYP.ClsITY012
    Friend WithEvents numKpnSu7 As ITYP.ClsITY012
    Friend WithEvents numKpnSu6 As ITYP.ClsITY012
    Friend WithEvents numKpnSu5 As ITYP.ClsITY012
    Friend WithEvents numKpnSu4 As ITYP.ClsITY012
    Friend WithEvents numKpnSu3 As ITYP.ClsITY012
    Friend WithEvents numKpnSu2 As ITYP.ClsITY012
    Friend WithEvents numBaiTan12 As ITYP.ClsITY012
    Friend WithEvents numBaiTan11 As ITYP.ClsITY012
    Friend WithEvents numBaiTan10 As ITYP.ClsITY012
    Friend WithEvents numBaiTan9 As ITYP.ClsITY012
    Friend WithEvents numBaiTan8 As ITYP.ClsITY012
    Friend WithEvents numBaiTan7 As ITYP.ClsITY012
    Friend WithEvents numBaiTan6 As ITYP.ClsITY012
    Friend WithEvents numBaiTan5 As ITYP.ClsITY012
    Friend WithEvents numBaiTan4 As ITYP.ClsITY012
    Friend WithEvents numBaiTan3 As ITYP.ClsITY012
    Friend WithEvents numBaiTan2 As ITYP.ClsITY012
    Friend WithEvents numKpnSu1 As ITYP.ClsITY012
    Friend WithEvents numBaiTan1 As ITYP.ClsITY012
    Friend WithEvents lblKpnSu As System.Windows.Forms.Label
    Friend WithEvents lblBaiTan As System.Windows.Forms.Label
    Friend WithEvents numKpnSu12 As ITYP.ClsITY012
    Friend WithEvents numKpnSu11 As ITYP.ClsITY012
    Friend WithEvents numKpnSu10 As ITYP.ClsITY012
    Friend WithEvents numKpnSu9 As ITYP.ClsITY012
    ''' <summary>
    ''' Twelve of these controls exist, one for each position up to c_INTMAXDETAIL.
    ''' </summary>
    Friend WithEvents txtKpnRiyu12 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu11 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu10 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu9 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu8 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu7 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu6 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu5 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu4 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu3 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu2 As ITYP.ClsITY011
    Friend WithEvents txtKpnRiyu1 As ITYP.ClsITY011
    Friend WithEvents lblKpnRiyu As System.Windows.Forms.Label
    Friend WithEvents GrpNouInfo As System.Windows.Forms.GroupBox
    Friend WithEvents GrpKonInfo As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The shipping time and the two counts below are declared after the groups, apart from their
    ''' labels higher up.
    ''' </summary>
    Friend WithEvents txtSyukkaTime As ITYP.ClsITY011
    Friend WithEvents numHako_SU As ITYP.ClsITY012
    Friend WithEvents numCase_SU As ITYP.ClsITY012
End Class
