' Partial form whose constructors either create their own ClsITZ99Z and ClsITI099 objects or take
' the caller's, and whose Dispose frees designer components before the base form.
Imports ITZP
Imports ITYP
Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

    Dim clcDetail As New Collection
    Public dsTemp As New DataSet
    Dim strReportID As String = "RPTITI013"


    Public Sub New()
        MyBase.New()

        '非表示コンポーネントと初期化コンポーネント呼び出し
        Me.InitializeComponent()

        ' ITZ99Z is set before LPsubSetDebugInfo is called, and ITI099 is created only after that
        ' call.
        ITZ99Z = New ClsITZ99Z
        LPsubSetDebugInfo()
        ITI099 = New ClsITI099

    End Sub
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITI099 As ClsITI099)
        MyBase.New()

        '非表示コンポーネントと初期化コンポーネント呼び出し
        Me.InitializeComponent()

        ' The passed instances are stored directly, so this form works on the same objects as its
        ' caller.
        ITZ99Z = paraITZ99Z
        ITI099 = paraITI099

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on every call, whether or not disposing is true.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
End Class
