' Partial Windows Forms class for an order screen that holds the shared info object, its screen,
' database and print helpers, list-building work data and a general XML settings object. One
' constructor builds its own shared info with fixed codes and a fixed config directory. The other
' takes the caller's shared info, builds the settings-file path from its chain XML directory and
' creates the print helper. Dispose frees designer components and drops the screen-control
' reference.
Imports System.IO
Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio
Imports ZenmeRa.clsDBEngineCtl
Imports GarleDex.clsScreenCtl
Imports CaldaLio.clsTopPnlGn
Imports System.Data.SqlClient
Imports GalnoVex.clsStrAddCol
Imports PrivoLia
Partial Public Class FrmOrderObmebex
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' This constructor never sets SettingGnFilePath or prtOut, so both stay Nothing after it
        ' runs.
        Info = New IT2ShareInfo.clsShareInfo()
        Info.CHAIN_CODE = "9999999999999"
        Info.USER_CODE = "9999999999999"
        Info.DIR_CHAIN_XML = "..\conf\9999999999999\"
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Info and the caller now refer to the same object, so changes made through either are
        ' seen by both.
        Info = paraInfo
        ' SettingGnFileName already holds its value here, because field initializers run right
        ' after MyBase.New and before the rest of this constructor. Example: DIR_CHAIN_XML
        ' "..\conf\9999999999999\" gives "..\conf\9999999999999\GN_ORDER_OBMEBEX_SETTING.xml".
        ' Path.Combine throws if DIR_CHAIN_XML is Nothing.
        SettingGnFilePath = Path.Combine(Info.DIR_CHAIN_XML, SettingGnFileName)

        ' The print helper gets the same shared info object that the form uses.
        prtOut = New SelsaRex.clsPrintOutProc(Info)

    End Sub

    'フォームがデザイナでオーバーライドし、解除する場合はプロセスをクリーンアップします
    '---------------------------------------------------------------------------------
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are freed only on an explicit Dispose call, but scr is cleared on
        ' both paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    '-----------------------------------------------------------
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents GrpWhereAdd As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
    Public SettingGn As clsGeneralXml
#End Region
    Dim Info As IT2ShareInfo.clsShareInfo

    '項目表示用コントロールクラス
    '---------------------------
    Private scr As GarleDex.clsScreenCtl
    'DB Open,Close,TransactionStart,Rollback,Commit用
    '-----------------------------------------------
    Private dbeCtl As ZenmeRa.clsDBEngineCtl

    ''' <summary>
    ''' These three identifiers are fixed strings and never change after the form is built.
    ''' </summary>
    Dim DISPLAY_ID As String = "DISP_FrmOrderObmebex"
    Dim DISPLAY_NAME As String = "FrmOrderObmebex"
    Dim REPORT_ID As String = "ORDER_TOTAL_LIST"

    '抽出されたデータソース用配列
    '----------------------------
    Dim ListDataDataRowAry() As System.Data.DataRow

    'ﾘｽﾄ作成時使用ﾜｰｸﾊｯｼｭﾃｰﾌﾞﾙ
    '----------------------------
    Dim ListWHash As IT2EXHashTable

    Dim updateWhereAryLst As ArrayList

    Dim DetailCtlFlg As Boolean = False

    '印刷用情報
    '----------
    Private prtOut As SelsaRex.clsPrintOutProc

    ''' <summary>
    ''' The second constructor combines this name with Info.DIR_CHAIN_XML to build
    ''' SettingGnFilePath.
    ''' </summary>
    Dim SettingGnFileName As String = "GN_ORDER_OBMEBEX_SETTING.xml"
    Dim SettingGnFilePath As String
End Class
