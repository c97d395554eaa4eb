' Declares part of a Windows Forms list screen: its public settings, its two constructors, its
' cleanup and the control fields. Either constructor runs InitializeComponent before setting Info,
' so the controls exist before any other code uses the form. One constructor creates its own share
' object and the other takes one from the calling screen. Dispose releases the designer components
' and then clears scr. The controls are five condition combo boxes with labels, paging labels,
' pictures and text boxes, an exit toolbar, and a grid of text boxes whose names run from column B
' to H and row 8 to 15.
Imports WeldeVio
Imports TelteVik
Imports ZenmeRa

Partial Public Class FrmInspectList
    Inherits System.Windows.Forms.Form

#Region "  メンバー  "
    '***********************************************************************************************
    Public DISPLAY_ID As String = "DISP_FrmInspectList"
    ''' <summary>ＩＴ連絡板の組込み名称</summary>
    Public DISPLAY_NAME As String = ""

    ''' <summary> 明細が空の場合フラグ true 空 </summary>
    Public DetailCtlFlg As Boolean = False

    ''' <summary> 自動戻る</summary>
    ''' <remarks></remarks>
    Public bCorrectFlg As Boolean = True
#End Region

#Region "  コンストラクタ  "

    ''' <summary>
    ''' 使用しない
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
        ' Builds a new share object, so Info is set even when no caller supplies one.
        Info = New IT2ShareInfo.clsShareInfo
    End Sub
    ''' <summary>
    ''' 画面遷移元より値を受領する
    ''' </summary>
    ''' <param name="paraInfo">画面情報</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        InitializeComponent()
        ' Keeps the caller's share info instead of building one. The parameter is ByRef but is
        ' only read here, so the caller's variable is never reassigned.
        Info = paraInfo
    End Sub
#End Region

#Region "  Dispose   "

    ''' <summary>
    ''' Disposeメソッド
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer components are disposed only on an explicit Dispose call. On the finalizer
        ' path, where disposing is False, they are left alone, and components is also skipped when
        ' it is Nothing. scr is cleared on both paths before the base Dispose runs last.
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        '**** 2008/07/04 処理日時対応 *********************************************************
        scr = Nothing
        '**************************************************************************************
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "  Designer  "

    '**** 2008/07/28 設置場所・条件CMB追加対応 ***********************************************************************
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox

    ''' <summary>
    ''' Every control field is declared WithEvents, so Handles clauses elsewhere in the class can
    ''' bind to its events. Assigning a new control to a field moves those handlers to the new
    ''' control.
    ''' </summary>
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox

    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox

    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox

    Public WithEvents cboWhere5 As WeldeVio.IT2EXCcmbBox
    '**************************************************************************************

    Public WithEvents ctlGamen As System.Windows.Forms.Panel

    ''' <summary>
    ''' Only the field is declared here. Images, sizes and positions are all set where
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList

    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar

    Public WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' lblPaging, txtPageNow, txtPageMax, picBefore and picNext are declared apart from the grid.
    ''' Nothing here links them to each other.
    ''' </summary>
    Public WithEvents lblPaging As System.Windows.Forms.Label

    Public WithEvents lblWhere1 As System.Windows.Forms.Label

    Public WithEvents lblWhere2 As System.Windows.Forms.Label

    Public WithEvents lblWhere3 As System.Windows.Forms.Label

    Public WithEvents lblWhere4 As System.Windows.Forms.Label

    Public WithEvents lblWhere5 As System.Windows.Forms.Label

    Public WithEvents lblWhereDate As System.Windows.Forms.Label

    Public WithEvents picBefore As System.Windows.Forms.PictureBox

    Public WithEvents picNext As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' tbbExit is the only ToolBarButton field here, and ctlToolBer_Exit is the only ToolBar field.
    ''' </summary>
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton

    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox

    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox

    ''' <summary>
    ''' The grid fields are declared from column H down to B within each row, and from row 15
    ''' downward. This order has no effect on layout or tab order, which come from
    ''' InitializeComponent.
    ''' </summary>
    Public WithEvents txtColH15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB15 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB14 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB13 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB12 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB11 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB10 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColH9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColG9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColF9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColE9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColD9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColC9 As WeldeVio.IT2EXCtextBox

    Public WithEvents txtColB9 As WeldeVio.IT2EXCtextBox

    ''' <summary>
    ''' txtColH8 is the last field declared here, so row 8 has only its H column in this part of the
    ''' class.
    ''' </summary>
    Public WithEvents txtColH8 As WeldeVio.IT2EXCtextBox
#End Region

End Class
