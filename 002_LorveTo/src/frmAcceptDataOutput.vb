' Sets display identifiers and the record data ID at construction, builds the display on load
' before the base load runs, re-sorts the WHERE combo boxes after the base setup, and calls
' OutPutProc(True) when Button1 is clicked.
Partial Class frmAcceptDataOutput

    '（Windows フォーム デザイナで必要です。）
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' The shared info object is handed to the base constructor before the designer controls
        ' are created.
        MyBase.New(paraInfo)

        '
        ' Windows フォーム デザイナ サポートに必要があります。
        '
        InitializeComponent()

        '
        ' InitializeComponent() 呼び出しの後に初期化を追加してください。
        '
        DISPLAY_ID = "DISP_INOUTAcceptDataOutput"
        ' DISPLAY_NAME repeats the class name as a literal, so renaming the class does not change
        ' it.
        DISPLAY_NAME = "frmAcceptDataOutput"
        DataID = "REC"

    End Sub

    '************************************************************
    '   処理名  :   
    '   処理内容:   ロードイベント
    '   備考　　:   
    '   機能説明:   
    '   補足説明:   
    '************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '画面表示部品の設定を行う
        Display()
        ' Display() runs before the base OnLoad, so the base load sees the display parts already
        ' set.
        MyBase.OnLoad(e)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        OutPutProc(True)

    End Sub

    '************************************************************
    '   処理名  :   
    '   処理内容:   WHERE作成用コンボボックスの設定
    '　備考　　：　
    '　機能説明：
    '　補足説明：
    '************************************************************
    Public Overrides Sub setWhereComboBox()
        ' The sorting below runs after the base setup, so it acts on whatever state the base
        ' leaves in these combo boxes.
        MyBase.setWhereComboBox()

        '------------------------------------
        'Where句の「業者区分」の項目をソート処理
        '---------------------------------------------------
        '１
        cboWhere11.MySorted(1)
        '２
        cboWhere21.MySorted(1)
        cboWhere22.MySorted(1)

    End Sub

End Class
