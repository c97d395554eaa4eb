' Declares the constants, form-level state and designer controls for a Windows Forms screen whose
' detail area has seven numbered rows of input controls. Two table groups are held: dtDen and
' dtSSS each have a Temp counterpart, and each of the four tables has a matching DataRowCollection
' field. Two run-mode constants distinguish inquiry from modification, and strNow and strNowYMD
' keep the current time in two formats.
Imports System.Data.SqlClient
Imports ITBP.ClsIT98
Imports ITBP.ClsIT00

Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    '* 定数定義
    Private Const c_INTMAXDETAIL As Integer = 7
    ''' <summary>
    ''' Equals the class name exactly, so renaming the class leaves this string unchanged unless it
    ''' is edited too.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsPRISATRO071"
    Private Const c_strSep   As String = ":"
    '* 実行モード
    Private Const c_INTKENSAKU As Integer = 0               '照会モード
    ''' <summary>
    ''' Only these two mode values are defined, 0 for inquiry and 1 for modification; any other
    ''' integer has no named meaning here.
    ''' </summary>
    Private Const c_INTSYUSEI  As Integer = 1               '修正モード
#End Region

#Region "変数定義"
    Private ITZ99Z As ITZP.ClsITZ99Z            '照会パラメータ
    Private PRISATRO099 As ClsPRISATRO099

    Private intGamenMode As Integer
    Private intStartRow As Integer
    ''' <summary>
    ''' Boolean flag, False by default until something assigns it.
    ''' </summary>
    Private blnChange As Boolean

    ' データセット変数
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private dtDenTemp As DataTable

    Private dtSSS As DataTable
    Private dtSSSTemp As DataTable

    ''' <summary>
    ''' A DataRowCollection belongs to the table it was taken from. If dtDen, dtDenTemp, dtSSS or
    ''' dtSSSTemp is later assigned a different table, its collection field here must be reassigned
    ''' as well, or it keeps reading the old table's rows.
    ''' </summary>
    Private drcDen As DataRowCollection
    Private drcDenTemp As DataRowCollection
    Private drcSSSTemp As DataRowCollection
    Private drcSSS As DataRowCollection

    ''' <summary>
    ''' Holds a WHERE clause as plain text; with System.Data.SqlClient imported, values placed in it
    ''' go straight into SQL text unless parameters are used.
    ''' </summary>
    Private strWhere As String

    Private strNow As String                    '現在時刻(YYYY/MM/DD HH:NN:SS:)
    Private strNowYMD As String                 '現在時刻(YYYY/MM/DD)

#End Region

#Region "Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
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
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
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
    Friend WithEvents cboShoCDJ As System.Windows.Forms.ComboBox
    Friend WithEvents cboKJigyou As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyukabiJ As System.Windows.Forms.ComboBox
    Friend WithEvents lblSeizoubi As System.Windows.Forms.Label
    Friend WithEvents btnSeizoubi1 As System.Windows.Forms.Button
    ''' <summary>
    ''' The numeric suffix is the detail row number, from 1 to c_INTMAXDETAIL. Row n's cells share
    ''' the same suffix, for example txtShoCDn, txtNaibuCDn and txtShoNMn.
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
    ''' <summary>
    ''' The row controls are declared in suffix groups 7, 4, 6 and 3, not in numeric order. Field
    ''' order has no effect on where a control appears, since position comes from its layout
    ''' properties.
    ''' </summary>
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
#End Region

End Class
