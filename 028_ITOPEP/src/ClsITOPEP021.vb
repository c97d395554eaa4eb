' Declares the constants, shared state and designer control fields of the ClsITOPEP021 Windows
' form, one part of a Partial class. No logic runs here. The constants fix menu and mode
' identifiers, table names, combo positions, flag strings and display messages. The fields keep
' the screen mode, paging position, fetched data, the search key values and the form's controls,
' and every other part of the same class can use them.
Imports System.Text           'StringBuilderを使用するため
Imports ITZP.ClsITZ99Z        'ユーザー情報を取得するため
Imports ITOP.ClsITO99Z        'システム日付を取得するため
Imports ITYP.ClsITY
Imports ITBP.ClsITB049Z

Partial Public Class ClsITOPEP021

    Inherits System.Windows.Forms.Form

#Region "定数宣言"

    '定数
    Private Const c_INTMAXDETAIL As Integer = 21        '１画面の出力最大明細数
    'フォーム情報
    Private Const c_STRITOPEP As String = "ITOPEP"      '親メニューＩＤ
    Private Const c_STRITOPEP02 As String = "ITOPEP02"  'システムＩＤ
    ''' <summary>
    ''' Each ID extends the previous one: ITOPEP plus 02 gives the system ID, and that plus 1 gives
    ''' this modification-mode ID.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ITOPEP021"  '修正モードＩＤ

    Private Const c_strSep As String = ":"              'セパレータ
    Private Const c_strSlash As String = "/"            'スラッシュ
    'モード情報
    Private Const c_INTKENSAKU As Integer = 0           '検索モード
    ''' <summary>
    ''' 0 and 1 are the two values that intGamenMode is meant to hold, according to its own comment.
    ''' </summary>
    Private Const c_INTSYUSEI As Integer = 1            '修正モード
    ''' <summary>
    ''' 13 is the character code of Enter (carriage return), so it can be compared with a pressed
    ''' key's code.
    ''' </summary>
    Private Const c_INTENTKEY As Integer = 13           'ENTERキー
    'テーブル情報
    Private Const c_STRITTKSH As String = "ITTSJH"      '仕訳ヘッダテーブル
    ''' <summary>
    ''' The detail table name differs from the header table name only in its last letter, H versus
    ''' M.
    ''' </summary>
    Private Const c_STRITTKSM As String = "ITTSJM"      '仕訳明細テーブル
    'システム領域情報
    Private Const c_STRSSH As String = "ITTSJHM         'ＷＫテーブル"
    Private Const c_INTZERO As Integer = 0              '固定値：0 
    Private Const c_STRFINISH As String = "終了"

#Region "画面表示項目(コンボ)列挙型定数宣言"

    '画面表示項目(コード名称取得)
    Private Const c_INTCD As Integer = 0
    ''' <summary>
    ''' Pairs with c_INTCD: position 0 selects the code and position 1 selects its display name.
    ''' </summary>
    Private Const c_INTCDNM As Integer = 1

    Private Const c_STRSPACE As String = ""
    ''' <summary>
    ''' Qualifier words meaning "only", "on or before" and "on or after".
    ''' </summary>
    Private Const c_STRNOMI As String = "のみ"
    Private Const c_STRIZEN As String = "以前"
    Private Const c_STRIKOU As String = "以降"

    ''' <summary>
    ''' Flags are compared as text. "1" and "0" serve as yes/no values, and "True" and "False" match
    ''' the output of Boolean.ToString.
    ''' </summary>
    Private Const c_STRYES As String = "1"
    Private Const c_STRNO As String = "0"
    Private Const c_STRON As String = "True"
    Private Const c_STROFF As String = "False"
    ''' <summary>
    ''' c_STRNOCHECK has the same text as c_STROFF, and c_STRCHECK has the same text as c_STRON, so
    ''' either name of a pair compares equal.
    ''' </summary>
    Private Const c_STRNOCHECK As String = "False"
    Private Const c_STRCHECK As String = "True"

    ''' <summary>
    ''' Comparison status labels: match, difference found, and nothing to compare against.
    ''' </summary>
    Private Const c_STRJOUKYO1 As String = "一致"
    Private Const c_STRJOUKYO2 As String = "差異有り"
    Private Const c_STRJOUKYO3 As String = "比較対象無し"
    ''' <summary>
    ''' Message text meaning "please select the combo box correctly".
    ''' </summary>
    Private Const c_STRMSG2 As String = "コンボボックスを正しく選択してください"
    ''' <summary>
    ''' c_STRKAIINSEIKYO, c_STRSIMEDT and c_STRJOKYO spell exactly the field names cboKaiin,
    ''' cboSimeDT and cboJoukyo, so they can be checked against a control's Name.
    ''' </summary>
    Private Const c_STRKAIINSEIKYO As String = "cboKaiin"           '申請者
    Private Const c_STRSIMEDT As String = "cboSimeDT"               '会員年会費締日
    Private Const c_STRJOKYO As String = "cboJoukyo"                '状況
    Private Const c_STRDENNO As String = "txtDenpyoNO"              '伝票番号:TEXTBOX
    Private Const c_STRSIMEDT_TO As String = "cboSimeDT_TO"         '会員年会費締日To


#End Region

#End Region

    Private ITZ99Z As ITZP.ClsITZ99Z    'ユーザー情報取得用
    Private ITO99Z As ITOP.ClsITO99Z    'システム日付取得用
    ''' <summary>
    ''' Helper objects are held as fields so one instance serves the whole form's lifetime once it
    ''' is assigned.
    ''' </summary>
    Private ITOPEP098 As ClsITOPEP098   '契約情報表示解除用共通クラス

    'コンボボックスをテキストにもたせる


    Private intGamenMode As Integer             '画面のモード(0:検索、1:修正)
    ''' <summary>
    ''' Works with c_INTMAXDETAIL: at 21 rows per screen, 45 rows take three screens of 21, 21 and
    ''' 3.
    ''' </summary>
    Private intStartRow As Integer              '「次」ボタンクリック時の表示開始行数格納
    Private blnChange As Boolean                 '変更判定


    ''' <summary>
    ''' Each DataRowCollection points at the Rows of a particular table. If dtDen or dtDenTemp is
    ''' replaced, drcDen or drcDenTemp must be reassigned, or it keeps the old rows.
    ''' </summary>
    Private dsDen As DataSet                    '伝票情報取得用D/S
    Private dtDen As DataTable                  '伝票情報取得用D/T
    Private dtDenTemp As DataTable              '伝票情報取得用D/T
    Private drcDen As DataRowCollection         '伝票情報取得用D/R
    Private drcDenTemp As DataRowCollection     '伝票情報取得用D/R

    Private P_strScrollFLG As String
    Private strTime As String
    ''' <summary>
    ''' These public arrays stay Nothing until they are assigned, so code must check them before
    ''' indexing or reading Length.
    ''' </summary>
    Public clcLine() As strLine '入会管理番号リスト（行番号降順）
    Public clcWKLine() As strLine '入会管理番号リスト（行番号降順）
    '初期表示、検索処理
    Private G_strNEWKEY As String               '新キー情報
    ''' <summary>
    ''' The new key and the old key are kept side by side, so the two values can be compared.
    ''' </summary>
    Private G_strOLDKEY As String               '旧キー情報
    Private G_strSimeDT As String               '会員年会費締日
    Private G_strKaiin As String                '会員種類
    Private G_strJoukyo As String               '状況
    Private G_strDenpyoNO As String             '伝票番号
    ''' <summary>
    ''' Upper end of the closing-date range. G_strSimeDT holds the lower end.
    ''' </summary>
    Private G_strSimeDT_TO As String            '会員年会費締日の範囲指定のTO
    ''' <summary>
    ''' Three separate counts are kept: total rows, rows counted by SQL, and rows held in the cache.
    ''' </summary>
    Private G_intDataCount As Integer           'データ件数
    Private G_intSQLCount As Integer            'データ件数(SQL)
    Private G_intDispCount As Integer           'データ件数(キャッシュ)
    Public p_STRUpdateTime As String
    Public G_strHeadBody As String              '伝票情報用
    Public G_strFLGUPD As String                '更新フラグ

    'フォームプロパティ
    Private strSchemaPath As String             'スキーマパス
    Private strReportPath As String             '帳票パス

    Public tempDR As DataRow
    ''' <summary>
    ''' Holds the WHERE clause text between calls, so the same filter can be used again.
    ''' </summary>
    Private strWhereSQL As String

    ''' <summary>
    ''' Designer container for components that the form disposes of.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' tbbCommit, tbbItiran and tbbHome belong to ctlToolBar. tbbExit is on its own toolbar,
    ''' ctlToolBar_Exit.
    ''' </summary>
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents cboKaiin As System.Windows.Forms.ComboBox
    Friend WithEvents lblKaiin As System.Windows.Forms.Label
    Friend WithEvents cboJoukyo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSimeDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblJoukyo As System.Windows.Forms.Label
    Friend WithEvents lblSimeDT As System.Windows.Forms.Label
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' WithEvents makes handlers declared with Handles attach again whenever one of these fields is
    ''' assigned a new control.
    ''' </summary>
    Friend WithEvents txtFree8 As ITYP.ClsITY011
    Friend WithEvents txtFree7 As ITYP.ClsITY011
    Friend WithEvents txtFree6 As ITYP.ClsITY011
    Friend WithEvents txtFree5 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    ''' <summary>
    ''' Totals labels come in two numbered sets, K and S, each running 1 to 9, one label per suffix.
    ''' </summary>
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
    ''' <summary>
    ''' Row controls share a numeric suffix, so txtKaiinNM3, txtJokyo3 and txtDenNO3 belong to the
    ''' same displayed row.
    ''' </summary>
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

End Class
