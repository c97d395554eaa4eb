' Modal form that shows and switches between light and full mode, where the mode is recorded only
' by whether a file named mode.config exists in the same folder as sysconf.xml. The constructor
' derives that file path, Load reads sysconf.xml into a DataSet and sets the radio buttons from
' modeCheck, and the OK button creates or deletes the file. Choosing full mode first requires
' frmLicenseCheck to close with a result other than Cancel.
Imports System.IO
Public Class frmMain

#Region "変数宣言"
    Dim sysconfPath As String
    Dim dsXML As DataSet

    '==============================
    '切り替えファイル
    '==============================
    Dim modeFile As String = "mode.config"
    Dim modeFilePath As String
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraFilePath"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraFilePath As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        sysconfPath = paraFilePath

        ' The parent of sysconf.xml is its folder, so ...\conf\9945000000001\sysconf.xml gives
        ' ...\conf\9945000000001\mode.config as the mode file.
        Dim dirInfo As DirectoryInfo = Directory.GetParent(sysconfPath)

        ' フルパスの作成
        modeFilePath = Path.Combine(dirInfo.FullName, modeFile)
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim modeStatus As Integer = 0

            dsXML = New DataSet
            ' ReadXml throws if sysconf.xml is missing or malformed, and the Catch then reports
            ' the error without either radio button being set by this method.
            dsXML.ReadXml(sysconfPath)

            '現在の設定状態チェック
            modeStatus = modeCheck()

            '上記で判定した設定状態を画面に反映する
            If modeStatus = 1 Then
                '軽量モード
                rdbLight.Checked = True
            ElseIf modeStatus = 2 Then
                'フルモード
                rdbFull.Checked = True
            Else
                MsgBox("現在の設定が取得できませんでした。", MsgBoxStyle.Critical, "設定モードチェック")
            End If

        Catch ex As Exception
            MsgBox("フォームロード時にエラー発生" & vbCrLf &
                    ex.Message & vbCrLf &
                    ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '終了
        Me.Close()
    End Sub

    ''' <summary>
    ''' ＯＫボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        Try

            '切り替えるファイルパス(ファイル)
            Dim fullDirPath As String = Directory.GetParent(sysconfPath).FullName
            Dim fullPath As String = Path.Combine(fullDirPath, modeFile)

            'フルモードチェック時
            If rdbFull.Checked Then
                '=====================================
                'ライセンス認証チェック
                '=====================================
                Dim licFrm As New frmLicenseCheck
                ' Only a Cancel result stops the switch. The license dialog sets OK on a correct
                ' code and Cancel from its cancel button.
                If licFrm.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

            End If

            ' Full mode creates an empty mode.config, and Close releases the handle at once;
            ' File.Create truncates an existing file, so repeating the switch leaves one empty
            ' file. File.Delete does not throw when the file is absent, so switching to light mode
            ' twice also succeeds.
            If rdbFull.Checked Then
                'ファイルを空生成
                File.Create(modeFilePath).Close()
            Else
                'ファイルが存在すれば削除を行う
                File.Delete(modeFilePath)
            End If

            ' Only the file changes here. The message tells the user the change takes effect after
            ' a restart, and the form stays open.
            MsgBox("モードを切り替えました。" & vbCrLf &
                   "quateRen/AEを再起動後に有効になります。", MsgBoxStyle.Information, "モード切替完了")

        Catch ex As Exception
            MsgBox("モード切替処理にてエラー発生" & vbCrLf &
                   ex.Message & vbCrLf &
                   ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' モードチェック処理
    ''' </summary>
    ''' <returns>１：ライトモード　２：フルモード</returns>
    ''' <remarks></remarks>
    Private Function modeCheck() As Integer
        ' Returns 2 when mode.config exists and 1 otherwise. File.Exists returns False rather than
        ' throwing when the path cannot be checked, so 1 is also the result in that case.
        Try
            '存在チェック
            If File.Exists(modeFilePath) Then
                'フルモード条件
                Return 2
            Else
                'ライトモード条件
                Return 1
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
