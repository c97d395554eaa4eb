' A form that either writes data out to a folder or reads it back from one, chosen with two option
' buttons and a path text box. On load it reads the "ITF05" config section and applies it to the
' form, then writes a start record to the operation history. On close it drops that config and
' writes an end record. The submit button validates the input and asks for confirmation. It then
' passes the path to ClsITF052 for export or to ClsITF053 for import, building each with the same
' ITZ99Z and ITF099 objects the form holds.
Imports System.IO
Public Class ClsITF051
    Inherits ITZP.ClsITZ013
#Region "インスタンス"
    ''' <summary>
    ''' Core object used here for config loading, message boxes, control error marking, operation
    ''' history and path combining; it is handed on to the export and import classes.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITF099 As ClsITF099
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The parameterless constructor creates its own ITZ99Z and ITF099 instances, while the
    ''' overload below reuses the caller's.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099
    End Sub
    ''' <summary>
    ''' Takes the caller's objects so that this form and the classes it creates work on the same
    ''' ITZ99Z and ITF099 instances.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        InitializeComponent()
        '基幹クラス
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub
#End Region

#Region "フォームオーバライドイベント"

    ''*********************************************************************************
    ''機能    :画面の初期処理を行う
    ''  
    ''
    ''引数    :なし
    ''
    ''返値    :なし
    ''
    ''備考    :なし
    ''*********************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        'フォームオープンのイベントを発生
        Me.tbbExit.Enabled = True
        ' Only Exit stays enabled; home, save, print and preview are disabled and their tooltips
        ' cleared before the base OnLoad runs.
        Me.tbbHome.Enabled = False
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Enabled = False
        Me.tbbSave.ToolTipText = ""
        Me.tbbPrint.Enabled = False
        Me.tbbPrint.ToolTipText = ""
        Me.tbbPreview.Enabled = False
        Me.tbbPreview.ToolTipText = ""
        MyBase.OnLoad(e)

        'コンフィグのロード
        With ITZ99Z.p_ITZ09E
            ' If the "ITF05" section cannot be read, loading stops here, so form properties are
            ' not applied, ctlToolBar stays visible and no start record is written.
            If Not .GetConfFile("ITFP", "ITF05") Then
                Exit Sub
            End If
            .SetFrmProp(MyBase.Name, Me, .p_dsFuncConf.Tables("ITF05"))
        End With

        ' ctlToolBar is hidden; closing goes through the separate ctlToolBar_Exit handled below.
        ctlToolBar.Visible = False
        Me.Refresh()
        ' The start record is the form name plus "開始"; OnClosed writes the matching "終了" record
        ' with the same chain and vendor fields.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''*********************************************************************************
    ''機能    :画面のクローズ処理を行う
    ''  
    ''
    ''引数    :なし
    ''
    ''返値    :なし
    ''
    ''備考    :なし
    ''*********************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'コンフィグのドロップ
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF05")
        ' The config is dropped before the end record is written.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
#End Region

#Region "コントロールイベント"
    ''*********************************************************************************
    ''機能    :ツールボタンクリック時の処理を行う
    ''  
    ''
    ''引数    :なし
    ''
    ''返値    :なし
    ''
    ''備考    :なし
    ''*********************************************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Only the first button (index 0) of ctlToolBar_Exit closes the form; clicks on any other
        ' button do nothing.
        If Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button) = 0 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Nothing runs unless LP_InputCheck passes; a No answer, or a False from export or import,
    ''' returns without showing the completion message.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        '入力チェック
        If LP_InputCheck() Then
            '確認メッセージ
            Dim msgresult As MsgBoxResult = ITZ99Z.p_ITZ09C.ShowMsgBox(94, "処理を実行しても宜しいですか？", Me.Text)
            If msgresult = MsgBoxResult.No Then
                Exit Sub
            End If
            'OUTPUT
            If optOUTPUT.Checked Then
                ' Export receives the raw txtPath.Text, not the trimmed value that LP_InputCheck
                ' validated.
                Dim ITF052 As New ClsITF052(ITZ99Z, ITF099)
                ITF052.strExportPath = txtPath.Text
                If Not ITF052.ExportAllData() Then
                    Exit Sub
                End If
            End If
            'INPUT
            If optINPUT.Checked Then
                ' Both blocks are tested independently; LP_InputCheck has already ensured at least
                ' one option is checked.
                Dim ITF053 As New ClsITF053(ITZ99Z, ITF099)
                ITF053.strInportPath = txtPath.Text
                If Not ITF053.InportAllData() Then
                    Exit Sub
                End If
            End If
            '完了メッセージ
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "完了しました。", Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' 入力チェック処理
    ''' </summary>
    Private Function LP_InputCheck() As Boolean
        ' Errors on txtPath are gathered in colError, with the message held in the control's Tag,
        ' and shown together through SetCtlError. OUTPUT needs only the option and path checks.
        ' INPUT also needs at least one restore file in the folder.
        Dim strPath As String
        Dim ファイル名 As String = "filename"

        Dim file_info As New FileInfo(ファイル名)
        Dim colError As New Collection

        Dim boolFileExists As Boolean = False

        '入力項目のクリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(optINPUT)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(optOUTPUT)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtPath)

        ' Every check below uses the trimmed path, so a path of only spaces counts as empty.
        strPath = Trim(txtPath.Text)

        'チェック1　処理区分にチェックがあるか
        If optINPUT.Checked = False And optOUTPUT.Checked = False Then
            '処理区分を選択して下さい
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "処理区分をチェックしてください。", Me.Text)
            ' With no processing type chosen, the function returns at once, before the path checks
            ' and before SetCtlError is called.
            Call grpNaiyo_Select.Focus()
            Return False
        End If

        'チェック2　入力されているか
        If strPath = String.Empty Then
            ' The Tag message follows the chosen direction: a save destination for OUTPUT, a
            ' restore source for INPUT.
            If optOUTPUT.Checked Then
                txtPath.Tag = "退避先を入力して下さい。"
            Else
                txtPath.Tag = "復元元を入力して下さい。"
            End If
            colError.Add(txtPath)
        End If

        'チェック3　存在するパスか
        'INPUT、OUTPUT関係なし
        Try
            ' An empty or malformed path makes the DirectoryInfo constructor throw, and the Catch
            ' treats that the same as a missing directory.
            Dim diInfo As New DirectoryInfo(strPath)
            If diInfo.Exists = False Then
                ' The not-found message is set only while Tag is still empty, so the empty-path
                ' message from check 2 is kept and txtPath is not added to colError twice.
                If txtPath.Tag = String.Empty Then
                    txtPath.Tag = "パスは存在しません。"
                    colError.Add(txtPath)
                End If
            End If
        Catch ex As Exception
            If txtPath.Tag = String.Empty Then
                txtPath.Tag = "パスは存在しません。"
                colError.Add(txtPath)
            End If
        End Try

        '入力エラー
        ITZ99Z.p_ITZ09C.SetCtlError(colError)
        ' Any collected error ends the check here; with none, OUTPUT is accepted without looking
        ' for files.
        If colError.Count <> 0 Then
            Return False
        Else
            If optOUTPUT.Checked Then
                Return True
            End If
        End If

        'INPUTの時のみ、復元に必要なファイルが揃っているか
        If File.Exists(ITZ99Z.Combine(strPath, "ITTDNH.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTDNH.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            ' A pair counts if either its .xml or its .xsd exists, since the And condition turns
            ' False as soon as one file is found. For example, a folder holding only ITMBST.xsd
            ' reaches the Else branch of that pair and sets the flag.
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTDNM.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTDNM.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTDSH.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTDSH.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTDSM.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTDSM.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTDSS.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTDSS.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTSSH.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTSSH.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTSSM.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTSSM.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTSSS.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTSSS.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTKSH.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTKSH.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITTKSM.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITTKSM.xsd")) = False Then
            'まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMSHO.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMSHO.xsd")) = False Then
            '商品、商品構成　まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMCOP.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMCOP.xsd")) = False Then
            '商品、商品構成　まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMUSO.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMUSO.xsd")) = False Then
            '商品、商品構成　まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMTRI.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMTRI.xsd")) = False Then
            '商品、商品構成　まだ全てのファイルが揃っていないと復元には不充分な場合もある
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMBST.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMBST.xsd")) = False Then
            '基幹店舗
        Else
            boolFileExists = True
        End If
        If File.Exists(ITZ99Z.Combine(strPath, "ITMMSE.xml")) = False And _
        File.Exists(ITZ99Z.Combine(strPath, "ITMMSE.xsd")) = False Then
            'Mast照会設定
        Else
            boolFileExists = True
        End If

        ' The flag is never reset to False, so the result is True when at least one of the sixteen
        ' pairs has a file; a folder with none of them gets message 92 and False.
        If boolFileExists Then
            Return True
        Else
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "復元に必要なファイルが揃っていません。", Me.Text)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the ClsITZ015 dialog and copies its strDir into txtPath without checking how the
    ''' dialog was closed, then disposes it.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPath.Click
        Dim ctlITZ015 As New ITZP.ClsITZ015
        ctlITZ015.ShowDialog()
        ''ダイヤログからパス取得
        txtPath.Text = ctlITZ015.strDir
        ctlITZ015.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same steps as LinkLabel_Click.
    ''' </summary>
    Private Sub lnkPath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim ctlITZ015 As New ITZP.ClsITZ015
        ctlITZ015.ShowDialog()
        ''ダイヤログからパス取得
        txtPath.Text = ctlITZ015.strDir
        ctlITZ015.Dispose()
    End Sub

#End Region

End Class
