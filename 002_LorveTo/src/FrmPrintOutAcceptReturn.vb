' Condition-entry form that sets up the base report form with its own key and adjusts its Where
' inputs. The constructor hands the shared info and a report key to the base class. OnLoad runs
' InitDisplay before the base load. makeXsdDs wraps the base schema step so that failures are
' reported. setWhereComboBox picks a MySorted argument from rdoRpt2 and clears all six Where
' inputs. Entering the toolbar with the mouse puts a "20" in front of six-character entries in the
' first two text boxes.
Imports SelsaRex


Public Class FrmPrintOutAcceptReturn

    '******************************************************************************
    'クラス名      ：FrmPrintOutAcceptReturn
    '
    '処理概要      ：条件入力フォーム(司令PROGから呼ばれる)
    '
    '**************************************** 変更履歴 *****************************
    '* 日付      | Ver. |担当者              | 変更内容
    '* 
    '* 
    '******************************************************************************
#Region "コンストラクタ"

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' The second argument is the key this form passes to the base class; the Proof form calls
        ' the same constructor with a different key.
        MyBase.New(paraInfo, "DISP_RptPrintOutAcceptReturnList")

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub 'New

#End Region

#Region "オーバーロード"

    '******************************************************************************
    'メソッド名     ：Form_Load
    '
    '処理概要       ：フォームロード
    '
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '初期表示に関する各機能を呼ぶ箇所
        InitDisplay()
        ' InitDisplay runs before the base OnLoad, so whatever the base does on load, including
        ' raising Load, sees the display already set up.
        MyBase.OnLoad(e)

    End Sub


    '******************************************************************************
    'メソッド名     ：makeXsdDs
    '
    '解説           ：論理DataSetに必要なスキーマを作成する
    '
    'オーバーライド　　　：する
    '******************************************************************************
    Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean

        Try
            ' The base result is passed on as it is; this override adds only the exception
            ' handling below.
            If MyBase.makeXsdDs(printProc) = False Then Return False
            Return True
        Catch ex As Exception
            ' Any exception from the schema step is not rethrown. It is shown with its message and
            ' stack trace, under the form caption, and the method returns False.
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    '****************************************************************************
    'メソッド名     ：setWhereComboBox
    '
    '処理概要       ：Where項目のコンボボックスの中身をソートする
    '
    '処理説明       ：Where項目のコンボボックスの中身をソートする
    '
    'オーバーライド　　　：する
    '****************************************************************************
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)

        MyBase.setWhereComboBox(strRadioName)

        ' When rdoRpt2 is checked, both combo boxes get MySorted(0); otherwise they get
        ' MySorted(1).
        If Me.rdoRpt2.Checked = True Then
            Me.cboWhere3.MySorted(0)
            Me.cboWhere4.MySorted(0)
        Else
            Me.cboWhere3.MySorted(1)
            Me.cboWhere4.MySorted(1)
        End If

        ' All six Where inputs are cleared after each call, so no value from the previous
        ' selection carries over.
        Me.txtWhere1.Text = ""
        Me.txtWhere2.Text = ""
        Me.cboWhere3.Text = ""
        Me.cboWhere4.Text = ""
        Me.cboWhere5.Text = ""
        Me.cboWhere6.Text = ""

    End Sub

#End Region

#Region "イベント"

    Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlToolBar.MouseEnter

        Dim strText As String

        ' Only exactly six characters get the prefix, e.g. "240131" becomes "20240131". The new
        ' length is eight, so entering the toolbar again does not add "20" twice.
        If Me.txtWhere1.TextLength = 6 Then
            strText = "20" & Me.txtWhere1.Text
            Me.txtWhere1.Text = strText
        End If

        If Me.txtWhere2.TextLength = 6 Then
            strText = "20" & Me.txtWhere2.Text
            Me.txtWhere2.Text = strText
        End If

    End Sub


#End Region
End Class
