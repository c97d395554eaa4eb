' Form whose constructor sets the inherited display ID, display name and data category "RTN",
' which calls Display before the base load, and which starts OutPutProc(True) when Button1 is
' clicked.
Imports IT2ShareInfo
Imports WeldeVio
Imports PrivoLia

Public Class frmReturnDataOutput

    Public Sub New(ByRef paraInfo As clsShareInfo)

        ' Visual Basic requires the base constructor call to be the first statement, so the shared
        ' info reaches the base before the designer builds the controls.
        MyBase.New(paraInfo)

        'この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

        '継承元フォームの情報を設定
        Me.DISPLAY_ID = "DISP_INOUTReturnDataOutput"
        Me.DISPLAY_NAME = "frmReturnDataOutput"

        'データ区分の設定
        Me.DataID = "RTN"

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        'warningを非表示にするため別名の関数にて実行
        Display()
        MyBase.OnLoad(e)

    End Sub

#Region " コントロールイベント "

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        OutPutProc(True)
    End Sub


#End Region

    ''取出データのソートBY句のコンボボックスの投入
    Public Overrides Sub setWhereComboBox()

        'コンボボックスデータの設定
        MyBase.setWhereComboBox()

        ' This runs after the base method has filled the combo boxes, so each MySorted call acts
        ' on the populated lists.
        cboWhere11.MySorted(1)

        cboWhere21.MySorted(1)

        cboWhere22.MySorted(1)

    End Sub

End Class
