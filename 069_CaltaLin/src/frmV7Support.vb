' Holds the shared state of the support form, with no methods of its own. The state is string
' constants for relative file and folder paths, instance fields for runtime paths, Win32
' OS-version constants, and designer-declared controls. The path constants start with a backslash
' and have no drive or root, so each must be joined to a base folder before use. The controls are
' declared WithEvents, so event handlers elsewhere in the class can attach with Handles clauses.
Imports System.Xml
Imports mdbBinder
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports IT2Compress

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#Region "学習"

    ''' <summary>
    ''' Image and icon name fields paired with the constants below. Like every String field here,
    ''' they hold Nothing until something assigns them.
    ''' </summary>
    Private ctlPanelPic As String
    Private frmPanelPic As String
    Private iconPic As String
    ''' <summary>
    ''' Bare file names with no directory part, so they only resolve correctly once combined with
    ''' the folder that actually contains the images.
    ''' </summary>
    Private Const cPanelPic As String = "XyBBack.gif"
    Private Const fPanelPic As String = "XgBack.gif"
    Private Const iPic As String = "ico2_garnemex.ico"

#End Region

    ''' <summary>
    ''' An Integer byte count despite the str prefix: 3,000,000 / 1,048,576 is about 2.86 MiB, far
    ''' below the Int32 limit of 2,147,483,647.
    ''' </summary>
    Private Const strDiviBytes As Integer = 3000000
    ''' <summary>
    ''' Runtime values filled in while the form runs; they start as Nothing, so code reading them
    ''' must run after they are set.
    ''' </summary>
    Private strDateNow As String
    Private strDeskTopPath As String
    Private strMyPath As String
    ''' <summary>
    ''' Each relative path begins with a backslash and ends without one, so it is appended to a base
    ''' folder that has no trailing separator, e.g. "C:\App" &amp; "\conf\quateRen.xml" gives
    ''' "C:\App\conf\quateRen.xml". A base that already ends in "\" would yield a doubled separator.
    ''' </summary>
    Private Const strbinPath As String = "\bin"
    Private Const strbin2Path As String = "\bin2"
    Private Const strXmlPath As String = "\conf\quateRen.xml"
    Private Const strXmlPath_AE As String = "\conf\IT2System.xml"
    Private Const strSupportXmlName As String = "CaltaLin"
    Private Const strSupportXmlPath As String = "\conf\CaltaLin.xml"
    ''' <summary>
    ''' The log file sits under the same "\bin2" folder named by strbin2Path, so both must change
    ''' together if that folder moves.
    ''' </summary>
    Private Const strLogXmlPath As String = "\bin2\IT2log.xml"
    Private Const striTERAN_MDBPath As String = "\mdb\quateRen.mdb"
    Private Const strBMS13Master_MDBPath As String = "\mdb\BMS13master.mdb"
    ''' <summary>
    ''' These fragments have no leading backslash, unlike the paths above, so appending one extends
    ''' the last path segment instead of adding a folder: "D:\Work" &amp; "_Move" gives
    ''' "D:\Work_Move".
    ''' </summary>
    Private Const strExpData As String = "_ExpData"
    Private Const strCheckXmlName As String = "_ExpCheck.xml"
    Private Const strMoveData As String = "_Move"
    ''' <summary>
    ''' Absolute paths computed at run time from a base folder and the relative constants; they stay
    ''' Nothing until assigned.
    ''' </summary>
    Private strMdbPath As String
    Private strLogPath As String
    Private strExpPath As String
    Private strCheckPath As String
    Private strImpPath As String

    ' .NET Framework 2.0ではSystem.Environment.OSVersion.VersionStringで
    ' OS情報を算出していますが、正確なOSバージョンを取得できないため
    ' Win32 APIでOS情報を取得します。
    ' Win32 API内で参照する定数
    Const OSVERSIONINFOEX_SIZE As Short = 156 ' SizeOf(OSVERSIONINFOEX)
    ''' <summary>
    ''' Values for the dwOSVersionInfoSize field of the ANSI structures. 148 is five 4-byte DWORDs
    ''' plus the 128-byte szCSDVersion buffer, 20 + 128. 156 adds two WORD service-pack fields, a
    ''' WORD suite mask and two BYTEs, 148 + 8. The Unicode layouts are larger, so these sizes only
    ''' match the ANSI API.
    ''' </summary>
    Const OSVERSIONINFO_SIZE As Short = 148  ' SizeOf(OSVERSIONINFO)
    ''' <summary>
    ''' Possible dwPlatformId values; only the value 2 marks the NT family, which is the one that
    ''' also fills wProductType and wSuiteMask.
    ''' </summary>
    Const VER_PLATFORM_WIN32s As Byte = 0
    Const VER_PLATFORM_WIN32_WINDOWS As Byte = 1
    Const VER_PLATFORM_WIN32_NT As Byte = 2
    ''' <summary>
    ''' Possible wProductType values, compared for equality: 1 is a workstation, and both 2 and 3
    ''' are server products.
    ''' </summary>
    Const VER_NT_WORKSTATION As Short = 1
    Const VER_NT_DOMAIN_CONTROLLER As Short = 2
    Const VER_NT_SERVER As Short = 3
    ''' <summary>
    ''' Suite mask bits, tested with And rather than equality because several can be set at once: a
    ''' mask of &amp;H202 And &amp;H200 is nonzero, so the personal bit is present even with &amp;H2
    ''' also set.
    ''' </summary>
    Const VER_SUITE_PERSONAL As Short = &H200
    Const VER_SUITE_DATACENTER As Short = &H80
    Const VER_SUITE_ENTERPRISE As Short = &H2
    Const VER_SUITE_BLADE As Short = &H400

    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents btnPassword As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GrpReSendSetting As System.Windows.Forms.GroupBox
    Friend WithEvents cboSendDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboSendDataID As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboSendChain As System.Windows.Forms.ComboBox
    Friend WithEvents btnSendEdit As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label

    ''' <summary>
    ''' A class-level Dim, which makes the field Private; it is Nothing until a DataSet is created
    ''' and loaded into it.
    ''' </summary>
    Dim dsXML As DataSet
    Friend WithEvents cboSendUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
#Region "V5V7移行"

    ''' <summary>
    ''' Unlike the path constants above, these folder names carry both a leading and a trailing
    ''' backslash, so a file name can follow directly: base &amp; CONF_DIR &amp; SYSCONF gives base
    ''' &amp; "\conf\sysconf.xml".
    ''' </summary>
    Private Const MDB_DIR As String = "\mdb\" '/mdb/
    Private Const CONF_DIR As String = "\conf\"

    ''' <summary>
    ''' Bare XML file names with no folder; CONF_DIR or MDB_DIR must be put in front of them to form
    ''' a path.
    ''' </summary>
    Private Const GN_SHIP_TYPE As String = "GN_SHIPMENT_PACKING.xml"
    Private Const SYSCONF As String = "sysconf.xml"

#End Region
    Friend WithEvents btnAEONSet As System.Windows.Forms.Button
#Region "イオン"
    ''' <summary>
    ''' Kept as a 13-character String, so matching against it is exact text comparison and any
    ''' leading characters are preserved as written.
    ''' </summary>
    Private Const AEON_CHAIN_CODE As String = "9999900000001"
    ''' <summary>
    ''' A bare database file name; MDB_DIR must be placed before it to reach the mdb folder.
    ''' </summary>
    Private Const AEON_INV_DB_NAME As String = "BMS13data03.mdb"
#End Region
#Region "更新確認"

    ''' <summary>
    ''' Folder and file names with no separators at all, so joining them to a base needs separators
    ''' inserted. base &amp; "\" &amp; c_CONF &amp; "\" &amp; c_VERSION_FILE names the same file as
    ''' base &amp; strXmlPath_AE.
    ''' </summary>
    Private Const c_CONF As String = "conf"
    Private Const c_VERSION_FILE As String = "IT2System.xml"
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLogDirOpen As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDownLoad As System.Windows.Forms.Button
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents btnModeChange As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNeoLogTool As System.Windows.Forms.Button
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDataDeleteTool As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents btnChainUnVisibleTool As System.Windows.Forms.Button
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNeoVersion As System.Windows.Forms.Label
    Friend WithEvents lblFrameworkVersion As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btnOpenInstallDir As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblInstallDir As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cboChainForURL As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Designer container for non-visual components; it stays Nothing unless the designer code
    ''' creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Uses the older ToolBar control, whose button clicks arrive through the toolbar's ButtonClick
    ''' event with the pressed ToolBarButton, such as ToolBar_Exit, as argument.
    ''' </summary>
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
    ''' <summary>
    ''' One dialog instance shared by the form; its filter and initial folder persist between uses
    ''' unless reset before each ShowDialog.
    ''' </summary>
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
    Friend WithEvents btnStopLog As System.Windows.Forms.Button
    Friend WithEvents lblLogStatus As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblMsg8 As System.Windows.Forms.Label
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
    Friend WithEvents lblMsg7 As System.Windows.Forms.Label
    Friend WithEvents lblMsg6 As System.Windows.Forms.Label
    Friend WithEvents lblMsg3 As System.Windows.Forms.Label
    Friend WithEvents lblMsg5 As System.Windows.Forms.Label
    Friend WithEvents lblMsg4 As System.Windows.Forms.Label
    Friend WithEvents lblMsg2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Checkbox whose Checked state can be read before acting; it holds only True or False here
    ''' since ThreeState is not set in this part.
    ''' </summary>
    Friend WithEvents chkDivi As System.Windows.Forms.CheckBox
    Friend WithEvents lblSupportTop As System.Windows.Forms.Label
    Friend WithEvents lblErrPathInfo As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblOEM1 As System.Windows.Forms.Label
    Friend WithEvents lblOEM2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblOEM3 As System.Windows.Forms.Label
    Friend WithEvents lblOEM4 As System.Windows.Forms.Label

#End Region

End Class
