' Declares the state and controls of a Windows Forms form class that shows a header area and a
' detail area of six numbered rows. The constants fix the row count and small index and separator
' values. The private fields hold a DataSet, header and detail tables with temporary copies, and
' row-collection views of them. WithEvents control fields let Handles clauses bind the form's
' event handlers. Because the class is Partial, these fields are shared by every part of it.
Imports System.Windows.Forms
Imports System.Math
Imports ITYP.ClsITY009
Imports ITYP.ClsITY010.Darkline
Imports ITYP.ClsITY011

Partial Public Class ClsITOPJP011
    Inherits System.Windows.Forms.Form

#Region "クラス定数の定義"
    'クラス定数の定義
    Private Const c_INTMAXDETAIL As Integer = 6                'グリッドの最大行数
    ''' <summary>
    ''' Const members cannot be assigned at run time, so changing one of these values changes it
    ''' everywhere the class uses it.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ITOPJP01"           'モジュール定数
    Private Const c_strSep As String = ":"
    ''' <summary>
    ''' c_INTKEY and c_INTDATA are 0 and 1, the first two positions of a zero-based index.
    ''' </summary>
    Private Const c_INTKEY As Integer = 0
    Private Const c_INTDATA As Integer = 1
#End Region

#Region "クラス変数の定義"
    ''' <summary>
    ''' These three fields are declared without New, so each stays Nothing until assigned, and any
    ''' member call through one before then raises NullReferenceException.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPJP098 As ITOPJP.ClsITOPJP098
    Private ITO99Z As ITOP.ClsITO99Z
    'グリッドの入力内容保存用Collection
    Private intGamenMode As Integer
    ''' <summary>
    ''' Integer fields start at 0 and Boolean fields at False, so intStartRow, intGamenMode and
    ''' blnChange have those values until code sets them.
    ''' </summary>
    Private intStartRow As Integer
    Private blnChange As Boolean

    ''' <summary>
    ''' dsDenpyo, the four DataTables and the four row collections are separate references, and each
    ''' is Nothing until assigned.
    ''' </summary>
    Private dsDenpyo As DataSet
    Private dtDNH As DataTable
    Private dtDNM As DataTable
    Private dtDNHTemp As DataTable
    Private dtDNMTemp As DataTable
    ''' <summary>
    ''' A DataRowCollection is the live Rows list of the table it was taken from, so rows added or
    ''' removed through the table also show through the collection held here.
    ''' </summary>
    Private drcDNH As System.Data.DataRowCollection
    Private drcDNM As System.Data.DataRowCollection
    ''' <summary>
    ''' The Temp collections are separate fields, so they can point at a second pair of tables while
    ''' drcDNH and drcDNM still point at the first.
    ''' </summary>
    Private drcDNHTemp As System.Data.DataRowCollection
    Private drcDNMTemp As System.Data.DataRowCollection

    'グリッドの総行数

    'グループCD、部門CDの初期値
    Private strNow As String
    ''' <summary>
    ''' Both strings are Nothing until assigned, so string members called on them before then fail,
    ''' and intUP_FLG starts at 0.
    ''' </summary>
    Private strNowYMD As String
    Private intUP_FLG As Integer

#End Region

    ''' <summary>
    ''' An IContainer disposes every component added to it when it is disposed itself.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields. Assigning a new object
    ''' to a field moves its handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Disabling or hiding a GroupBox also disables or hides every control placed inside it, so one
    ''' property change affects a whole area of the form.
    ''' </summary>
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
    ''' <summary>
    ''' Each detail column has one control per visible row, numbered 1 to 6. That count must match
    ''' c_INTMAXDETAIL, so changing the number of rows means adding or removing a control in every
    ''' column.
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
    ''' <summary>
    ''' Controls named num use the ClsITY012 type and those named txt use ClsITY011, so code that
    ''' loops over a column must use the type that matches its prefix.
    ''' </summary>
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
    ''' numSuryoSum and numGenkinSum carry no row number, so there is one of each for the form
    ''' rather than one per detail row.
    ''' </summary>
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
    Friend WithEvents txtLine5 As ITYP.ClsITY011
    Friend WithEvents numBaikin6 As ITYP.ClsITY012
    Friend WithEvents txtLine6 As ITYP.ClsITY011
    Friend WithEvents txtLine4 As ITYP.ClsITY011
    Friend WithEvents txtLine3 As ITYP.ClsITY011
    Friend WithEvents txtLine2 As ITYP.ClsITY011
    Friend WithEvents txtLine1 As ITYP.ClsITY011
    Friend WithEvents lblMise As System.Windows.Forms.Label
    Friend WithEvents lblDenKbn As System.Windows.Forms.Label
    Friend WithEvents lblBunCD As System.Windows.Forms.Label
    Friend WithEvents lblBin As System.Windows.Forms.Label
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
    Friend WithEvents lblFreeD As System.Windows.Forms.Label
    Friend WithEvents lblFreeC As System.Windows.Forms.Label
    Friend WithEvents lblFreeB As System.Windows.Forms.Label
    Friend WithEvents numFreeD1 As ITYP.ClsITY012
    ''' <summary>
    ''' numSuryoBF and numFreeD are two more per-row columns with six controls each, and they follow
    ''' the same 1 to 6 numbering as the other detail columns.
    ''' </summary>
    Friend WithEvents numSuryoBF1 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF2 As ITYP.ClsITY012
    Friend WithEvents numFreeD2 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF3 As ITYP.ClsITY012
    Friend WithEvents numFreeD3 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF4 As ITYP.ClsITY012
    Friend WithEvents numFreeD4 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF5 As ITYP.ClsITY012
    Friend WithEvents numFreeD5 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF6 As ITYP.ClsITY012
    Friend WithEvents numFreeD6 As ITYP.ClsITY012
    ''' <summary>
    ''' The FreeB and FreeC text columns are declared out of row order, but only the trailing digit
    ''' ties a control to its row.
    ''' </summary>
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
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblBusiten As System.Windows.Forms.Label
    ''' <summary>
    ''' The row controls hold only six lines at a time, while intMaxRows counts all lines in the
    ''' grid. Lines past the sixth are reached through this scroll bar.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' A ToolBar raises one ButtonClick event for all its buttons, and the handler tells buttons
    ''' apart through the Button property of the event arguments, for example by comparing it with
    ''' tbbItiran.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' An ImageList supplies images by index to the controls that reference it, so reordering its
    ''' images changes which picture each of those controls shows.
    ''' </summary>
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ComboBox reports SelectedIndex as -1 when no item is selected, so code reading cboNouhin
    ''' or cboDen must handle that case before it uses the selected item.
    ''' </summary>
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents cboDen As System.Windows.Forms.ComboBox
    Friend WithEvents lblDen As System.Windows.Forms.Label
    Friend WithEvents txtHattyubi As ITYP.ClsITY011
    Friend WithEvents txtMise As ITYP.ClsITY011
    Friend WithEvents txtDenKbn As ITYP.ClsITY011
    Friend WithEvents txtBunCD As ITYP.ClsITY011
    Friend WithEvents txtBin As ITYP.ClsITY011
    ''' <summary>
    ''' Delivery date is picked in a DateTimePicker, but the order date is typed into txtHattyubi,
    ''' so the two reach the code in different forms.
    ''' </summary>
    Friend WithEvents dtpNouhinbi As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtGroup As ITYP.ClsITY011
    Friend WithEvents txtBusiten As ITYP.ClsITY011
    ''' <summary>
    ''' The product-code column has one control per row, like the other detail columns, and
    ''' txtShoCD1 is the top visible row.
    ''' </summary>
    Friend WithEvents txtShoCD1 As ITYP.ClsITY011
    Friend WithEvents txtShoCD2 As ITYP.ClsITY011
    Friend WithEvents txtShoCD3 As ITYP.ClsITY011
    Friend WithEvents txtShoCD4 As ITYP.ClsITY011
    Friend WithEvents txtShoCD5 As ITYP.ClsITY011
    Friend WithEvents txtShoCD6 As ITYP.ClsITY011
End Class
