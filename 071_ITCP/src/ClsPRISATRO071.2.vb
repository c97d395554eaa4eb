Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

#Region "フィールドの定義"
    Private clcDetail As New Collection()
    ''' <summary>
    ''' An upper bound of 7 gives eight elements, indexes 0 through 7.
    ''' </summary>
    Private intIdx(7) As Integer
    Private StatusList As New SortedList()
    Private intRow As Integer = 0
#End Region

    ''' <summary>
    ''' Creates new ITZ99Z and PRISATRO099 objects. ITZ99Z must exist before LPsubSetDebugInfo runs, so
    ''' the ITZ99Z assignment has to stay above that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'ITZ99Z のパラメータは、自動的に初期化されます。
        ITZ99Z = New ITZP.ClsITZ99Z()

        'デバッグ時の環境設定を行う。 ※ITZ99Zコール後に呼ぶこと。
        LPsubSetDebugInfo()

        'PRISATRO099 のパラメータは、自動的に初期化されます。
        PRISATRO099 = New ITCP.ClsPRISATRO099()

    End Sub
    ''' <summary>
    ''' Uses the ITZ99Z and PRISATRO099 passed by the caller instead of creating them, and does not call
    ''' LPsubSetDebugInfo, unlike the parameterless constructor.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z _
                       , ByRef paraPRISATRO099 As ITCP.ClsPRISATRO099)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        '引数の Param をコピー
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components, so the check avoids a
        ' null reference. Managed parts are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in every case, including when disposing is False, so the form's
        ' own resources are still released.
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList

End Class
