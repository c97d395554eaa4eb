' Credit sale data output form: it sets its display identifiers and data ID after designer
' initialization, lays itself out before the base load runs, and passes Button1 clicks to the
' inherited output routine with True.
Imports IT2ShareInfo.clsShareInfo

Public Class frmCreditSaleDataOutput

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.new(paraInfo)

        'フォーム内で描画するコントロールはMyBase.New()の直後に記述する
        '保護レベルが「friends」であるため、デザイナで配置したコントロールは使用不可

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        DISPLAY_ID = "DISP_INOUTCreditSaleDataOutput"
        DISPLAY_NAME = "frmCreditSaleDataOutput"
        DataID = "CDS"

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        'レイアウトを行う
        Display()
        MyBase.OnLoad(e)

    End Sub

#Region "ToolBarボタンイベント"
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.OutPutProc(True)
    End Sub
#End Region

    '抽出条件のコンボボックスにデータを設定する
    Public Overrides Sub setWhereComboBox()
        ' Adds nothing of its own, so the combo box gets exactly what the base class supplies.
        MyBase.setWhereComboBox()
    End Sub

End Class
