' Declares the state of a Windows Forms window, including shared info, helper objects, data-row
' arrays and output settings, along with its two constructors, its disposal and its check box and
' toolbar controls. Both constructors run InitializeComponent first and then set Info, either to a
' new clsShareInfo or to the object the caller passes. Dispose releases the designer container
' only on an explicit dispose, then clears the scr reference and hands off to the base form.
Partial Public Class FrmReceiveList
    Inherits System.Windows.Forms.Form

    Private strErrMsg As String
    Private intErrNo As Integer
    Private printProc As SelsaRex.clsPrintOutProc

    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl
    Private dbeCtl As ZenmeRa.clsDBEngineCtl
    Private out As PrivoLia.clsOutputProc
    Private GnXml As WeldeVio.clsGeneralXml
    Private blnPrintOutFlg As Boolean = False
    Private DataID As String = "REC"

    Private DISPLAY_ID As String = "DISP_FrmReceiveList"
    Private DISPLAY_NAME As String = ""

    Private ListDataDataRowAry() As System.Data.DataRow
    Private TempListDataDataRowAry() As System.Data.DataRow
    Private TempRowNo As Integer

    Private ListWHash As WeldeVio.IT2EXHashTable

    Private ListRowNo As Integer
    Private ctlList As Collection

    Private InputType As Integer

    Private OutDs As System.Data.DataSet
    Private Const c_OUT_TYPE As String = "OUT_TYPE"
    Private Const c_OUT_FILE As String = "OUT_FILE"

    Private GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"
    Private DataOutFlg As Boolean = False
    Private ParentDs As System.Data.DataSet

    Private blnNoMsg As Boolean

    ''' <summary>
    ''' Used when no shared info is supplied; creating a fresh clsShareInfo means Info is set after
    ''' either constructor runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Info = New IT2ShareInfo.clsShareInfo()

    End Sub

    ''' <summary>
    ''' Stores the caller's clsShareInfo object instead of creating one, so the form works with the
    ''' object the caller supplied.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Info = paraInfo

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Owned components are disposed only when disposing is True, that is, on an explicit
        ' Dispose call rather than during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' scr is set to Nothing on both paths, before the base Dispose runs.
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkColA1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA9 As System.Windows.Forms.CheckBox
    Friend WithEvents ctlToolBer1 As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBer2 As System.Windows.Forms.ToolBar
    Friend WithEvents grpFileOutput As System.Windows.Forms.GroupBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
End Class
