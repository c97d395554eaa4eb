' Declares the fields of a Windows Forms form used to correct delivery slips: constants, shared
' helper objects, editing state, and an in-memory dataset with header, detail and product-name
' tables. Each of the three tables has a parallel "Temp" table, and each table has a
' row-collection field beside it. Most of the file is the designer section, which lists the header
' controls and one set of detail-row controls. With Option Strict Off, late binding and implicit
' narrowing conversions are allowed throughout the class, so type errors in assignments show up at
' run time rather than at compile time.
Option Strict Off
Option Explicit On

Partial Public Class ClsPRISATRO061
	Inherits System.Windows.Forms.Form
    '*------------------------------------------------------------------
    '*
    '*機能：伝票修正（プライマリー地区用）
    '*
    '*------------------------------------------------------------------

    Private Const c_INTMAXDETAIL As Integer = 6         '画面表示行数
    ''' <summary>
    ''' Holds the same text as the class name.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsPRISATRO061"     'モジュール名
    ''' <summary>
    ''' A single colon character kept as a named separator, so any code that joins or splits text on
    ''' it uses one definition.
    ''' </summary>
    Private Const c_strSep As String = ":"

    ''' <summary>
    ''' The string "1" represents the redisplay case.
    ''' </summary>
    Private Const c_strSAI As String = "1"       '再表示
    'ククリ小分け名（ICCHI ICの一致マーク）20130807 表示変更対応
    Private Const c_strICCHI As String = "0"

    ''' <summary>
    ''' Column positions for key, data and reference send-code items are 0, 1 and 2; the declaration
    ''' order here differs from the numeric order.
    ''' </summary>
    Private Const c_INTKEY As Integer = 0               'キー項目
    Private Const c_INTKEY2 As Integer = 2              '参照送信コード項目
    Private Const c_INTDATA As Integer = 1              'データ項目

    '共通部品
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Helper object typed as a sibling class of this form; the field stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private PRISATRO099 As ClsPRISATRO099
	
    '共通クラス
	
    'データセット
    Private intGamenMode As Integer                     '編集モード（0:編集 1:編集中）
    ''' <summary>
    ''' In VB.NET the single As Integer clause applies to every name in the list, so all four fields
    ''' are Integer and start at 0.
    ''' </summary>
    Private intStartRow, intDataPos, intDataPos_T, intDataMax As Integer          'データ数
    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Private blnChange As Boolean
    Private blnEdit As Boolean                          '変更可能フラグ ClsPRISATRO062S.vb20130905

    'データセット
    Private dsDenpyo As System.Data.DataSet             'データセット
    ''' <summary>
    ''' The header, detail and product-name tables belong together as one slip's data.
    ''' </summary>
    Private dtSSH As DataTable                          'ヘッダーデータテーブル
    Private dtSSM As DataTable                          '明細データテーブル
    Private dtSSS As DataTable                          '商品名データテーブル
    ''' <summary>
    ''' Each Temp table mirrors the type of the main table above it, so the two sets can be held
    ''' side by side.
    ''' </summary>
    Private dtSSHTemp As DataTable                      'ヘッダーデータテーブル
    Private dtSSMTemp As DataTable                      '明細データテーブル
    Private dtSSSTemp As DataTable                      '商品名データテーブル
    ''' <summary>
    ''' A DataRowCollection stays tied to the table it came from, so if a table field is replaced,
    ''' its collection field must be reassigned or it will still point at the old rows.
    ''' </summary>
    Private drcSSH As DataRowCollection                 'ヘッダーテーブルのレコードコレクション
    Private drcSSM As DataRowCollection                 '明細テーブルのレコードコレクション
    Private drcSSS As DataRowCollection                 '商品名テーブルのレコードコレクション
    Private drcSSHTemp As DataRowCollection             'ヘッダーテーブルのレコードコレクション
    Private drcSSMTemp As DataRowCollection             '明細テーブルのレコードコレクション
    Private drcSSSTemp As DataRowCollection             '商品名テーブルのレコードコレクション

    '20130805 ClsPRISATRO062S.VB
    Private strSSH_TRI_NM1 As String                    '取引先名1
    ''' <summary>
    ''' The second and third partner-name parts are kept as separate strings rather than one joined
    ''' value.
    ''' </summary>
    Private strSSH_TRI_NM2 As String                    '取引先名2
    Private strSSH_TRI_NM3 As String                    '取引先名3

    '20130802 コンテナ検索変更
    Private strNow As String                            '現在処理している画面
    ''' <summary>
    ''' Stored as Double, so amounts follow binary floating-point rounding rather than exact decimal
    ''' arithmetic.
    ''' </summary>
    Private dblNGK As Double                            '金額
    ''' <summary>
    ''' Starts at 0 like the other Integer fields.
    ''' </summary>
    Private intIdx As Integer                           'ｲﾝﾃﾞｯｸｽ

#Region "Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' Container the designer uses to track components that must be disposed with the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ctlPanel As System.Windows.Forms.Panel
	Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
	Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
	Friend WithEvents grpDen As System.Windows.Forms.GroupBox
	Friend WithEvents lblTani As System.Windows.Forms.Label
	Friend WithEvents lblIrisu As System.Windows.Forms.Label
	Friend WithEvents lblGentan As System.Windows.Forms.Label
	Friend WithEvents lblSuryo As System.Windows.Forms.Label
	Friend WithEvents lblLine As System.Windows.Forms.Label
	''' <summary>
	''' The fields ending in 1 make up one detail line; c_INTMAXDETAIL sets six lines per screen.
	''' </summary>
	Friend WithEvents txtTani1 As ITYP.ClsITY011
	Friend WithEvents numIrisu1 As ITYP.ClsITY012
	Friend WithEvents numGentan1 As ITYP.ClsITY012
	Friend WithEvents numSuryo1 As ITYP.ClsITY012
	Friend WithEvents txtLine1 As ITYP.ClsITY011
	Friend WithEvents numSuryoBF1 As ITYP.ClsITY012
	Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
	Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
	Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
	Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents cboDen As System.Windows.Forms.ComboBox
    Friend WithEvents lblDen As System.Windows.Forms.Label
    Friend WithEvents lblReason As System.Windows.Forms.Label
	Friend WithEvents lblSuryoBF As System.Windows.Forms.Label
	''' <summary>
	''' The exit button sits on its own toolbar, separate from ctlToolBar.
	''' </summary>
	Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
	Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboRenDen As System.Windows.Forms.ComboBox
    Friend WithEvents cboKJigyou As System.Windows.Forms.ComboBox
    Friend WithEvents lblKJigyou As System.Windows.Forms.Label
    Friend WithEvents cboNounyu As System.Windows.Forms.ComboBox
    Friend WithEvents lblNounyu As System.Windows.Forms.Label
    Friend WithEvents txtRenDen As ITYP.ClsITY011
    Friend WithEvents lblFree1 As System.Windows.Forms.Label
    Friend WithEvents lblRenrakusaki As System.Windows.Forms.Label
    Friend WithEvents lblKaiinjigyo As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblOkurijyo As System.Windows.Forms.Label
    Friend WithEvents lblUnsoten As System.Windows.Forms.Label
    Friend WithEvents lblBMessage As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCD As ITYP.ClsITY011
    Friend WithEvents txtMise As ITYP.ClsITY011
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents txtRenrakusaki As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD As ITYP.ClsITY011
    Friend WithEvents txtHattyubi As ITYP.ClsITY011
    Friend WithEvents lblMise As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCD As System.Windows.Forms.Label
    Friend WithEvents txtOkurijyo As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo As ITYP.ClsITY011
    Friend WithEvents lblSyukabi As System.Windows.Forms.Label
    Friend WithEvents lblHattyubi As System.Windows.Forms.Label
    Friend WithEvents lblNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblSNouhinbi As System.Windows.Forms.Label
    Friend WithEvents lblKSeikyoCD As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNM As System.Windows.Forms.Label
    Friend WithEvents lblKSeikyoNM As System.Windows.Forms.Label
    Friend WithEvents txtSNouhinbi As ITYP.ClsITY011
    Friend WithEvents txtStatus As ITYP.ClsITY011
    Friend WithEvents txtBMessage As ITYP.ClsITY011
    Friend WithEvents txtShoCD1 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD1 As ITYP.ClsITY011
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents numTanisu1 As ITYP.ClsITY012
    Friend WithEvents lblShoCD As System.Windows.Forms.Label
    Friend WithEvents lblNaibuCD As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared with the same type as the text fields, despite its num prefix.
    ''' </summary>
    Friend WithEvents numFreeB1 As ITYP.ClsITY011
#End Region
End Class
