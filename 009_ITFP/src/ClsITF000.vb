' Serves as a menu form for FC system operation and maintenance, derived from ClsITZ011, that
' opens a different child screen for each button. On load it reads the "ITFP" configuration
' through ITZ99Z.p_ITZ09E, applies it to the form and its controls, and writes a start entry to
' the operation history. On close it drops that configuration and writes the matching end entry.
' The ITZ99Z and ITF099 objects are handed to each child form it opens. The menu stays disabled
' while a child dialog or the external backup tool runs.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports ITZP

Public Class ClsITF000
    Inherits ITZP.ClsITZ011
    ''' <summary>
    ''' Used for configuration, operation logging and form names; the parameterless constructor
    ''' builds it, the other constructor takes the caller's instance.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Passed unchanged as the second argument to each child form opened from Button_Click.
    ''' </summary>
    Public ITF099 As ClsITF099

    Public Sub New()
        MyBase.New()

        '初期化に必要なコード
        InitializeComponent()

        Dim isGejiFlg As Boolean
        ' isGejiFlg is never assigned, so the new ClsITZ99Z receives the Boolean default False.
        ITZ99Z = New ClsITZ99Z(isGejiFlg)
    End Sub

    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z)
        MyBase.New()

        '初期化に必要なコード
        InitializeComponent()

        ' Uses the caller's instance instead of building a new ClsITZ99Z.
        ITZ99Z = paraITZ99Z
    End Sub

    '******************************************************************************
    '機能      :「FCシステム運用保守」フォームロード
    '
    '返り値    :なし
    '
    '機能説明  :「FCシステム運用保守」フォームをロードする時の処理
    '
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ColForCtlProp As Collection

        ColForCtlProp = New Collection

        ' Loads the "ITFP" configuration before the With block, whose calls all pass
        ' p_dsSubConf.Tables(0) to the property setters; OnClosed drops the same configuration.
        ITZ99Z.p_ITZ09E.GetConfFile("ITFP")

        With ITZ99Z.p_ITZ09E
            .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))
            .SetCtlProp(Me.Name, lblMenu, .p_dsSubConf.Tables(0))
            .SetCtlProp(Me.Name, Button1, .p_dsSubConf.Tables(0))
            .SetCtlProp(Me.Name, Button2, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Button3, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Button4, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Button5, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Button6, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Button7, .p_dsSubConf.Tables(0))
            ' Buttons 8, 9 and 10 share the "DummyButton" settings. Button8 is wired to
            ' Button_Click but matches no case below, so clicking it does nothing.
            ColForCtlProp.Add(Button8)
            ColForCtlProp.Add(Button9)
            ColForCtlProp.Add(Button10)
            Call .SetCtlProp(Me.Name, ColForCtlProp, "DummyButton", .p_dsSubConf.Tables(0))
        End With

        'クリア処理
        Me.Refresh()

        'オペレーションログを開始
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(enumKanriLvSmall.Main _
             , ITZ99Z.p_strChainCD _
             , ITZ99Z.p_strChainNM _
             , ITZ99Z.p_strVenderCD _
             , ITZ99Z.p_strVenderNM _
             , ITZ99Z.p_ITZ09C.GetFormName(Me) _
             , ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '******************************************************************************
    'クラス    : Button_Click
    '機能      : クリック時処理
    '
    '返り値    :なし
    '
    '機能説明  :ボタンクリック時の処理
    '
    '******************************************************************************
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click

        Dim frm As System.Windows.Forms.Form
        Dim strBtnName As String

        '2013/06/01 データバックアップ復元機能の追加 Start
        Dim exe As Process

        '表示開始
        Me.Enabled = False

        'フォームモジュールの初期化
        strBtnName = CType(sender, Windows.Forms.Control).Name

        Select Case strBtnName
            Case "Button1"
                '計画メンテナンス
                frm = New ClsITF010(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button2"
                '計画実績
                frm = New ClsITF021(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button3"
                '作業自動設定
                frm = New ClsITF031(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button4"
                '計画編集 (通信起動画面 ClsITF060)
                frm = New ClsITF060(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button5"
                '退避・復元 (表ごとの XML: ClsITF052 / ClsITF053)
                frm = New ClsITF051(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button6"
                '日計帳票出力
                frm = New ClsITF041(ITZ99Z, ITF099)
                frm.ShowDialog()
            Case "Button7"
                '退避/復元
                Try
                    ' Resolves the tool relative to this assembly's folder: for an assembly in
                    ' C:\App\bin the path becomes C:\App\bin\..\bin2\BackupTool.exe, that is
                    ' C:\App\bin2. Under Option Strict Off the argument 1 is converted to the
                    ' string "1".
                    exe = Process.Start(Path.Combine(getMyPath(), "..\bin2\BackupTool.exe"), 1)
                    ' Blocks the UI thread until the tool exits, so the menu stays disabled for
                    ' that whole time.
                    exe.WaitForExit()
                Catch ex As Exception
                    ' Any failure to start or wait ends here; frm is still Nothing, so the later
                    ' dispose is skipped.
                    MsgBox("退避/復元画面の表示に失敗しました", MsgBoxStyle.Exclamation, "運用保守業務")
                End Try

        End Select
        ' frm is set only in the Button1 to Button6 cases; for Button7 and Button8 it is still
        ' Nothing and no dispose happens.
        If Not frm Is Nothing Then frm.Dispose()
        ' Re-enables the menu after the modal dialog or tool has returned, which undoes the
        ' disabling at the start of the handler.
        Me.Enabled = True
    End Sub

    '******************************************************************************
    '機能      :コントロールの「ButtonClick」イベント処理
    '
    '返り値    :なし
    '
    '機能説明  :ツールバーのボタンが押された時の処理
    '
    '******************************************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick

        Dim nButton As Integer

        ' The index follows the order of the toolbar's Buttons collection; only the first button
        ' (index 0) acts, by closing the form, and any other index is ignored.
        nButton = ctlToolBar.Buttons.IndexOf(e.Button)

        '機能別処理
        Select Case nButton
            Case 0 'QUIT/終了
                Me.Close()
        End Select

    End Sub

    '******************************************************************************
    'クラス    : ClsITF000_Closing
    '機能      : 「FCシステム運用保守」フォームクローズ要求
    '
    '返り値    : なし
    '
    '機能説明  : 「FCシステム運用保守」フォームのクローズ要求があった時の処理
    '
    '******************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '******************************************************************************
    '機能      :「FCシステム運用保守」フォームクローズ要求
    '
    '返り値    :なし
    '
    '機能説明  :「FCシステム運用保守」フォームをクローズする時の処理
    '
    '******************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the "ITFP" configuration loaded in OnLoad before the end entry is logged.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP")

        'オペレーションログを終了
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(enumKanriLvSmall.Main _
             , ITZ99Z.p_strChainCD _
             , ITZ99Z.p_strChainNM _
             , ITZ99Z.p_strVenderCD _
             , ITZ99Z.p_strVenderNM _
             , ITZ99Z.p_ITZ09C.GetFormName(Me) _
             , ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    Private Function getMyPath() As String

        Dim myPath As String

        Try
            ' GetCallingAssembly returns the assembly of the method that called getMyPath, here
            ' Button_Click, so the location is this class's own assembly file.
            myPath = System.Reflection.Assembly.GetCallingAssembly().Location
            ' Strips the file name and keeps its folder, e.g. C:\App\bin\App.dll becomes
            ' C:\App\bin.
            myPath = Directory.GetParent(myPath).FullName

            Return (myPath)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '2013/06/01 データバックアップ復元機能の追加 End

End Class
