' Declares the constants, shared working state and WinForms controls of one part of the partial
' form class ClsITOPF121. Option Strict Off permits implicit narrowing conversions and late
' binding in every part of the class. Detail fields follow a name-plus-row-number pattern, with
' ClsITY012 used for the amount and tax columns and ClsITY011 for the rest. Controls are declared
' WithEvents so any part of the class can attach handlers to them with Handles clauses.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form
    '===================================================================================================
    '   クラス　　：　ClsITOPF121
    '   機能　　　：　１．初期処理　　    ＩＴＯＰＦ１２１→ＩＴＯＰＦ１２１
    '               ２．検索処理　　　　＜ＩＴＯＰＦ１２１→ＩＴＯＰＦ１２１＞
    '               ３．終了処理　　　　ＩＴＯＰＦ１２１→ＩＴＯＰＦ０１１
    '   備考　　　：
    '---------------------------------------------------------------------------------------------------
    '   作成日付　：　20**.**.**        作成者　：
    '
    '===================================================================================================
    '== 定数定義 ==
    Const c_INTMAXDETAIL As Integer = 13 '表示行

    ''' <summary>
    ''' The three separator constants are plain one-character strings, so changing one changes every
    ''' split or join built on it in the class.
    ''' </summary>
    Const c_strSep As String = ":"                  '分割文字（コンボボックス）
    Const c_strSlash As String = "/"                '分割文字（日付）
    Const c_strKARA As String = "～"                   '分割文字（データ無範囲指定）

    ''' <summary>
    ''' The two mode check values must stay distinct (0 and 1) so that a comparison against a mode
    ''' value can tell them apart.
    ''' </summary>
    Const c_INTKENSAKU As Integer = 0               '検索用モードチェック値
    Const c_INTSYUSEI As Integer = 1                '修正用モードチェック値

    ''' <summary>
    ''' The value 13 matches System.Windows.Forms.Keys.Enter; it equals c_INTMAXDETAIL only by
    ''' coincidence, so the two must be changed independently.
    ''' </summary>
    Const c_INTENTKEY As Integer = 13               'Enterキー押下時のKeyCode

    Const c_STRITTKSH As String = "ITTKSH"          'とりあつかい開発Ｈ
    Const c_STRITTKSM As String = "ITTKSM"          'とりあつかい開発Ｍ

    Const c_INTZERO As Integer = 0                  'Ｎumber型　初期値
    Const c_INTCD As Integer = 0
    Const c_INTCDNM As Integer = 1
    Const c_STRNO As String = "0"
    ''' <summary>
    ''' "True" and "False" are the exact strings Boolean.ToString returns, so c_STRON and c_STRCHECK
    ''' hold the same value, as do c_STROFF and c_STRNOCHECK.
    ''' </summary>
    Const c_STRON As String = "True"
    Const c_STROFF As String = "False"
    Const c_STRNOCHECK As String = "False"
    Const c_STRCHECK As String = "True"
    Const c_STRMSG As String = "日付の整合性に誤りがあります"
    Const c_STRMSG2 As String = "コンボボックスを正しく選択してください"
    '== フィールド定義 ==
    Dim ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Object fields declared without New start as Nothing until code assigns them, so they must be
    ''' set before any member is called on them.
    ''' </summary>
    Dim ITO99Z As ITOP.ClsITO99Z
    '画面行レコードを格納

    '画面モード（参照／追加／更新）
    Dim intGamenMode As Integer

    ''' <summary>
    ''' Integer and Boolean fields start at 0 and False when the form is constructed.
    ''' </summary>
    Dim intStartRow As Integer

    ' 行変更チェックフラグ
    Dim blnChange As Boolean

    'テーブル定義用
    Dim dsDen As System.Data.DataSet
    ''' <summary>
    ''' A DataRowCollection is the type of a DataTable's Rows property, so each drc field is a view
    ''' of rows rather than a separate table.
    ''' </summary>
    Dim dtDen As System.Data.DataTable
    Dim dtDenTemp As System.Data.DataTable
    Dim drcDen As System.Data.DataRowCollection
    Dim drcDenTemp As System.Data.DataRowCollection

    ''' <summary>
    ''' The TL set repeats the DataSet, DataTable and row-collection trio, kept apart from the Den
    ''' set so the two can hold different data at the same time.
    ''' </summary>
    Dim dsDenTL As System.Data.DataSet
    Dim dtDenTL As System.Data.DataTable
    Dim drcDenTL As System.Data.DataRowCollection

    'V1.13 -----------------------------------------------------------------------
    Dim P_strOnloadFLG As String '画面ロード
    ''' <summary>
    ''' These flags are Strings rather than Booleans and start as Nothing, so checks on them depend
    ''' on string comparison rather than True or False.
    ''' </summary>
    Dim P_strScrollFLG As String 'スクロールFLG
    '-----------------------------------------------------------------------------

    'V1.16 --------------------------
    Dim strTime As String   'ローカルパラメタテーブル
    'V1.16 ---------------------------------------------

    Dim G_intDataCount As Integer           'データ取得数保持
    ''' <summary>
    ''' The three counters are separate Integers, so keeping any relation between them, such as the
    ''' shown count not exceeding the fetched count, is left to the code that updates them.
    ''' </summary>
    Dim G_intSQLCount As Integer            'ＳＱＬ検索総数
    Dim G_intDispCount As Integer           'データ表示数
    ''' <summary>
    ''' Public fields can be read and written by code outside this form, so their values can change
    ''' without passing through this class.
    ''' </summary>
    Public p_STRUpdateTime As String
    Public G_strHeadBody As String
    Public G_strFLGUPD As String
    '1.17
    Public tempDR As DataRow
    '1.17

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The panel and group boxes are container controls, and the detail, criteria and total groups
    ''' separate the detail rows, the search inputs and the summary figures.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboSimeDT As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' txtDenNO1 is declared among the criteria controls but follows the same numbered naming as
    ''' the detail-row fields.
    ''' </summary>
    Friend WithEvents txtDenNO1 As ITYP.ClsITY011
    Friend WithEvents BtnReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents GrpTL As System.Windows.Forms.GroupBox
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents lblH_Mse As System.Windows.Forms.Label
    Friend WithEvents lblH_Sime As System.Windows.Forms.Label
    Friend WithEvents cboKikanFrom As System.Windows.Forms.ComboBox
    Friend WithEvents lblH_Kikan As System.Windows.Forms.Label
    Friend WithEvents lblShrKbn As System.Windows.Forms.Label
    Friend WithEvents lblShrKin As System.Windows.Forms.Label
    Friend WithEvents lblTokuKbn As System.Windows.Forms.Label
    Friend WithEvents lblSeiTax As System.Windows.Forms.Label
    Friend WithEvents lblKenDT As System.Windows.Forms.Label
    Friend WithEvents lblSeiKin As System.Windows.Forms.Label
    Friend WithEvents lblDenKbn As System.Windows.Forms.Label
    Friend WithEvents lblDenNo As System.Windows.Forms.Label
    Friend WithEvents lblShrHou As System.Windows.Forms.Label
    Friend WithEvents lblMse As System.Windows.Forms.Label
    Friend WithEvents lblSeiKbn As System.Windows.Forms.Label
    Friend WithEvents txtMse1 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn1 As ITYP.ClsITY011
    Friend WithEvents txtTokuK1 As ITYP.ClsITY011
    Friend WithEvents txtKenDT1 As ITYP.ClsITY011
    ''' <summary>
    ''' ClsITY012 is used for the SeiK, SeiT and ShrK columns in every numbered row, and ClsITY011
    ''' for the remaining columns.
    ''' </summary>
    Friend WithEvents txtSeiK1 As ITYP.ClsITY012
    Friend WithEvents txtSeiT1 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn1 As ITYP.ClsITY011
    Friend WithEvents txtShrK1 As ITYP.ClsITY012
    Friend WithEvents txtShrH1 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn1 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn2 As ITYP.ClsITY011
    Friend WithEvents txtShrH2 As ITYP.ClsITY011
    Friend WithEvents txtShrK2 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn2 As ITYP.ClsITY011
    Friend WithEvents txtSeiT2 As ITYP.ClsITY012
    Friend WithEvents txtSeiK2 As ITYP.ClsITY012
    Friend WithEvents txtKenDT2 As ITYP.ClsITY011
    Friend WithEvents txtTokuK2 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn2 As ITYP.ClsITY011
    Friend WithEvents txtMse2 As ITYP.ClsITY011
    Friend WithEvents txtDenNO2 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn3 As ITYP.ClsITY011
    Friend WithEvents txtShrH3 As ITYP.ClsITY011
    Friend WithEvents txtShrK3 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn3 As ITYP.ClsITY011
    Friend WithEvents txtSeiT3 As ITYP.ClsITY012
    Friend WithEvents txtSeiK3 As ITYP.ClsITY012
    Friend WithEvents txtKenDT3 As ITYP.ClsITY011
    Friend WithEvents txtTokuK3 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn3 As ITYP.ClsITY011
    Friend WithEvents txtMse3 As ITYP.ClsITY011
    Friend WithEvents txtDenNO3 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn4 As ITYP.ClsITY011
    Friend WithEvents txtShrH4 As ITYP.ClsITY011
    Friend WithEvents txtShrK4 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn4 As ITYP.ClsITY011
    Friend WithEvents txtSeiT4 As ITYP.ClsITY012
    Friend WithEvents txtSeiK4 As ITYP.ClsITY012
    Friend WithEvents txtKenDT4 As ITYP.ClsITY011
    Friend WithEvents txtTokuK4 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn4 As ITYP.ClsITY011
    ''' <summary>
    ''' Rows 11 to 13 repeat the same column set and type pattern as the lower-numbered rows, so a
    ''' change to one row's layout applies to each numbered set.
    ''' </summary>
    Friend WithEvents txtKenDT11 As ITYP.ClsITY011
    Friend WithEvents txtTokuK11 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn11 As ITYP.ClsITY011
    Friend WithEvents txtMse11 As ITYP.ClsITY011
    Friend WithEvents txtDenNO11 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn12 As ITYP.ClsITY011
    Friend WithEvents txtShrH12 As ITYP.ClsITY011
    Friend WithEvents txtShrK12 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn12 As ITYP.ClsITY011
    Friend WithEvents txtSeiT12 As ITYP.ClsITY012
    Friend WithEvents txtSeiK12 As ITYP.ClsITY012
    Friend WithEvents txtKenDT12 As ITYP.ClsITY011
    Friend WithEvents txtTokuK12 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn12 As ITYP.ClsITY011
    Friend WithEvents txtMse12 As ITYP.ClsITY011
    Friend WithEvents txtDenNO12 As ITYP.ClsITY011
    Friend WithEvents txtShrKbn13 As ITYP.ClsITY011
    Friend WithEvents txtShrH13 As ITYP.ClsITY011
    Friend WithEvents txtShrK13 As ITYP.ClsITY012
    Friend WithEvents txtSeiKbn13 As ITYP.ClsITY011
    Friend WithEvents txtSeiT13 As ITYP.ClsITY012
    Friend WithEvents txtSeiK13 As ITYP.ClsITY012
    Friend WithEvents txtKenDT13 As ITYP.ClsITY011
    Friend WithEvents txtTokuK13 As ITYP.ClsITY011
    Friend WithEvents txtDenKbn13 As ITYP.ClsITY011
    Friend WithEvents txtMse13 As ITYP.ClsITY011
    Friend WithEvents txtDenNO13 As ITYP.ClsITY011
    ''' <summary>
    ''' Each total field pairs a label (lblT_) with an input control (txtT_), and every total input
    ''' uses ClsITY012.
    ''' </summary>
    Friend WithEvents txtT_den As ITYP.ClsITY012
    Friend WithEvents lblT_Den As System.Windows.Forms.Label
    Friend WithEvents lblT_Sden As System.Windows.Forms.Label
    Friend WithEvents txtT_Sden As ITYP.ClsITY012
    Friend WithEvents lblT_Tden As System.Windows.Forms.Label
    Friend WithEvents txtT_Tden As ITYP.ClsITY012
    Friend WithEvents lblT_Mden As System.Windows.Forms.Label
    Friend WithEvents txtT_Mden As ITYP.ClsITY012
    Friend WithEvents lblT_SeiTTL As System.Windows.Forms.Label
    Friend WithEvents txtT_SeiTTL As ITYP.ClsITY012
    Friend WithEvents lblT_ShrTTL As System.Windows.Forms.Label
    Friend WithEvents txtT_ShrTTL As ITYP.ClsITY012
    Friend WithEvents lblT_SeiTax As System.Windows.Forms.Label
    Friend WithEvents txtT_SeiTax As ITYP.ClsITY012
    Friend WithEvents lblT_ShrTax As System.Windows.Forms.Label
    Friend WithEvents txtT_ShrTax As ITYP.ClsITY012
    Friend WithEvents lblT_SHRALL As System.Windows.Forms.Label
    ''' <summary>
    ''' txtT_SHRALL is the last total control, and the class part ends here with declarations only.
    ''' </summary>
    Friend WithEvents txtT_SHRALL As ITYP.ClsITY012
End Class
