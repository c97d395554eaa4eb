' Holds part of a Windows Forms form's shared state: key names for telling system from OEM setups,
' registry key paths, message text buffers, a list for .mdb file names, a list for SQL statements
' and a count of found systems, plus the form's construction and disposal. SystemOemFlg is a
' String set from the number 0, so it starts as "0".
Imports System.Data.SqlClient
Imports IT2Compress

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

    ''' <summary>システムＯＥＭ間判断用</summary>
    Private c_OEM_SYSTEM As String = "OEM_SYSTEM"
    ''' <summary>システムＯＥＭ間判断用</summary>
    Private c_TYPE As String = "TYPE"
    ''' <summary>起動システムフラグ</summary>
    Private SystemOemFlg As String = 0
    ''' <summary>システムＯＥＭ間判断用</summary>
    Private c_BASIC_INFO As String = "BASIC_INFO"
    ''' <summary>システムＯＥＭ間判断用</summary>
    Private c_BASIC_INFO_OEM As String = "BASIC_INFO_OEM"

    ''' <summary>共通レジストリキー取得用文字列</summary>
    Private strRegKey As String = "SOFTWARE\EVRIFEN\QUATEREN"

    ''' <summary>共通レジストリキー取得用文字列（OEM)</summary>
    Private strRegKey_OEM As String = "SOFTWARE\EVRIFEN\QUATEREN"

    ''' <summary>.mdbファイル一覧用配列</summary>
    Private strMDBFileList As ArrayList = New ArrayList

    ''' <summary>プラントデフォルト値格納文字列定数</summary>
    Private strDefault As String = "default"
    ''' <summary>メッセージ格納文字列１</summary>
    Private strMsg1 As String = String.Empty
    ''' <summary>メッセージ格納文字列２</summary>
    Private strMsg2 As String = String.Empty
    ''' <summary>メッセージ格納文字列３</summary>
    Private strMsg3 As String = String.Empty
    ''' <summary>メッセージ格納文字列４</summary>
    Private strMsg4 As String = String.Empty
    ''' <summary>メッセージ格納文字列５</summary>
    Private strMsg5 As String = String.Empty
    ''' <summary>メッセージ格納文字列６</summary>
    Private strMsg6 As String = String.Empty
    ''' <summary>メッセージ格納文字列７</summary>
    Private strMsg7 As String = String.Empty
    ''' <summary>メッセージ格納文字列８</summary>
    Private strMsg8 As String = String.Empty
    ''' <summary>取得できないメッセージ格納文字列</summary>
    Private strGetErr As String = "Unknown"

    ''' <summary>取得したシステムの数</summary>
    Private strSystemCount As Long = 0

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        ' Field initializers run right after MyBase.New, so strMDBFileList and SQLArray are
        ' already empty lists by the time InitializeComponent builds the controls.
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose (disposing True) and only
        ' when the container exists; on the finalizer path managed objects are left alone.
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        ' The base Form cleanup runs on both paths, whatever components held.
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

#End Region

    Private divOn As Boolean = False

    ''' <summary>対象の船種</summary>
    Private targetShipType As Integer = 0

    ''' <summary>SQL文格納用配列</summary>
    Private SQLArray As ArrayList = New ArrayList

End Class
