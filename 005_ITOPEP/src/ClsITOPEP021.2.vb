' Partial form class whose constructors attach the ITZ99Z, ITO99Z and ITOPEP098 objects, and whose
' Dispose releases the designer component container; the two-argument constructor reuses the
' caller's objects, while the parameterless one builds its own ITZ99Z and leaves ITO99Z
' unassigned.
Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this image list.
    ''' </summary>
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList

#End Region


#Region "新しい行の追加 (ClsITOPEP021)"

    '*************************************************************************************
    '* 機能      : このクラスの New ステートメントを実行した際に呼び出される
    '* 
    '* 機能説明  :  共通クラス変数、内部使用変数の初期化を行う
    '* 
    '* 戻り値    :  なし
    '* 
    '* 備考      :  
    '*************************************************************************************
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '添付サブシステムクラス
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPEP098 = New ClsITOPEP098
    End Sub

    ''' <summary>
    ''' ITZ99Z and ITO99Z hold the caller's own instances.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '添付サブシステムクラス
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ' Each form always gets a fresh ClsITOPEP098, whichever constructor runs.
        ITOPEP098 = New ClsITOPEP098
    End Sub

#End Region

End Class
