' Partial part of a Windows Forms screen that declares its public, event-bound controls and
' identifying strings, and provides its constructors and cleanup. Both constructors run
' InitializeComponent first and only then set Info, so the controls exist before any shared info
' is attached. The parameterless constructor builds its own Info with fixed codes and a relative
' config folder, while the other takes Info from the caller. Dispose releases the designer
' components container and clears scr before the base form is torn down.
Partial Public Class frmBaseList
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Public and writable, so the identifier and name can be read or replaced from outside after
    ''' construction.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"
    ''' <summary>
    ''' Starts False; no code here sets it.
    ''' </summary>
    Public DetailCtlFlg As Boolean = False

    ''' <summary>
    ''' WithEvents lets routines with Handles clauses on these fields receive the controls' events;
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents btnSearch As System.Windows.Forms.Button
    Public WithEvents GrpWhereAdd As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The five condition combos are declared out of order (1, 5, 4, 3, 2); the field order has no
    ''' effect on layout or behaviour.
    ''' </summary>
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere5 As System.Windows.Forms.Label
    Public WithEvents cboWhere5 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere3 As System.Windows.Forms.Label
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents lblColJ As System.Windows.Forms.Label
    Public WithEvents lblColG As System.Windows.Forms.Label
    Public WithEvents lblColH As System.Windows.Forms.Label
    Public WithEvents lblColF As System.Windows.Forms.Label
    Public WithEvents lblColK As System.Windows.Forms.Label
    Public WithEvents lblColI As System.Windows.Forms.Label
    Public WithEvents lblColE As System.Windows.Forms.Label
    Public WithEvents lblColD As System.Windows.Forms.Label
    Public WithEvents lblColC As System.Windows.Forms.Label
    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents lblColA As System.Windows.Forms.Label
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents btnColA1 As System.Windows.Forms.Button
    Public WithEvents GrpWhereDate As System.Windows.Forms.GroupBox
    Public WithEvents txtDateTo As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDateFrom As WeldeVio.IT2EXCtextBox
    Public WithEvents lblWhereDate As System.Windows.Forms.Label
    ''' <summary>
    ''' Columns J and G have fields numbered 1 to 15, while columns C to F each have only their row
    ''' 15 declared here.
    ''' </summary>
    Public WithEvents txtColJ15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColJ1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF15 As WeldeVio.IT2EXCtextBox

    '---------------------------
    '呼び出し元用コンストラクタ
    '---------------------------
    Public Sub New()
        MyBase.New()

        '  'フォーム基本->フォームデザイナがサポート
        InitializeComponent()

        ' Runs after InitializeComponent, so the designer setup cannot see any Info values.
        Info = New IT2ShareInfo.clsShareInfo()
        Info.CHAIN_CODE = "9999999999999"
        Info.USER_CODE = "9999999999999"
        ' The path is relative and is resolved against the process's current directory, not the
        ' form's location.
        Info.DIR_CHAIN_XML = "..\conf\9999999999999\"

    End Sub
    ''' <summary>
    ''' paraInfo is only read here, never reassigned, so the ByRef leaves the caller's variable
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        '  'フォーム基本->フォームデザイナがサポート
        InitializeComponent()

        Info = paraInfo

    End Sub

    'Windows フォーム デザイナで必要です。

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; components is skipped when it is
        ' Nothing, which happens if no designer component needed it.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        '後始末
        scr = Nothing
        ' scr has already been set to Nothing on both paths, explicit dispose and finalizer,
        ' before the base class disposes the form's controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
