' Declares a Windows Forms form's fixed values, its working state and the controls it exposes
' through WithEvents. The state includes three DataTable fields with a Temp twin each, a
' DataRowCollection field for each of those six tables, two SortedList fields, a VB Collection,
' and integer position and count fields alongside Boolean flags. Every member other than the
' controls is Private. The controls are Friend, so code anywhere in the same assembly can reach
' them.
Partial Public Class ClsPRISATRO072
    Inherits System.Windows.Forms.Form

#Region " 固定数値宣言 "
    ''' <summary>
    ''' Because this is a Const, its value of 6 is compiled into each place that reads it. Changing
    ''' it requires rebuilding this assembly.
    ''' </summary>
    Private Const c_INTMAXDETAIL As Integer = 6
    Private Const c_STRMODCONF As String = "ClsPRISATRO072"
    Private Const c_strSep As String = ":"

    ''' <summary>
    ''' These index constants name 0, 1 and 2 so that no bare numbers appear at their uses. KEY2 is
    ''' 2 while DATA is 1, so the order of declaration does not follow the numeric values.
    ''' </summary>
    Private Const c_INTKEY As Integer = 0
    Private Const c_INTKEY2 As Integer = 2
    Private Const c_INTDATA As Integer = 1
#End Region '固定数値宣言

#Region " 変数定義 "
    Private ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>PRISATRO099 クラスの参照を表します。</summary>
    Private PRISATRO099 As ClsPRISATRO099
    ''' <summary>
    ''' This is a Microsoft.VisualBasic Collection. Its items are numbered from 1, not 0, and any
    ''' string keys used with it must be unique.
    ''' </summary>
    Private clcDetail As Collection

    Private intGamenMode As Integer
    Private intStartRow As Integer
    Private intDataPos As Integer
    Private intDataPos_T As Integer
    Private intDataMax As Integer
    Private blnChange As Boolean
    Private blnEdit As Boolean
    '--出荷ヘッダ
    Private dsDenpyo As System.Data.DataSet
    ''' <summary>
    ''' Each of these three tables has a Temp twin and a DataRowCollection field. A
    ''' DataRowCollection taken from a table's Rows tracks that table live, so rows added to or
    ''' removed from the table show through the collection without reassigning the field.
    ''' </summary>
    Private dtSSH As System.Data.DataTable
    Private dtSSM As System.Data.DataTable
    Private dtSSS As System.Data.DataTable
    Private dtSSHTemp As System.Data.DataTable
    Private dtSSMTemp As System.Data.DataTable
    Private dtSSSTemp As System.Data.DataTable
    Private drcSSH As System.Data.DataRowCollection
    Private drcSSM As System.Data.DataRowCollection
    Private drcSSS As System.Data.DataRowCollection
    Private drcSSHTemp As System.Data.DataRowCollection
    Private drcSSMTemp As System.Data.DataRowCollection
    Private drcSSSTemp As System.Data.DataRowCollection
    ''' <summary>
    ''' SortedList keeps its entries ordered by key. It rejects a Nothing key and throws when Add is
    ''' given a key already present, so code adding to either list must avoid duplicate keys.
    ''' </summary>
    Private myList As System.Collections.SortedList
    Private StatusList As System.Collections.SortedList
    Private intMaxRows As Integer

    Private strGroupUse As String
    Private strBusitenUse As String
    Private strSSH_TRI_NM1 As String
    Private strSSH_TRI_NM2 As String
    Private strSSH_TRI_NM3 As String
    Private strNow As String
    Private strNowYMD As String
    Private intIdx As Integer
#End Region '変数定義

#Region " Windows フォーム デザイナで必要です。 "

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Windows フォーム デザイナで使用します。 "
    ''' <summary>
    ''' These fields are declared WithEvents so that Handles clauses on this form's methods attach
    ''' to whatever object each field currently holds. Assigning a new control to one of these
    ''' fields moves those handlers onto the new object.
    ''' </summary>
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
    ''' The input controls are typed as the ITYP classes ClsITY011 and ClsITY012. Their behaviour
    ''' therefore comes from those classes rather than from a standard TextBox.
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
    Friend WithEvents cboUnsoten As System.Windows.Forms.ComboBox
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
    Friend WithEvents btnSeizoubi1 As System.Windows.Forms.Button
    Friend WithEvents txtShoCD1 As ITYP.ClsITY011
    Friend WithEvents txtNaibuCD1 As ITYP.ClsITY011
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents numTanisu1 As ITYP.ClsITY012
    Friend WithEvents lblShoCD As System.Windows.Forms.Label

#End Region

End Class
