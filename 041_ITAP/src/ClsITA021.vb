' Holds the constants, working state and designer-declared controls of a Windows Forms screen
' whose detail area is sized by c_INTMAXDETAIL at six rows. Controls carry a row suffix, so the
' controls ending in n make up row n. numIrisu, numTanisu, txtFreeA to txtFreeD and ctlSyukkazumi
' exist for rows one to six. numSuryoBF, numSuryoAF and dtpNouhinbi exist only for rows one to
' three, and cboReason only for rows one and two. Module fields hold the shared state: a mode
' integer, the top list row, a change flag, a slip dataset with a main and a temporary table and
' their row collections, and current date-time strings.
Imports ITZP
Imports ITEP
Imports ITBP
Imports ITYP
Imports ITOP

Partial Public Class ClsITA021
	Inherits System.Windows.Forms.Form

	'------------------------------------------------------------------------
	'	定数宣言
	'------------------------------------------------------------------------
	'画面最大表示行数
	Private Const c_INTMAXDETAIL As Integer = 6

	'モジュール記号
	Private Const c_STRMODCONF As String = "CLSITA021"

	''' <summary>
	''' The colon is kept in one constant, so any text built or split with c_strSep uses the same
	''' character.
	''' </summary>
	Private Const c_strSep As String = ":"

	'画面モード
	Private Const c_INTKENSAKU As Integer = 0		' 検索
	Private Const c_INTSYUSEI As Integer = 1		' 修正


	'=======================================================
	'	モジュール変数宣言部
	'=======================================================

	Private ITZ99Z As ClsITZ99Z                  'アセンブリマトリックスクラス
	Private ITA099 As ClsITA099                  '伝票標準クラス

	Private clcDetail As Collection                     '入力クラスの明細格納用コレクション

	''' <summary>
	''' The only mode values declared here are c_INTKENSAKU (0) and c_INTSYUSEI (1).
	''' </summary>
	Private intGamenMode As Integer             '画面の状態変数
	''' <summary>
	''' With c_INTMAXDETAIL at 6, a six-row window that starts at this row covers, for example, rows
	''' 12 through 17 when the start is 12.
	''' </summary>
	Private intStartRow As Integer              'リスト表示の一番上の行を記憶する変数
	Private blnChange As Boolean                '検索条件変更フラグ

	Private dsDen As DataSet                    '伝票用データセット
	Private dtDen As DataTable                  '伝票用データテーブル
	Private dtDenTemp As DataTable              '一時伝票用データテーブル
	''' <summary>
	''' A DataRowCollection is a live view of its table's rows, so once taken from dtDen or
	''' dtDenTemp it shows later adds and removals without being fetched again.
	''' </summary>
	Private drcDen As DataRowCollection         '伝票用データローコレクション
	Private drcDenTemp As DataRowCollection     '一時伝票用データローコレクション
	Private strNow As String                    '現在日時格納用
	Private strNowYMD As String                 '現在日付格納用
	Private blnHAT_CTRL As Boolean              '発注管理システムの導入

#Region " Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Friend WithEvents numSuryoBF3 As ITYP.ClsITY012
	Friend WithEvents numSuryoAF3 As ITYP.ClsITY012
	Friend WithEvents dtpNouhinbi3 As System.Windows.Forms.DateTimePicker
	''' <summary>
	''' There is no cboReason for rows three to six, so code that walks all six rows cannot reach a
	''' reason box for those rows by name.
	''' </summary>
	Friend WithEvents cboReason2 As System.Windows.Forms.ComboBox
	Friend WithEvents numSuryoBF2 As ITYP.ClsITY012
	Friend WithEvents numSuryoAF2 As ITYP.ClsITY012
	Friend WithEvents dtpNouhinbi2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents cboReason1 As System.Windows.Forms.ComboBox
	Friend WithEvents numSuryoBF1 As ITYP.ClsITY012
	Friend WithEvents numSuryoAF1 As ITYP.ClsITY012
	Friend WithEvents lblShoCD As System.Windows.Forms.Label
	Friend WithEvents lblDenGyo As System.Windows.Forms.Label
	Friend WithEvents lblMiseNM As System.Windows.Forms.Label
	Friend WithEvents lblDenNo As System.Windows.Forms.Label
	Friend WithEvents lblMiseCD As System.Windows.Forms.Label
	Friend WithEvents dtpNouhinbi1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblSuryoAF As System.Windows.Forms.Label
	Friend WithEvents lblSuryoBF As System.Windows.Forms.Label
	Friend WithEvents lblGentan As System.Windows.Forms.Label
	Friend WithEvents lblBaitan As System.Windows.Forms.Label
	Friend WithEvents lblShoNM As System.Windows.Forms.Label
	Friend WithEvents lblNouhinbi As System.Windows.Forms.Label
	Friend WithEvents lblReason As System.Windows.Forms.Label
	''' <summary>
	''' numIrisu and numTanisu exist for all six rows and share the ClsITY012 type with the numSuryo
	''' boxes.
	''' </summary>
	Friend WithEvents numIrisu6 As ITYP.ClsITY012
	Friend WithEvents numTanisu6 As ITYP.ClsITY012
	Friend WithEvents numIrisu5 As ITYP.ClsITY012
	Friend WithEvents numTanisu5 As ITYP.ClsITY012
	Friend WithEvents numIrisu4 As ITYP.ClsITY012
	Friend WithEvents numTanisu4 As ITYP.ClsITY012
	Friend WithEvents numIrisu3 As ITYP.ClsITY012
	Friend WithEvents numTanisu3 As ITYP.ClsITY012
	Friend WithEvents numIrisu2 As ITYP.ClsITY012
	Friend WithEvents numTanisu2 As ITYP.ClsITY012
	Friend WithEvents lblIrisu As System.Windows.Forms.Label
	Friend WithEvents lblTanisu As System.Windows.Forms.Label
	Friend WithEvents numIrisu1 As ITYP.ClsITY012
	Friend WithEvents numTanisu1 As ITYP.ClsITY012
	''' <summary>
	''' There are four lettered free boxes per row, A to D, for all six rows, which makes 24
	''' ClsITY011 boxes in all.
	''' </summary>
	Friend WithEvents txtFreeC6 As ITYP.ClsITY011
	Friend WithEvents txtFreeD6 As ITYP.ClsITY011
	Friend WithEvents txtFreeB6 As ITYP.ClsITY011
	Friend WithEvents txtFreeA6 As ITYP.ClsITY011
	Friend WithEvents txtFreeC5 As ITYP.ClsITY011
	Friend WithEvents txtFreeD5 As ITYP.ClsITY011
	Friend WithEvents txtFreeB5 As ITYP.ClsITY011
	Friend WithEvents txtFreeA5 As ITYP.ClsITY011
	Friend WithEvents txtFreeC4 As ITYP.ClsITY011
	Friend WithEvents txtFreeD4 As ITYP.ClsITY011
	Friend WithEvents txtFreeB4 As ITYP.ClsITY011
	Friend WithEvents txtFreeA4 As ITYP.ClsITY011
	Friend WithEvents txtFreeC3 As ITYP.ClsITY011
	Friend WithEvents txtFreeD3 As ITYP.ClsITY011
	Friend WithEvents txtFreeB3 As ITYP.ClsITY011
	Friend WithEvents txtFreeA3 As ITYP.ClsITY011
	Friend WithEvents txtFreeC2 As ITYP.ClsITY011
	Friend WithEvents txtFreeD2 As ITYP.ClsITY011
	Friend WithEvents txtFreeB2 As ITYP.ClsITY011
	Friend WithEvents txtFreeA2 As ITYP.ClsITY011
	Friend WithEvents txtFreeC1 As ITYP.ClsITY011
	Friend WithEvents txtFreeD1 As ITYP.ClsITY011
	Friend WithEvents txtFreeB1 As ITYP.ClsITY011
	Friend WithEvents lblFreeD As System.Windows.Forms.Label
	Friend WithEvents lblFreeC As System.Windows.Forms.Label
	Friend WithEvents lblFreeB As System.Windows.Forms.Label
	Friend WithEvents txtFreeA1 As ITYP.ClsITY011
	Friend WithEvents lblFreeA As System.Windows.Forms.Label
	''' <summary>
	''' There is one PictureBox per detail row, six in all, which matches c_INTMAXDETAIL.
	''' </summary>
	Friend WithEvents ctlSyukkazumi1 As System.Windows.Forms.PictureBox
	Friend WithEvents ctlSyukkazumi2 As System.Windows.Forms.PictureBox
	Friend WithEvents ctlSyukkazumi3 As System.Windows.Forms.PictureBox
	Friend WithEvents ctlSyukkazumi4 As System.Windows.Forms.PictureBox
	Friend WithEvents ctlSyukkazumi5 As System.Windows.Forms.PictureBox
	Friend WithEvents ctlSyukkazumi6 As System.Windows.Forms.PictureBox
	''' <summary>
	''' The Windows Forms ToolBar raises ButtonClick on the toolbar itself, not a Click event on
	''' each button, so button handling goes through that one event.
	''' </summary>
	Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
#End Region

End Class
