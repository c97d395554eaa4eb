' Declares the fields of a Windows Forms form whose declarations are split over partial class
' files. They include fixed codes for a function name, a colon separator and the mode values 0, 1
' and 2. Each DataTable field is paired with a work table, and each table has its own
' DataRowCollection. There are also header string fields and the controls the form designer
' creates. The detail controls follow a naming pattern in which the trailing digit 1 to 6 groups a
' combo box, ClsITY011 text boxes and ClsITY012 numeric boxes into one numbered row.
Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    '*------------------------------------------------------------------------------*
    '*                                                                              * 
    '*  機能      ：出荷指示入力メニュー                                            *
    '*                                                                              * 
    '*      変更（YYYY/MM/DD)        内容                                          *
    '*      2009/10/27               御発注日欄見出し変更                          *
    '       2010/03/17               経理仕様対応                                  *
    '*------------------------------------------------------------------------------*

#Region "定数"

    ''' <summary>
    ''' 機能名
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_STRFUNCCONF As String = "ITA06"

    ''' <summary>
    ''' セパレータ(:)
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_strSep As String = ":"

    ''' <summary>
    ''' Keyデータ種類
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_INTKEY As Integer = 0

    ''' <summary>
    ''' 制御データ種類
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_INTDATA As Integer = 1

    ''' <summary>
    ''' 新規モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_INTSINKI As Integer = 0

    ''' <summary>
    ''' 修正モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_INTSYUSEI As Integer = 1

    ''' <summary>
    ''' 削除モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_INTSAKUJYO As Integer = 2

#End Region

#Region "変数"

    ''' <summary>
    ''' クラスインスタンス（ITZ99Z)
    ''' </summary>
    ''' <remarks></remarks>
    Private ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' クラスインスタンス(ITA099)
    ''' </summary>
    ''' <remarks></remarks>
    Private ITA099 As ClsITA099

    ''' <summary>
    ''' 画面モード
    ''' </summary>
    ''' <remarks></remarks>
    Private intGamenMode As Integer

    ''' <summary>
    ''' 機能モード
    ''' </summary>
    ''' <remarks></remarks>
    Private intKinouMode As Integer

    ''' <summary>
    ''' 開始行数
    ''' </summary>
    ''' <remarks></remarks>
    Private intStartRow As Integer

    ''' <summary>
    ''' 自動採番用フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private blnAutoNumber As Boolean

    ''' <summary>
    ''' 変更フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private blnChange As Boolean

    ''' <summary>
    ''' 出荷指示ヘッダテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtDNH As DataTable

    ''' <summary>
    ''' 出荷指示明細テーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtDNM As DataTable

    ''' <summary>
    ''' 出荷指示ヘッダワークテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtDNHTemp As DataTable

    ''' <summary>
    ''' 出荷指示明細ワークテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtDNMTemp As DataTable

    ''' <summary>
    ''' 出荷指示行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcDNH As DataRowCollection

    ''' <summary>
    ''' 出荷指示明細行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcDNM As DataRowCollection

    ''' <summary>
    ''' 出荷指示ヘッダワーク行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcDNHTemp As DataRowCollection

    ''' <summary>
    ''' 出荷指示明細ワーク行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcDNMTemp As DataRowCollection


#End Region

#Region "ヘッダ項目"

#End Region

#Region "ヘッダ項目"

    ''' <summary>
    ''' 取引先名１
    ''' </summary>
    ''' <remarks></remarks>
    Private strDNH_TRI_NM1 As String

    ''' <summary>
    ''' 取引先名２
    ''' </summary>
    ''' <remarks></remarks>
    Private strDNH_TRI_NM2 As String

    ''' <summary>
    ''' 取引先名３
    ''' </summary>
    ''' <remarks></remarks>
    Private strDNH_TRI_NM3 As String

    ''' <summary>
    ''' 取引先名カナ
    ''' </summary>
    ''' <remarks></remarks>
    Private strDNH_TRI_KANA As String

    ''' <summary>
    ''' 納品先名
    ''' </summary>
    ''' <remarks></remarks>
    Private strBST_NM As String

    ''' <summary>
    ''' 納品先名カナ
    ''' </summary>
    ''' <remarks></remarks>
    Private strBST_KANA As String

    ''' <summary>
    ''' 現在年月日
    ''' </summary>
    ''' <remarks></remarks>
    Private strNow As String

    ''' <summary>
    ''' 現在年月日（西暦)
    ''' </summary>
    ''' <remarks></remarks>
    Private strNowYMD As String

    ''' <summary>
    ''' 取引先テーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtTRI As DataTable

    ''' <summary>
    ''' 取引先ワークテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private dtTRITemp As DataTable

    ''' <summary>
    ''' 取引先行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcTRI As DataRowCollection

    ''' <summary>
    ''' 取引先ワーク行コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Private drcTRITemp As DataRowCollection

    ''' <summary>
    ''' 売上区分
    ''' </summary>
    ''' <remarks></remarks>
    Private strTA_KBN As String

#End Region
#Region "アラート変数"
#End Region

    ''' <summary>
    ''' Has no initializer, so it holds False from construction until something sets it.
    ''' </summary>
    Private blnBunCD As Boolean

    ''' <summary>
    ''' Starts as Nothing until assigned, so any string operation on it must allow for Nothing.
    ''' </summary>
    Private strBunCD As String '2010/03/17　追加　経理仕様対応

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to this panel's events with Handles clauses, and assigning a
    ''' new Panel to the field moves those handlers to the new instance; Friend makes each of these
    ''' control fields reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' A ToolBarButton raises no click of its own; presses arrive through the ButtonClick event of
    ''' the ToolBar that owns it, with this button passed in the event arguments.
    ''' </summary>
    Friend WithEvents tbbMaster As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Disabling a GroupBox also disables every control inside it, and hiding it hides them, so one
    ''' property change on these boxes switches a whole area of the form.
    ''' </summary>
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpDen As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The chosen entry is read through SelectedIndex, SelectedItem or SelectedValue; SelectedIndex
    ''' is -1 while nothing is chosen, so any reader must allow for that case.
    ''' </summary>
    Friend WithEvents cboDen As System.Windows.Forms.ComboBox
    Friend WithEvents lblDen As System.Windows.Forms.Label
    ''' <summary>
    ''' Row-1 member of the numbered groups; txtTani1, txtFreeA1 and numIrisu1 share its digit.
    ''' Fields are declared out of row order, so this listing says nothing about layout; on-screen
    ''' position and tab order come from each control's Location and TabIndex.
    ''' </summary>
    Friend WithEvents cboShoCD1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These labels carry no row digit, unlike the numbered input fields, so none of them belongs
    ''' to a single row by name.
    ''' </summary>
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
    ''' <summary>
    ''' A Label cannot be edited by the user, so these totals change only when code sets their Text
    ''' property.
    ''' </summary>
    Friend WithEvents lblSuryoSum As System.Windows.Forms.Label
    Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
    Friend WithEvents lblBaikinSum As System.Windows.Forms.Label
    Friend WithEvents cboShoCD5 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Typed as ITYP.ClsITY011 rather than a standard TextBox, so its properties and events are
    ''' those of that type; the same holds for every txtFreeA and txtTani field.
    ''' </summary>
    Friend WithEvents txtFreeA5 As ITYP.ClsITY011
    Friend WithEvents cboShoCD6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA6 As ITYP.ClsITY011
    Friend WithEvents txtTani4 As ITYP.ClsITY011
    Friend WithEvents cboShoCD4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA4 As ITYP.ClsITY011
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents cboShoCD3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA3 As ITYP.ClsITY011
    Friend WithEvents txtTani2 As ITYP.ClsITY011
    Friend WithEvents cboShoCD2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA2 As ITYP.ClsITY011
    Friend WithEvents txtTani1 As ITYP.ClsITY011
    Friend WithEvents txtFreeA1 As ITYP.ClsITY011
    ''' <summary>
    ''' numIrisu1 to numIrisu6 are declared together here, while the other ClsITY012 fields are
    ''' spread below in groups by row number, in the order 5, 6, 4, 3 and then 2.
    ''' </summary>
    Friend WithEvents numIrisu1 As ITYP.ClsITY012
    Friend WithEvents numIrisu2 As ITYP.ClsITY012
    Friend WithEvents numIrisu3 As ITYP.ClsITY012
    Friend WithEvents numIrisu4 As ITYP.ClsITY012
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    ''' <summary>
    ''' Row-5 numeric group, declared in the order Baikin, Genkin, Baitan, Gentan, Suryo, Tanisu,
    ''' followed by txtTani5.
    ''' </summary>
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
    ''' <summary>
    ''' Row-4 group, followed by row 3 and then row 2, keeping the same field order Baikin, Genkin,
    ''' Baitan, Gentan, Suryo, Tanisu within each group.
    ''' </summary>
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

End Class
