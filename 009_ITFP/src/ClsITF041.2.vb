' Sets up the form: both constructors size seven string arrays, run designer initialization, then
' either create fresh ITZ99Z and ITF099 instances or adopt the ones passed in, and center the
' window; Dispose frees the designer components before base disposal.
Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

#Region " 初期処理 "
    Public Sub New()
        MyBase.New()

        ' Each ReDim allocates 11 elements (indices 0 through 10); both constructors size the same
        ' seven arrays identically.
        ReDim strFH(10)
        ReDim strDH(10)
        ReDim strHO(10)
        ReDim strDM(10)
        ReDim strMO(10)
        ReDim strDT(10)
        ReDim strFT(10)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください

        '当クラスが関連するフォーム属性作成フロージングウィンドフォーム
        ITZ99Z = New ITZP.ClsITZ99Z(False)

        '当クラスが関連する親フォーム
        ITF099 = New ClsITF099()

        '自画面位置を真ん中へ
        StartPosition = FormStartPosition.CenterScreen

    End Sub
    ''' <summary>
    ''' This overload keeps the caller's ITZ99Z and ITF099 objects instead of creating new ones.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        ReDim strFH(10)
        ReDim strDH(10)
        ReDim strHO(10)
        ReDim strDM(10)
        ReDim strMO(10)
        ReDim strDT(10)
        ReDim strFT(10)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください

        '当クラスに関連するフォーム属性作成フロージングウィンドフォーム
        ITZ99Z = paraITZ99Z

        '当クラスが関連する親フォーム
        ITF099 = paraITF099

        '自画面位置を真ん中へ
        StartPosition = FormStartPosition.CenterScreen

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True; the base Dispose runs in
        ' either case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
#End Region

End Class
