' Declares the constructors and controls of a Windows Forms form whose other members live in
' further partial declarations. Each constructor sets DISPLAY_ID and DISPLAY_NAME, runs
' InitializeComponent, then stores a shared info object and sets KeyPreview so the form sees key
' events before its controls. With only a shared info object, DispayMode is 0; when a key number
' is also passed, DispayMode is 1. Dispose frees the designer components and clears scr before
' handing off to the base form.
Option Strict Off
Option Explicit On
Partial Public Class frmBaseDetailsMR
	Inherits System.Windows.Forms.Form

	Public WithEvents GcMultiRow1 As IT2EXECMultiRow.GcMultiRow
	Public WithEvents DataSet1 As System.Data.DataSet
    Public WithEvents txtKeyNo As WeldeVio.IT2EXCtextBox

	Public Sub New()
		MyBase.New()
        DISPLAY_ID = "DISP_frmBaseList"
        DISPLAY_NAME = "frmBaseList"

        InitializeComponent()

		' With no argument, a new clsShareInfo is created, and DispayMode and KeyNo are not set
		' here.
		Info = New IT2ShareInfo.clsShareInfo
        Me.KeyPreview = True
	End Sub

	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
		MyBase.New()
		DISPLAY_ID = "DISP_frmBaseList"
		DISPLAY_NAME = "frmBaseList"

        InitializeComponent()

		' The caller's object is kept rather than a new one being created.
		Info = paraInfo
		DispayMode = 0
        Me.KeyPreview = True
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraKeyNo As String)
        MyBase.New()
        'コントロール名を設定 
        DISPLAY_ID = "DISP_frmBaseList"
        DISPLAY_NAME = "frmBaseList"

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Info = paraInfo                             '自クラスの変数にパラメータの変数を格納  
        KeyNo = paraKeyNo                           '自クラスの変数にパラメータの変数を格納
        ' KeyNo is set before DispayMode, so both are in place once construction returns.
        DispayMode = 1
        Me.KeyPreview = True                        'KeyイベントのプロパティをTrueにする。
    End Sub


    '----------------------------------------------------------------------
    '　機能：Formのリソースを破棄するメソッド
    '　引数：ParaDisposing 
    '　戻値：
    '----------------------------------------------------------------------
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is released only on the explicit Dispose path, and only if it holds
        ' something.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' scr is cleared whether or not disposing is True, before the base form releases its own
        ' resources.
        scr = Nothing                               'ADD 2009/09/23
        MyBase.Dispose(disposing)
    End Sub

	'NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタは使用しないでください。
	Public WithEvents ctlPanel As System.Windows.Forms.Panel
	Public WithEvents ctlImageList As System.Windows.Forms.ImageList
	Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton    'ADD 2009/10/06
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
	Public WithEvents grpWhere As System.Windows.Forms.GroupBox
	Public WithEvents lblWhere3 As System.Windows.Forms.Label
	Public WithEvents lblWhere2 As System.Windows.Forms.Label
	Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton

    ''' <summary>
    ''' cboWhere4 and lblWhere4 complete four combo box and label pairs, numbered 1 to 4, with
    ''' cboWhere1 to cboWhere3 above.
    ''' </summary>
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents cboKeyNo As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblKeyNo As System.Windows.Forms.Label
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents lblListColJ As System.Windows.Forms.Label
    Public WithEvents lblListColI As System.Windows.Forms.Label
    Public WithEvents lblListCol4 As System.Windows.Forms.Label
    Public WithEvents lblListCol3 As System.Windows.Forms.Label
    Public WithEvents lblListColH As System.Windows.Forms.Label
    Public WithEvents lblListCol2 As System.Windows.Forms.Label
    Public WithEvents lblListColZ As System.Windows.Forms.Label
    Public WithEvents lblListCol7 As System.Windows.Forms.Label
    Public WithEvents lblListCol6 As System.Windows.Forms.Label
    Public WithEvents lblListCol5 As System.Windows.Forms.Label
End Class
