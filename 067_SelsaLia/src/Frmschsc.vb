' Declares the state, display text and control fields of a Windows Forms screen whose label text
' describes showing the planned start times and run results of scheduler jobs. Nothing here reads
' files or fills controls; the constructor builds the controls through InitializeComponent, and
' Dispose releases the component container before the base form cleans up.
Imports WeldeVio.LibCom
Imports WeldeVio.LibExcel
Imports IT2ScheCommonLib.LibScheCom

Partial Public Class Frmschsc
    Inherits System.Windows.Forms.Form

#Region " 変数・定数宣言 "
    '=========================================================================================
    ' ワークデータセット
    '=========================================================================================
    Private Const SCHXmlFile As String = "SCHEDULE_JOBQ.xml"
    ''' <summary>
    ''' Both XML constants are bare file names with no directory, so a folder path has to be joined
    ''' to them before a file can be opened.
    ''' </summary>
    Private Const SETXmlFile As String = "SCHEDULE_SET.xml"
    '------------------------------------------------------------------------------------------
    Private psDs As DataSet         'WorkDataSet
    ''' <summary>
    ''' Holds rows as a plain array, separate from the dataset's tables; it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private drSort() As DataRow     'Sort用配列

    '=========================================================================================
    ' コントロールコレクション
    '=========================================================================================
    Private ctlList As Collection
    ''' <summary>
    ''' Both flags start False and are only declared here.
    ''' </summary>
    Private DetailCtlFlg As Boolean = False
    Private EditCtlFlg As Boolean = False

    '=========================================================================================
    'System.xmlの定数宣言
    '=========================================================================================
    'System.xmlファイル
    Private Const SystemXml As String = "IT2System.xml"

    '=========================================================================================
    'System.xml(スタートアップの為、IniFileクラスが使えない)
    '-----------------------------------------------------------------------------------------
    'セクション
    Private Const c_OEM_SYSTEM As String = "OEM_SYSTEM"

    'データ
    Private Const c_TYPE As String = "TYPE"

    '=========================================================================================
    'クラス宣言
    '-----------------------------------------------------------------------------------------
    Private strWK_Path As String                'ワークパス
    ''' <summary>
    ''' Has no initial value, so it is Nothing until assigned, as is strWK_Path.
    ''' </summary>
    Private strXML_Path As String
#End Region

#Region " 定数定義 "
    '=========================================================================================
    'ラベル
    '-----------------------------------------------------------------------------------------
    Private Const c_title As String = "スケジューラ状況確認"
    ''' <summary>
    ''' Screen captions and column headings kept as constants, so the displayed wording can be
    ''' changed in one place.
    ''' </summary>
    Private Const c_label1 As String = "スケジューラ設定画面にて登録したジョブの起動予定、実行結果を表示します"
    Private Const c_label3 As String = "◆タイムスケジュール"
    Private Const c_lblNo As String = "No"
    Private Const c_lblDetail As String = "詳細"
    Private Const c_lblStatus As String = "状態"
    Private Const c_lblChain As String = "チェーン"
    Private Const c_lblUser As String = "利用会社"
    Private Const c_lblTime As String = "起動日時"
    Private Const c_lblTask As String = "タスク"
    Private Const c_lblRptOut As String = "出力帳票有無"

    '状態
    Private Const c_SEIJYO As String = "正常終了"
    ''' <summary>
    ''' The nine status texts are all different strings, so a status shown on screen maps back to
    ''' exactly one constant.
    ''' </summary>
    Private Const c_IJYO As String = "異常終了"
    Private Const c_JIKKOUMATI As String = "実行待ち"
    Private Const c_JIKKOUCHU As String = "実行中"
    Private Const c_KIDOUMATI As String = "起動待ち"
    Private Const c_CANCEL As String = "取り消し"
    Private Const c_HAITA As String = "排他エラー"
    Private Const c_MUKOU As String = "無効状態"
    Private Const c_END As String = "完了"

#End Region

    ''' <summary>
    ''' Stays Nothing unless designer code creates the container, which is why Dispose checks it
    ''' before calling it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets these controls be wired to handlers with Handles clauses.
    ''' </summary>
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNo As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblTask As System.Windows.Forms.Label
    Friend WithEvents btnDetail1 As System.Windows.Forms.Button
    Friend WithEvents lblRptOut As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblChain As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblDetail As System.Windows.Forms.Label
    ''' <summary>
    ''' The fields ending in 2 use the library's IT2EXCtextBox type, while the heading fields are
    ''' standard Labels.
    ''' </summary>
    Friend WithEvents txtNo2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents btnDetail2 As System.Windows.Forms.Button
    Friend WithEvents txtStatus2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtChain2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtUser2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtTime2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtTask2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRptOut2 As WeldeVio.IT2EXCtextBox

    ''' <summary>
    ''' All WithEvents control fields are Nothing until InitializeComponent runs, so code that
    ''' touches them must come after this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True; MyBase.Dispose runs in every
    ''' case so the form's own resources are freed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
