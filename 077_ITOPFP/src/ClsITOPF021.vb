' Declares the state of a Windows Forms form that lists slip rows with checkboxes, running totals
' and header selection controls. The detail area repeats one set of controls fourteen times: a
' ClsITY011 box for slip kind, one for slip number and one for date, a print CheckBox, ClsITY012
' boxes for amount and tax, and a ComboBox. Data moves through two
' DataSet/DataTable/DataRowCollection trios, one general and one for the slip list, while Long and
' Double fields accumulate totals. intGamenMode switches between the search and edit constants,
' and clcLine and clcWKLine keep the entered rows and a saved copy.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System

Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form


    ' ***** 定数宣言 *****
    Private Const c_INTMAXDETAIL As Integer = 14 ' 最大明細行数

    Private strSyaNm As String

    ''' <summary>
    ''' c_SUBSYSID and c_CLSID hold identical text, so any comparison or concatenation gives the
    ''' same result with either constant.
    ''' </summary>
    Private Const c_SYSID As String = "ITOPF"
    Private Const c_SUBSYSID As String = "ITOPF02"
    Private Const c_CLSID As String = "ITOPF02"
    ''' <summary>
    ''' Despite its constant-style name this is a mutable Integer, so it reads 0 until it is
    ''' assigned.
    ''' </summary>
    Private START_LINE As Integer       'ｻｰﾊﾞｰカウント (OnLoad で取得)

    Private intStartKensu As Integer
    'Add start 2008/04/23
    Private strSIMEDT As String
    'Add end
    ' ***** 社員マスタEntry(登録・承認)　定数 *****
    Private strMSECD As String
    ''' <summary>
    ''' Like strMSECD, this field starts as Nothing, so concatenating it with &amp; gives empty text
    ''' but calling a String method on it before assignment throws.
    ''' </summary>
    Private strMSENM As String
    ''' <summary>
    ''' strKikanS and strKikanE hold the period as String, not Date, so comparing them orders them
    ''' as text unless they are converted first.
    ''' </summary>
    Private strKikanS As String
    Private strKikanE As String

    '~~~***** パラメータ定数 *****
    Private Const c_strSep As String = ":" '区切り文字

    ''~~~***** 画面モード定数 *****
    Private Const c_INTKENSAKU As Integer = 0 ' StatusMode 0:検索
    ''' <summary>
    ''' intGamenMode is an Integer and so defaults to 0, which equals c_INTKENSAKU, so the form
    ''' holds the search-mode value until code assigns c_INTSYUSEI.
    ''' </summary>
    Private Const c_INTSYUSEI As Integer = 1  '             1:追加・修正
    ''' <summary>
    ''' 13 is both Keys.Enter and the carriage-return character code, so it matches a KeyCode
    ''' comparison and an Asc(KeyChar) comparison alike.
    ''' </summary>
    Private Const c_INTENTKEY As Integer = 13 ' Enterのキーコード

    Private Const c_STRITTKSH As String = "ITTKSH"
    Private Const c_STRITTKSM As String = "ITTKSM"

    '~~~***** コンボボックス定数 *****
    Private Const c_INTCD As Integer = 0        ' コードを格納するコンボボックスのインデックス値
    ''' <summary>
    ''' With c_INTCD, this names positions 0 and 1, so a selected entry's code and name are read by
    ''' index rather than by a bare literal.
    ''' </summary>
    Private Const c_INTCDNM As Integer = 1      ' コード名称を格納するコンボボックスのインデックス値
    Private Const c_STRSPACE As String = ""
    ''' <summary>
    ''' If these words are compared with combo item text, the match must be exact, because VB
    ''' defaults to Option Compare Binary when none is stated.
    ''' </summary>
    Private Const c_STRNOMI As String = "のみ"
    Private Const c_STRIZEN As String = "以前"
    Private Const c_STRIKOU As String = "以降"
    '~~~***** DataGridVIew型 ChekBox定数
    Private Const c_STRON As String = "True"    ' True(ON)
    ''' <summary>
    ''' c_STRON equals c_STRCHECK and c_STROFF equals c_STRNOCHECK, and both match Boolean.ToString
    ''' output, so a checkbox value converted to text compares equal to either pair.
    ''' </summary>
    Private Const c_STROFF As String = "False"  ' False(OFF)
    Private Const c_STRNOCHECK As String = "False"
    Private Const c_STRCHECK As String = "True"

    '~~~*****ツールバー定数*****
    Private Const c_INTCOMMIT As Integer = 0
    ''' <summary>
    ''' c_INTCOMMIT and c_INTCHKALL are both 0, so a Select Case on a button index cannot tell them
    ''' apart unless each belongs to a different toolbar.
    ''' </summary>
    Private Const c_INTCHKALL As Integer = 0        ' 全てをチェック
    Private Const c_INTCHKCAN As Integer = 1        ' 全てのチェックをはずす
    Private Const c_INTPRINT As Integer = 2         ' 印刷
    Private Const c_INTPRE As Integer = 3           ' プレビュー


    '~~~***** メッセージ定数*****
    Private Const c_STRMSG As String = "日付の整合性に誤りがあります"
    Private Const c_STRMSG2 As String = "コンボボックスを正しく選択してください"


    ' ***** 宣言 *****
    Dim ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Dim at class level is Private, and neither helper is created in a field initializer, so both
    ''' stay Nothing until assigned.
    ''' </summary>
    Dim ITO99Z As ITOP.ClsITO99Z

    ''' <summary>
    ''' Because the field is declared WithEvents, Handles clauses bind to whatever instance it
    ''' holds, and assigning a new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents DenCount As ITYP.ClsITY012    '伝票枚数 'Modi'2013/11/20 Integer→ITY011 ,ITY012

    ''' <summary>
    ''' Defaults to False until code sets it.
    ''' </summary>
    Private blnChange As Boolean                    ' 変更ボタン用フラグ
    '~~~****  データセット関連  *****
    ' データセット用
    Private dsWork As DataSet                       ' ワーク用データセット
    Private dtWork As DataTable                     ' ワーク用データテーブル
    ''' <summary>
    ''' A DataRowCollection is the Rows reference of one table, so if dtWork is later pointed at
    ''' another table, drcWork still refers to the rows of the earlier one.
    ''' </summary>
    Private drcWork As DataRowCollection            ' ワーク用データロウコレクション

    '仕入伝票一覧データーセット
    Private dsSJWork As DataSet                     ' 仕入伝票一覧Entry用データセット
    Private dtSJWork As DataTable                   ' 仕入伝票一覧EntryWork用データテーブル
    Private drcSJWork As DataRowCollection          ' 仕入伝票一覧EntryWork用データロウコレクション
    ''' <summary>
    ''' As an array it holds a fixed set of row references, so rows added to dtSJWork later do not
    ''' appear here, unlike drcSJWork.
    ''' </summary>
    Private drSJWork As DataRow()                   ' 仕入伝票一覧EntryWorkのデータロウ
    ''' <summary>
    ''' Long leaves room for counts beyond the Integer range.
    ''' </summary>
    Private lngTTLDenCnt As Long                    ' 伝票枚数の合計用
    Private dblTTLKin As Double                     ' 金額の合計用
    ''' <summary>
    ''' Declared Long, so under Option Strict Off any Double assigned here is rounded to the nearest
    ''' even whole number; for example 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private dblTTLTax As Long                      ' 消費税の合計用


    '~~~*****  既知配列  *****
    Dim clcDetail As New Collection                     '~~~***** 明細部配列


    ' 画面状態
    Private intGamenMode As Integer                 ' 現在の画面モード  0：検索、1：修正
    ''' <summary>
    ''' Defaults to 0, as do the count fields below.
    ''' </summary>
    Private intStartRow As Integer


    '~~~***** スクロール関連 *****
    Private P_strScrollFLG As String                ' TRUE:スクロール中 FALSE:スクロールでは無い
    Private strTime As String

    ''' <summary>
    ''' Both arrays are declared without bounds, so they are Nothing until ReDim, and indexing them
    ''' earlier throws NullReferenceException.
    ''' </summary>
    Public clcLine() As strLine                    ' 入力中のデータ格納配列
    Public clcWKLine() As strLine             ' 退避中データ格納配列


    '~~~***** 件数 *****
    Private G_intDataCount As Integer
    ''' <summary>
    ''' Like G_intDataCount, these counts start at 0.
    ''' </summary>
    Private G_intSQLCount As Integer
    Private G_intDispCount As Integer

    ''' <summary>
    ''' Holds the last update time as text, so any equality check against stored data depends on
    ''' both sides using the same format.
    ''' </summary>
    Public p_STRUpdateTime As String                ' 最終更新日時
    Public G_strHeadBody As String ' KEY項目
    ''' <summary>
    ''' strSchemaPath and strReportPath start as Nothing until assigned.
    ''' </summary>
    Private strSchemaPath As String
    Private strReportPath As String

    ''' <summary>
    ''' dsTemp and tempDR are Public, so other classes can read or replace them directly.
    ''' </summary>
    Public dsTemp As System.Data.DataSet
    Public tempDR As System.Data.DataRow

    Private strReportID As String

    ''' <summary>
    ''' Kept apart from dsWork and dsSJWork, so loading tax rates does not disturb the work tables.
    ''' </summary>
    Private dsTaxInfo As System.Data.DataSet '消費税率取得用

    ''' <summary>
    ''' Stays Nothing unless assigned, so any Dispose code that walks this container must check for
    ''' Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The legacy ToolBar reports clicks through ButtonClick with the clicked ToolBarButton, so the
    ''' index constants above match positions in its Buttons collection.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' The exit button has its own toolbar, so its index never collides with the constants used on
    ''' the other toolbars.
    ''' </summary>
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents lblDenNO As System.Windows.Forms.Label
    Friend WithEvents lblMeisai As System.Windows.Forms.Label
    Friend WithEvents ChkPrint1 As System.Windows.Forms.CheckBox
    Friend WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents tbbclear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDum1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbStart As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDum2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboDenList As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This begins fourteen identical detail rows, matching c_INTMAXDETAIL; changing the row count
    ''' means adding or removing one full set of these seven controls per row. If rows are added to
    ''' clcDetail in order, row N sits at index N, because a VB Collection starts at 1.
    ''' </summary>
    Friend WithEvents txtDenKbn1 As ITYP.ClsITY011
    Friend WithEvents txtDenNO1 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn2 As ITYP.ClsITY011
    Friend WithEvents txtDenNO2 As ITYP.ClsITY011
    Friend WithEvents ChkPrint2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn3 As ITYP.ClsITY011
    Friend WithEvents txtDenNO3 As ITYP.ClsITY011
    Friend WithEvents ChkPrint3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn4 As ITYP.ClsITY011
    Friend WithEvents txtDenNO4 As ITYP.ClsITY011
    Friend WithEvents ChkPrint4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn5 As ITYP.ClsITY011
    Friend WithEvents txtDenNO5 As ITYP.ClsITY011
    Friend WithEvents ChkPrint5 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn6 As ITYP.ClsITY011
    Friend WithEvents txtDenNO6 As ITYP.ClsITY011
    Friend WithEvents ChkPrint6 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn7 As ITYP.ClsITY011
    Friend WithEvents txtDenNO7 As ITYP.ClsITY011
    Friend WithEvents ChkPrint7 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDenKbn8 As ITYP.ClsITY011
    Friend WithEvents txtDenNO8 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn9 As ITYP.ClsITY011
    Friend WithEvents txtDenNO9 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn10 As ITYP.ClsITY011
    Friend WithEvents txtDenNO10 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn11 As ITYP.ClsITY011
    Friend WithEvents txtDenNO11 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn12 As ITYP.ClsITY011
    Friend WithEvents txtDenNO12 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn13 As ITYP.ClsITY011
    Friend WithEvents txtDenNO13 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn14 As ITYP.ClsITY011
    Friend WithEvents txtDenNO14 As ITYP.ClsITY011
    ''' <summary>
    ''' Field order here has no effect on layout or tab order, which come from the controls'
    ''' properties and the order they are added, so the reversed order is harmless.
    ''' </summary>
    Friend WithEvents ChkPrint14 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint13 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint12 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint11 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint10 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint9 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPrint8 As System.Windows.Forms.CheckBox
    Friend WithEvents txtKenDT1 As ITYP.ClsITY011
    ''' <summary>
    ''' Amount and tax boxes use ClsITY012 while the date and number boxes use ClsITY011, so the two
    ''' types can differ in input behavior.
    ''' </summary>
    Friend WithEvents txtKin1 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtTax1 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeiKbn2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax2 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT2 As ITYP.ClsITY011
    Friend WithEvents txtKin2 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax3 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT3 As ITYP.ClsITY011
    Friend WithEvents txtKin3 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax4 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT4 As ITYP.ClsITY011
    Friend WithEvents txtKin4 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax5 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT5 As ITYP.ClsITY011
    Friend WithEvents txtKin5 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax6 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT6 As ITYP.ClsITY011
    Friend WithEvents txtKin6 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax7 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT7 As ITYP.ClsITY011
    Friend WithEvents txtKin7 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax8 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT8 As ITYP.ClsITY011
    Friend WithEvents txtKin8 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax9 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT9 As ITYP.ClsITY011
    Friend WithEvents txtKin9 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax10 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT10 As ITYP.ClsITY011
    Friend WithEvents txtKin10 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn11 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax11 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT11 As ITYP.ClsITY011
    Friend WithEvents txtKin11 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn12 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax12 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT12 As ITYP.ClsITY011
    Friend WithEvents txtKin12 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn13 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax13 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT13 As ITYP.ClsITY011
    Friend WithEvents txtKin13 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents cboSeiKbn14 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax14 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents txtKenDT14 As ITYP.ClsITY011
    Friend WithEvents txtKin14 As ITYP.ClsITY012     'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents GrpHeadSelect As System.Windows.Forms.GroupBox
    Friend WithEvents GrpSeiData As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddSei As System.Windows.Forms.Button
    Friend WithEvents btnNewSei As System.Windows.Forms.Button
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The picker value and strSIMEDT are separate fields, so one changes without the other unless
    ''' code copies the value across.
    ''' </summary>
    Friend WithEvents DTPsime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMse As System.Windows.Forms.Label
    Friend WithEvents lblSime As System.Windows.Forms.Label
    Friend WithEvents lblKikanS As System.Windows.Forms.Label
    Friend WithEvents lbnKikanE As System.Windows.Forms.Label
    Friend WithEvents lblDenList As System.Windows.Forms.Label
    Friend WithEvents lblDenCount As System.Windows.Forms.Label
    Friend WithEvents lblKinTTL As System.Windows.Forms.Label
    Friend WithEvents lblTaxTTL As System.Windows.Forms.Label
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents lblSKenDT As System.Windows.Forms.Label
    Friend WithEvents lblSDenNo As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblDenKbn As System.Windows.Forms.Label
    Friend WithEvents lblKenDT As System.Windows.Forms.Label
    Friend WithEvents lblKingaku As System.Windows.Forms.Label
    Friend WithEvents lblSeiTax As System.Windows.Forms.Label
    Friend WithEvents lblSeiKbn As System.Windows.Forms.Label
    ''' <summary>
    ''' These pickers and strKikanS/strKikanE hold the period separately, so code that reads one
    ''' does not see edits made to the other.
    ''' </summary>
    Friend WithEvents DTPKikanS As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPKikanE As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboKenDTTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboKenDTFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboSDenNo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TTLTax, TTLKin and DenCount share ClsITY012 with the row amount and tax boxes, so any change
    ''' to that class affects totals and row values alike.
    ''' </summary>
    Friend WithEvents TTLTax As ITYP.ClsITY012      'Modi'2013/11/20 Integer→ITY012
    Friend WithEvents TTLKin As ITYP.ClsITY012      'Modi'2013/11/20 Integer→ITY012

End Class
