''' <summary>
''' A submenu form that builds its layout from the XML file named by DISPLAY_ID in the chain XML
''' directory, applies that layout to its label and buttons, and hides group boxes that are switched
''' off or have no visible button. Each button opens a child form modally, passes it the shared info
''' object and disposes it once it closes. Load looks up the "ACCEPTRETURN" engine and starts it
''' when engineStatus is false, and OnClosing stops it when engineStatus is true, so the engine
''' field ties the two together. Process history is written on load, on close and on load failure.
''' F12 closes the form, while F4 and F10 are swallowed.
''' </summary>
Public Class FrmV7SubMenuREC

    '共通クラス
    Dim Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Created in Load and used only there to read the layout, the title and the control
    ''' properties.
    ''' </summary>
    Dim scr As GarleDex.clsScreenCtl
    Dim frm As Object

    '表示ID
    Const DISPLAY_ID As String = "DISP_FrmV7AcceptMenuREC"

    '表示名
    Dim DISPLAY_NAME As String = "IT2Accept"

    ''' <summary>
    ''' Set in Load and read again in OnClosing. It stays Nothing when Load fails before the lookup
    ''' or the lookup finds no engine, and then closing skips the stop step.
    ''' </summary>
    Dim engine As ZenmeRa.clsBaseEngine

    ''' <summary>
    ''' Info is stored before the designer setup because Load reads its members and every button
    ''' passes it unchanged to the child form it opens.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        Info = prmInfo

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub FrmV7SubMenuREC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '画面コントロールクラスのインスタンス作成
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            '画面レイアウト情報の取得
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'タイトルを設定
            Me.Text = scr.getMyTitle
            ' From here on, Me.Text is the layout title, and it also becomes the caption of error
            ' boxes and the screen name written to process history.
            DISPLAY_NAME = Me.Text

            '画面レイアウトに沿ったコントロールのプロパティセット
            scr.setSimpleObjectProperty(lblMenu)
            scr.setSimpleObjectProperty(Button1)
            scr.setSimpleObjectProperty(Button2)
            scr.setSimpleObjectProperty(Button4)
            scr.setSimpleObjectProperty(Button5)
            scr.setSimpleObjectProperty(Button6)
            scr.setSimpleObjectProperty(Button7)
            scr.setSimpleObjectProperty(Button8)
            scr.setSimpleObjectProperty(Button9)

            '受領集計表の有無によるボタン表示
            If Info.CHAIN_PICKING_USED_REC = 2 Then
                ' Only a value of 2 shows and enables GroupBox4 and GroupBox5. Any other value
                ' hides and disables both before GroupBoxCheck runs.
                GroupBox4.Visible = True
                GroupBox4.Enabled = True
                GroupBox5.Visible = True
                GroupBox5.Enabled = True
            Else
                GroupBox4.Visible = False
                GroupBox4.Enabled = False
                GroupBox5.Visible = False
                GroupBox5.Enabled = False
            End If

            '表示中のボタンを含むグループのチェック
            GroupBoxCheck()

            '処理履歴を書き込む
            Info.setProcHistory(Me.Text, "サブメニュー表示", PROC_HISTORY_NO.NORMAL_END)

            '帳票遷移の場合の対応
            engine = Info.DBECTL.getEngine("ACCEPTRETURN")
            ' With no engine under that name, Load ends here after history has already been
            ' written, and OnClosing later skips the engine.
            If IsNothing(engine) Then
                Exit Sub
            End If

            'DB処理が停止中の場合開始
            If Not engine.engineStatus Then
                engine.engineStart(True)
            End If

        Catch exp As Exception
            ' The error history entry uses a fixed screen name, because Me.Text holds the layout
            ' title only after initScreen and getMyTitle have succeeded.
            MsgBox("画面の作成に失敗しました" & vbCrLf & exp.Message & vbCrLf & exp.StackTrace, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)

            '終了処理履歴を書き込む
            Info.setProcHistory("受領・返品メニュー", "画面表示処理エラー", PROC_HISTORY_NO.ERROR_END)

            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The engine is stopped only if Load obtained one and it reports running. An error here is
    ''' shown but does not stop the close, since e.Cancel is never set.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            '帳票遷移の場合の対応
            If Not IsNothing(engine) Then
                'DB処理中の場合停止
                If engine.engineStatus Then
                    engine.engineStop()
                End If
            End If

            '終了処理履歴を書き込む
            Info.setProcHistory(Me.Text, "サブメニュー終了", PROC_HISTORY_NO.NORMAL_END)
        Catch exp As Exception
            MsgBox("画面の終了に失敗しました" & vbCrLf & exp.Message & vbCrLf & exp.StackTrace, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Any toolbar button closes the form, following the same path as F12.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            Me.Close()
        Catch exp As Exception
            MsgBox(exp.Message.ToString & vbCrLf & exp.StackTrace.ToString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '受領返品一覧
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ShowDialog blocks until the child form closes, so the form is disposed only after the
        ' user is done with it. The other buttons follow the same pattern.
        Dim frm As New FrmV7AcceptReturnList(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '受領返品差異確認一覧
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim frm As New FrmV7AcceptCheckList(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '各種帳票出力
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New FrmV7PrintOutAcceptReturn(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '受領データファイル出力
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim frm As New FrmV7AcceptDataOutput(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '受領訂正データファイル出力
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim frm As New FrmV7AcceptCorrectDataOutput(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '返品データファイル出力
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim frm As New FrmV7ReturnDataOutput(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '集計表リスト出力
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim frm As New FrmV7PrintOutPickAcceptList(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    '集計表受領データファイル出力
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim frm As New FrmV7PickAcceptDataOutput(Info)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub


    '-------------------------------------------------------------------------------
    'グループボックスに表示中のボタンがあるかチェックし、なければ表示を消す
    '-------------------------------------------------------------------------------
    Private Sub GroupBoxCheck()
        ' This flag is reset for each group box, so one box's buttons never affect another box.
        Dim isExistsVisibleButton As Boolean

        Try
            'パネル内のコントロールループ
            For Each obj As Control In ctlPanel.Controls
                'グループボックスならば
                If TypeOf obj Is GroupBox Then
                    '表示中のボタンが無いと判断
                    isExistsVisibleButton = False

                    'グループボックス内のコントロールループ
                    For Each ctl As Control In DirectCast(obj, GroupBox).Controls
                        'ボタンならば
                        If TypeOf ctl Is Button Then
                            '表示中ならば
                            If ctl.Visible = True Then
                                '表示中のボタンがあると判断
                                isExistsVisibleButton = True
                                ' This leaves only the inner loop, and the outer loop goes on to
                                ' the next panel control.
                                Exit For
                            End If
                        End If
                    Next

                    '表示中のボタンが無ければ
                    If isExistsVisibleButton = False Then
                        'グループボックスの表示を消す
                        obj.Visible = False
                    End If
                End If
            Next

        Catch ex As Exception
            ' The message and stack trace are wrapped into a new exception, which Load's catch
            ' then shows before it disposes the form.
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Command keys reach this method before the focused control does, so the cases below apply
    ''' wherever the focus is.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim bReturn As Boolean

        Try
            ' KeyPreview is switched off while a key is handled and set to True in Finally, so it
            ' ends True after every key.
            Me.KeyPreview = False

            Select Case keyData
                ' Returning True marks F4 and F10 as handled, so nothing further happens for them.
                Case Keys.F4
                    bReturn = True
                Case Keys.F10
                    bReturn = True
                '閉じる
                Case Keys.F12
                    ' Close runs OnClosing, so the engine is stopped and the closing history is
                    ' written.
                    Close()
                    bReturn = True
                Case Else
                    bReturn = MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch excpt As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & excpt.Message & vbCrLf & excpt.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try

        ' If an exception was caught, bReturn is still False and the key is reported as not
        ' handled.
        Return bReturn
    End Function

End Class
