' Declares the constants, form-level state and designer controls of a Windows Forms form, as one
' part of the partial class ClsITA024, while the code that fills and reads them sits in other
' parts of the class. The detail area is built from repeated control sets whose names end in a row
' number from 1 to 7, matching the seven-row constant, with a vertical scroll bar beside them. Two
' data tables, each with a Temp sibling and matching row collections, hold list data for the form.
' The Imports line lets members of ITYP.ClsITY011 be used without qualifying them by class name.
Imports ITYP.ClsITY011


Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form

#Region "定数宣言"

    ''' <summary>
    ''' Equals the count of numbered control sets, suffixes 1 to 7 (txtShoCD1 to txtShoCD7,
    ''' cboReason1 to cboReason7), so changing it means adding or removing whole sets of row
    ''' controls.
    ''' </summary>
    Private Const c_INTMAXDETAIL As Integer = 7                   ' 明細画面行数
    ''' <summary>
    ''' A fixed literal, so renaming the class does not change it, and any code comparing against it
    ''' must be edited by hand.
    ''' </summary>
    Private Const c_STRMODCONF As String = "CLSITA024"           ' このクラス名
    ''' <summary>
    ''' Colon used as a separator between joined values.
    ''' </summary>
    Private Const c_strSep As String = ":"

    ''' <summary>
    ''' The two mode values 0 and 1 only need to differ, so code comparing a mode against them can
    ''' tell the two states apart.
    ''' </summary>
    Private Const c_INTKENSAKU As Integer = 0
    ''' <summary>
    ''' Value 1, the second of the two mode constants.
    ''' </summary>
    Private Const c_INTSYUSEI As Integer = 1

#End Region

#Region "列挙変数宣言"

#End Region

#Region "変数宣言"


    ' インスタンス化
    Dim ITZ99Z As ITZP.ClsITZ99Z                ' サーバモジュールのインターフェース
    ''' <summary>
    ''' Declared without New, so this field and ITZ99Z stay Nothing until assigned elsewhere, and
    ''' any call through them before that throws NullReferenceException.
    ''' </summary>
    Dim ITA099 As ClsITA099                     ' ヘッダーのインターフェース

    ''' <summary>
    ''' An unassigned Integer field starts at 0, which equals c_INTKENSAKU, so the form begins in
    ''' that mode until it is set otherwise.
    ''' </summary>
    Dim intGamenMode As Integer                 ' 画面の状態を表す。
    Dim intStartRow As Integer                  ' ｽｸﾛｰﾙﾊﾞｰがある場合の開始先頭行
    ''' <summary>
    ''' Starts False, as every Boolean field does in Visual Basic.
    ''' </summary>
    Dim blnChange As Boolean                    ' データ更新モードを表す。

    ' 商品マスタ
    Dim dsDen As DataSet                        ' 商品マスタリストデータセット。
    ''' <summary>
    ''' Each table here, dtDen and dtDSS, has a Temp sibling and a matching DataRowCollection field,
    ''' giving four paired table and row-collection declarations.
    ''' </summary>
    Dim dtDen As DataTable                      ' 商品マスタリストデータテーブル。
    ''' <summary>
    ''' Declared without a value, so it is Nothing until a table is assigned.
    ''' </summary>
    Dim dtDenTemp As DataTable
    ''' <summary>
    ''' Kept separate from dtDen, with its own Temp copy and row collection declared below.
    ''' </summary>
    Dim dtDSS As DataTable                      ' 出荷マスタリストデータテーブル。
    Dim dtDSSTemp As DataTable
    ''' <summary>
    ''' A DataRowCollection taken from a table's Rows property stays bound to that table, so if the
    ''' table field is later replaced, this field must be reassigned or it keeps showing the old
    ''' table's rows.
    ''' </summary>
    Dim drcDen As DataRowCollection             ' 商品マスタリストデータ行コレクション
    Dim drcDSS As DataRowCollection             ' 出荷マスタリストデータ行コレクション
    Dim drcDenTemp As DataRowCollection
    Dim drcDSSTemp As DataRowCollection

    ' 取得データ(マスタ系)
    Dim strWhere As String
    ''' <summary>
    ''' Held as String rather than Date, so any comparison between these values is textual and
    ''' depends on both sides sharing one format.
    ''' </summary>
    Dim strNow As String
    Dim strNowYMD As String
    ''' <summary>
    ''' Both flags start False until set.
    ''' </summary>
    Dim blnFreeD As Boolean
    Dim blnFreeE As Boolean

    ''' <summary>
    ''' Starts False; its name is kept as it stands.
    ''' </summary>
    Dim bln128a_0010 As Boolean

#End Region

    

#Region " コントロールの配置"

    '*****************************************************************
    ' デザイナ
    '*****************************************************************
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Controls declared WithEvents can be hooked by Handles clauses in other parts of the partial
    ''' class, and assigning a new instance to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' One box holds the numbered detail rows and the other holds the criteria controls.
    ''' </summary>
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents lblSuryoAF As System.Windows.Forms.Label
    Friend WithEvents lblSuryoBF As System.Windows.Forms.Label
    Friend WithEvents lblGentan As System.Windows.Forms.Label
    Friend WithEvents lblShoNM As System.Windows.Forms.Label
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents lblIrisu As System.Windows.Forms.Label
    Friend WithEvents lblFreeA As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBar raises a single ButtonClick event for all of its buttons, so keeping tbbExit on
    ''' its own toolbar gives it a separate event path from tbbCommit.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Sits beside the seven fixed detail rows, with intStartRow holding the first row shown when
    ''' scrolling.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblJanCD As System.Windows.Forms.Label
    Friend WithEvents lblNaibuCD As System.Windows.Forms.Label
    Friend WithEvents lblShoCD As System.Windows.Forms.Label
    Friend WithEvents lblKSeikyoNM As System.Windows.Forms.Label
    Friend WithEvents lblKSeikyoCD As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCD As System.Windows.Forms.Label
    Friend WithEvents lblKaiinjigyo As System.Windows.Forms.Label
    Friend WithEvents lblKSeikyo As System.Windows.Forms.Label
    Friend WithEvents lblMise As System.Windows.Forms.Label
    Friend WithEvents lblShoCDJ As System.Windows.Forms.Label
    Friend WithEvents lblKJigyou As System.Windows.Forms.Label
    Friend WithEvents lblSyukabiJ As System.Windows.Forms.Label
    Friend WithEvents lblNounyu As System.Windows.Forms.Label
    Friend WithEvents lblTani As System.Windows.Forms.Label
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents lblTanisuBF As System.Windows.Forms.Label
    Friend WithEvents lblGenkinBF As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNM As System.Windows.Forms.Label
    ''' <summary>
    ''' One reason combo box per detail row, and the digit suffix gives the row; declaration order
    ''' has no effect on layout.
    ''' </summary>
    Friend WithEvents cboReason7 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboReason5 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These three combo boxes have no row suffix, so each exists once rather than once per detail
    ''' row.
    ''' </summary>
    Friend WithEvents cboShoCDJ As System.Windows.Forms.ComboBox
    Friend WithEvents cboKJigyou As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyukabiJ As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The date button has suffix 1 but only that one is declared here.
    ''' </summary>
    Friend WithEvents lblSeizoubi As System.Windows.Forms.Label
    Friend WithEvents btnSeizoubi1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Row text fields use the custom type ITYP.ClsITY011, and their digit suffix ties each one to
    ''' a detail row.
    ''' </summary>
    Friend WithEvents txtShoCD7 As ITYP.ClsITY011
    Friend WithEvents txtShoCD4 As ITYP.ClsITY011
    Friend WithEvents txtShoCD6 As ITYP.ClsITY011
    Friend WithEvents txtShoCD3 As ITYP.ClsITY011
    Friend WithEvents txtShoCD2 As ITYP.ClsITY011
    Friend WithEvents txtShoCD1 As ITYP.ClsITY011
    Friend WithEvents txtShoCD5 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM7 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM7 As ITYP.ClsITY011
    Friend WithEvents txtShoNM7 As ITYP.ClsITY011
    Friend WithEvents txtFreeA7 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD7 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM4 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM4 As ITYP.ClsITY011
    Friend WithEvents txtShoNM4 As ITYP.ClsITY011
    Friend WithEvents txtFreeA4 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD4 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM6 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM6 As ITYP.ClsITY011
    Friend WithEvents txtShoNM6 As ITYP.ClsITY011
    Friend WithEvents txtFreeA6 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD6 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM3 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM3 As ITYP.ClsITY011
    Friend WithEvents txtShoNM3 As ITYP.ClsITY011
    Friend WithEvents txtFreeA3 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM2 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM2 As ITYP.ClsITY011
    Friend WithEvents txtShoNM2 As ITYP.ClsITY011
    Friend WithEvents txtFreeA2 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD2 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM1 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM1 As ITYP.ClsITY011
    Friend WithEvents txtShoNM1 As ITYP.ClsITY011
    Friend WithEvents txtFreeA1 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD1 As ITYP.ClsITY011
    Friend WithEvents txtNounyuNM5 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoNM5 As ITYP.ClsITY011
    Friend WithEvents txtShoNM5 As ITYP.ClsITY011
    Friend WithEvents txtFreeA5 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD5 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD7 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD4 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD6 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD3 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD2 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD1 As ITYP.ClsITY011
    Friend WithEvents txtKSeikyoCD5 As ITYP.ClsITY011
    Friend WithEvents txtMise7 As ITYP.ClsITY011
    Friend WithEvents txtMise4 As ITYP.ClsITY011
    Friend WithEvents txtMise6 As ITYP.ClsITY011
    Friend WithEvents txtMise3 As ITYP.ClsITY011
    Friend WithEvents txtMise2 As ITYP.ClsITY011
    Friend WithEvents txtMise1 As ITYP.ClsITY011
    Friend WithEvents txtMise5 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD7 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo7 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo4 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD4 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo6 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD6 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo3 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD3 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo2 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD2 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo1 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD1 As ITYP.ClsITY011
    Friend WithEvents txtKaiinjigyo5 As ITYP.ClsITY011
    Friend WithEvents txtNounyuCD5 As ITYP.ClsITY011
    ''' <summary>
    ''' Fields with the num prefix use ITYP.ClsITY012, a different control type from the ClsITY011
    ''' text fields beside them in the same row.
    ''' </summary>
    Friend WithEvents numIrisu7 As ITYP.ClsITY012
    Friend WithEvents txtTani7 As ITYP.ClsITY011
    Friend WithEvents numIrisu4 As ITYP.ClsITY012
    Friend WithEvents txtTani4 As ITYP.ClsITY011
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    Friend WithEvents txtTani6 As ITYP.ClsITY011
    Friend WithEvents numIrisu3 As ITYP.ClsITY012
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents numIrisu2 As ITYP.ClsITY012
    Friend WithEvents txtTani2 As ITYP.ClsITY011
    Friend WithEvents numIrisu1 As ITYP.ClsITY012
    Friend WithEvents txtTani1 As ITYP.ClsITY011
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents txtTani5 As ITYP.ClsITY011
    ''' <summary>
    ''' Declared in pairs per row, each pair sharing the same digit suffix.
    ''' </summary>
    Friend WithEvents numSuryoAF7 As ITYP.ClsITY012
    Friend WithEvents numTanisu7 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF4 As ITYP.ClsITY012
    Friend WithEvents numTanisu4 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF3 As ITYP.ClsITY012
    Friend WithEvents numTanisu3 As ITYP.ClsITY012
#End Region
End Class
