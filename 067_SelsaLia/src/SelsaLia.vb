''' <summary>
''' Entry point that stops a second instance by counting running processes with this assembly's
''' name, not the process name. It warns and ends when more than one is found. Otherwise it shows
''' FrmScheduler modally and disposes it after it closes. Any exception is shown in a box titled
''' c_MSG_TITLE.
''' </summary>
Module SelsaLia

    '++++++++++++++++++定数宣言+++++++++++++++
    'MESSAGE BOX定数
    Public Const c_MSG_TITLE As String = "iTERANスケジューラ"

    ''' <summary>
    ''' メインルーチン
    ''' </summary>
    ''' <param name="CmdArgs"></param>
    ''' <remarks></remarks>
    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)
        Try
            '二重起動チェック
            ' Mono ではプロセス名が mono になるため、exe 名で数える（IT2ProcessCtl.processCheck）
            If New IT2ProcessCtl.clsProcessCtl().processCheck( _
                    System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) > 1 Then
                MessageBox.Show("このアプリケーションは既に起動しています。", c_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End
            End If

            Dim objMain As New FrmScheduler
            objMain.ShowDialog()
            objMain.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, c_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Module
