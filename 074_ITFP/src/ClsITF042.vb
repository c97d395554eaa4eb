' Declares the fields, construction and disposal of a Windows Forms dialog. The parameterized
' constructor takes the caller's ITZ99Z and ITF099 instances so they are shared, and copies the
' record name, XML name, format, identifier position and length, record length and identifier
' value into private fields. The parameterless constructor creates fresh ITZ99Z and ITF099
' instances and leaves those fields at their empty-string or zero defaults. Both constructors run
' InitializeComponent first and then center the form on screen.
Option Strict Off
Option Explicit On
Imports System
Imports System.Runtime.InteropServices
Imports ITBP.ClsITB005

Partial Public Class ClsITF042 : Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------*
    '   機能: ファイル編集一覧
    ' 　説明: ファイルに登録されている項目の一覧を表示する。   
    '----------------------------------------------------------------------*
    '共有クラス呼び出し
    Private ITZ99Z As ITZP.ClsITZ99Z        ' ファイル制御クラス
    ''' <summary>
    ''' These fields are filled only by the parameterized constructor; with the parameterless one
    ''' they stay "" or 0.
    ''' </summary>
    Private ITF099 As ClsITF099             '共有定数
    Private strRecName As String = ""       'ﾚｺｰﾄﾞ名
    Private strXmlNM As String = ""         'xml名
    Private strFormat As String = ""         'ﾌｫｰﾏｯﾄ
    Private intIdtPos As Integer = 0        '識別開始位置
    Private intIdtLen As Integer = 0        '識別長
    Private intRecLen As Integer = 0        'レコード長
    Private strIdent As String = ""         '識別

    ''' <summary>
    ''' Holds three strings per listed line; clcLine stores one of these for each line.
    ''' </summary>
    Private Structure strLine
        Dim strRecord As String
        Dim strIdname As String
        Dim strIddata As String

    End Structure

    ''' <summary>
    ''' Groups one displayed row's combo boxes and ITYP controls, so a row can be handled as a unit
    ''' through clcControl.
    ''' </summary>
    Private Structure strControl
        Dim ctlStatic As ITYP.ClsITY011
        Dim ctlBindcol As ComboBox
        Dim ctlDefault As ComboBox
        Dim ctlFormat As ComboBox
        Dim ctlDecimal As ITYP.ClsITY012
        Dim ctlType As ComboBox
        Dim ctlLen As ITYP.ClsITY012
        Dim ctlPos As ITYP.ClsITY012
        Dim ctlName As ITYP.ClsITY011
        Dim ctlNameID As ITYP.ClsITY011
    End Structure

    ''' <summary>
    ''' Starts at 1, not 0, so code that indexes lines from this value begins at 1.
    ''' </summary>
    Private intTopRow As Integer = 1
    Private intMAXRow As Integer
    Private pb_blnMultiData As Boolean          '複数レコードフラグ
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until a ReDim sizes it; reading it before then
    ''' throws.
    ''' </summary>
    Private clcLine() As strLine
    ''' <summary>
    ''' Bound 7 gives eight slots, indices 0 to 7, and the highest numbered row controls declared
    ''' here end at 7.
    ''' </summary>
    Private clcControl(7) As strControl

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents grpHed As System.Windows.Forms.GroupBox
    Friend WithEvents lblKihon As System.Windows.Forms.Label
    Friend WithEvents lblKihonlen As System.Windows.Forms.Label
    Friend WithEvents lblRdname As System.Windows.Forms.Label
    Friend WithEvents lblRecord As System.Windows.Forms.Label
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    Friend WithEvents txtStatic7 As ITYP.ClsITY011
    Friend WithEvents cboBindcol7 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat7 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal7 As ITYP.ClsITY012
    Friend WithEvents cboType7 As System.Windows.Forms.ComboBox
    Friend WithEvents numLen7 As ITYP.ClsITY012
    Friend WithEvents numPos7 As ITYP.ClsITY012
    Friend WithEvents txtName7 As ITYP.ClsITY011
    Friend WithEvents txtStatic6 As ITYP.ClsITY011
    Friend WithEvents cboBindcol6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat6 As System.Windows.Forms.ComboBox
    Friend WithEvents numDecimal6 As ITYP.ClsITY012
    Friend WithEvents cboType6 As System.Windows.Forms.ComboBox
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar


    '===============================================================================*
    '　機能：コンストラクタ　　　　　　　　　　　　                               *
    '-------------------------------------------------------------------------------*
    '　機能説明　：　                                                              *
    '-------------------------------------------------------------------------------*
    '　引数　：　なし                                                              *
    '-------------------------------------------------------------------------------*
    '　戻値　：　なし                                                              *
    '-------------------------------------------------------------------------------*
    '　備考　：　                                                                  *
    '===============================================================================*
    Public Sub New()
        ' The base form must exist before InitializeComponent creates and adds the designer
        ' controls.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Created after InitializeComponent, so any designer code that ran first could not have
        ' used these instances.
        ITZ99Z = New ITZP.ClsITZ99Z()
        ITF099 = New ClsITF099()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' The ByRef parameters are only read here, so the caller's variables are not reassigned and
    ''' the form shares the same objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITF099 As ClsITF099, _
                   ByVal paraRecName As String, _
                   ByVal paraXmlName As String, _
                   ByVal paraFormat As String, _
                   ByVal paraIdtPos As Integer, _
                   ByVal paraIdtLen As Integer, _
                   ByVal paraRecLen As Integer, _
                   ByVal paraIdent As String)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期処理
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        strRecName = paraRecName
        strXmlNM = paraXmlName
        strFormat = paraFormat
        intIdtPos = paraIdtPos
        intIdtLen = paraIdtLen
        intRecLen = paraRecLen
        strIdent = paraIdent
        ' Set after InitializeComponent, so this value replaces any StartPosition the designer
        ' code assigned.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen

    End Sub
    'フォームがデフォルトのインスタンスを作成する複数のフォーム
    'インスタンスの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, where disposing is True, and are
        ' skipped when components was never created.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
