' Declares part of a Windows Forms dialog class: the control fields, a set of private string, list
' and DataSet fields that start with fixed values, a constructor that builds the controls, and a
' Dispose override that releases the designer's component container. Field initializers run when
' an instance is constructed, so every initialized field already holds its value by the time
' InitializeComponent runs. The strings, lists and DataSets here carry state shared by whatever
' members of the class read or change them.
Imports System.Management
Imports WINAPI.Kernel32
Imports WINAPI.Advapi32
Imports WINAPI.Netapi32
Imports WINAPI.Mpr
Imports WINAPI.Secur32
Imports ICSharpCode
Imports Microsoft.Win32

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause attach to this control's events, and assigning
    ''' a new control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents btnOpenInstallDir As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents lblInstallDir As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared Long, not String, so it holds an integer that starts at 0 for each new form
    ''' instance.
    ''' </summary>
    Private strSystemCount As Long = 0

    Private c_OEM_SYSTEM As String = "OEM_SYSTEM"
    Private c_TYPE As String = "TYPE"
    ''' <summary>
    ''' CType turns the integer 0 into the one-character string "0", so this flag starts as text,
    ''' not as a number.
    ''' </summary>
    Private SystemOemFlg As String = CType(0, String)
    Private c_BASIC_INFO As String = "BASIC_INFO"
    Private c_BASIC_INFO_OEM As String = "BASIC_INFO_OEM"
    ''' <summary>
    ''' Both key fields hold the same path, so code that picks one of them over the other reads the
    ''' same key either way.
    ''' </summary>
    Private strRegKey As String = "SOFTWARE\EVRIFEN\QUATEREN"
    Private strRegKey_OEM As String = "SOFTWARE\EVRIFEN\QUATEREN"
    ''' <summary>
    ''' Created at construction, so it is never Nothing unless reassigned; an ArrayList stores
    ''' Object, so entries need a cast when read.
    ''' </summary>
    Private strMDBFileList As ArrayList = New ArrayList
    Private strDefault As String = "default"
    ''' <summary>
    ''' These message fields start as String.Empty rather than Nothing, so reading Length or
    ''' concatenating them works before anything is assigned.
    ''' </summary>
    Private strMsg1 As String = String.Empty
    Private strMsg2 As String = String.Empty
    Private strMsg3 As String = String.Empty
    Private strMsg4 As String = String.Empty
    Private strMsg5 As String = String.Empty
    Private strMsg6 As String = String.Empty
    Private strMsg7 As String = String.Empty
    Private strMsg8 As String = String.Empty
    ''' <summary>
    ''' Holds "Unknown" until some code overwrites it.
    ''' </summary>
    Private strGetErr As String = "Unknown"
    Private targetShipType As Integer = 0
    Private SQLArray As ArrayList = New ArrayList
    ''' <summary>
    ''' These constants begin with a backslash, so they are meant to be appended to a directory
    ''' without a trailing separator: "X" &amp; strXmlPath gives "X\conf\quateRen.xml".
    ''' </summary>
    Private Const strXmlPath As String = "\conf\quateRen.xml"
    Private Const strXmlPath_AE As String = "\conf\IT2System.xml"
    Private Const strSupportXmlName As String = "CaltaLin"
    ''' <summary>
    ''' These three paths have no initializer and stay Nothing until assigned, so a use before
    ''' assignment needs a Nothing check.
    ''' </summary>
    Private strExpPath As String
    Private strCheckPath As String
    Private strImpPath As String

    ''' <summary>
    ''' In VB the field initializers run right after MyBase.New and before the rest of this body, so
    ''' the fields are set before InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    'Form は Dispose を上書きしてコンポーネントの一覧をクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only for an explicit Dispose call; under finalization, managed objects such as the
        ' container must not be touched.
        If disposing Then
            ' The designer can leave the container unset when no component needs it, so it is
            ' checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called in both cases so the base form still releases its window handle and its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblOS As System.Windows.Forms.Label
    Friend WithEvents lblMem As System.Windows.Forms.Label
    Friend WithEvents lblUsr As System.Windows.Forms.Label
    Friend WithEvents lblRole As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInstallVer As System.Windows.Forms.Label
    Friend WithEvents lblInstallPath As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnOpeniTERAN_Dir As System.Windows.Forms.Button
    Friend WithEvents btnOpenSupport_Dir As System.Windows.Forms.Button
    Friend WithEvents lbliTERANVer As System.Windows.Forms.Label
    Friend WithEvents lblSupportPath As System.Windows.Forms.Label
    Friend WithEvents lblErrRegInfo As System.Windows.Forms.Label
    Friend WithEvents lblErrUsrInfo As System.Windows.Forms.Label
    Friend WithEvents lblErrBaseInfo As System.Windows.Forms.Label
    Friend WithEvents ToolBar_Exit As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtMDBFileOutPath As System.Windows.Forms.TextBox
    Friend WithEvents cboMDBFileList As System.Windows.Forms.ComboBox
    Friend WithEvents txtMDBFileInPath As System.Windows.Forms.TextBox
    Friend WithEvents btnGetMDB As System.Windows.Forms.Button
    Friend WithEvents btnCombineMDB As System.Windows.Forms.Button
    Friend WithEvents lblErrMDBInfo As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblErrLog As System.Windows.Forms.Label
    Friend WithEvents btnStartLog As System.Windows.Forms.Button
    Friend WithEvents txtLogFileOutPath As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both DataSets are created empty at construction, so they are never Nothing before code fills
    ''' them.
    ''' </summary>
    Private dsTaxSet10000 As DataSet = New DataSet
    Private dsTaxSet10001 As DataSet = New DataSet
#End Region

End Class
