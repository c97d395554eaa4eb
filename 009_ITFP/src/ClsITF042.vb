' Declares the state and controls of a Windows Forms form whose code is split over partial class
' files. It holds two helper instances, three detail-state fields, and the controls. The detail
' area has seven numbered rows that each repeat the same set of controls, with header labels over
' the columns, a vertical scroll bar, and toolbars with save, reset and exit buttons. Option
' Strict Off allows late binding and implicit narrowing conversions anywhere in this class, so
' type mismatches show up only at run time. Every field here starts as Nothing, 0 or False until
' other code in the class assigns it.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form
#Region "インスタンス"
    'データモジュールのインスタンス 
    Dim ITZ99Z As ITZP.ClsITZ99Z
    'FUNCTIONのインスタンス
    Dim ITF099 As ClsITF099
#End Region

#Region "変数定義・初期処理"
    ''' <summary>
    ''' Starts at 0 until assigned, so any row count read before setup sees zero rows.
    ''' </summary>
    Private intMAXRow As Integer		'明細部最大行数 
    ''' <summary>
    ''' A Boolean field starts as False, so the form is in the no-data state until some code sets
    ''' this flag.
    ''' </summary>
    Private pb_blnMultiData As Boolean                  'データ存在フラグ(True:データ有り、False:データ無し) 
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim sizes it. Reading an element or
    ''' its length before that throws NullReferenceException.
    ''' </summary>
    Private clcLine() As strLine                     '明細部分構造体(復元用) 
#End Region

#Region "コントロール"
    ''' <summary>
    ''' Typed as IContainer rather than a concrete container, so any component container can be
    ''' assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents grpHed As System.Windows.Forms.GroupBox
    Friend WithEvents lblKihon As System.Windows.Forms.Label
    Friend WithEvents lblKihonlen As System.Windows.Forms.Label
    Friend WithEvents lblRdname As System.Windows.Forms.Label
    Friend WithEvents lblRecord As System.Windows.Forms.Label
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Start of detail row 7. Rows 7 down to 1 each declare the same eight controls: static text,
    ''' bind column, format, decimal places, type, length, position and name. The digit suffix is
    ''' the only thing that links a control to its row, so code that addresses rows by name must
    ''' keep the suffixes matched.
    ''' </summary>
    Friend WithEvents txtStatic7 As ITYP.ClsITY011
    Friend WithEvents cboBindcol7 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Decimal places, length and position all use the numeric control type ClsITY012. The text
    ''' fields use ClsITY011.
    ''' </summary>
    Friend WithEvents numDecimal7 As ITYP.ClsITY012
    Friend WithEvents cboType7 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen7 As ITYP.ClsITY012
    Friend WithEvents numPos7 As ITYP.ClsITY012
    Friend WithEvents txtName7 As ITYP.ClsITY011
    Friend WithEvents txtStatic6 As ITYP.ClsITY011
    Friend WithEvents cboBindcol6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat6 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal6 As ITYP.ClsITY012
    Friend WithEvents cboType6 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen6 As ITYP.ClsITY012
    Friend WithEvents numPos6 As ITYP.ClsITY012
    Friend WithEvents txtName6 As ITYP.ClsITY011
    Friend WithEvents txtStatic5 As ITYP.ClsITY011
    Friend WithEvents cboBindcol5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat5 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal5 As ITYP.ClsITY012
    Friend WithEvents cboType5 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen5 As ITYP.ClsITY012
    Friend WithEvents numPos5 As ITYP.ClsITY012
    Friend WithEvents txtName5 As ITYP.ClsITY011
    Friend WithEvents txtStatic4 As ITYP.ClsITY011
    Friend WithEvents cboBindcol4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat4 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal4 As ITYP.ClsITY012
    Friend WithEvents cboType4 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen4 As ITYP.ClsITY012
    Friend WithEvents numPos4 As ITYP.ClsITY012
    Friend WithEvents txtName4 As ITYP.ClsITY011
    Friend WithEvents txtStatic3 As ITYP.ClsITY011
    Friend WithEvents cboBindcol3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat3 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal3 As ITYP.ClsITY012
    Friend WithEvents cboType3 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen3 As ITYP.ClsITY012
    Friend WithEvents numPos3 As ITYP.ClsITY012
    Friend WithEvents txtName3 As ITYP.ClsITY011
    Friend WithEvents txtStatic2 As ITYP.ClsITY011
    Friend WithEvents cboBindcol2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat2 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal2 As ITYP.ClsITY012
    Friend WithEvents cboType2 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen2 As ITYP.ClsITY012
    Friend WithEvents numPos2 As ITYP.ClsITY012
    Friend WithEvents txtName2 As ITYP.ClsITY011
    Friend WithEvents txtStatic1 As ITYP.ClsITY011
    Friend WithEvents cboBindcol1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat1 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal1 As ITYP.ClsITY012
    Friend WithEvents cboType1 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen1 As ITYP.ClsITY012
    Friend WithEvents numPos1 As ITYP.ClsITY012
    Friend WithEvents txtName1 As ITYP.ClsITY011
    ''' <summary>
    ''' Column heading labels for the detail rows. They are shared by all seven rows instead of
    ''' being repeated per row.
    ''' </summary>
    Friend WithEvents lblStatic As System.Windows.Forms.Label
    Friend WithEvents lblBindcol As System.Windows.Forms.Label
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents lblDecimal As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblLen As System.Windows.Forms.Label
    Friend WithEvents lblPos As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblNameID As System.Windows.Forms.Label
    ''' <summary>
    ''' Name-ID boxes, one per row, are declared apart from the row groups above. Each box still
    ''' belongs to the row with the same suffix.
    ''' </summary>
    Friend WithEvents txtNameID1 As ITYP.ClsITY011
    Friend WithEvents txtNameID2 As ITYP.ClsITY011
    Friend WithEvents txtNameID3 As ITYP.ClsITY011
    Friend WithEvents txtNameID4 As ITYP.ClsITY011
    Friend WithEvents txtNameID5 As ITYP.ClsITY011
    Friend WithEvents txtNameID6 As ITYP.ClsITY011
    Friend WithEvents txtNameID7 As ITYP.ClsITY011
    ''' <summary>
    ''' WithEvents lets handlers subscribe to this button's events through Handles clauses.
    ''' </summary>
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Header labels appear in pairs, a caption and a value: record length, start position and
    ''' format.
    ''' </summary>
    Friend WithEvents lblRLengh As System.Windows.Forms.Label
    Friend WithEvents lblStartPos As System.Windows.Forms.Label
    Friend WithEvents lblRLen As System.Windows.Forms.Label
    Friend WithEvents lblStrPos As System.Windows.Forms.Label
    Friend WithEvents lblFmt As System.Windows.Forms.Label
    Friend WithEvents lblprmFmt As System.Windows.Forms.Label
    ''' <summary>
    ''' Default-value combos, one per row, are also declared outside the row groups. The suffix ties
    ''' each one to its row.
    ''' </summary>
    Friend WithEvents cboDefault1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDefault7 As System.Windows.Forms.ComboBox
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIdent As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets a handler react to the scroll bar's Scroll and ValueChanged events through a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Two separate ToolBar controls are declared. Button clicks come through each toolbar's
    ''' ButtonClick event, so a handler must check which button was pressed.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
#End Region
End Class
