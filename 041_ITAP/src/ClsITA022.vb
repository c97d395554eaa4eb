' Declares the constants and private state of a Windows Forms form that handles vouchers made of a
' header and detail lines, with at most six detail lines shown at a time. Voucher header and
' detail data are each held as a DataTable, paired with a second table used for updates and with
' DataRowCollection fields over their rows. A TRI table is held the same way. Entry controls are
' ITYP text boxes (ClsITY011) and numeric boxes (ClsITY012), numbered by detail line. The form
' also holds a ClsITZ99Z and a ClsITA099 object in fields.
Imports System
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing
Imports ITZP
Imports ITOP
Imports ITYP
Imports ITEP
Imports ITBP

Partial Public Class ClsITA022 : Inherits System.Windows.Forms.Form
#Region "CONST領域"
    '/**************************************************************************/
    '/*  【CONST】 : 定数定義                                                  */
    '/*                                                                        */
    '/**************************************************************************/

    Private Const c_INTMAXDETAIL As Integer = 6                     '発注明細一度に明細表示最大数
    Private Const c_STRMODCONF As String = "CLSITA022"              '警告メッセージ用
    ''' <summary>
    ''' A ':' separator plus two indexes, 0 and 1, named for key and data. A value such as "10:ABC"
    ''' split on the separator gives "10" at index 0 and "ABC" at index 1.
    ''' </summary>
    Private Const c_strSep As String = ":"
    Private Const c_INTKEY As Integer = 0
    Private Const c_INTDATA As Integer = 1
#End Region

#Region "Windows フォーム デザイナで生成されたコード "
    Private ITZ99Z As ClsITZ99Z                         '処理区分取得のクラス
    Private ITA099 As ClsITA099                                     '処理継続確認クラス

    Private intGamenMode As Integer                     '画面の処理モード格納
    Private intStartRow As Integer                      '一覧表部分一番上の行を求める

    Private blnChange As Boolean                        '入力内容チェックフラグ

    Private dsDenpyo As DataSet

    ''' <summary>
    ''' Each table field is paired with a row-collection field. DataTable.Rows returns the
    ''' collection belonging to that particular table, so when a table field is replaced, its
    ''' row-collection field must be reassigned as well. Otherwise it keeps reading the old table's
    ''' rows.
    ''' </summary>
    Private dtDNH As DataTable                          '伝票ヘッダーデータテーブル
    Private dtDNM As DataTable                          '伝票明細データテーブル
    Private dtDNHTemp As DataTable                      '伝票ヘッダー更新用データテーブル
    Private dtDNMTemp As DataTable                      '伝票明細更新用データテーブル
    ''' <summary>
    ''' These four collections are only as current as the last assignment from their tables. Assign
    ''' them right after the matching table is loaded or rebuilt, before any loop over rows.
    ''' </summary>
    Private drcDNH As DataRowCollection                 '伝票ヘッダーデータテーブル行コレクション
    Private drcDNM As DataRowCollection                 '伝票明細データテーブル行コレクション
    Private drcDNHTemp As DataRowCollection             '伝票ヘッダー更新用データテーブル行コレクション
    Private drcDNMTemp As DataRowCollection             '伝票明細更新用データテーブル行コレクション

    Private strDNH_TRI_NM1 As String
    Private strDNH_TRI_NM2 As String
    Private strDNH_TRI_NM3 As String
    Private strNow As String
    Private strNowYMD As String

    ''' <summary>
    ''' The TRI data uses the same pairing as the voucher tables: a loaded table, an update table
    ''' and a row collection over each. Each row collection follows the table it was read from.
    ''' </summary>
    Private dtTRI As DataTable
    Private dtTRITemp As DataTable
    Private drcTRI As DataRowCollection
    Private drcTRITemp As DataRowCollection

    Private strTA_KBN As String                         '取引区分
    ''' <summary>
    ''' This is a plain Integer, so nothing in the type limits it to the three documented states 0,
    ''' 1 and 2. Any other value falls outside every listed meaning.
    ''' </summary>
    Private intUP_FLG As Integer                        '更新フラグ 0:更新
                                                        '            1:日付エラー
                                                        '            2:日付関連チェック済

    Friend WithEvents lblCoopnet As System.Windows.Forms.Label

    ' 発注管理をする/しないフラグ

#Region "｢インポート"
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpDen As System.Windows.Forms.GroupBox
    Friend WithEvents lblTani As System.Windows.Forms.Label
    Friend WithEvents lblIrisu As System.Windows.Forms.Label
    Friend WithEvents lblFreeA As System.Windows.Forms.Label
    Friend WithEvents lblShoCD As System.Windows.Forms.Label
    Friend WithEvents lblBaikin As System.Windows.Forms.Label
    Friend WithEvents lblBaitan As System.Windows.Forms.Label
    Friend WithEvents lblGenkin As System.Windows.Forms.Label
    Friend WithEvents lblGentan As System.Windows.Forms.Label
    Friend WithEvents lblSuryo As System.Windows.Forms.Label
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents lblSuryoSum As System.Windows.Forms.Label
    Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
    Friend WithEvents lblBaikinSum As System.Windows.Forms.Label
    ''' <summary>
    ''' Detail controls carry a suffix from 1 to 6, the same count as c_INTMAXDETAIL. Fields that
    ''' share a suffix, such as numSuryo3 and numGenkin3, make up one detail line.
    ''' </summary>
    Friend WithEvents txtFreeA5 As ITYP.ClsITY011
    Friend WithEvents txtFreeA6 As ITYP.ClsITY011
    Friend WithEvents txtTani4 As ITYP.ClsITY011
    Friend WithEvents txtFreeA4 As ITYP.ClsITY011
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents txtFreeA3 As ITYP.ClsITY011
    Friend WithEvents txtTani2 As ITYP.ClsITY011
    Friend WithEvents txtFreeA2 As ITYP.ClsITY011
    Friend WithEvents txtTani1 As ITYP.ClsITY011
    Friend WithEvents txtFreeA1 As ITYP.ClsITY011
    Friend WithEvents numIrisu1 As ITYP.ClsITY012
    Friend WithEvents numIrisu2 As ITYP.ClsITY012
    Friend WithEvents numIrisu3 As ITYP.ClsITY012
    Friend WithEvents numIrisu4 As ITYP.ClsITY012
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    Friend WithEvents numBaikin5 As ITYP.ClsITY012
    Friend WithEvents numGenkin5 As ITYP.ClsITY012
    Friend WithEvents numBaitan5 As ITYP.ClsITY012
    Friend WithEvents numGentan5 As ITYP.ClsITY012
    Friend WithEvents numSuryo5 As ITYP.ClsITY012
    Friend WithEvents numTanisu5 As ITYP.ClsITY012
    Friend WithEvents txtTani5 As ITYP.ClsITY011
    Friend WithEvents numGenkin6 As ITYP.ClsITY012
    Friend WithEvents numBaitan6 As ITYP.ClsITY012
    Friend WithEvents numGentan6 As ITYP.ClsITY012
    Friend WithEvents numSuryo6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents txtTani6 As ITYP.ClsITY011
    Friend WithEvents numBaikin4 As ITYP.ClsITY012
    Friend WithEvents numGenkin4 As ITYP.ClsITY012
    Friend WithEvents numBaitan4 As ITYP.ClsITY012
    Friend WithEvents numGentan4 As ITYP.ClsITY012
    Friend WithEvents numSuryo4 As ITYP.ClsITY012
    Friend WithEvents numTanisu4 As ITYP.ClsITY012
    Friend WithEvents numBaikin3 As ITYP.ClsITY012
    Friend WithEvents numGenkin3 As ITYP.ClsITY012
    Friend WithEvents numBaitan3 As ITYP.ClsITY012
    Friend WithEvents numGentan3 As ITYP.ClsITY012
    Friend WithEvents numSuryo3 As ITYP.ClsITY012
    Friend WithEvents numTanisu3 As ITYP.ClsITY012
    Friend WithEvents numBaikin2 As ITYP.ClsITY012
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
    ''' <summary>
    ''' These are total boxes for the quantity and genkin columns, separate from the per-line boxes
    ''' above. A total is a single field, not one per suffix.
    ''' </summary>
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
#End Region

#End Region

End Class
