' A submenu form for receiving and returns that sets up a screen controller from the shared info,
' applies the screen-definition XML to its title, label and buttons, then hides any group box left
' with no visible button. Load logs the display and starts the "ACCEPTRETURN" engine if it is not
' already running; closing stops it again if it is running. Each button opens one dialog form with
' the same shared info and disposes it once the dialog returns.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports GarleDex
Imports ZenmeRa

Public Class FrmV7SubMenuSHR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplied by the caller and passed on unchanged to every child form; it supplies the DB
    ''' control, chain and user codes, XML directory and history logging.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As clsScreenCtl
    Private frm As Object

    ''' <summary>
    ''' Base name of the screen-definition file: Load reads DISP_FrmV7AcceptMenuSHR.xml from the
    ''' chain XML directory.
    ''' </summary>
    Const DISPLAY_ID As String = "DISP_FrmV7AcceptMenuSHR"
    Dim DISPLAY_NAME As String = "IT2Accept"

    'Constructor
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        'DBCtlの生成は共有クラスで行うことにする
        Info = prmInfo
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stays Nothing if getEngine returns nothing, so both Load and OnClosing check it before use.
    ''' </summary>
    Private engine As clsBaseEngine

    Private Sub FrmV7SubMenuSHR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Must exist before initScreen and the setSimpleObjectProperty calls below, which all
            ' go through it.
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            Me.Text = Me.scr.getMyTitle
            DISPLAY_NAME = Me.Text
            ' GroupBoxCheck runs after these calls, so it judges the group boxes by the button
            ' visibility in effect once they have run.
            scr.setSimpleObjectProperty(Me.lblMenu)
            scr.setSimpleObjectProperty(Me.Button1)       '受領返品一覧	
            scr.setSimpleObjectProperty(Me.Button2)       '受領返品差異一覧	
            scr.setSimpleObjectProperty(Me.Button4)       '帳票印刷	
            scr.setSimpleObjectProperty(Me.Button5)       '受領データファイル出力	
            scr.setSimpleObjectProperty(Me.Button6)       '訂正データファイル出力	
            scr.setSimpleObjectProperty(Me.Button7)       '返品データファイル出力	
            scr.setSimpleObjectProperty(Me.Button8)       '集計表受領一覧	
            scr.setSimpleObjectProperty(Me.Button9)       '集計表受領差異一覧	
            scr.setSimpleObjectProperty(Me.Button10)       '集計表受領データファイル出力	
            scr.setSimpleObjectProperty(Me.Button11)       '集計表リスト出力	

            GroupBoxCheck()


            ' Level 0 is used for normal entries here; the failure path logs with 9.
            Info.setProcHistory(Me.Text, "サブメニュー表示", 0)


            ' The engine is started only when it is not already running, and nothing happens if no
            ' engine is returned.
            engine = Info.DBECTL.getEngine("ACCEPTRETURN")
            If IsNothing(engine) Then
            Else
                If engine.engineStatus Then
                    'すでに起動している
                Else
                    engine.engineStart(True)
                End If
            End If

        Catch ex As Exception
            ' The log entry uses a fixed screen name because Me.Text may not yet hold the title if
            ' the failure came before it was set; the form is then disposed.
            MsgBox("画面の作成に失敗しました" + Chr(13) + Chr(10) + ex.Message + Chr(13) + Chr(10) + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

            Info.setProcHistory("受領・返品メニュー", "画面表示処理エラー", 9)
            MyBase.Dispose()
        End Try


    End Sub


    ''' <summary>
    ''' Stops the engine only when one was obtained and is running, then logs the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try


            If IsNothing(engine) Then
            Else
                If engine.engineStatus Then
                    engine.engineStop()
                Else
                End If
            End If

            Info.setProcHistory(Me.Text, "サブメニュー終了", 0)

        Catch ex As Exception
            MsgBox("画面の終了に失敗しました" + Chr(13) + Chr(10) + ex.Message + Chr(13) + Chr(10) + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Any toolbar button closes the form; which button was clicked is not checked.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message.ToString & Chr(13) & Chr(10) & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

#Region "ボタン イベント"

    ''' <summary>
    ''' Every button handler follows this pattern: the child opens modally, and this menu waits
    ''' until it closes before disposing it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim scrn As New FrmV7AcceptReturnList(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim scrn As New FrmV7AcceptCheckList(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim prtn As New FrmV7PrintOutAcceptReturn(Info)
        prtn.ShowDialog()
        prtn.Dispose()
        prtn = Nothing
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim scrn As New FrmV7AcceptDataOutput(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim scrn As New FrmV7AcceptCorrectDataOutput(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Dim scrn As New FrmV7ReturnDataOutput(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Dim scrn As New FrmV7PickAcceptList(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim scrn As New FrmV7PickCheckList(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing

    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        Dim scrn As New FrmV7PickAcceptDataOutput(Info)
        scrn.ShowDialog()
        scrn.Dispose()
        scrn = Nothing

    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim prtn As New FrmV7PrintOutPickAcceptList(Info)
        prtn.ShowDialog()
        prtn.Dispose()
        prtn = Nothing

    End Sub


#End Region

    ''' <summary>
    ''' Looks only at group boxes that are direct children of ctlPanel, and only at buttons directly
    ''' inside each one. For example, a group holding Button5 and Button6 is hidden if both are
    ''' invisible. A group is never made visible again here.
    ''' </summary>
    Private Sub GroupBoxCheck()

        Dim blnCheck As Boolean

        Try
            For Each grp As Control In ctlPanel.Controls
                If TypeOf grp Is GroupBox Then
                    blnCheck = False

                    For Each btn As Control In DirectCast(grp, GroupBox).Controls
                        If TypeOf btn Is Button AndAlso btn.Visible = True Then
                            blnCheck = True
                            Exit For
                        End If
                    Next

                    If Not blnCheck Then
                        grp.Visible = False
                    End If
                End If
            Next
        Catch ex As Exception
            ' Rethrown with the stack trace folded into the message, so Load's handler reports it
            ' and disposes the form.
            Throw New Exception(ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' F4 and F10 are consumed with no action, F12 closes the form, and every other key goes to the
    ''' base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        Try
            KeyPreview = False

            Select Case keyData

                Case Keys.F4    'クリア

                    Return True

                Case Keys.F10   '実行

                    Return True

                Case Keys.F12   '閉じる

                    Me.Close()
                    Return True

                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            ' After this message the function returns its default False, so the key counts as
            ' unhandled.
            MsgBox("画面処理に失敗しました" + Chr(13) + Chr(10) + ex.Message + Chr(13) + Chr(10) + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Runs on every path, so KeyPreview is back to True whichever key was pressed or if an
            ' error occurred.
            KeyPreview = True

        End Try

    End Function


End Class
