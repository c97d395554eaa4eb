' Dialog that lets the user give the target application's install folder when Main found none
' holding conf\10000 or conf\10001. The user types a path or picks one with the browse link. The
' continue button then runs its checks in a fixed order and, at the first failure, shows a message
' and leaves the form open. Only when every check passes is the path written to Common.INSTALL_DIR
' and DialogResult set to OK, which closes the modal form and lets Main go on. Every route to
' Cancel first asks whether to quit, and the user may stay on the form; these routes are the stop
' button, the close box and an exception.
Option Explicit On 

Imports System.IO

''' <summary>
''' iTERANのインストールフォルダを選択するフォーム
''' </summary>
''' <remarks></remarks>
Public Class frmInstallDirSelect

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 続行ボタンのClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Try
            Dim result As String = String.Empty
            Dim installPath As String = txtInstallPath.Text

            If installPath.Equals(String.Empty) OrElse installPath.Equals("") Then
                MsgBox("iTERANインストールフォルダが入力されていません。", MsgBoxStyle.Exclamation, "フォルダ指定なし")
                Exit Sub
            End If

            ' Done before SelectDirCheck so that its per-item messages only ever describe the
            ' inside of an existing folder.
            If System.IO.Directory.Exists(installPath) = False Then
                MsgBox("入力されたフォルダは存在しません。", MsgBoxStyle.Exclamation, "フォルダ入力エラー")
                Exit Sub
            End If

            '指定されたフォルダのチェック
            If SelectDirCheck(installPath, result) = False Then
                MsgBox("入力されたフォルダは" & vbNewLine & _
                       "iTERANのインストールフォルダとして認識できませんでした。" & vbNewLine & _
                       "以下のファイル・フォルダが存在しません。" & vbNewLine & _
                       result, MsgBoxStyle.Exclamation, "フォルダ入力エラー")
                Exit Sub
            End If

            '選択したフォルダに処理対象のパターンファイルがない時
            If System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(installPath, "conf"), "10000")) = False AndAlso _
               System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(installPath, "conf"), "10001")) = False Then

                MsgBox("入力されたフォルダには" & vbNewLine & _
                       "東西ストア、または南北物流のパターンファイルが登録されていません。", MsgBoxStyle.Exclamation, "フォルダ入力エラー")
                Exit Sub
            End If

            Common.INSTALL_DIR = installPath
            ' Setting DialogResult on a form shown with ShowDialog closes it, so this line ends
            ' the dialog with OK.
            DialogResult = DialogResult.OK

        Catch ex As Exception
            ' An exception closes the dialog as Cancel, which still goes through the confirmation
            ' in OnClosing and, if confirmed, makes Main stop.
            DialogResult = DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' 中止ボタンのClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Formが閉じる時のイベント
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '処理を続行する意思がない場合はプログラムを終了するかを確認する
        If DialogResult = DialogResult.Cancel Then
            If MsgBox("入荷予定再送信ツールを終了します。" & vbNewLine & _
                        "よろしいですか？", MsgBoxStyle.YesNo, "入荷予定再送信ツール") = MsgBoxResult.No Then
                ' Keeps the dialog open so the user can try another folder; the base OnClosing is
                ' not called on this path.
                e.Cancel = True
            Else
                MyBase.OnClosing(e)
            End If
        Else
            ' The OK path closes without asking.
            MyBase.OnClosing(e)
        End If

    End Sub

    ''' <summary>
    ''' 参照ボタンのClickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnkDirPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDirPath.LinkClicked

        Try
            Dim beforePath As String = String.Empty
            beforePath = txtInstallPath.Text.Trim()

            Dim folderDlg As FolderBrowserDialog = New FolderBrowserDialog()

            folderDlg.Description = "iTERANインストールフォルダ選択"
            folderDlg.ShowNewFolderButton = False

            '入力されているフォルダ（beforePath）にセットする
            If beforePath <> String.Empty Then
                If System.IO.Directory.Exists(beforePath) = True Then
                    folderDlg.SelectedPath = beforePath
                End If
            Else
                folderDlg.RootFolder = System.Environment.SpecialFolder.MyComputer

            End If

            If (folderDlg.ShowDialog() = DialogResult.OK) Then
                ' Only fills the text box; nothing is validated until the continue button is
                ' pressed.
                txtInstallPath.Text = folderDlg.SelectedPath
            End If

            folderDlg.Dispose()

        Catch ex As Exception
            MsgBox("フォルダ指定エラー" & vbNewLine & _
                    ex.Message.ToString + vbNewLine + _
                    ex.StackTrace.ToString, MsgBoxStyle.Critical, "フォルダ指定エラー")
        End Try

    End Sub

    ''' <summary>
    ''' iTERANのインストールフォルダが正しいかどうかの確認
    ''' </summary>
    ''' <param name="dirPath"></param>
    ''' <param name="errMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectDirCheck(ByVal dirPath As String, ByRef errMsg As String) As Boolean

        Try
            Dim dbDir As String = System.IO.Path.Combine(dirPath, "mdb")
            Dim confDir As String = System.IO.Path.Combine(dirPath, "conf")

            Dim fileDb As String = System.IO.Path.Combine(dbDir, "quateren.mdb")
            Dim fileConf As String = System.IO.Path.Combine(confDir, "quateRen.xml")

            ' Cleared so the result lists only what this call finds, since each later check
            ' appends to it.
            errMsg = String.Empty

            'confが存在しない場合
            If IO.Directory.Exists(confDir) = False Then
                ' When conf itself is missing, the XML file inside it is not reported separately;
                ' mdb and its database file follow the same rule.
                errMsg = errMsg & "[" & confDir & "]" & "フォルダが存在しません" & vbNewLine
            Else

                If IO.File.Exists(fileConf) = False Then
                    errMsg = errMsg & "[" & fileConf & "]" & "が存在しません" & vbNewLine
                End If

            End If

            'mdbが存在しない場合
            If IO.Directory.Exists(dbDir) = False Then
                errMsg = errMsg & "[" & dbDir & "]" & "フォルダが存在しません" & vbNewLine
            Else

                If IO.File.Exists(fileDb) = False Then
                    errMsg = errMsg & "[" & fileDb & "]" & "が存在しません" & vbNewLine
                End If

            End If

            ' Worked example: conf and its XML file present but no mdb folder gives one line for
            ' mdb and returns False; with both folders and both files present errMsg stays empty
            ' and the result is True.
            If errMsg = String.Empty Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            ' errMsg keeps whatever was gathered before the exception, followed by the exception
            ' message, so the caller still shows a list.
            errMsg = errMsg & "Exception：" & ex.Message
            Return False

        End Try

    End Function

End Class
