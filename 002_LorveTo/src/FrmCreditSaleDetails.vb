''' <summary>
''' 売掛明細
''' </summary>
Public Class FrmCreditSaleDetails

#Region " 変数宣言 "



#End Region

#Region " コンストラクタ "

    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo)
        MyBase.New(info)
        InitializeComponent()

        'フォーム名を設定する
        DISPLAY_ID = "DISP_FrmCreditSaleDetails"
        DISPLAY_NAME = "CreditSaleDetails"

    End Sub
    ''' <summary>
    ''' The key number goes to the base constructor along with the shared info, and getListData
    ''' later reads it back as Me.KeyNo to build the list query.
    ''' </summary>
    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo, ByVal strKeyNo As String)
        MyBase.New(info, strKeyNo)
        InitializeComponent()

        'フォーム名を設定する
        DISPLAY_ID = "DISP_FrmCreditSaleDetails"
        DISPLAY_NAME = "CreditSaleDetails"

    End Sub

#End Region

#Region " 画面初期処理 "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '画面項目の初期表示
        MakeInitDisplay()

    End Sub

#End Region

#Region " 画面の設定処理 "

    ''' <summary>
    ''' データリストを取得する
    ''' </summary>
    Public Overrides Sub getListData()

        Try
            ' One hash table collects the where conditions from the where group and the key combo
            ' box, then drives the list query, and is kept in ListWHash.
            Dim hashWhere As New WeldeVio.IT2EXHashTable

            ''リストフィールドの取得
            Call scr.setSingleBindDBWhere(Me.grpWhere.Name, Me.KeyNo, hashWhere)
            Call scr.setDBWhereHashWithComboBox(Me.cboKeyNo, hashWhere, "")
            Call scr.setSingleDBData(Me.grpList.Name, hashWhere)

            ''データの取得結果を保持
            Me.ListWHash = hashWhere

            ''データの取得結果を保持
            Call scr.getSingleDBDataRow(Me.ListDr, Me.grpList.Name, 0)

        Catch ex As Exception
            ' Any failure while building the list shows the error text and stack trace, then
            ' closes the form.
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

#End Region

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' Leave events on the key fields are turned off only when closing goes ahead.
        If e.Cancel Then Return
        cboKeyNo.setLeaveEvent(False)
        txtDetailKey.setLeaveEvent(False)
    End Sub


End Class
