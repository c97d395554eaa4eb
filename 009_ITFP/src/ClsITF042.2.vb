' A form that either creates its own ITZ99Z and ITF099 helpers or takes instances from the caller.
' The second constructor also takes record layout settings (record name, XML name, format,
' identifier position and length, record length, identifier) and keeps them in fields. Dispose
' releases the designer components.
Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

    Dim strRecName As String = ""
    Dim strXmlNM As String = ""
    Dim strFormat As String = ""
    Dim intIdtPos As Integer = 0
    Dim intIdtLen As Integer = 0
    Dim intRecLen As Integer = 0
    Dim strIdent As String = ""
    Dim intTopRow As Integer = 1

    ''' <summary>
    ''' Upper bound 7 gives eight elements, indices 0 to 7.
    ''' </summary>
    Dim clcControl(7) As ClsITF042.strControl

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim prbForce As Boolean
        ' prbForce is never assigned, so the ITZ99Z constructor receives the Boolean default,
        ' False.
        ITZ99Z = New ITZP.ClsITZ99Z(prbForce)
        ITF099 = New ClsITF099()
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z,
                   ByRef paraITF099 As ClsITF099,
                   ByVal paraRecName As String,
                   ByVal paraXmlName As String,
                   ByVal paraFormat As String,
                   ByVal paraIdtPos As Integer,
                   ByVal paraIdtLen As Integer,
                   ByVal paraRecLen As Integer,
                   ByVal paraIdent As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ' The caller's helper objects are reused here rather than created anew.
        ITF099 = paraITF099

        strRecName = paraRecName
        strXmlNM = paraXmlName
        strFormat = paraFormat
        intIdtPos = paraIdtPos
        intIdtLen = paraIdtLen
        intRecLen = paraRecLen
        strIdent = paraIdent
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
