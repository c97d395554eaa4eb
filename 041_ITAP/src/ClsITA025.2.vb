' Sets up a Windows Forms window that either creates its own ITZ99Z and ITA099 objects or uses
' ones handed in by the caller, and frees its designer components when disposed.
Imports ITZP
Imports ITYP

Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form

    Dim clcDetail As New Collection
    Private myList As New SortedList()
    Private StatusList As New SortedList()
    Dim intMaxRows As Integer = 20
    Dim strGroupUse As String = "NO"
    Dim strBusitenUse As String = "NO"

#Region " Windows フォーム デザイナで生成されたコード "

#Region " コード モジュール変数定義 "


#End Region
    Dim bln128a_0010 As Boolean = False
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ClsITZ99Z(False)
        ITA099 = New ClsITA099

    End Sub

    ''' <summary>
    ''' The form stores the caller's objects rather than new ones, so any change it makes to them is
    ''' seen by the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub 'New

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed in every case.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton

#End Region

End Class
