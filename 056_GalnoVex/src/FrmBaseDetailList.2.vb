' A base list form whose constructors build the designer controls and set the Info share object,
' and whose Dispose override releases those controls and clears scr. The first constructor gives
' the form a new, separate share object and then activates the form. The second constructor uses
' the caller's object instead. The remaining public WithEvents fields are the controls the list
' layout uses: an exit toolbar, a paging area, header and column labels, and numbered row inputs
' that derived screens can reach and handle.
Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    '共通変数・関数呼出し用
    '畫面制御クラス
    ''' <summary>
    ''' Public and writable, so a derived screen can replace these base defaults with its own screen
    ''' ID and name.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseDetailList"
    Public DISPLAY_NAME As String = "FrmBaseDetailList"


    Public DetailCtlFlg As Boolean = False

    Public Sub New()

        ' The base Form constructor runs first, so InitializeComponent can build the controls on a
        ' fully constructed form.
        Call MyBase.New()

        InitializeComponent()

        ' Each form built this way gets its own new share object, so nothing it stores there is
        ' seen by another screen.
        Info = New IT2ShareInfo.clsShareInfo
        '初期表示
        Me.Activate()

    End Sub

    ''' <summary>
    ''' Because Info is set to paraInfo itself, the form and the caller share one object, and
    ''' changes made through Info are visible to the caller. Unlike the parameterless constructor,
    ''' this one does not call Activate.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        Call MyBase.New()

        InitializeComponent()

        Info = paraInfo

    End Sub

    ''' <summary>
    ''' Owned components are released only when disposing is True, which is the explicit Dispose
    ''' path. The scr reference is cleared on both paths, and the base Dispose runs last so the form
    ''' is torn down after its own cleanup.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Clearing scr on every path means the form no longer holds that object once disposal
        ' starts.
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Declaring the bound as 8 gives nine elements, indexes 0 to 8. A row number from 1 to 8 can
    ''' therefore be used as an index directly.
    ''' </summary>
    Public tmp_txtColN(8) As Long
    Public tmp_txtColP(8) As Long

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Because the fields are public,
    ''' derived screens and callers can reach them.
    ''' </summary>
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    ''' <summary>
    ''' The before and next pictures, together with txtPageNow and txtPageMax, make up the paging
    ''' controls inside grpList.
    ''' </summary>
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Public WithEvents lblHead9 As System.Windows.Forms.Label
    Public WithEvents lblHead6 As System.Windows.Forms.Label
    Public WithEvents lblHead7 As System.Windows.Forms.Label
    Public WithEvents lblHead5 As System.Windows.Forms.Label
    Public WithEvents lblHead10 As System.Windows.Forms.Label
    Public WithEvents lblHead8 As System.Windows.Forms.Label
    Public WithEvents lblHead4 As System.Windows.Forms.Label
    Public WithEvents lblHead3 As System.Windows.Forms.Label
    Public WithEvents lblHead2 As System.Windows.Forms.Label
    Public WithEvents lblHead1 As System.Windows.Forms.Label
    Public WithEvents lblHead11 As System.Windows.Forms.Label
    ''' <summary>
    ''' The trailing digit (1 to 8) on the cboColR, txtColA, txtColB and txtColC fields appears to
    ''' match a list row. The fields are declared out of row order, so look them up by name, not by
    ''' their position here.
    ''' </summary>
    Public WithEvents cboColR8 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA1 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' The column labels run from A to T but are not declared in alphabetical order; for example, J
    ''' comes before I.
    ''' </summary>
    Public WithEvents lblColA As System.Windows.Forms.Label
    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents lblColC As System.Windows.Forms.Label
    Public WithEvents lblColD As System.Windows.Forms.Label
    Public WithEvents lblColE As System.Windows.Forms.Label
    Public WithEvents lblColF As System.Windows.Forms.Label
    Public WithEvents lblColG As System.Windows.Forms.Label
    Public WithEvents lblColH As System.Windows.Forms.Label
    Public WithEvents lblColJ As System.Windows.Forms.Label
    Public WithEvents lblColI As System.Windows.Forms.Label
    Public WithEvents lblColK As System.Windows.Forms.Label
    Public WithEvents lblColL As System.Windows.Forms.Label
    Public WithEvents lblColN As System.Windows.Forms.Label
    Public WithEvents lblColM As System.Windows.Forms.Label
    Public WithEvents lblColP As System.Windows.Forms.Label
    Public WithEvents lblColO As System.Windows.Forms.Label
    Public WithEvents lblColQ As System.Windows.Forms.Label
    Public WithEvents lblColR As System.Windows.Forms.Label
    Public WithEvents lblColS As System.Windows.Forms.Label
    Public WithEvents lblColT As System.Windows.Forms.Label
    Public WithEvents cboColR6 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR7 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboColR5 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA8 As WeldeVio.IT2EXCtextBox
End Class
