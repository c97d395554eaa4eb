' Declares the state of a Windows form and provides its two ways of construction: with new ITZ99Z
' and ITA099 objects, or with ones passed in by the caller. Either way, InitializeComponent runs
' before those two fields are set.
Option Strict Off
Option Explicit On

Imports ITYP.ClsITY013
Imports ITYP.ClsITY014
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012

Imports System.Data.SqlTypes

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    '   メンバー宣言
    '------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------
    Private c_INTMAXDETAIL As Integer = 6         '明細のフィールドの最大数
    Private bln_CheckDigit As Boolean = False    '項目ﾁｪｯｸ処理を行っているか？

    Private clcDetail As New Collection
    Dim dsDenpyo As New DataSet

    Dim intMaxRows As Integer = 20
    Dim intBunruiCheck As Integer = 1

    ''' <summary>
    ''' Starts as "01" for every new form instance.
    ''' </summary>
    Dim strDNH_DAT_KBN As String = "01"

#Region "デフォルトコンストラクタ"
    ''' <summary>
    ''' Builds new ITZ99Z and ITA099 instances, so nothing is shared with other forms.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化の処理を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z
        ITA099 = New ClsITA099
    End Sub

    ''' <summary>
    ''' Stores the caller's references, so this form and its caller work on the same ITZ99Z and
    ''' ITA099 objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化の処理を追加します。
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Designer components are released only when disposing is True; the base form is disposed in
    ''' both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbUpdate As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
#End Region

    ''' <summary>
    ''' VB gives the upper bound here, so this array holds seven flags, indexed 0 to 6.
    ''' </summary>
    Private alart(6) As Integer         'アラートフラグ（０：正常、１：要チェック、２：エラー）
End Class
