' Declares a Windows Forms form's state and controls, without any methods. There are two
' helper-class references, a row count, a text field and an array of strLine records. The controls
' are two toolbars with buttons, four radio buttons, three combo boxes, a panel, two group boxes,
' a vertical scroll bar and sets of labels that share a numeric suffix.
Imports System.Data.SqlClient
Imports ITZP
Imports ITBP
Imports ITYP
Imports System.Drawing.Printing

Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reference fields of a class start as Nothing, so this and PRISATRO099 must be assigned
    ''' before any member is called on them.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z

    Private PRISATRO099 As ClsPRISATRO099

    ''' <summary>
    ''' An Integer field starts at zero until something assigns it.
    ''' </summary>
    Private intMaxRow As Integer

    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string, so code reading it before
    ''' assignment must allow for Nothing.
    ''' </summary>
    Private strNow As String

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it
    ''' elements, and indexing it before then throws.
    ''' </summary>
    Private clcLine() As strLine 'データ表示取得用

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's methods handle this control's events through Handles clauses, and
    ''' the same holds for every control declared below.
    ''' </summary>
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbRtn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbAllSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBer As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' A RadioButton clears the others only when they share the same parent container.
    ''' </summary>
    Friend WithEvents optNohin As System.Windows.Forms.RadioButton
    Friend WithEvents optJusin As System.Windows.Forms.RadioButton
    Friend WithEvents optKakutei As System.Windows.Forms.RadioButton
    Friend WithEvents optMikakutei As System.Windows.Forms.RadioButton
    Friend WithEvents ctlGamen As System.Windows.Forms.Panel
    Friend WithEvents grpMSESelect As System.Windows.Forms.GroupBox
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Labels come in sets of seven named DenNO, NouDT, SyaCD, MseCD, MseNM, SumGenka and
    ''' SumSyuryo, sharing one suffix per set. The suffixes run from 15 down to 8, then
    ''' lblSumSyuryo7 and lblSumGenka7 end the list.
    ''' </summary>
    Friend WithEvents lblSumSyuryo15 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka15 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM15 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD15 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD15 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT15 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO15 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo14 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka14 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM14 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD14 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD14 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT14 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO14 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo13 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka13 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM13 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD13 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD13 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT13 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO13 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo12 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka12 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM12 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD12 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD12 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT12 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO12 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo11 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka11 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM11 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD11 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD11 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT11 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO11 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo10 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka10 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM10 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD10 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD10 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT10 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO10 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM9 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD9 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD9 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT9 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO9 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo8 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka8 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM8 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD8 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD8 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT8 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO8 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo7 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka7 As System.Windows.Forms.Label
    Friend WithEvents lblKey1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox's SelectedIndex is -1 while nothing is selected, so reading the selected item
    ''' must allow for that case.
    ''' </summary>
    Friend WithEvents cboKey1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboNohinDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboJushinDate As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' When the user scrolls, Value stays between Minimum and Maximum minus LargeChange plus one.
    ''' </summary>
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' A second toolbar, separate from ctlToolBer, that holds the field for tbbExit.
    ''' </summary>
    Friend WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton

#End Region

End Class
