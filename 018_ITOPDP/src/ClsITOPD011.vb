' Declares the state of a Windows Forms screen: three helper objects, fixed system and sub-system
' identifiers, a line array and the controls placed on the form. The list area is a fixed grid of
' 13 display rows, each a checkbox plus labels, with a single vertical scroll bar declared beside
' it. Two radio buttons, several combo boxes and a custom text control take further input. The
' command buttons are split across two separate toolbars, so their clicks arrive through two
' different events.
Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form

#Region "メンバー変数定義"

    ''' <summary>
    ''' Declared without New, so this field and the two below stay Nothing until code assigns them;
    ''' any member call on one of them before that throws NullReferenceException.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPD099 As ClsITOPD099
    Private ITO99Z As ITOP.ClsITO99Z

    '条件指定画面起動時指定子

    Private intMaxRow As Integer '同上
    Private strNow As String

    ''' <summary>
    ''' Const values are fixed at compile time, and being Private only this class reads them. The
    ''' sub ID is currently the system ID followed by 01, so editing strSysID alone leaves that
    ''' prefix out of step.
    ''' </summary>
    Private Const strSysID As String = "ITOPD"
    Private Const strSysSubID As String = "ITOPD01"

    'Exit関数(Formのクロース動作)使用時にセットされる。
    Private strSQL_allWhere As String
    '納品日の既設定メッセージ
    Private Const c_strNohinDtDef As String = "設定なし"

    ''' <summary>
    ''' Declared with no bounds, the array is Nothing until a ReDim or an assignment gives it
    ''' elements; UBound or Length on it before then throws.
    ''' </summary>
    Private clcLine() As strLine

#End Region

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Any WithEvents field can be named in a Handles clause. Renaming one or changing its type
    ''' breaks those handlers at compile time. Assigning a new instance to the field moves the
    ''' handlers to the new object.
    ''' </summary>
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ToolBar raises one ButtonClick event for all of its buttons and passes the pressed one in
    ''' e.Button. Handlers therefore tell these buttons apart by comparing that reference with these
    ''' fields, and replacing a field's instance without updating the toolbar's Buttons collection
    ''' breaks that match.
    ''' </summary>
    Friend WithEvents tbbRtn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbAllSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The ToolBar raises ButtonClick only for buttons in its own Buttons collection; a button
    ''' declared here but never added to that collection neither appears nor fires.
    ''' </summary>
    Friend WithEvents ctlToolBer As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' These two buttons exclude each other only while they share the same parent container.
    ''' Moving one into another panel or group box lets both be checked at once.
    ''' </summary>
    Friend WithEvents optKakutei As System.Windows.Forms.RadioButton
    Friend WithEvents optMikakutei As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Setting Enabled or Visible to False on a Panel or GroupBox applies to every control placed
    ''' inside it, so the container a control sits in decides which of these switches reach it.
    ''' </summary>
    Friend WithEvents ctlGamen As System.Windows.Forms.Panel
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each of the 13 list rows owns one checkbox and seven labels that share its number as a
    ''' suffix, so chkSel5 belongs to the same row as lblDenNO5 through lblSumSyuryo5. A new
    ''' column therefore needs a label in every one of the 13 rows, and a 14th row needs a full
    ''' new set of eight controls.
    ''' </summary>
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
    Friend WithEvents lblMseNM7 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD7 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD7 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT7 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO7 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo6 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka6 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM6 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD6 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD6 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT6 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO6 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo5 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka5 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM5 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD5 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD5 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT5 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO5 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo4 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka4 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM4 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD4 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD4 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT4 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO4 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo3 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka3 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM3 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD3 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD3 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT3 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO3 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo2 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka2 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM2 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD2 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD2 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT2 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO2 As System.Windows.Forms.Label
    Friend WithEvents lblSumSyuryo1 As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka1 As System.Windows.Forms.Label
    Friend WithEvents lblMseNM1 As System.Windows.Forms.Label
    Friend WithEvents lblMseCD1 As System.Windows.Forms.Label
    Friend WithEvents lblSyaCD1 As System.Windows.Forms.Label
    Friend WithEvents lblNouDT1 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The column header labels run from lblKoumoku1 to lblKoumoku7 plus lblKoumokuChk, with 6 and
    ''' 7 declared further down; the order of these field declarations has no effect on where the
    ''' labels appear.
    ''' </summary>
    Friend WithEvents lblKoumoku5 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku4 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku3 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku2 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku1 As System.Windows.Forms.Label
    Friend WithEvents lblKoumokuChk As System.Windows.Forms.Label
    ''' <summary>
    ''' The checkbox number matches the label suffix of the same display row. Tick state is tied
    ''' to the row slot on screen, not to a slip.
    ''' </summary>
    Friend WithEvents chkSel13 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel11 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel9 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Setting Checked from code raises CheckedChanged just as a click does, so any handler on
    ''' these boxes also runs when code changes a tick, not only when the user clicks.
    ''' </summary>
    Friend WithEvents chkSel1 As System.Windows.Forms.CheckBox
    Friend WithEvents grpItiran As System.Windows.Forms.GroupBox
    Friend WithEvents grpDateSelect As System.Windows.Forms.GroupBox
    Friend WithEvents grpDataSelect As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Unless its DropDownStyle is DropDownList, a ComboBox lets the user type text that matches no
    ''' list item, so Text and SelectedItem can disagree while SelectedIndex stays -1.
    ''' </summary>
    Friend WithEvents cboNohinDate As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This is the only vertical scroll bar declared on the form.
    ''' </summary>
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' A second ToolBar holding tbbExit; its clicks arrive through this toolbar's ButtonClick event
    ''' and not through ctlToolBer's, so each toolbar needs its own handler.
    ''' </summary>
    Friend WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku6 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku7 As System.Windows.Forms.Label
    Friend WithEvents grpHosoku As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each of these combo boxes keeps its own Items list and SelectedIndex. SelectedIndex is -1
    ''' and SelectedItem is Nothing while nothing is chosen or the list is empty, so code that reads
    ''' them must allow for that case.
    ''' </summary>
    Friend WithEvents cboNioro As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyuDt As System.Windows.Forms.ComboBox
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents CboNouTM As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A custom control type from the ITYP library; a WithEvents field of this type can only handle
    ''' the events that ClsITY012 itself declares or inherits.
    ''' </summary>
    Friend WithEvents txtSouHako As ITYP.ClsITY012
    Friend WithEvents cboUnso As System.Windows.Forms.ComboBox
    Friend WithEvents lblSNouDt As System.Windows.Forms.Label
    Friend WithEvents lblMakerCD As System.Windows.Forms.Label
    Friend WithEvents cboMakerCD As System.Windows.Forms.ComboBox
End Class
