Option Strict Off
Option Explicit On

Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

#Region "定数宣言"
    ''' <summary>
    ''' Public constants are copied into each assembly that reads them at build time, so a changed
    ''' value reaches derived screens in other projects only after those projects are rebuilt.
    ''' </summary>
    Public Const CDISP As String = "DISP"
    ''' <summary>
    ''' The source file must stay in an encoding that keeps these Japanese characters, or the text
    ''' is lost when the file is saved.
    ''' </summary>
    Public Const CDISPTXT As String = "詳細"
#End Region

#Region "変数宣言"
    '画面名称／制御情報
    ''' <summary>
    ''' Public fields, so a derived screen or any caller can replace info and scr at any time;
    ''' nothing in this class guards them.
    ''' </summary>
    Public info As IT2ShareInfo.clsShareInfo
    Public scr As clsScreenCtl

    'データセット
    Public listDataSet As System.Data.DataSet
    ''' <summary>
    ''' Nothing until something assigns it; reading Length or indexing it while Nothing throws.
    ''' </summary>
    Public listDataRowAry() As DataRow
    Public listHash As WeldeVio.IT2EXHashTable

    '画面制御系
    Public totalObjCollection As Collection

    '開始／終了日
    Public startDate As String
    ''' <summary>
    ''' Like startDate, this is held as text; comparing the two as strings orders them correctly
    ''' only when both use the same fixed-width format.
    ''' </summary>
    Public endDate As String

    ''' <summary>
    ''' An ArrayList holds items as Object, and with Option Strict Off an item of the wrong type
    ''' fails only at run time, where it is used, not at build time.
    ''' </summary>
    Public cutOffDayAry As ArrayList
#End Region

    Private components As System.ComponentModel.IContainer

End Class
