' Declares the shared state of a Windows Forms sales list screen and builds it in one of two ways.
' The constructor that takes a clsShareInfo stores it in Info, derives SettingGnFilePath from its
' chain configuration folder, and creates the print object from the same info. The parameterless
' constructor instead creates a clsShareInfo with fixed codes and a relative configuration folder,
' and sets neither the settings path nor the print object. Both constructors call
' InitializeComponent before doing anything else. Dispose releases the designer components only
' when disposing is true, then clears scr and passes control to the base form.
Imports WeldeVio
Imports IT2ShareInfo
Imports GarleDex
Imports ZenmeRa
Imports TelteVik
Partial Public Class frmSaleListBase
    Inherits System.Windows.Forms.Form


#Region "メンバー宣言"
    '--------変更不可変数宣言-------------------------------
    Public DISPLAY_ID As String = "DISP_frmSaleListBase"
    Public DISPLAY_NAME As String = "frmSaleListBase"
    Public REPORT_ID As String = "SALE_REPORT"
    Public Info As clsShareInfo
    Public scr As GarleDex.clsScreenCtl
    Public dbeCtl As ZenmeRa.clsDBEngineCtl
    Public ListDataDataRowAry As DataRow()  '一覧用保持データの取得
    Public ListWHash As IT2EXHashTable
    Public DetailCtlFlg As Boolean = False

    '--------画面更新条件--------------------------------------
    Private updateWhereAryLst As ArrayList

    '--------画面動作設定用-------------------------------------
    Public SettingGn As clsGeneralXml
    ''' <summary>
    ''' This holds only the file name. The folder comes from Info.DIR_CHAIN_XML, and the two are
    ''' joined only in the constructor that takes shared info.
    ''' </summary>
    Public SettingGnFileName As String = "GN_SALE_SETTING.xml"
    Public SettingGnFilePath As String

    '--------印刷---------------------------------------
    Public prtOut As SelsaRex.clsPrintOutProc

#End Region

#Region " Initialize Form "

    Public Sub New()
        MyBase.New()

        '-----------------------------------------
        'この呼び出しは、Windows フォーム デザイナで必要です。
        '-----------------------------------------
        InitializeComponent()

        '-----------------------------------------
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '-----------------------------------------

        'システム内で使用する初期設定情報取得
        Info = New clsShareInfo()
        Info.CHAIN_CODE = "9999999999999"
        Info.USER_CODE = "9999999999999"
        ' This path is relative, so it resolves against the process's current directory, not the
        ' executable's folder.
        Info.DIR_CHAIN_XML = "..\conf\9999999999999\"

    End Sub

    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New()

        '------------------------------------------------
        'この呼び出しは、Windows フォーム デザイナで必要です。
        '------------------------------------------------
        InitializeComponent()

        '------------------------------------------------
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Info = paraInfo

        ' Info must already be assigned here. Path.Combine adds a separator only when the folder
        ' lacks a trailing one, so "..\conf\A\" gives "..\conf\A\GN_SALE_SETTING.xml".
        SettingGnFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, SettingGnFileName)

        ' The print object receives the same shared info, so this line has to run after Info is
        ' set.
        prtOut = New SelsaRex.clsPrintOutProc(Info)
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This line runs whether or not disposing is true, so the screen control reference is
        ' dropped on both dispose paths.
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents GrpWhereAdd As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents grpFileOut As System.Windows.Forms.GroupBox
    Friend WithEvents chkSel1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel9 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSel10 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFilePath As WeldeVio.IT2EXCtextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

#End Region
End Class
