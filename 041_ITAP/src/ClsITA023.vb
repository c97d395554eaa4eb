' Declares the constants, state fields and designer controls of a Windows Forms form that works on
' a temporary slip held in a DataSet. An integer mode flag switches the form between a search
' state and an edit state. Each detail row is a fixed set of controls whose name suffix starts
' with the row number, and a constant caps the rows per screen at four. All state is held in
' fields shared by the form's members, not passed between them.
Imports System.Data.SqlClient
Imports ITBP.ClsITBP
Imports ITEP.ClsITEP
Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' The per-row control sets carry suffixes 11, 21, 31 and 41, one set per row, so changing this
    ''' limit also needs a matching set of row controls.
    ''' </summary>
    Const c_INTMAXDETAIL As Integer = 4 'V1.1 CHG
    Const c_strSep As String = ":"
    '*** 画面モード定数
    Const c_INTKENSAKU As Integer = 0
    ''' <summary>
    ''' These are the two values intGamenMode is meant to hold. Any other value matches neither
    ''' mode.
    ''' </summary>
    Const c_INTSYUSEI As Integer = 1
#End Region
#Region "構造体、変数定義"

    ''' <summary>
    ''' Both helper objects are declared without New, so they stay Nothing until they are assigned,
    ''' and using them before that raises a NullReferenceException.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z    'V1.0 ADD
    Dim ITA099 As ClsITA099         'V1.0 ADD
    '*** 画面モード 0:検索 1:修正
    Dim intGamenMode As Integer
    Dim intStartRow As Integer
    Dim blnChange As Boolean                '内容変更チェック用

    Dim dsDen As DataSet                    '仮伝票用DataSet
    Dim dtDen As DataTable                  '仮伝票用DataTable
    Dim dtDenTemp As DataTable              '仮伝票更新用DataTable
    ''' <summary>
    ''' A DataRowCollection is a live view of its table's rows, so these collections show later adds
    ''' and deletes in the tables they came from.
    ''' </summary>
    Dim drcDen As DataRowCollection         '仮伝票データ取得用DataRowCollection
    Dim drcDenTemp As DataRowCollection     '仮伝票データ更新用DataRowCollection

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until ReDim or an assignment gives it
    ''' a size.
    ''' </summary>
    Dim lstMap() As SortedList              '<ClsITACOJ>
    '   V1.1   ADD   START
    Dim strNow As String                    '現在日時
    '   V1.1   ADD   END

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' This container holds designer-created components that need disposing along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses can bind event handlers to these controls. Reassigning a
    ''' field moves the handlers to the new instance.
    ''' </summary>
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents grpAssist As System.Windows.Forms.GroupBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents cboShohin As System.Windows.Forms.ComboBox
    Friend WithEvents lblShohin As System.Windows.Forms.Label
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents numRows As ITYP.ClsITY012
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' Each total control has an AF counterpart declared later, mirroring the BF/AF pair of
    ''' quantity controls in every detail row.
    ''' </summary>
    Friend WithEvents numBaikinSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents lblBaikinSum As System.Windows.Forms.Label
    Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
    Friend WithEvents lblSuryoSum As System.Windows.Forms.Label
    Friend WithEvents numSuryoSumAF As ITYP.ClsITY012
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numGenkinSumAF As ITYP.ClsITY012
    Friend WithEvents numBaikinSumAF As ITYP.ClsITY012
    Friend WithEvents ctlToolBar5xit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblShoNM As System.Windows.Forms.Label
    Friend WithEvents lblKKK As System.Windows.Forms.Label
    Friend WithEvents lblSubTotal As System.Windows.Forms.Label
    ''' <summary>
    ''' Row 1's controls follow, and rows 2 to 4 repeat the same kinds of control with the row digit
    ''' changed (for example numBaikin21 for row 2). Code that loops over rows has to keep these
    ''' names in step.
    ''' </summary>
    Friend WithEvents numBaikin11 As ITYP.ClsITY012
    Friend WithEvents numGenkin11 As ITYP.ClsITY012
    Friend WithEvents numTanisu11 As ITYP.ClsITY012
    Friend WithEvents numIrisu11 As ITYP.ClsITY012
    Friend WithEvents numSuryoBF11 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF11 As ITYP.ClsITY012
    Friend WithEvents txtMiseCD11 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM11 As ITYP.ClsITY011
    Friend WithEvents numBaikin21 As ITYP.ClsITY012
    Friend WithEvents numGenkin21 As ITYP.ClsITY012
    Friend WithEvents numTanisu21 As ITYP.ClsITY012
    Friend WithEvents numIrisu21 As ITYP.ClsITY012
    Friend WithEvents lblSuryoAF2 As System.Windows.Forms.Label
    Friend WithEvents numSuryoBF21 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF21 As ITYP.ClsITY012
    Friend WithEvents lblSuryoBF2 As System.Windows.Forms.Label
    Friend WithEvents txtMiseCD21 As ITYP.ClsITY011
    Friend WithEvents lblMiseNM2 As System.Windows.Forms.Label
    Friend WithEvents lblMiseCD2 As System.Windows.Forms.Label
    Friend WithEvents txtMiseNM21 As ITYP.ClsITY011
    Friend WithEvents numBaikin31 As ITYP.ClsITY012
    Friend WithEvents numGenkin31 As ITYP.ClsITY012
    Friend WithEvents numTanisu31 As ITYP.ClsITY012
    Friend WithEvents numIrisu31 As ITYP.ClsITY012
    Friend WithEvents lblSuryoAF3 As System.Windows.Forms.Label
    Friend WithEvents numSuryoBF31 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF31 As ITYP.ClsITY012
    Friend WithEvents lblSuryoBF3 As System.Windows.Forms.Label
    Friend WithEvents txtMiseCD31 As ITYP.ClsITY011
    Friend WithEvents lblMiseNM3 As System.Windows.Forms.Label
    Friend WithEvents lblMiseCD3 As System.Windows.Forms.Label
    Friend WithEvents txtMiseNM31 As ITYP.ClsITY011
    ''' <summary>
    ''' Row 4 uses the same naming scheme, with 4 as the row digit.
    ''' </summary>
    Friend WithEvents numBaikin41 As ITYP.ClsITY012
    Friend WithEvents numGenkin41 As ITYP.ClsITY012
    Friend WithEvents numTanisu41 As ITYP.ClsITY012
    Friend WithEvents numIrisu41 As ITYP.ClsITY012
    Friend WithEvents lblSuryoAF4 As System.Windows.Forms.Label
#End Region

End Class
