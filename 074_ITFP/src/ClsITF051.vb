'++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
'   TITLE       :集計共通マスタ・売上レコードの退避・復元(ITF051)
'++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
Imports ITZP
Imports System.Data.OleDb

Partial Public Class ClsITF051
    Inherits ClsITZ013

#Region " クラスに入力パラメータを取り込む "
    ''' <summary>
    ''' Shared helper object whose chain and vendor codes, message boxes, config access and history
    ''' writer are used throughout the form; it is also handed on to the export and import classes
    ''' in cmdSubmit_Click.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Handed on together with ITZ99Z to ClsITF052 and ClsITF053, so the form and both workers
    ''' operate on the same instance.
    ''' </summary>
    Public ITF099 As ClsITF099

    '---------------------------------------------------------------------
    '   機能:New
    '   引数:
    '---------------------------------------------------------------------
    Public Sub New()
        ' The parameterless constructor builds fresh ITZ99Z and ITF099 instances itself, so the
        ' form then works with its own helpers rather than a caller's.
        MyBase.New()
        Dim blnBlnCheck As Boolean
        Me.InitializeComponent()
        '-------------------------------------------------------
        'クラスITZ99Zのインスタンスを生成する
        Me.ITZ99Z = New ITZP.ClsITZ99Z(blnBlnCheck)
        'クラスITF099のインスタンスを生成する
        Me.ITF099 = New ClsITF099
    End Sub

    '---------------------------------------------------------------------
    '   機能:New(オーバーロード)
    '   引数:paraITZ99Z    :(I/ )ITZ99Z
    '        paraITF099   :(I/ )ITF099
    '---------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
             ByRef paraITF099 As ClsITF099)
        ' This overload stores the caller's instances, so the chain and vendor values written to
        ' the operation history come from the caller's state.
        MyBase.New()
        Me.InitializeComponent()
        '-------------------------------------------------------
        'ITZ99Zクラスのインスタンスを取り込む
        Me.ITZ99Z = paraITZ99Z
        'ITF099クラスのインスタンスを取り込む
        Me.ITF099 = paraITF099

    End Sub

#End Region

    '---------------------------------------------------------------------
    '   機能:フォームロード時イベント
    '   引数:eはイベントパラメータ
    '   機能説明:各種ボタンや表のプロパティなどのフォームの初期化に使用する
    '---------------------------------------------------------------------
    Protected Overloads Overrides Sub OnLoad(ByVal e As EventArgs)

        '④閉じるボタン
        Me.tbbExit.Enabled = True

        '①HOMEボタン
        Me.tbbHome.Enabled = False
        ' Each toolbar button other than Exit is disabled and has its tooltip cleared before the
        ' base OnLoad runs, so the inherited load logic starts with these states already set.
        Me.tbbHome.ToolTipText = ""
        '②ファイル保存ボタン
        Me.tbbSave.Enabled = False
        Me.tbbSave.ToolTipText = ""
        '③印刷ボタン
        Me.tbbPrint.Enabled = False
        Me.tbbPrint.ToolTipText = ""
        '印刷プレビュー
        Me.tbbPreview.Enabled = False
        Me.tbbPreview.ToolTipText = ""

        ' The base OnLoad runs here, after the button setup and before the function configuration
        ' is read and applied.
        MyBase.OnLoad(e)

        'ITZ99Zクラスのプロパティ(メソッドITZ09Eのインスタンス) 
        Dim objITZ09E As ITZP.ClsITZ09E

        'ITZ99Z用のITZ09Eインスタンスを生成
        objITZ09E = Me.ITZ99Z.p_ITZ09E

        '機能概要名称取得
        If objITZ09E.GetConfFile("ITFP", "ITF05") = False Then
            ' When the ITFP/ITF05 configuration cannot be read, loading stops here, so SetFrmProp,
            ' hiding the toolbar and the start history entry are all skipped; OnClosed still
            ' writes the end entry.
            objITZ09E = Nothing
            Exit Sub
        End If

        'プロパティ設定
        Call objITZ09E.SetFrmProp(MyBase.Name, Me, objITZ09E.p_dsFuncConf.Tables("ITF05"))

        'ITZ09Eのインスタンスを解放
        objITZ09E = Nothing

        'ツールバーの表示は無し
        Me.ctlToolBar.Visible = False

        'フォームを再描画
        Me.Refresh()

        'ITZ99Zクラスのプロパティ(メソッドITZ09Fのインスタンス)を使用
        '操作履歴の出力(起動)
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                               Me.ITZ99Z.p_strChainCD, _
                               Me.ITZ99Z.p_strChainNM, _
                               Me.ITZ99Z.p_strVenderCD, _
                               Me.ITZ99Z.p_strVenderNM, _
                               Me.ITZ99Z.p_ITZ09C.GetFormName(Me), _
                               Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
    '---------------------------------------------------------------------
    '   機能:フォーム閉じる時イベント
    '   引数:eはイベントパラメータ
    '---------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
    '---------------------------------------------------------------------
    '   機能:フォーム閉じた時イベント
    '   引数:eはイベントパラメータ
    '
    '---------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosed(ByVal e As EventArgs)
        'Coinfオブジェクトのデータをクリアする
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF05")
        '操作履歴の出力(終了)
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                               Me.ITZ99Z.p_strChainCD, _
                               Me.ITZ99Z.p_strChainNM, _
                               Me.ITZ99Z.p_strVenderCD, _
                               Me.ITZ99Z.p_strVenderNM, _
                               Me.ITZ99Z.p_ITZ09C.GetFormName(Me), _
                               Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
    '---------------------------------------------------------------------
    '   機能:閉じるボタンクリックイベント
    '   引数:ボタンの情報を保持したクラス
    '
    '---------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' The position of the clicked button within the Exit toolbar picks the action; only index
        ' 0 is handled, and any other index does nothing.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button) '自フォームのボタン順序取得
            Case 0 'この画面を閉じる
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Runs in a fixed order: validate the screen, ask for confirmation, run export and/or import,
    ''' then show the completion message; any failed or declined step returns before the message.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        '画面入力チェック
        If Me.LP_InputCheck() = False Then
            Exit Sub
        End If

        '処理実行の確認
        If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "処理を実行しても宜しいですか？", Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Export and import are tested one after the other; if the export returns False the method
        ' exits, so the import branch and the completion message are not reached.
        If optOUTPUT.Checked Then
            Dim Exporter As ClsITF052
            ' The worker receives the form's shared ITZ99Z and ITF099 plus the untrimmed path text
            ' from txtPath.
            Exporter = New ClsITF052(Me.ITZ99Z, Me.ITF099)
            Exporter.strExportPath = Me.txtPath.Text
            If Exporter.ExportAllData() = False Then
                Exit Sub
            End If
        End If

        If optINPUT.Checked Then
            Dim InportData As ClsITF053
            ' Same wiring as the export branch, with the path going into strInportPath before
            ' InportAllData is called.
            InportData = New ClsITF053(Me.ITZ99Z, Me.ITF099)
            InportData.strInportPath = Me.txtPath.Text
            If InportData.InportAllData() = False Then
                Exit Sub
            End If
        End If

        '終了を知らせる
        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(93, "完了しました。", Me.Text)

    End Sub

    '**********************************************************************************************************
    '　機能：画面入力チェックを行う
    '　引数：なし
    '　戻値：TRUE=チェックOK,False=チェックエラー
    '**********************************************************************************************************
    Private Function LP_InputCheck() As Boolean
        ' Returns True only when a processing type is selected and the path passes its checks; in
        ' restore mode at least one known table file must also exist in the folder.
        Dim fileinfo As New System.IO.FileInfo("filename")
        Dim strPathName As String
        Dim conCol As New Collection
        Dim blnRestoreFile As Boolean

        ' Starts False and becomes True as soon as any one table file is found below.
        blnRestoreFile = False

        ' Error marks from a previous check are cleared on all three controls first, so only the
        ' errors found in this pass are shown.
        Call Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(optINPUT)
        Call Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(optOUTPUT)
        Call Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(txtPath)

        ' The trimmed path is used for every check, so a path of spaces only counts as empty.
        strPathName = Trim(Me.txtPath.Text)
        ' With neither option checked, the path is not examined at all, and the function returns
        ' False after the message.
        If optINPUT.Checked = False And optOUTPUT.Checked = False Then
            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "処理区分をチェックしてください。", Me.Text)
            grpNaiyo_Select.Focus()
            LP_InputCheck = False
        Else
            ' An empty path gets a mode-specific message in the Tag and adds txtPath to the error
            ' collection; the later existence checks see the non-empty Tag and do not add it a
            ' second time.
            If strPathName = String.Empty Then
                If optOUTPUT.Checked Then
                    txtPath.Tag = "退避先を入力して下さい。"
                Else
                    txtPath.Tag = "復元元を入力して下さい。"
                End If
                conCol.Add(Me.txtPath)
            End If
            ' DirectoryInfo can throw for an empty or malformed path; for example an empty path
            ' throws, the Catch sees the Tag already set by the empty check and skips the add, so
            ' txtPath appears in conCol once.
            Try
                If Not New System.IO.DirectoryInfo(strPathName).Exists Then
                    ' Tag is compared to an empty string, so the "does not exist" message is set
                    ' only when no earlier message was put in the Tag during this pass.
                    If Me.txtPath.Tag = String.Empty Then
                        Me.txtPath.Tag = "パスは存在しません。"
                        conCol.Add(Me.txtPath)
                    End If
                End If
            Catch ex As Exception
                If Me.txtPath.Tag = String.Empty Then
                    Me.txtPath.Tag = "パスは存在しません。"
                    conCol.Add(Me.txtPath)
                End If
            End Try
            ' Marks every control collected in conCol; the count is read only after marking, so
            ' all errors are shown together before returning.
            Call Me.ITZ99Z.p_ITZ09C.SetCtlError(conCol)
            If conCol.Count <> 0 Then
                LP_InputCheck = False
                Exit Function
            ElseIf Me.optOUTPUT.Checked = True Then
                LP_InputCheck = True
                Exit Function
            End If

            ' Each of the following checks sets the flag when either the .xml or the .xsd file of
            ' one table exists; there are sixteen table names, and finding any single file of any
            ' one of them is enough to pass.
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDNH.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDNH.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDNM.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDNM.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSH.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSH.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSM.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSM.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSS.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTDSS.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSH.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSH.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSM.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSM.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSS.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTSSS.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTKSH.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTKSH.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTKSM.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITTKSM.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMSHO.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMSHO.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMCOP.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMCOP.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMUSO.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMUSO.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMTRI.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMTRI.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMBST.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMBST.xsd")) = True Then
                blnRestoreFile = True
            End If
            If System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMMSE.xml")) = True _
            Or System.IO.File.Exists(ITZ99Z.Combine(strPathName, "ITMMSE.xsd")) = True Then
                blnRestoreFile = True
            End If

            ' Fails only when none of the sixteen tables has an .xml or .xsd file in the folder.
            If blnRestoreFile = True Then
                LP_InputCheck = True
            Else
                Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, "復元に必要なファイルが揃っていません。", Me.Text)
                LP_InputCheck = False
                Exit Function
            End If
        End If

    End Function

    '----------------------------------------------------------------------
    '   機能:LINK Label事
    '   引数:sender    :(I/ )
    '        e         :(I/ )
    '----------------------------------------------------------------------
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPath.Click
        ' Opens the folder browser modally and copies its strDir into txtPath after it closes, so
        ' whatever strDir holds then replaces the typed path.
        Dim CtlBrowseDir As New ClsITZ015

        CtlBrowseDir.ShowDialog()
        txtPath.Text = CtlBrowseDir.strDir

        'フォームの終了
        CtlBrowseDir.Dispose()

    End Sub

    ''' <summary>
    ''' Repeats LinkLabel_Click: it shows the same folder browser, copies strDir into txtPath and
    ''' disposes the dialog.
    ''' </summary>
    Private Sub lnkPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim CtlBrowseDir As New ClsITZ015

        CtlBrowseDir.ShowDialog()
        txtPath.Text = CtlBrowseDir.strDir

        'フォームの終了
        CtlBrowseDir.Dispose()
    End Sub
End Class
