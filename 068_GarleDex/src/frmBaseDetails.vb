' Holds the public state of a detail form that other code sets as fields: a display mode chosen
' from two constants, a key, shared info, a screen controller, the selected list row and its hash
' table, detail and combo data rows, a change flag, a row index and a message flag, along with the
' designer-declared scroll bar, picture box, label and six text boxes.
Option Explicit On

Imports System.Data.SqlTypes
Imports ZenmeRa.clsDBEngine
Imports ZenmeRa.clsDBEngine.ERR_STS
Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio.IT2BusinessCommonLib

Imports GarleDex.frmShainSearch
Imports GarleDex.frmShainSearchDetailL
Imports GarleDex.frmShainSearchKanaKyu
Imports GrapeCity.Win.MultiRow

Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    '表示モード
    Public DispayMode As Integer
    ''' <summary>
    ''' DispayMode is a plain Integer compared against these two values, and the field itself does
    ''' not limit it to them.
    ''' </summary>
    Public Const DISPLAY_MODE_NORMAL As Integer = 0           'ノーマル
    Public Const DISPLAY_MODE_FROM_LIST As Integer = 1        'リストから

    Public KeyNo As String
    Public Info As IT2ShareInfo.clsShareInfo
    Public scr As clsScreenCtl
    Public ListDr As DataRow
    Public ListWHash As WeldeVio.IT2EXHashTable

    Public DetailDrAry() As DataRow
    Public DetailWHash As WeldeVio.IT2EXHashTable

    Public ComboMakeDataDrAry() As DataRow

    Public ListObjCollection As Collection      'リストのオブジェクト

    Public blnDataChange As Boolean                 '明細データ変更フラグ

    Public DetailRowNo As Integer                'リストを選択する時，表示する明細の行IDX

    Public blnNoMsg As Boolean 'メッセージを表示するかを判別用

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ : 以下のプロシージャは、Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更します。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' These are declared WithEvents, so procedures in this partial class can handle their events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents IT2EXCtextBox1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox5 As WeldeVio.IT2EXCtextBox
    Friend WithEvents IT2EXCtextBox6 As WeldeVio.IT2EXCtextBox

#End Region

End Class
