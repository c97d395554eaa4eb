' Defines a list-style Windows form built by the designer, with a toolbar exit button, five
' labelled filter combo boxes and a grid of text boxes under lettered column labels. Both
' constructors call the base constructor, build the controls, then set the shared-info field Info.
' The parameterless constructor gives Info a fresh clsShareInfo; the other takes the one passed
' in. Dispose frees the designer components, clears scr, then hands off to the base form.
Imports GarleDex.IT2ToolBar
'有効範囲 分割でクラス定義
Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public and writable, so a caller can replace this identifier after the form is constructed.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"

    Public DISPLAY_NAME As String = "FrmBaseList"

    Public DetailCtlFlg As Boolean = False 'デフォルトは詳細ディスプレイ表示タイプ

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' The base Form must be constructed before InitializeComponent creates child controls and
        ' adds them to it.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Info = New IT2ShareInfo.clsShareInfo


    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo">共有情報構造体</param>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)

        ' Info is assigned only after InitializeComponent, the same order as the parameterless
        ' constructor, so the controls already exist when Info is set.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

        Me.Info = paraInfo

    End Sub

    'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, when
        ' managed objects may already have been collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' scr is cleared on both the explicit and the finalizer path, before the base form tears
        ' down its own resources.
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents GrpWhereAdd As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each filter combo box cboWhere1 to cboWhere5 is paired with the label of the same number.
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
    ''' <summary>
    ''' Grid text boxes are named by a column letter, matching lblColA to lblColK, followed by a row
    ''' number; column A holds a button rather than text boxes.
    ''' </summary>
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents btnColA1 As System.Windows.Forms.Button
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
    ''' <summary>
    ''' Declaration order here does not set tab order or layout, which the designer assigns to each
    ''' control separately.
    ''' </summary>
    Public WithEvents txtColC15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColK15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF14 As WeldeVio.IT2EXCtextBox

End Class
