' Partial form whose constructors set up ITZ99Z and ITA099: a standalone launch creates new ones,
' while a caller can pass its own so both share them.
Imports ITZP
Imports ITYP

Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

    '明細行の部品を保持するcollection
    Private clcDetail As New Collection

    'Windows フォーム デザイナで必要です。

    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>呼び出し元から渡されていない（単体起動）場合に使用</remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ClsITZ99Z(False)
        ' Runs only on a standalone launch, never when the caller passes the objects in.
        Call LPsubSetDebugInfo()

        ITA099 = New ClsITA099()

    End Sub

    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

    'フォームは dispose をオーバーライドしてコンポーネントリストをクリーンアップします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer adds none, so this check skips it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
