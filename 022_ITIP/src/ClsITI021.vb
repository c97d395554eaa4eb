' Declares the constants, fields and child controls of a Windows Forms screen that picks search
' criteria from combo boxes and lists detail rows under them; nothing here runs on its own.
' Display labels are paired with one-digit string codes for status, approval and route. Control
' names are also kept as strings, and button positions as integers. The fields hold the screen
' mode, the detail data set and its tables, the paging counters, and one saved value per
' criterion, so an old key and a new key can be compared.
Imports System.Data.SqlClient
Imports ITZP.ClsITZ001.ClsITZ001Z

Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

    '*** 定数定義 *********************************************************************
    Private Const c_INTMAXDETAIL As Integer = 10 '1画面当りの最大表示行数         '<--- 2015.03.
    '----------------------------------------------------------------
    '*** プロセス関連の定数
    Private Const c_STRITIP As String = "ITIP"                      '取引先名コード
    Private Const c_STRITI02 As String = "ITI02"                    'システムコード
    ''' <summary>
    ''' Equal to the class name as a literal string.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsITI021"              '構成名（フォーム名）
    Private Const c_strSep As String = ":"
    Private Const c_strSlash As String = "/"
    ''' <summary>
    ''' Values for intGamenMode: 0 selects search mode and 1 selects edit mode.
    ''' </summary>
    Private Const c_INTKENSAKU As Integer = 0
    Private Const c_INTSYUSEI As Integer = 1        'モードフラグにて使用
    '----------------------------------------------------------------
    '*** キー関連の定数
    Private Const c_INTENTKEY As Integer = 13                       'ENTERキー
    Private Const c_STRITTKSH As String = "ITTKSH"
    Private Const c_STRITTKSM As String = "ITTKSM"
    '↓↓2014/10/07 ADD BEGIN
    Private Const c_STRSSH As String = "SSH"
    '↑↑2014/10/07 ADD END
    Private Const c_INTZERO As Integer = 0                          'ゼロ
    Private Const c_STRFINISH As String = "終了"                    '終了ボタン

    Private Const c_INTCD As Integer = 0
    Private Const c_INTCDNM As Integer = 1
    Private Const c_STRSPACE As String = ""
    ''' <summary>
    ''' Suffixes meaning only, before and after, for qualifying a chosen value in text.
    ''' </summary>
    Private Const c_STRNOMI As String = "のみ"
    Private Const c_STRIZEN As String = "以前"
    Private Const c_STRIKOU As String = "以降"
    '----------------------------------------------------------------
    '2014/10/09 ADD BEGIN
    Private Const c_STRYES As String = "1"          'チェックあり
    ''' <summary>
    ''' Checked state has two string encodings here: '1'/'0', and 'True'/'False', which is what
    ''' Boolean.ToString returns. c_STRON and c_STRCHECK hold the same text, as do c_STROFF and
    ''' c_STRNOCHECK, so a comparison gives the same result whichever name it uses.
    ''' </summary>
    Private Const c_STRNO As String = "0"           'チェックなし
    Private Const c_STRON As String = "True"        'チェックあり
    Private Const c_STROFF As String = "False"      'チェックなし
    Private Const c_STRNOCHECK As String = "False"
    Private Const c_STRCHECK As String = "True"
    '2014/10/09 ADD END
    Private Const c_STRJOUKYO1 As String = "違算有"
    Private Const c_STRJOUKYO2 As String = "差異有"
    Private Const c_STRJOUKYO3 As String = "諸伝票分"
    Private Const c_STRJOUKYO4 As String = "仕入計上無"
    Private Const c_STRJOUKYO5 As String = "一致"

    ''' <summary>
    ''' Stored status codes run from '1' to '5' and are strings, so they are compared as text, not
    ''' as numbers.
    ''' </summary>
    Private Const c_STRJOUKYO1_HANTEI As String = "1"
    Private Const c_STRJOUKYO2_HANTEI As String = "2"
    Private Const c_STRJOUKYO3_HANTEI As String = "3"
    Private Const c_STRJOUKYO4_HANTEI As String = "4"
    Private Const c_STRJOUKYO5_HANTEI As String = "5"

    ''' <summary>
    ''' Approval labels, approved and not yet approved, with no code constants of their own.
    ''' </summary>
    Private Const c_STRSHOUNIN1 As String = "承認済"
    Private Const c_STRSHOUNIN2 As String = "未承認"
    Private Const c_STRROOT2 As String = "ルート2"
    Private Const c_STRROOT3 As String = "ルート3"
    Private Const c_STRROOT4 As String = "ルート4"

    ''' <summary>
    ''' Route codes are the digit at the end of the matching c_STRROOT label, so 'ルート3' maps to '3'.
    ''' Only routes 2 to 4 are declared.
    ''' </summary>
    Private Const c_STRR2 As String = "2"
    Private Const c_STRR3 As String = "3"
    Private Const c_STRR4 As String = "4"
    '----------------------------------------------------------------
    Private Const c_INTCOMMIT As Integer = 0    '確定
    Private Const c_INTCHKALL As Integer = 0    '全選択
    Private Const c_INTCHKCAN As Integer = 1    '選択解除
    Private Const c_INTPRINT As Integer = 2     '印刷
    Private Const c_INTPRE As Integer = 3       'プレビュー

    '*** メッセージ関連の定数
    '----------------------------------------------------------------
    Private Const c_STRMSG As String = "日付の整合性に誤りがあります"
    Private Const c_STRMSG2 As String = "コンボボックスを正しく選択してください"
    '----------------------------------------------------------------
    Private Const c_STRSIMEDT As String = "cboSimeDT"
    Private Const c_STRKAIINSEIKYO As String = "cboKaiin"
    Private Const c_STRNOUHINDTFROM As String = "cboNouhinFrom"
    Private Const c_STRNOUHINDTTO As String = "cboNouhinTo"
    Private Const c_STRJUSHINDT As String = "cboJushinDT"
    Private Const c_STRNOUNYUSAKI As String = "cboNounyu"
    Private Const c_STRKAIINJIGYOCD As String = "cboKaiinJigyo"
    Private Const c_STRJOKYO As String = "cboJokyo"
    Private Const c_STRSHOUNIN As String = "cboShounin"
    Private Const c_STRROOT As String = "cboRoot"
    Private Const c_STRDENNO As String = "cboDenpyoNO"
    Private Const c_STRRENDENNO As String = "cboRengo"
    '*** グローバル宣言 ****************************************************************
    '--- モジュールスコープ領域 ------------------------------------------------------

    Private ITZ99Z As ITZP.ClsITZ99Z    'フレームワーク
    Private ITI099 As ClsITI099         '例外プログラム

    '----------------------------------------------------------------
    Private intGamenMode As Integer     '0:検索 1:修正
    '----------------------------------------------------------------
    Private intStartRow As Integer
    ''' <summary>
    ''' A Boolean flag, so it starts False when the form is created.
    ''' </summary>
    Private blnChange As Boolean

    ''' <summary>
    ''' dsDen is the container for the detail data, and dtDen and dtDenTemp are two separate tables.
    ''' </summary>
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private dtDenTemp As DataTable
    ''' <summary>
    ''' A DataRowCollection is a live view of its table's rows. Once these are set from dtDen and
    ''' dtDenTemp, rows added to or removed from those tables show up through them without being
    ''' assigned again.
    ''' </summary>
    Private drcDen As DataRowCollection
    Private drcDenTemp As DataRowCollection


    ''' <summary>
    ''' These flags are strings, not Booleans, so tests on them compare text and an unset field is
    ''' Nothing.
    ''' </summary>
    Private P_strOnloadFLG As String        '画面の初期表示かチェック
    Private P_strScrollFLG As String        'スクロールボタンを押したか判断

    Private strTime As String
    Public clcLine() As strLine             'ITI013                      '<--- 2015.03.05
    Public clcWKLine() As strLine          'ITI012_Where
    '----------------------------------------------------------------
    Private G_strNEWKEY As String           '違うキーかチェック用
    Private G_strOLDKEY As String           '違うキーかチェック用
    Private G_strSimeDT As String           '締日のコンボボックス内のValue値を新キー変数と比較
    Private G_strKaiin As String            '会員のコンボボックス内のValue値を新キー変数と比較
    Private G_strNouhinFrom As String       '納品日from
    Private G_strNouhinTo As String         '納品日to
    Private G_strJushinDT As String         '受信日
    Private G_strNounyu As String           '納入先のコンボボックス内のValue値を新キー変数と比較
    Private G_strKaiinJigyo As String       '会員事業所のコンボボックス内のValue値を新キー変数と比較
    Private G_strJoukyo As String           '状況0 違算有 1 差異有 2 諸々天律分 3 仕入計上無 4 一致
    Private G_strShounin As String          '承認
    Private G_strRoot As String             'ルート 
    Private G_strDenpyoNO As String        '伝票番号
    Private G_strRengo As String            '連番

    ''' <summary>
    ''' Three separate counters: the overall total, the rows the query returned, and the rows shown
    ''' on the screen. c_INTMAXDETAIL sets 10 rows per screen.
    ''' </summary>
    Private G_intDataCount As Integer       '合計件数
    Private G_intSQLCount As Integer        'データ分取得
    Private G_intDispCount As Integer       '画面表示件数

    ''' <summary>
    ''' Public, so other classes can read or set these directly without going through the form's
    ''' methods.
    ''' </summary>
    Public p_STRUpdateTime As String        '更新時間
    Public G_strHeadBody As String
    Public G_strFLGUPD As String
    '***20150914(追加/更新可能かどうか[20150716追加]) *************************
    Private strSchemaPath As String
    '***20150914(追加/更新可能かどうか[20150716追加]) *************************


    '***** 20150805(追加)
    Private strReportPath As String
    Public tempDR As DataRow
    '***** 20150805(追加)




#Region " コンポーネント デザイナーで生成されたコード "
    ''' <summary>
    ''' Container that holds the form's designer components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents on each control lets event handlers attach to it with Handles clauses.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboNouhinFrom As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimeDT As System.Windows.Forms.Label
    Friend WithEvents lblJushinDT As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo As System.Windows.Forms.Label
    ''' <summary>
    ''' Criteria combo boxes, one per criterion, in the same order as the c_STR name constants
    ''' above.
    ''' </summary>
    Friend WithEvents cboSimeDT As System.Windows.Forms.ComboBox
    Friend WithEvents cboJushinDT As System.Windows.Forms.ComboBox
    Friend WithEvents cboJoukyo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKaiin As System.Windows.Forms.Label
    Friend WithEvents lblNounyu As System.Windows.Forms.Label
    Friend WithEvents lblShounin As System.Windows.Forms.Label
    Friend WithEvents cboKaiin As System.Windows.Forms.ComboBox
    Friend WithEvents cboNounyu As System.Windows.Forms.ComboBox
    Friend WithEvents cboShounin As System.Windows.Forms.ComboBox
    Friend WithEvents lblRoot As System.Windows.Forms.Label
    Friend WithEvents cboRoot As System.Windows.Forms.ComboBox
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigyo As System.Windows.Forms.Label
    Friend WithEvents cboKaiinJigyo As System.Windows.Forms.ComboBox
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblRengo As System.Windows.Forms.Label
    Friend WithEvents cboRengo As System.Windows.Forms.ComboBox
    Friend WithEvents cboDenpyoNO As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhinTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblDenNO As System.Windows.Forms.Label
    Friend WithEvents lblFree As System.Windows.Forms.Label
    Friend WithEvents lblHachuJigCD As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD As System.Windows.Forms.Label
    ''' <summary>
    ''' Labels that head the detail list's columns.
    ''' </summary>
    Friend WithEvents lblSDenTotal As System.Windows.Forms.Label
    Friend WithEvents lblSNouhinDT As System.Windows.Forms.Label
    Friend WithEvents lblMSimeDT As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblMeisai As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    Friend WithEvents lblMShounin As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNM As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO As System.Windows.Forms.Label
    Friend WithEvents lblKDenTotal As System.Windows.Forms.Label
    Friend WithEvents lblKNouhinDT As System.Windows.Forms.Label
    Friend WithEvents lblMRoot As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Detail fields typed ITYP.ClsITY011 and declared WithEvents so handlers can attach to them.
    ''' The suffix 1 ties them to one numbered position, and txtFree8 to txtFree10 carry numbers 8
    ''' to 10.
    ''' </summary>
    Friend WithEvents txtHachuJigCD1 As ITYP.ClsITY011
    Friend WithEvents txtJokyo1 As ITYP.ClsITY011
    Friend WithEvents txtDenNO1 As ITYP.ClsITY011
    Friend WithEvents txtMShounin1 As ITYP.ClsITY011
    ''' <summary>
    ''' The only detail field declared as a standard CheckBox, not as ITYP.ClsITY011.
    ''' </summary>
    Friend WithEvents ChkShounin1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtKaiinJigCD1 As ITYP.ClsITY011
    Friend WithEvents txtHachuSeiCD1 As ITYP.ClsITY011
    Friend WithEvents txtFree8 As ITYP.ClsITY011
    Friend WithEvents txtFree9 As ITYP.ClsITY011
    Friend WithEvents txtFree10 As ITYP.ClsITY011
End Class
