Imports System.Data.SqlClient
Imports ITZP
Imports ITYP
Partial Public Class ClsPRISATRO061
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

    ''' <summary>
    ''' This is a Visual Basic Collection, so its items are numbered from 1, not 0 like the .NET
    ''' lists below.
    ''' </summary>
    Dim clcDetail As New Collection
    ''' <summary>
    ''' SortedList keeps its entries in key order; Add throws on a key that is already present or on
    ''' a null key.
    ''' </summary>
    Dim myList As New System.Collections.SortedList
    Dim StatusList As New System.Collections.SortedList
    Dim intMaxRows As Integer = 20
    Dim strGroupUse As String = "NO"
    Dim strBusitenUse As String = "NO"
    Dim strJYO As String = String.Empty

    ''' <summary>
    ''' This constructor creates its own ITZ99Z and PRISATRO099, so nothing is shared with the caller.
    ''' </summary>
    Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099()

    End Sub

    ''' <summary>
    ''' This constructor keeps the objects it is given instead of creating new ones, so the form
    ''' works on the caller's ITZ99Z and PRISATRO099.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called from code, and components is only released
        ' then.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    ''' <summary>
    ''' Unlike the other controls this button is Protected, so derived forms can reach it but other
    ''' classes in the assembly cannot.
    ''' </summary>
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton

#End Region

End Class
