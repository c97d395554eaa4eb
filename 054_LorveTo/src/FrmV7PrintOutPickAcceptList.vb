''' <summary>
''' Print-out screen on FrmV7BasePrintOut that leaves all dataset building to the base class. It
''' only adjusts combo sorting, clears the where fields, and pads short period entries before
''' printing. InitDisplay runs before the base load. makeXsdDs adds nothing except an error wrapper
''' around the base call.
''' </summary>
Public Class FrmV7PrintOutPickAcceptList

    Inherits SelsaRex.FrmV7BasePrintOut

#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo, "DISP_RptV7PrintOutPickAcceptList")
        '上のコードによって呼び出し先の新しいコンストラクターには
        '呼び出し元情報が渡される　※必須※です

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#End Region

#Region "フォームロード"

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' InitDisplay runs before MyBase.OnLoad, so the screen is set up before the base load
        ' runs.
        Call InitDisplay()
        MyBase.OnLoad(e)
    End Sub

#End Region

#Region "引き継がれてきたデータからのXSDデータセットを作成"

    ''' <summary>
    ''' 引き継がれてきたデータからのXSDデータセットを作成
    ''' </summary>
    ''' <param name="printProc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try
            'その他のデータセットはMyBase定義のもので作成()
            If MyBase.makeXsdDs(printProc) = False Then Return False

            Return True

        Catch ex As Exception
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

#End Region

#Region " Where区コンボボックスの設定処理 "

    ''' <summary>
    ''' Where区コンボボックスの設定処理
    ''' </summary>
    ''' <param name="strRadioName"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)
        Call MyBase.setWhereComboBox(strRadioName)

        '選択できる項目を調整
        Me.cboWhere1.MySorted(1)
        Me.cboWhere2.MySorted(1)
        '12.08.15 BugFix_Start
        If Me.rdoRpt2.Checked = True Then
            '発注日の場合は並び順を単純にする必要あり
            Me.cboWhere3.MySorted(0)
            Me.cboWhere4.MySorted(0)
        Else
            'それ以外は修正有無の並び順
            Me.cboWhere3.MySorted(1)
            Me.cboWhere4.MySorted(1)
        End If
        '12.08.15 BugFix_End
        '選択欄の値を初期化
        'Where区
        Me.txtWhere1.Text = ""
        Me.txtWhere2.Text = ""
        Me.cboWhere3.Text = ""
        Me.cboWhere4.Text = ""
        Me.cboWhere5.Text = ""
        Me.cboWhere6.Text = ""


    End Sub

#End Region

#Region "子クラスで変更点の多いイベント処理"
    ''' <summary>
    ''' 検索ボタン押下時に、発注日・対象・出荷確定年月が6桁の入力された場合、
    ''' "20"とは異なるので、そこを埋めるための処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ctlToolBar.MouseEnter
        ' Runs when the mouse enters the toolbar. A six-character entry becomes "20" plus those
        ' six characters, eight in all, so later passes leave it unchanged.
        If Me.txtWhere1.TextLength = 6 Then '１廻目の対象
            Me.txtWhere1.Text = "20" & Me.txtWhere1.Text
        End If
        If Me.txtWhere2.TextLength = 6 Then '２廻目の対象
            Me.txtWhere2.Text = "20" & Me.txtWhere2.Text
        End If
    End Sub

#End Region

End Class
