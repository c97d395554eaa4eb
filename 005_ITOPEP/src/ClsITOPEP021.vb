' Declares the constants, the shared form state and the designer-created controls of a Windows
' Forms screen. Five criterion inputs (combo boxes cboKaiin, cboSimeDT, cboSimeDT_TO and
' cboJoukyo, plus the text box txtDenpyoNO) sit above a detail area of row controls numbered 1 to
' 21. Each of those 21 rows has the same eight controls: txtMSimeDT, txtDenNO, txtKaiinNM,
' txtJokyo, txtFree, lblSDenTotal, lblKDenTotal and btnMeisai. Several string constants repeat the
' criterion control names exactly, so renaming one of those controls also means changing its
' constant.
Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "定数宣言"

    ''' --------------------------------------------
    ''' <summary>
    '''     変数宣言（定数）
    ''' </summary>
    ''' --------------------------------------------
    Private Const c_INTMAXDETAIL As Integer = 21
    ''' <summary>
    ''' The last of these three identifiers, "ITOPEP021", equals the numeric suffix of this form's
    ''' own class name.
    ''' </summary>
    Private Const c_STRITOPEP As String = "ITOPEP"
    Private Const c_STRITOPEP02 As String = "ITOPEP02"
    Private Const c_STRMODCONF As String = "ITOPEP021"

    ''' <summary>
    ''' The colon and slash separators are kept as constants so that every use of them shares one
    ''' spelling.
    ''' </summary>
    Private Const c_strSep As String = ":"
    Private Const c_strSlash As String = "/"

    ''' <summary>
    ''' The two named integer states are 0 and 1, and 0 equals c_INTZERO.
    ''' </summary>
    Private Const c_INTKENSAKU As Integer = 0
    Private Const c_INTSYUSEI As Integer = 1

    ''' <summary>
    ''' Thirteen is the character and key code for Enter (carriage return). It can therefore be
    ''' compared with a KeyAscii or KeyChar code without a Keys enum cast.
    ''' </summary>
    Private Const c_INTENTKEY As Integer = 13
    Private Const c_STRITTKSH As String = "ITTSJH"
    Private Const c_STRITTKSM As String = "ITTSJM"
    Private Const c_STRSSH As String = "ITTSJHM         'ＷＫテーブル"

    Private Const c_INTZERO As Integer = 0

    ''' <summary>
    ''' The literal is Japanese text, so any comparison against it depends on exact Unicode
    ''' characters, including width.
    ''' </summary>
    Private Const c_STRFINISH As String = "終了"

    Private Const c_INTCD = 0
    Private Const c_INTCDNM = 1

    Private Const c_STRSPACE = ""

    ''' <summary>
    ''' The three range qualifier words differ only in text and carry no numeric value.
    ''' </summary>
    Private Const c_STRNOMI = "のみ"
    Private Const c_STRIZEN = "以前"
    Private Const c_STRIKOU = "以降"

    ''' <summary>
    ''' The strings "1" and "0" are kept apart from the Boolean text constants below. A value of "1"
    ''' never equals "True" in a string comparison.
    ''' </summary>
    Private Const c_STRYES = "1"
    Private Const c_STRNO = "0"

    ''' <summary>
    ''' These strings match what Boolean.ToString() produces, "True" and "False", so a ToString
    ''' result can be compared with them directly. c_STROFF and c_STRNOCHECK hold identical text, as
    ''' do c_STRON and c_STRCHECK, so either one of a pair matches the same value.
    ''' </summary>
    Private Const c_STRON = "True"
    Private Const c_STROFF = "False"

    Private Const c_STRNOCHECK = "False"
    Private Const c_STRCHECK = "True"

    ''' <summary>
    ''' This field is a mutable instance Integer, not a Const, despite the c_ prefix. It starts at 0
    ''' and can change at run time.
    ''' </summary>
    Private c_STRJOUKYO_HANTEI As Integer

    'ステータスエリアメッセージ
    Private Const c_STRMSG2 As String = "コンボボックスを正しく選択してください"

    ''' <summary>
    ''' Each of these five strings is the exact Name of a criterion control declared below: three
    ''' combo boxes, the text box txtDenpyoNO and the second date combo box. A comparison against a
    ''' control's Name therefore matches only while the two spellings stay in step.
    ''' </summary>
    Private Const c_STRKAIINSEIKYO As String = "cboKaiin"
    Private Const c_STRSIMEDT As String = "cboSimeDT"
    Private Const c_STRJOKYO As String = "cboJoukyo"
    Private Const c_STRDENNO As String = "txtDenpyoNO"
    Private Const c_STRSIMEDT_TO As String = "cboSimeDT_TO"

#End Region

#Region " 変数宣言 "

    ''' --------------------------------------------
    ''' <summary>
    '''     変数宣言（クラス）
    ''' </summary>
    ''' --------------------------------------------
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' These helper instances are Nothing until they are assigned, so a call through them before
    ''' that raises a NullReferenceException.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPEP098 As ClsITOPEP098

    ''' --------------------------------------------
    ''' <summary>
    '''     変数宣言（Collection）
    ''' </summary>
    ''' --------------------------------------------
    Private clcDetail As Microsoft.VisualBasic.Collection

    ''' --------------------------------------------
    ''' <summary>
    '''     変数宣言（その他）
    ''' </summary>
    ''' --------------------------------------------
    Private intGamenMode As Integer
    ''' <summary>
    ''' The integer defaults to 0 and the Boolean flag defaults to False until they are set.
    ''' </summary>
    Private intStartRow As Integer
    Private blnChange As Boolean

    ''' <summary>
    ''' dsDen can hold several tables. A DataRowCollection obtained from a table's Rows is a live
    ''' view of that table, not a copy, so later adds and removes show through drcDen and
    ''' drcDenTemp.
    ''' </summary>
    Private dsDen As System.Data.DataSet
    Private dtDen As System.Data.DataTable
    Private dtDenTemp As System.Data.DataTable
    Private drcDen As System.Data.DataRowCollection
    Private drcDenTemp As System.Data.DataRowCollection
    ''' <summary>
    ''' This flag is typed as String, not Boolean, so any test on it compares text.
    ''' </summary>
    Private P_strScrollFLG As String

    Private strTime As String


#End Region

    ''' <summary>
    ''' Both public arrays stay Nothing until they are dimensioned with ReDim. Reading an element
    ''' first raises an exception, and code outside the form can replace either array.
    ''' </summary>
    Public clcLine() As strLine
    Public clcWKLine() As strLine

    ''' <summary>
    ''' The key fields come as a pair, new and old, so that the current key and the previous key can
    ''' be held at the same time.
    ''' </summary>
    Private G_strNEWKEY As String

    Private G_strOLDKEY As String

    ''' <summary>
    ''' These five fields are named after the five criterion controls. G_strSimeDT and
    ''' G_strSimeDT_TO pair up the same way cboSimeDT and cboSimeDT_TO do.
    ''' </summary>
    Private G_strSimeDT As String
    Private G_strKaiin As String
    Private G_strJoukyo As String
    Private G_strDenpyoNO As String
    Private G_strSimeDT_TO As String

    ''' <summary>
    ''' All three counts start at 0. G_intSQLCount and G_intDispCount are kept as separate fields,
    ''' so the two values can differ.
    ''' </summary>
    Private G_intDataCount As Integer

    Private G_intSQLCount As Integer
    Private G_intDispCount As Integer

    ''' <summary>
    ''' The update time is held as a String, not a DateTime, so any ordering or comparison of it is
    ''' by text.
    ''' </summary>
    Public p_STRUpdateTime As String

    ''' <summary>
    ''' These two public string fields can be read or set from outside the form, as can dsTemp and
    ''' tempDR below.
    ''' </summary>
    Public G_strHeadBody As String
    Public G_strFLGUPD As String

    ''' <summary>
    ''' The schema and report paths, the report ID and the WHERE text are all strings that stay
    ''' Nothing until assigned.
    ''' </summary>
    Private strSchemaPath As String
    Private strReportPath As String
    Public dsTemp As DataSet
    Public tempDR As DataRow
    Private strReportID As String
    Private strWhereSQL As String

#Region " コンポーネント デザイナで必要です。 "

    'メモ: 以下のプロシージャは、コンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更してください。
    'コード エディタを使って変更しないでください。
    Private components As System.ComponentModel.IContainer

#End Region


#Region " Windows フォーム デザイナで生成されたコード "


    ''' <summary>
    ''' One toolbar holds the commit, list and home buttons, while exit sits alone on a second
    ''' toolbar, ctlToolBar_Exit. A ButtonClick handler for one toolbar does not see clicks on the
    ''' other.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' lblDenpyoNO, lblKaiin, lblJoukyo and lblSimeDT caption the criterion controls inside
    ''' grpCriteria. Label1 and cboSimeDT_TO are declared last.
    ''' </summary>
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents cboKaiin As System.Windows.Forms.ComboBox
    Friend WithEvents lblKaiin As System.Windows.Forms.Label
    Friend WithEvents cboJoukyo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSimeDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblJoukyo As System.Windows.Forms.Label
    Friend WithEvents lblSimeDT As System.Windows.Forms.Label
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The row controls are declared out of numeric order, so each row has to be addressed by its
    ''' number suffix, not by declaration position. Every row field here is of type ITYP.ClsITY011,
    ''' except the two total labels and the button.
    ''' </summary>
    Friend WithEvents txtFree8 As ITYP.ClsITY011
    Friend WithEvents txtFree7 As ITYP.ClsITY011
    Friend WithEvents txtFree6 As ITYP.ClsITY011
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents lblKDenTotal9 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal8 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal7 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal6 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal5 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal4 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal3 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal2 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal1 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal9 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal8 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal7 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal6 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal5 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal4 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal3 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal2 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal1 As System.Windows.Forms.Label
    Friend WithEvents txtKaiinNM1 As ITYP.ClsITY011
    Friend WithEvents txtJokyo9 As ITYP.ClsITY011
    Friend WithEvents txtJokyo8 As ITYP.ClsITY011
    Friend WithEvents txtJokyo7 As ITYP.ClsITY011
    Friend WithEvents txtJokyo6 As ITYP.ClsITY011
    Friend WithEvents txtJokyo5 As ITYP.ClsITY011
    Friend WithEvents txtJokyo4 As ITYP.ClsITY011
    Friend WithEvents txtJokyo3 As ITYP.ClsITY011
    Friend WithEvents txtJokyo2 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM9 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM8 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM7 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM6 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM5 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM4 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM3 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM2 As ITYP.ClsITY011
    Friend WithEvents txtDenNO9 As ITYP.ClsITY011
    Friend WithEvents txtDenNO8 As ITYP.ClsITY011
    Friend WithEvents txtDenNO7 As ITYP.ClsITY011
    Friend WithEvents txtDenNO6 As ITYP.ClsITY011
    Friend WithEvents txtDenNO5 As ITYP.ClsITY011
    Friend WithEvents txtDenNO4 As ITYP.ClsITY011
    Friend WithEvents txtDenNO3 As ITYP.ClsITY011
    Friend WithEvents txtDenNO2 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT9 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT8 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT7 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT6 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT5 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT4 As ITYP.ClsITY011
    Friend WithEvents btnMeisai9 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai8 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai7 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai6 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai5 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai4 As System.Windows.Forms.Button
    Friend WithEvents txtMSimeDT3 As ITYP.ClsITY011
    Friend WithEvents btnMeisai3 As System.Windows.Forms.Button
    Friend WithEvents txtMSimeDT2 As ITYP.ClsITY011
    Friend WithEvents btnMeisai2 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai1 As System.Windows.Forms.Button
    Friend WithEvents txtMSimeDT1 As ITYP.ClsITY011
    ''' <summary>
    ''' lblMSimeDT, lblDenNO, lblKaiinNM, lblJokyo, lblFree, lblSDenTotal, lblKDenTotal and
    ''' lblMeisai carry the same stems as the eight controls in each detail row.
    ''' </summary>
    Friend WithEvents lblKDenTotal As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    ''' <summary>
    ''' The form declares only one vertical scroll bar, next to the detail row controls.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents lblDenNO As System.Windows.Forms.Label
    Friend WithEvents lblFree As System.Windows.Forms.Label
    Friend WithEvents lblKaiinNM As System.Windows.Forms.Label
    Friend WithEvents txtJokyo1 As ITYP.ClsITY011
    Friend WithEvents txtDenNO1 As ITYP.ClsITY011
    Friend WithEvents lblSDenTotal As System.Windows.Forms.Label
    Friend WithEvents lblMSimeDT As System.Windows.Forms.Label
    Friend WithEvents lblMeisai As System.Windows.Forms.Label
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents txtFree9 As ITYP.ClsITY011
    Friend WithEvents btnMeisai13 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai12 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai11 As System.Windows.Forms.Button
    Friend WithEvents txtDenNO19 As ITYP.ClsITY011
    Friend WithEvents txtDenNO18 As ITYP.ClsITY011
    Friend WithEvents txtDenNO17 As ITYP.ClsITY011
    Friend WithEvents txtDenNO16 As ITYP.ClsITY011
    Friend WithEvents txtDenNO15 As ITYP.ClsITY011
    Friend WithEvents txtDenNO14 As ITYP.ClsITY011
    Friend WithEvents txtDenNO13 As ITYP.ClsITY011
    Friend WithEvents txtDenNO12 As ITYP.ClsITY011
    Friend WithEvents btnMeisai19 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai18 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai17 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai16 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai15 As System.Windows.Forms.Button
    Friend WithEvents btnMeisai14 As System.Windows.Forms.Button
    Friend WithEvents txtDenNO11 As ITYP.ClsITY011
    Friend WithEvents txtDenNO20 As ITYP.ClsITY011
    Friend WithEvents btnMeisai20 As System.Windows.Forms.Button
    Friend WithEvents txtDenNO21 As ITYP.ClsITY011
    Friend WithEvents btnMeisai21 As System.Windows.Forms.Button
    Friend WithEvents txtMSimeDT19 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT18 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT17 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT16 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT15 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT14 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT13 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT12 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT11 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT20 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT21 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM11 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM14 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM13 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM12 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM19 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM18 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM17 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM16 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM15 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM20 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM21 As ITYP.ClsITY011
    Friend WithEvents lblKDenTotal19 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal18 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal17 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal16 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal15 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal14 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal13 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal12 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal11 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal19 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal18 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal17 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal16 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal15 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal14 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal13 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal12 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal11 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal20 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal20 As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal21 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal21 As System.Windows.Forms.Label
    Friend WithEvents txtFree18 As ITYP.ClsITY011
    Friend WithEvents txtFree17 As ITYP.ClsITY011
    Friend WithEvents txtFree16 As ITYP.ClsITY011
    Friend WithEvents txtFree15 As ITYP.ClsITY011
    Friend WithEvents txtFree14 As ITYP.ClsITY011
    Friend WithEvents txtFree13 As ITYP.ClsITY011
    Friend WithEvents txtFree12 As ITYP.ClsITY011
    Friend WithEvents txtFree11 As ITYP.ClsITY011
    Friend WithEvents txtJokyo19 As ITYP.ClsITY011
    Friend WithEvents txtJokyo18 As ITYP.ClsITY011
    Friend WithEvents txtJokyo17 As ITYP.ClsITY011
    Friend WithEvents txtJokyo16 As ITYP.ClsITY011
    Friend WithEvents txtJokyo15 As ITYP.ClsITY011
    Friend WithEvents txtJokyo14 As ITYP.ClsITY011
    Friend WithEvents txtJokyo13 As ITYP.ClsITY011
    Friend WithEvents txtJokyo12 As ITYP.ClsITY011
    Friend WithEvents txtJokyo11 As ITYP.ClsITY011
    Friend WithEvents txtFree19 As ITYP.ClsITY011
    Friend WithEvents txtFree20 As ITYP.ClsITY011
    Friend WithEvents txtJokyo20 As ITYP.ClsITY011
    Friend WithEvents txtFree21 As ITYP.ClsITY011
    Friend WithEvents txtJokyo21 As ITYP.ClsITY011
    Friend WithEvents txtFree10 As ITYP.ClsITY011
    Friend WithEvents lblKDenTotal10 As System.Windows.Forms.Label
    Friend WithEvents lblSDenTotal10 As System.Windows.Forms.Label
    Friend WithEvents txtJokyo10 As ITYP.ClsITY011
    Friend WithEvents txtKaiinNM10 As ITYP.ClsITY011
    Friend WithEvents txtDenNO10 As ITYP.ClsITY011
    Friend WithEvents txtMSimeDT10 As ITYP.ClsITY011
    Friend WithEvents btnMeisai10 As System.Windows.Forms.Button
    ''' <summary>
    ''' txtDenpyoNO is a plain TextBox, unlike the ITYP.ClsITY011 row fields, so only standard
    ''' TextBox members apply to it.
    ''' </summary>
    Friend WithEvents txtDenpyoNO As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSimeDT_TO As System.Windows.Forms.ComboBox

#End Region

End Class
