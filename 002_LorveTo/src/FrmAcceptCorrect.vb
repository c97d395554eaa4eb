''' <summary>
''' Builds a form whose constructors set the display ID and name, with one also passing a key number
''' to the base. On load it calls MakeInitDisplay. getListData fills one search hash from the where
''' group, the key number and cboKeyNo, then loads the list group's data with that hash. Any error
''' is shown and the form closes.
''' </summary>
Public Class FrmAcceptCorrect

    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo)
        MyBase.New(info)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        DISPLAY_ID = "DISP_FrmAcceptCorrect"
        DISPLAY_NAME = "AcceptCorrect"
    End Sub

    'KeyNoを受け渡し
    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo, ByVal strKeyNo As String)
        MyBase.New(info, strKeyNo)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        DISPLAY_ID = "DISP_FrmAcceptCorrect"
        DISPLAY_NAME = "AcceptCorrect"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MakeInitDisplay()

    End Sub

    Public Overrides Sub getListData()
        Try

            Dim doSearchHash As New WeldeVio.IT2EXHashTable

            scr.setSingleBindDBWhere(Me.grpWhere.Name, Me.KeyNo, doSearchHash)

            scr.setDBWhereHashWithComboBox(cboKeyNo, doSearchHash, "")

            scr.setSingleDBData(Me.grpList.Name, doSearchHash)

            ' The search hash is kept in ListWHash, and row 0 of the list group is read into
            ' ListDr.
            Me.ListWHash = doSearchHash
            Call scr.getSingleDBDataRow(Me.ListDr, Me.grpList.Name, 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The combo box's leave event is turned off when this form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '更新画面ではMOUSE_DOWNで消している
        Me.cboKeyNo.setLeaveEvent(False)

    End Sub

End Class
