' Partial form class with two constructors: each builds the designer controls first, then sets
' ITZ99Z and a new ClsITOPJP098, and the second also adopts the caller's ITZ99Z and ITO99Z objects
' instead of creating its own.
Partial Public Class ClsITOPJP011
    Inherits System.Windows.Forms.Form

    Private clcDetail As New Collection
    Private intMaxRows As Integer = 99
    Private strGroupUse As String = "NO"
    Private strBusitenUse As String = "NO"

    'Windows フォーム デザイナーで必要です。

    'コンストラクタ
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPJP098 = New ClsITOPJP098
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPJP098 = New ClsITOPJP098
    End Sub

    'Form がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Container components are released only on explicit disposal.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
