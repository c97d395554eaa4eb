' Partial form class with three constructors: a parameterless one that builds its own ITZ99Z, one
' that takes shared ITZ99Z and ITO99Z objects plus a DataRow, and one that takes them plus DEN_NO
' and MSE_CD strings. Each one runs InitializeComponent and creates a new ClsITOPEP098.
Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

    Private clcDetail As New Collection
    Private intMaxRows As Integer = 20
    Private intBunruiCheck As Integer = 1
    Private strDNH_DAT_KBN As String = "01"

#Region " Windows フォーム デザイナによって生成されたコード "

    'この呼び出しは、Windows フォーム デザイナで必要です。
    '警告: 次のプロシージャの移動または変更はフォーム デザイナで必要です。
    'コード エディタを使って変更しないで下さい。
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Only this constructor creates ITZ99Z itself, and it does not set ITO99Z.
        Me.ITZ99Z = New ITZP.ClsITZ99Z(False)
        Me.LPsubSetDebugInfo()

        Me.ITOPEP098 = New ClsITOPEP098

    End Sub

    '   基本データの初期化
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z _
                    , ByRef paraITO99Z As ITOP.ClsITO99Z _
                    , ByVal paradrcSiire As DataRow)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The caller's objects are stored as references, so the form and the caller share them.
        Me.ITZ99Z = paraITZ99Z
        Me.ITO99Z = paraITO99Z

        Me.ITOPEP098 = New ClsITOPEP098

        Me.drcSiire = paradrcSiire

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z _
                    , ByRef paraITO99Z As ITOP.ClsITO99Z _
                    , ByVal paraDEN_NO As String _
                    , ByVal paraMSE_CD As String)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = paraITZ99Z
        Me.ITO99Z = paraITO99Z

        Me.ITOPEP098 = New ClsITOPEP098

        Me.DEN_NO = paraDEN_NO
        Me.MSE_CD = paraMSE_CD

    End Sub

    'Form은 Dispose를 오버라이드하여 구성 요소 목록을 정리합니다.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only when disposing is True.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
