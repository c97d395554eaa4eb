' Partial form class holding the constructors and disposal. The parameterless constructor creates
' new ITZ99Z and PRISATRO099 objects, while the other stores the caller's objects so both forms
' share them.
Imports System.data.OleDb
Imports System.Runtime.InteropServices
Imports System.text
Imports System.Windows.Forms

Partial Public Class ClsPRISATRO072
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナに必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加

        ITZ99Z = New ITZP.ClsITZ99Z
        PRISATRO099 = New ITCP.ClsPRISATRO099

    End Sub

    '引数付きコンストラクタの定義
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                        ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Stored as passed, so this form works on the caller's objects.
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets handlers bind to this button through Handles clauses.
    ''' </summary>
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton

#End Region

End Class
