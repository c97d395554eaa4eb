' Declares the shared state of a Windows Forms detail screen that uses a GrapeCity MultiRow
' template: a display mode, a key string, shared-info and screen-control objects, list and detail
' data rows with their hash tables, and designer controls including a 31-column DataTable. The
' fields are Public or Friend, so other code in the project can set them. No method appears here,
' so nothing in this part fills any of them.
Option Explicit On 
Imports System.Windows.Forms
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.MultiRow.InputMan
Imports WeldeVio
Imports IT2ShareInfo
Imports ZenmeRa

Partial Public Class frmBaseDetailsMR

    Inherits System.Windows.Forms.Form


    '-----------------------------------------------実行モード
    Public DispayMode As Integer


    '   通常起動
    Public Const DISPLAY_MODE_NORMAL = 0
    '   一覧からの起動
    Public Const DISPLAY_MODE_FROM_LIST = 1

    '--------------------------------------------------------

    Public KeyNo As String

    ''' <summary>
    ''' These look like constants because they are upper case, but they are assignable strings and
    ''' stay Nothing until some code sets them.
    ''' </summary>
    Public DISPLAY_ID As String
    Public DISPLAY_NAME As String

    '-----------------------------------------------共通領域
    Public Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Info and scr are only declared, so both hold Nothing until assigned.
    ''' </summary>
    Public scr As clsScreenCtl
    '--------------------------------------------------------

    Public ListDr As DataRow
    ''' <summary>
    ''' The list side keeps one DataRow plus a hash table. The detail side below keeps an array of
    ''' rows plus its own hash table.
    ''' </summary>
    Public ListWHash As IT2EXHashTable

    ''' <summary>
    ''' An array declared without bounds is Nothing, not empty. Reading Length or looping over it
    ''' before assignment raises NullReferenceException.
    ''' </summary>
    Public DetailDrAry() As DataRow
    Public DetailWHash As IT2EXHashTable

    Public DetailsDataDataRowAry() As DataRow

    Public ComboMakeDataDrAry() As DataRow

    Public ListObjCollection As Collection

    ''' <summary>
    ''' Defaults to False when the form is constructed.
    ''' </summary>
    Public blnDataChange As Boolean

    ''' <summary>
    ''' Defaults to 0, which is also a valid first index, so "unset" cannot be told apart from row
    ''' 0.
    ''' </summary>
    Public DetailRowNo As Integer

    ''' <summary>
    ''' WithEvents lets methods bind to this object's events through Handles clauses. Assigning a
    ''' new object moves those handlers to it.
    ''' </summary>
    Friend WithEvents MrTmpl_Details11 As mrTmpl_Details1
    ''' <summary>
    ''' DataTable1 and DataColumn1 to DataColumn31 are only declared here. Nothing in this part adds
    ''' the columns to the table.
    ''' </summary>
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    ''' <summary>
    ''' Defaults to False.
    ''' </summary>
    Public blnNoMsg As Boolean
    ''' <summary>
    ''' Nothing until assigned; derived screens (002 FrmV7AcceptReturnDetails) set it too.
    ''' </summary>
    Protected MyDefaultTemplate As GrapeCity.Win.MultiRow.Template
#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared only and remain Nothing until designer-generated code creates
    ''' them.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IT2EXCtextBox1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox5 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox6 As WeldeVio.IT2EXCtextBox

#End Region

End Class
