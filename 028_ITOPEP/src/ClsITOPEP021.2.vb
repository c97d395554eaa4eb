Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z
Imports ITBP.ClsITB99Z

Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "クラス変数宣言部"

#Region "共通クラス・共通関数"
    ''' <summary>
    ''' Set by a field initializer, so it already holds this value when either constructor reaches
    ''' InitializeComponent.
    ''' </summary>
    Dim strReportID As String = "RPTITOPEP013"

#End Region

#Region "使用する定数"

    ''' <summary>受付情報重複チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private c_STRJOUKYO_HANTEI As Integer = 0

#End Region

#Region "使用する変数"

    '1997/04/07 add start
    Dim clcDetail As New Collection
    '1999/05/26 add end

    '1999/11/05 add start
    ''' <summary>対象データをワークへ取り込む為のデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Dim dsTemp As New DataSet
    '1999/11/05 add end

#End Region

#End Region

#Region "クラスの初期処理"


    ''' <summary>クラスの新しいインスタンスを生成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' MyBase.New must stay the first statement. Field initializers such as strReportID,
        ' clcDetail and dsTemp run right after it and before InitializeComponent. This constructor
        ' builds its own ITZ99Z and never assigns ITO99Z, unlike the overload that takes both from
        ' the caller.
        MyBase.New()

        'Windows フォーム デザイナ サポートのために必要です。
        InitializeComponent()

        ''共通関数宣言（全体）
        Dim bolInitChk As Boolean
        '共通クラス（全体)
        ITZ99Z = New ITZP.ClsITZ99Z(bolInitChk)

        'データアクセス部、データ保持部
        ITOPEP098 = New ITOPEP.ClsITOPEP098()

    End Sub

#End Region

#Region "クラスの開放処理"

    ''' <summary>クラスの開放処理
    ''' </summary>
    ''' <param name="disposing">Disposeを実行中であれば true 、それ以外の場合は false</param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, not from finalization.
        If disposing Then
            ' components stays Nothing when the designer added no non-control components, so it
            ' must be checked before Dispose.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always called, whether or not disposing is true, so the base Form releases its handle
        ' and child controls in both cases.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "初期フォームロード"
    ''' <summary>初回フォームロード
    ''' </summary>
    ''' <param name="paraITZ99Z"></param>
    ''' <param name="paraITO99Z"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        'Windows フォーム デザイナ サポートのために必要です。
        InitializeComponent()

        '呼び出し先で事前に取得した共通クラス情報をセットする
        ITZ99Z = paraITZ99Z
        ' These classes are passed by reference, so the form works on the caller's own instances.
        ' State changed here is seen by the caller, and the caller must have set them up first.
        ITO99Z = paraITO99Z

        'データアクセス部、データ保持部
        ITOPEP098 = New ITOPEP.ClsITOPEP098()

    End Sub

#End Region

#Region " Windows フォーム デザイナで必要です。 "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    ''' <summary>
    ''' Protected rather than Friend, so derived forms can reach the toolbar image list.
    ''' </summary>
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    'コメント : デザイナを起動するには、次の手順で起動してください。
    '(1) Visual_Studio_.NET ソリューション エクスプローラにて ClsITOPEP021.vb を右クリックし、ダブルクリックしてください。
    '(2) コードエディタにて、画面右下隅の変更タブ(デザイナに戻る)をクリックしてください。
#End Region

End Class
