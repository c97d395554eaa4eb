' Declares the constants, working state and control fields of the form ClsITA063, which inherits
' System.Windows.Forms.Form. The state comes in groups: a DataSet with four DataTable fields, each
' shadowed by a DataRowCollection field; a Collection buffer with display counters and flags for
' the detail rows; and a second DataSet, DataTable and row-collection trio. Each control field is
' Friend and WithEvents. The controls mix ITYP.ClsITY012 and ITYP.ClsITY011 fields with standard
' Windows Forms controls such as a combo box, a date picker, labels, two toolbars and a scroll
' bar.
Imports ITZP.ClsITZ99Z
Imports ITEP
Imports System.Drawing.Printing
Imports System.ComponentModel

''' <summary>
''' ClsITA063のPart1
''' </summary>
''' <remarks></remarks>
Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region " 定数宣言 "

    '表示上の最大行数
    Private c_INTMAXDETAIL As Integer

    ' +++@Block区分
    ' 機能ID
    Private Const c_STRFUNCCONF As String = "ITA06"
    Private Const c_strSep As String = ":"

    ' VERSION
    '----------------------------+-----------------------------------------------------------------------+
    '   変更日     VERSION UP NO   変    更    内    容
    '----------------------------+-----------------------------------------------------------------------+
    '   2005/09/27   1.00         新規作成
    '----------------------------+-----------------------------------------------------------------------+
    Private Const c_INTKEY As Integer = 0
    ''' <summary>
    ''' With c_INTKEY at 0, this gives two consecutive indexes 0 and 1, so a two-slot structure can
    ''' keep a key in slot 0 and its data in slot 1.
    ''' </summary>
    Private Const c_INTDATA As Integer = 1

    '//2014/08/21   追加 START  ================================================================================
    '新規、修正、削除処理区分
    Private Const c_INTSINKI As Integer = 0
    ''' <summary>
    ''' The three codes 0, 1 and 2 are distinct, so one Integer compared against them selects
    ''' exactly one of the new, modify and delete paths.
    ''' </summary>
    Private Const c_INTSYUSEI As Integer = 1
    Private Const c_INTSAKUJYO As Integer = 2
    '//2014/08/21   追加 E N D  ================================================================================

#End Region

#Region " 変数宣言 "

    '-----------------------------------------------------------------------------------------------
    ' 共通クラス
    '-----------------------------------------------------------------------------------------------
    Private bln_CheckDigit As Boolean         ' チェックデジット存在フラグ

    '-----------------------------------------------------------------------------------------------
    ' IT共通定義体
    '-----------------------------------------------------------------------------------------------
    '2012/03/16 T.絞込み対応 START <--
    Private ITZ99Z As ITZP.ClsITZ99Z
    '2012/03/16 T.絞込み対応 END -->
    ' +++@Block区分
    Private ITA099 As ClsITA099        'ITA099クラス（業者コード絞込用）

    '-----------------------------------------------------------------------------------------------
    ' 電票オブジェクト定義
    '-----------------------------------------------------------------------------------------------
    'データ格納バッファ
    Private clcDetail As Collection
    '画面表示行数
    Private intGamenMode As Integer
    '画面モード
    Private intKinouMode As Integer
    '画面明細行の現在の表示開始行
    Private intStartRow As Integer
    '自動採番フラグ
    Private blnAutoNumber As Boolean
    '画面が更新されたかどうか
    Private blnChange As Boolean

    '-----------------------------------------------------------------------------------------------
    ' データテーブル定義
    '-----------------------------------------------------------------------------------------------
    '    DataSet（Denpyo)
    Private dsDenpyo As DataSet

    '   DataTable（Header)
    Private dtDNH As DataTable          '更新用テーブル
    ''' <summary>
    ''' dtDNH and dtDNM form the update pair, and dtDNHTemp and dtDNMTemp form a work pair with the
    ''' same naming.
    ''' </summary>
    Private dtDNM As DataTable          '更新用テーブル
    Private dtDNHTemp As DataTable      '作業用テーブル
    Private dtDNMTemp As DataTable      '作業用テーブル

    ''' <summary>
    ''' Each DataRowCollection field pairs by name with a DataTable field; one taken from a table's
    ''' Rows property stays tied to that table, so rows added or removed there show up here, but
    ''' replacing the DataTable field with a new table leaves this field on the old rows until it is
    ''' set again.
    ''' </summary>
    Private drcDNH As DataRowCollection
    Private drcDNM As DataRowCollection
    Private drcDNHTemp As DataRowCollection
    Private drcDNMTemp As DataRowCollection

    Private intMaxRows As Integer

    ' +++@Block区分
    '伝票−分類コード（発注）
    Private intBunruiCheck As Integer

    '伝票ヘッダー−取引区分（発注）
    Private strDNH_DAT_KBN As String
    '伝票ヘッダー−取引先名称１（発注）
    Private strDNH_TRI_NM1 As String
    '伝票ヘッダー−取引先名称２（発注）
    Private strDNH_TRI_NM2 As String
    '伝票ヘッダー−取引先名称３（発注）
    Private strDNH_TRI_NM3 As String
    '伝票ヘッダー−取引先名称カナ（発注）
    Private strDNH_TRI_KANA As String

    '取引先マスタ−登録時ファイル情報Ａ（発注）
    Private strTRI_FIL_CHA1 As String
    '取引先マスタ−登録時ファイル情報Ｂ（発注）
    Private strTRI_FIL_CHA2 As String

    ''' <summary>
    ''' Both String fields are Nothing until assigned, so reading them first gets Nothing rather
    ''' than a time value.
    ''' </summary>
    Private strNow As String
    Private strNowYMD As String

    ''' <summary>
    ''' Repeats the DataSet, DataTable and DataRowCollection pattern of dsDenpyo, so the same rule
    ''' holds: the collection follows whichever table it was taken from.
    ''' </summary>
    Private dsSeiKyo As DataSet
    Private dtSeiKyo As DataTable
    Private drcSeikyo As DataRowCollection

#End Region

#Region " コンポーネント定義 "

    ''' <summary>
    ''' In the Windows Forms designer pattern this container collects non-visual components, such as
    ''' an ImageList, so they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field moves its Handles-bound event handlers from the old control
    ''' to the new one.
    ''' </summary>
    Friend WithEvents numGenkin2 As ITYP.ClsITY012
    Friend WithEvents numBaitan2 As ITYP.ClsITY012
    Friend WithEvents numGentan2 As ITYP.ClsITY012
    Friend WithEvents numSuryo2 As ITYP.ClsITY012
    Friend WithEvents numTanisu2 As ITYP.ClsITY012
    Friend WithEvents numBaikin1 As ITYP.ClsITY012
    Friend WithEvents numGenkin1 As ITYP.ClsITY012
    Friend WithEvents numBaitan1 As ITYP.ClsITY012
    Friend WithEvents numGentan1 As ITYP.ClsITY012
    Friend WithEvents numSuryo1 As ITYP.ClsITY012
    Friend WithEvents numTanisu1 As ITYP.ClsITY012
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
    Friend WithEvents numBaikinSum As ITYP.ClsITY012
    Friend WithEvents txtLine5 As ITYP.ClsITY011
    Friend WithEvents numBaikin6 As ITYP.ClsITY012
    Friend WithEvents txtLine6 As ITYP.ClsITY011
    Friend WithEvents txtLine4 As ITYP.ClsITY011
    Friend WithEvents txtLine3 As ITYP.ClsITY011
    Friend WithEvents txtLine2 As ITYP.ClsITY011
    Friend WithEvents txtLine1 As ITYP.ClsITY011
    Friend WithEvents cboMise As System.Windows.Forms.ComboBox
    Friend WithEvents dtpNouhinbi As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHattyubi As System.Windows.Forms.Label
    Friend WithEvents lblFree2 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblFree4 As System.Windows.Forms.Label
    Friend WithEvents lblFree3 As System.Windows.Forms.Label
    Friend WithEvents lblFree1 As System.Windows.Forms.Label
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents lblFreeF As System.Windows.Forms.Label
    Friend WithEvents lblFreeC As System.Windows.Forms.Label
    Friend WithEvents lblFreeB As System.Windows.Forms.Label
    ''' <summary>
    ''' numFreeF and numFreeG each run 1 through 6, as do txtFreeB, txtFreeC and txtLine, so a
    ''' per-line loop over these groups has six slots.
    ''' </summary>
    Friend WithEvents numFreeF1 As ITYP.ClsITY012
    Friend WithEvents numFreeG1 As ITYP.ClsITY012
    Friend WithEvents numFreeG2 As ITYP.ClsITY012
    Friend WithEvents numFreeF2 As ITYP.ClsITY012
    Friend WithEvents numFreeG3 As ITYP.ClsITY012
    Friend WithEvents numFreeF3 As ITYP.ClsITY012
    Friend WithEvents numFreeG4 As ITYP.ClsITY012
    Friend WithEvents numFreeF4 As ITYP.ClsITY012
    Friend WithEvents numFreeG5 As ITYP.ClsITY012
    Friend WithEvents numFreeF5 As ITYP.ClsITY012
    Friend WithEvents numFreeG6 As ITYP.ClsITY012
    Friend WithEvents numFreeF6 As ITYP.ClsITY012
    Friend WithEvents lblFreeG As System.Windows.Forms.Label
    Friend WithEvents txtFreeC5 As ITYP.ClsITY011
    Friend WithEvents txtFreeB5 As ITYP.ClsITY011
    Friend WithEvents txtFreeC6 As ITYP.ClsITY011
    Friend WithEvents txtFreeB6 As ITYP.ClsITY011
    Friend WithEvents txtFreeC4 As ITYP.ClsITY011
    Friend WithEvents txtFreeB4 As ITYP.ClsITY011
    Friend WithEvents txtFreeC3 As ITYP.ClsITY011
    Friend WithEvents txtFreeB3 As ITYP.ClsITY011
    Friend WithEvents txtFreeC2 As ITYP.ClsITY011
    Friend WithEvents txtFreeB2 As ITYP.ClsITY011
    Friend WithEvents txtFreeC1 As ITYP.ClsITY011
    Friend WithEvents txtFreeB1 As ITYP.ClsITY011
    Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A ToolBar reports clicks through one ButtonClick event whose argument names the button
    ''' pressed, so a handler tells buttons apart by comparing against fields such as this one.
    ''' </summary>
    Friend WithEvents tbbDenhakkou As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Through user scrolling a VScrollBar reaches at most Maximum - LargeChange + 1: with Maximum
    ''' 9 and LargeChange 6 the highest Value is 4, which matters when Value is read as a first
    ''' visible row.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents lblMode As System.Windows.Forms.Label
    ''' <summary>
    ''' A second ToolBar with its own button, so its ButtonClick event is raised apart from the one
    ''' on ctlToolBar.
    ''' </summary>
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblSEI_TRI_CD As System.Windows.Forms.Label

#End Region

End Class
