' Sets up this form's state (a 20-row limit, two NO/YES switches and a Control-key flag) and two
' constructors that either create new ITZ99Z and ITA099 objects or reuse the caller's.
Partial Public Class ClsITA022

    Inherits System.Windows.Forms.Form


    '============================================================================================================
    '[ITP020]
    '         金額チェック機能による追加
    '============================================
    Private clcDetail As New Collection 'ｿｰﾄ用
    Private intMaxRows As Int32 = 20    '行数
    Private strGroupUse As String = "NO"       '交換・委託による追加（NO/YES)
    Private strBusitenUse As String = "NO"     '部門売単価使用有無

    Private blnHAT_CTRL As Boolean = False  'コントロールキーが押されているか判定（レスポンス対策）

    'Windows フォーム デザイナーで必要です。

    Public Sub New()
        InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099()
    End Sub

    ''' <summary>
    ''' Passing in the caller's objects lets both forms share the same ITZ99Z and ITA099.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal, not from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
