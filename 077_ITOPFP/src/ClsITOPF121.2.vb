' Builds the form's two construction paths: the parameterless one makes its own ClsITZ99Z, while
' the other adopts the caller's ClsITZ99Z and ClsITO99Z objects so that they can be shared.
Imports ITBP.ClsIT000
Imports ITBP.ClsITB0010
Imports ITZP
Imports ITOP
Imports ITYP

Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form

#Region "   Windows フォーム デザイナで生成されたコード   "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        '共通クラスのインスタンス（ITZF011 用）
        ITZ99Z = New ClsITZ99Z(False)

    End Sub

    ''' <summary>
    ''' Only this constructor assigns ITO99Z; the parameterless one leaves it untouched.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The child components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList

#End Region

#Region "       変数定義 "

    '明細用コレクション
    Private clcDetail As New Collection

#End Region

End Class
