Partial Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub New()
        MyBase.New()
        DISPLAY_ID = "DISP_FrmBaseDetailsIP"
        DISPLAY_NAME = "FrmBaseDetailsIP"

        InitializeComponent()

    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraPayerCd As String, ByVal paraShiplocCd As String, ByVal paraStart As String, ByVal paraEnd As String)
        MyBase.New()
        DISPLAY_ID = "DISP_FrmBaseDetailsIP"
        DISPLAY_NAME = "FrmBaseDetailsIP"

        InitializeComponent()

        'メニュー、ツールからのパラメータ設定
        info = paraInfo
        keyPayerCd = paraPayerCd                                                '被請求者コード
        keyShiplocCd = paraShiplocCd                                            '出荷先コード
        keyStart = paraStart                                                    '契約開始日
        keyEnd = paraEnd                                                        '契約終了日

    End Sub


    'メモ:  以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Protected WithEvents lblStatus As System.Windows.Forms.Label
    Protected WithEvents cmbStatus As WeldeVio.IT2EXCcmbBox
    Protected WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Protected WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Protected WithEvents ToolBar3 As System.Windows.Forms.ToolBar
    Protected WithEvents ToolBar4 As System.Windows.Forms.ToolBar
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Protected WithEvents ctlPanel As System.Windows.Forms.Panel
    Protected WithEvents grpSellerInfo As System.Windows.Forms.GroupBox
    Protected WithEvents lblPayerCd As System.Windows.Forms.Label
    Protected WithEvents lblShipLoc As System.Windows.Forms.Label
    Protected WithEvents lblStart As System.Windows.Forms.Label
    Protected WithEvents lblEnd As System.Windows.Forms.Label
    Protected WithEvents txtPayerCd As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtShipLoc As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtStart As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtEnd As WeldeVio.IT2EXCtextBox
    Protected WithEvents grpSearch As System.Windows.Forms.GroupBox
    Protected WithEvents lblOwnerShipDate As System.Windows.Forms.Label
    Protected WithEvents lblTradeNum As System.Windows.Forms.Label
    Protected WithEvents cmbTradeNum As WeldeVio.IT2EXCcmbBox
    Protected WithEvents cmbOwnerShipDate As WeldeVio.IT2EXCcmbBox
    Protected WithEvents grpDetail As System.Windows.Forms.GroupBox
    Protected WithEvents lblColA As System.Windows.Forms.Label
    Protected WithEvents lblColB As System.Windows.Forms.Label
    Protected WithEvents lblColC As System.Windows.Forms.Label
    Protected WithEvents lblColD As System.Windows.Forms.Label
    Protected WithEvents lblColE As System.Windows.Forms.Label
    Protected WithEvents lblColF As System.Windows.Forms.Label
    Protected WithEvents lblColG As System.Windows.Forms.Label
    Protected WithEvents lblColH As System.Windows.Forms.Label
    Protected WithEvents lblColI As System.Windows.Forms.Label
    Protected WithEvents lblColJ As System.Windows.Forms.Label
    Protected WithEvents lblColK As System.Windows.Forms.Label
    Protected WithEvents lblColL As System.Windows.Forms.Label
    Protected WithEvents lblTotal1 As System.Windows.Forms.Label
    Protected WithEvents lblTotal2 As System.Windows.Forms.Label
    Protected WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB10 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB11 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB12 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB13 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB14 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB15 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColB9 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC10 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC11 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC12 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC13 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC14 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC15 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC4 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC5 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC6 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC7 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC8 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColC9 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColD1 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColD10 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColD11 As WeldeVio.IT2EXCtextBox
    Protected WithEvents txtColD12 As WeldeVio.IT2EXCtextBox
End Class
