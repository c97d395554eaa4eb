' Holds the state and row controls of a Windows Forms screen that shows slip lines eight rows at a
' time. Each row is a set of labels and a check box that share a numeric suffix. Query results
' pass through a DataSet, two DataTables and their row collections, while the strLine arrays keep
' the shown lines and a set-aside copy. String fields keep the current filter values, the screen
' mode and the previous and new keys. Constants fix the row count, the mode numbers, the Enter key
' code and the status labels with their codes.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form


#Region "プロパティ(や変数) ******************************************************************"

    Private ITZ99Z As ITZP.ClsITZ99Z            'ITZ99Zクラス作成(変更可能)
    Private PRISATRO099 As ClsPRISATRO099                 'PRISATRO099クラス作成(変更可能)

    Private intMaxRow As Integer                'スクロールバー設定
    Private intStartRow As Integer              'スクロールバー設定

    ''' <summary>
    ''' Because this is held as a String and not a DateTime, any comparison against it is textual
    ''' and only works if both sides use the same format.
    ''' </summary>
    Private p_STRUpdateTime As String           '更新日時保持変数
    ''' <summary>
    ''' Being strings, the old and new keys can only show a change if both are built from the same
    ''' fields in the same order and format.
    ''' </summary>
    Private G_strNEWKEY As String               '新しいキーを保持  キーが変わったかの判断に使用
    ''' <summary>
    ''' VB's = operator treats Nothing as an empty string, so an unset key and a blank key compare
    ''' equal and show no change.
    ''' </summary>
    Private G_strOLDKEY As String               '古いキーを保持    キーが変わったかの判断に使用
    ''' <summary>
    ''' Search and edit are numbered by c_INTKENSAKU (0) and c_INTSYUSEI (1).
    ''' </summary>
    Private G_strFLGMODE As String              '検索か修正かのモード判定に使用
    Private G_strFLGUNCHANGE As String          '変更してよいかの確認フラグ
    ''' <summary>
    ''' These eight share their suffixes with the eight filter combo boxes, cboShukaDT through
    ''' cboRenDenNO.
    ''' </summary>
    Private G_strShukaDT As String
    Private G_strKaiinSeikyo As String
    Private G_strNouhinDT As String
    Private G_strDenNO As String
    Private G_strJoukyo As String
    Private G_strNounyusaki As String
    Private G_strKaiinJigCD As String
    Private G_strRenDenNO As String
    ''' <summary>
    ''' Integer fields start at 0, so a count read before any assignment reads as zero rows.
    ''' </summary>
    Private G_intSQLCount As Integer
    Private G_intDataCount As Integer
    Private G_intDispCount As Integer

    ''' <summary>
    ''' dtDen and dtDenTemp are separate tables, and each has its own row collection in drcDen and
    ''' drcDenTemp.
    ''' </summary>
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private dtDenTemp As DataTable
    ''' <summary>
    ''' A DataRowCollection stays tied to the table it came from, so if dtDen or dtDenTemp is
    ''' replaced by a new table, its collection must be fetched again or it keeps pointing at the
    ''' old rows.
    ''' </summary>
    Private drcDen As DataRowCollection
    Private drcDenTemp As DataRowCollection

    ' 定数宣言 *****************************************************************************
    Private Const c_INTMAXDETAIL As Integer = 8         '詳細行数
    Private Const c_MAX_DISP_LN As Integer = 8          '明細表示行数 (chkUPD1-8)
    Private Const c_MODE_NON As Integer = 0             '検索モード (G_intGamen.Idou: 一覧は使えない)
    Private Const c_STRITIP As String = "ITCP"          '自企業名
    Private Const c_STRITI02 As String = "PRISATRO02"        '連携企業名
    ''' <summary>
    ''' This value is the same as the class's own name.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsPRISATRO012"  '本処理名
    Private Const c_strSep As String = ":"
    Private Const c_strSlash As String = "/"
    ''' <summary>
    ''' c_INTKENSAKU has the same value 0 as c_MODE_NON. Because G_strFLGMODE is a String, comparing
    ''' it with these Integer constants needs a String–Integer conversion; for example, "1" matches
    ''' c_INTSYUSEI.
    ''' </summary>
    Private Const c_INTKENSAKU As Integer = 0
    Private Const c_INTSYUSEI As Integer = 1
    ''' <summary>
    ''' 13 is the carriage-return character code, which the Enter key produces in a KeyPress event.
    ''' </summary>
    Private Const c_INTENTKEY As Integer = 13

    ''' <summary>
    ''' The two status labels and the two codes below are pairs: 未確定 goes with "0" and 確定済 with "1".
    ''' Change a label and its code together.
    ''' </summary>
    Private Const c_strMikakutei As String = "未確定"
    Private Const c_strKakutei As String = "確定済"
    Private Const c_strMikakuteiCD As String = "0"
    Private Const c_strKakuteiCD As String = "1"
    Private Const c_strOK As String = "OK"
    Private Const c_strCANCEL As String = "CANCEL"
    Private Const c_STRDSH As String = "DSH"


    ''' <summary>
    ''' Both arrays are Nothing until they are sized with ReDim, so calling UBound on them or
    ''' reading their Length before that throws.
    ''' </summary>
    Private clcLine() As strLine                '納品伝票行
    ''' <summary>
    ''' Because this array is separate from clcLine, lines set aside here are not lost when the
    ''' shown lines are rewritten.
    ''' </summary>
    Private clcWKLine() As strLine              '変更伝票行待避用
#End Region

#Region "宣言(Windows)"

    ''' <summary>
    ''' Designer container for non-visual components such as ctlImageList; it is released when the
    ''' form is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls with the same suffix make up one row; for example, chkUPD3, lblDenNO3, lblRenDenNO3
    ''' and lblKaiinSeiNM3 together form row 3.
    ''' </summary>
    Friend WithEvents lblShukaDT8 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT8 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to these fields, and assigning a new control
    ''' to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents chkUPD2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUPD8 As System.Windows.Forms.CheckBox
    Friend WithEvents lblDenNO2 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO3 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO4 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO5 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO6 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO7 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO8 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO3 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO4 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO5 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO6 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO7 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Within a group, declaration order is not row order: row 2 here comes after row 8, so nothing
    ''' should rely on position.
    ''' </summary>
    Friend WithEvents lblRenDenNO2 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM2 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM3 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM4 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM5 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM6 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM7 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM8 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM2 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM3 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM4 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM5 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM6 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM7 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM8 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD4 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD3 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD2 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD5 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD6 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD7 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD8 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD3 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD4 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD5 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD6 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD7 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD8 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD2 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD4 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD3 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD2 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD5 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD6 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD7 As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD8 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD4 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD3 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD2 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD5 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD6 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD7 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like every control field here, this one is Friend, so code anywhere in the same assembly can
    ''' reach it.
    ''' </summary>
    Friend WithEvents lblJoukyo2 As System.Windows.Forms.Label
#End Region

End Class
