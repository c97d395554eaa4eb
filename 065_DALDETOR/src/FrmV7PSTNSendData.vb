''' <summary>
''' A form that lets a user pick a data type and a local file, prepare that file the way the
''' server's settings for that type require, and send it through DranoVel.clsCommunicationProcMain.
''' On load, the screen is built through clsScreenCtl, the data-type combo is filled from
''' clsCommFileXML, and send history from clsSendFileHistoryCtrl is bound into a MultiRow grid. The
''' send button stages the file in a work directory, renames the processed copy to the original file
''' name and sends it. It then archives copies under a per-user save directory, records history and
''' may delete the source. The delete checkbox state is a per-user setting, read on load and written
''' back on closing.
''' </summary>
Public Class FrmV7PSTNSendData

#Region "メンバー変数定義"

    '*******************************************
    'メンバー変数定義
    '*******************************************

    ''' <summary>
    ''' 共通インフォメーションクラス実態
    ''' </summary>
    ''' <remarks></remarks>
    Private Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' mdiParentのステータスバーの書き出し用クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' CommData.xmlを操作するためのクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private clsCommFile As NorlaTix.clsCommFileXML

    ''' <summary>
    ''' このフォームのDisp_ID定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Const DISPLAY_ID As String = "DISP_FrmV7PSTNSendData"

    ''' <summary>
    ''' 通信処理クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private commProc As DranoVel.clsCommunicationProcMain
    ''' <summary>
    ''' Holds the grid's template, taken from the control at startup and handed to
    ''' clsScreenCtl.setMultiRow.
    ''' </summary>
    Private MyDefaultTemplate As GrapeCity.Win.MultiRow.Template
    ''' <summary>
    ''' Grid key passed to both setMultiRow and setGirdDataBind, so both calls address the same grid
    ''' definition.
    ''' </summary>
    Private Const GRID_NAME As String = "MrTmpl_SendFileHistory2"
    Dim ds As System.Data.DataSet = New System.Data.DataSet
    'General情報の記録用XMLファイル定義
    Private GnXml As WeldeVio.clsGeneralXml
    ''' <summary>
    ''' File name only; MakeInitDisplay combines it with Info.DIR_CHAIN_XML.
    ''' </summary>
    Private GnSetFile As String = "GN_SENDFILE_DELETE_CHECK.xml"
    ''' <summary>
    ''' Item name under which each checkbox's "TRUE"/"FALSE" state is stored, keyed by control name
    ''' and user code.
    ''' </summary>
    Private Const c_CHECKED As String = "CHECKED"
    ''' <summary>
    ''' Data-type table from clsCommFileXML; its keys become combo IDs and its values the displayed
    ''' names.
    ''' </summary>
    Private htDataIDInfo As WeldeVio.IT2EXHashTable
    ''' <summary>
    ''' ID of the selected data type, set by the combo handler and passed to every per-type call of
    ''' the communication class during a send.
    ''' </summary>
    Private SEL_DATA_ID As String = String.Empty
    Private clsHistoryCtrl As clsSendFileHistoryCtrl

    ''' <summary>
    ''' Both directories are set by setPSTNworkDir at the start of each send, so they stay empty
    ''' until the first send.
    ''' </summary>
    Private dirPSTNWork As String = String.Empty
    Private dirPSTNSave As String = String.Empty

    ''' <summary>
    ''' Trimmed path of the file the user chose; kept in a field so the success and error messages
    ''' can show it.
    ''' </summary>
    Private InputFilePath As String = String.Empty

    ''' <summary>
    ''' Fixed work-file names: the raw copy of the input, then the encoded or processed copy that is
    ''' later renamed.
    ''' </summary>
    Private Const wkSEND_FILE As String = "sendFile.dat"
    Private Const wkSEND_FIX_FILE As String = "sendFileFix.dat"

#End Region

#Region "Form表示処理"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="prmInfo"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        ' Info is stored before InitializeComponent so it is ready for the Load handler, which
        ' reads it throughout.
        Info = prmInfo
        InitializeComponent()
        ' KeyPreview lets ProcessCmdKey see F12 even while a child control has focus.
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' フォームのLoad表示処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmV7PSTNSendData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure while building the screen shows the exception and disposes the form instead
        ' of leaving it half built.
        Try
            ds = DataSet1.Clone
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            MyBase.Dispose()
        End Try
        
    End Sub

    '***********************************************************************
    'メソッド名     MakeInitDisplay()
    '処理概要       画面初期表示処理
    '***********************************************************************
    Private Sub MakeInitDisplay()
        Try
            ' The screen controller must exist before the title, control properties and grid are
            ' set from the screen XML named after DISPLAY_ID.
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            'XMLファイルの読み出し
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            Me.Text = scr.getMyTitle

            scr.setSimpleObjectProperty(Me.gpTarget)

            scr.setSimpleObjectProperty(Me.lblTarget1)
            scr.setSimpleObjectProperty(Me.lblTarget2)
            scr.setSimpleObjectProperty(Me.cboTarget1)
            scr.setSimpleObjectProperty(Me.txtTarget2)
            scr.setSimpleObjectProperty(Me.chkFileDel)
            scr.setSimpleObjectProperty(Me.gpHistory)

            'SEND General Info XMLファイルをInitialize
            GnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GnSetFile))
            ' Prepares the general-settings XML so that setCheckBoxCheck can read from it and
            ' OnClosing can write to it.
            GnXml.initWriteXml()

            clsCommFile = New NorlaTix.clsCommFileXML(Info)
            clsCommFile.initSetXML()

            ' The history controller must be initialised before ListDataShow, which reads its
            ' rows.
            clsHistoryCtrl = New clsSendFileHistoryCtrl(Info)
            clsHistoryCtrl.initSetXML()

            ' Needs clsCommFile from the lines above, because the combo list comes from its
            ' data-type table.
            setDataIDCombo()

            MyDefaultTemplate = GcMultiRow1.Template

            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables("Table1"), GRID_NAME)

            ListDataShow()
            GcMultiRow1.Refresh()

            'SEND General Infoを元にチェック状況をセットする
            setCheckBoxCheck(Me.chkFileDel)

            ' Cleared after the combo is bound, so no data type counts as chosen until the user
            ' picks one.
            SEL_DATA_ID = String.Empty

            ' Writes a screen-start entry to the process history under the form title.
            Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            MyBase.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 一覧を表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListDataShow()
        Try

            ' Gets the history rows to show; the table is cleared in both branches, so an empty
            ' result leaves an empty grid instead of stale rows.
            Dim rtnRows As System.Data.DataRow() = clsHistoryCtrl.getUserDataDataTable

            If rtnRows.Count = 0 Then
                DataSet1.Tables("Table1").Clear()
            Else
                'マルチロー一覧のデータ表示処理を行います。
                DataSet1.Tables("Table1").Clear()
                ' scr copies the given rows into Table1 according to the GRID_NAME definition; the
                ' grid shows them through the binding made in setMultiRow.
                scr.setGirdDataBind(GRID_NAME, DataSet1.Tables("Table1"), rtnRows)
            End If


        Catch ex As Exception
            ' Wraps the error with the method name and rethrows it, so the caller's handler shows
            ' the message.
            Throw New Exception("一覧表示に失敗しました：ListDataShow" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' データ種コンボボックスの値をセットする。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDataIDCombo()
        Dim comboList As System.Collections.Generic.List(Of ComboListMember)
        Dim sortArr As New System.Collections.ArrayList

        Try
            comboList = New System.Collections.Generic.List(Of ComboListMember)
            Dim wkstr As String
            htDataIDInfo = New WeldeVio.IT2EXHashTable
            ' The argument 1 is passed through as is; the result maps data-type IDs to display
            ' names.
            htDataIDInfo = clsCommFile.getDataTypeList(1)

            'AsList用にソートする。
            For Each wkstr In htDataIDInfo.Keys
                sortArr.Add(wkstr)
            Next

            ' Keys are sorted with ArrayList's default comparer, so the combo order is fixed and
            ' does not depend on the hash table's order.
            sortArr.Sort()

            cboTarget1.Items.Clear()

            ' A blank first entry keeps the combo unselected at first; btnTrans_Click rejects a
            ' send while this blank text is shown.
            comboList.Add(New ComboListMember(String.Empty, String.Empty))

            For Each wkstr In sortArr
                comboList.Add(New ComboListMember(wkstr, CType(htDataIDInfo.Item(wkstr), String)))
            Next

            ' The ValueMember and DisplayMember names must match the ComboListMember property
            ' names ID and NAME exactly.
            cboTarget1.DataSource = comboList
            cboTarget1.ValueMember = "ID"
            cboTarget1.DisplayMember = "NAME"

        Catch ex As Exception
            Throw New Exception("データ種コンボボックスリストの取得に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the file dialog, starting from the path already typed, and copies the chosen path back
    ''' into the text box; any error is ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try

            If Me.txtTarget2.Text <> String.Empty Then
                Me.OpenFileDialog1.FileName = Me.txtTarget2.Text.Trim
            End If

            'OpenFileDialogの表示
            Me.OpenFileDialog1.ShowDialog()

            ' The dialog result is not checked; after Cancel, FileName still holds the prefilled
            ' or earlier path, so the text box keeps or regains that value.
            If Me.OpenFileDialog1.FileName <> String.Empty Then
                Me.txtTarget2.Text = Me.OpenFileDialog1.FileName
            End If
        Catch ex As Exception

        End Try
    End Sub


    '***********************************************************************
    'メソッド名     btnTrans_Click()
    '処理概要       送信ボタン処理
    '***********************************************************************
    Private Sub btnTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrans.Click
        Dim strMsg As String = String.Empty
        Dim checkfInfo As IO.FileInfo = Nothing

        Dim sendFileName As String = String.Empty
        Dim sendEncodeFile As String = String.Empty
        Dim sendFileKey As String = String.Empty
        Dim encodeFilePath As String = String.Empty
        Dim encodeDeCustomFilePath As String = String.Empty
        Dim convProcTargetFilePath As String = String.Empty

        Dim tmpCommInfo As New DranoVel.clsCommunicationInfo
        Dim ecFlg As Boolean = False
        Dim repCode As String = String.Empty 'サーバから受け取ったエラーコード
        Dim saveFileHeader As String = String.Empty '送信履歴ファイル用ヘッダ
        Dim savePath As String = String.Empty       '送信履歴ファイルパス
        Dim saveNow As DateTime = DateTime.MinValue

        Try
            ' The three checks run in order: a data type is chosen, a path is entered, and the
            ' file exists and can be reached; each failure shows a message and stops before any
            ' file is touched.
            If Me.cboTarget1.Text.Equals(String.Empty) Then
                MsgBox("データ種が選択されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If Me.txtTarget2.Text.Trim.Equals(String.Empty) Then
                MsgBox("送信対象ファイルが入力／選択されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If System.IO.File.Exists(Me.txtTarget2.Text.Trim) = False Then
                MsgBox(Me.lblTarget2.Text & "にて入力／選択されたファイルが存在しない、またはアクセスできません。" & vbCrLf & "存在するファイルを指定するか、またはアクセスできるファイルを指定してください。" & vbCrLf & "※アクセスできない場合、ユーザのアクセス権限によるもの、または一時的なネットワーク不調などの可能性があります。", MsgBoxStyle.Exclamation, "入力項目チェック")
                Exit Sub
            End If

            ' 確認メッセージ表示
            If MsgBox("データ種[" & Me.cboTarget1.Text & "]として指定したデータファイルを送信します。" & vbCrLf & "よろしいですか？", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "データ送信確認メッセージ") = MsgBoxResult.No Then
                Exit Sub
            End If

            '送信対象ファイルパスを格納
            InputFilePath = Me.txtTarget2.Text.Trim


            ''送信対象ファイル名を使用データに格納
            sendFileKey = System.IO.Path.GetFileName(InputFilePath)

            ''送信処理用ディレクトリが存在しているか。していない場合は作成する
            setPSTNworkDir()

            '一時ファイル導出
            Try
                sendFileName = System.IO.Path.Combine(Me.dirPSTNWork, wkSEND_FILE)
                ' Work is done on a copy in the work directory; the user's file is only read here
                ' and in the archive step, and is deleted only if the checkbox asks for it.
                Call System.IO.File.Copy(InputFilePath, sendFileName, True)
            Catch ex As Exception
                Throw ex
            End Try

            '送信ファイルパス所得
            convProcTargetFilePath = System.IO.Path.Combine(dirPSTNWork, sendFileKey)

            ' A new communication object is created for each send from the shared chain and user
            ' information.
            Me.commProc = New DranoVel.clsCommunicationProcMain(Info.DIR_CHAIN_XML, Info.CHAIN_CODE, Info.CHAIN_NAME, Info.USER_CODE, Info.USER_NAME, Info.HISTORY_DBCTL_OBJECT)

            '通信初期処理
            tmpCommInfo = commProc.initComm("SND", SEL_DATA_ID)
            ' R_PROC_ERR_FLG is treated as a success flag: False shows the returned message and
            ' ends the send.
            If Not tmpCommInfo.R_PROC_ERR_FLG Then
                MsgBox(tmpCommInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '通信ファイル設定（文字コード変換・改行・EOF）の読込: initComm が読むのは PSTN の二チェーンだけなので、受信（clsProcRecv）と同じくここで読む
            commProc.initPSTNCcommFileInfo()

            ' Every branch below must leave its output at this path, because the rename step
            ' expects it here.
            encodeFilePath = System.IO.Path.Combine(dirPSTNWork, wkSEND_FIX_FILE)

            'サーバが定義している種別文字コード所得
            If commProc.getRepText(SEL_DATA_ID, repCode) = True Then
                '文字コード変換を行う。
                ecFlg = True
                ' Each listed server code picks its own custom encoding table XML from the chain
                ' directory; CustomEncode reads sendFile.dat and writes the encoded result to
                ' sendFileFix.dat.
                Select Case repCode
                    Case "11"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_IBM_EBCDIC.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    Case "12"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_IBM_EBCDIC_KANA.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    Case "13"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_HITACHI_EBCDIC.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    Case "14"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_HITACHI_EBCDIC_KANA.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    Case "15"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_NEC_EBCDIC.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    Case "16"
                        encodeDeCustomFilePath = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_NEC_EBCDIC_KANA.xml")

                        commProc.CustomEncode(encodeDeCustomFilePath, sendFileName, "DEFAULT", encodeFilePath, "CUSTOM", SEL_DATA_ID)

                    ' An unlisted code copies the file without conversion, but ecFlg stays True,
                    ' so the line-ending and EOF steps are still skipped and a second archive copy
                    ' is still made.
                    Case Else
                        Try
                            System.IO.File.Copy(sendFileName, encodeFilePath, True)
                        Catch ex As Exception
                            Throw ex
                        End Try
                End Select
                'SendFixFileを使用する。
            Else
                Try
                    ' When the server defines no code for this data type, the raw copy is used as
                    ' is and ecFlg stays False.
                    System.IO.File.Copy(sendFileName, encodeFilePath, True)
                Catch ex As Exception
                    Throw ex
                End Try

            End If

            ' Line-ending and EOF handling run in place on sendFileFix.dat, and only when
            ' getRepText returned False.
            If ecFlg = False Then
                '改行コード処理
                commProc.LFCode_Froc(encodeFilePath, SEL_DATA_ID)

                'EOFコード処理
                commProc.EOF_Proc(encodeFilePath, SEL_DATA_ID)
            End If

            'ファイル名変更(ファイル送信指定名にする)
            Try
                ' File.Move throws if the target exists; the cleared work directory keeps that
                ' from happening.
                Call System.IO.File.Move(encodeFilePath, convProcTargetFilePath)
            Catch ex As Exception
                Throw ex
            End Try

            ' The file under its original name is what the server receives; the same success-flag
            ' rule applies to the result.
            tmpCommInfo = commProc.SendCommunication(convProcTargetFilePath, True)

            If Not tmpCommInfo.R_PROC_ERR_FLG Then
                MsgBox(tmpCommInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '履歴ファイルとして、対象ファイル and 送信時点でのデータそのものを複写して登録する。
            '　データ種、ファイルパス、データそのもの、送信時間別名ファイルへ保管

            'またLISTに反映する

            saveNow = System.DateTime.Now

            ' Header is the data ID plus a 17-digit timestamp down to milliseconds; for ID "X" the
            ' archive files become "X" + timestamp + "00001.dat", and "00002.dat" when ecFlg is
            ' set.
            saveFileHeader = Me.SEL_DATA_ID & Format(saveNow, "yyyyMMddHHmmssfff")

            savePath = IO.Path.Combine(Me.dirPSTNSave, saveFileHeader & "00001.dat")

            Try
                ' The first archive copy is the user's untouched input, taken after the send has
                ' succeeded.
                Call System.IO.File.Copy(InputFilePath, savePath, True)
            Catch ex As Exception
                Throw ex
            End Try

            '履歴用ファイルは連番で保管する、00001=送信対象ファイル、00002=文字コード変換後
            If ecFlg = True Then
                savePath = IO.Path.Combine(Me.dirPSTNSave, saveFileHeader & "00002.dat")
                Try
                    ' The second copy is the file as sent, after encoding or plain copying.
                    Call System.IO.File.Copy(convProcTargetFilePath, savePath, True)
                Catch ex As Exception
                    Throw ex
                End Try
            End If

            ' The size is read from the input file before it may be deleted, and stored in the
            ' history record.
            checkfInfo = New System.IO.FileInfo(InputFilePath)

            '履歴情報の登録
            clsHistoryCtrl.saveNewData(saveNow, Me.cboTarget1.Text, InputFilePath, checkfInfo.Length)

            'リスト表示更新
            ListDataShow()
            ' History is saved and the grid refreshed before the optional delete, so a failed
            ' delete still leaves the send recorded.
            GcMultiRow1.Refresh()
            '指定されている場合ファイルを削除する
            If Me.chkFileDel.Checked Then
                ' The data has already been sent at this point, so a delete failure gets its own
                ' messages rather than falling into the outer send-error handler.
                Try
                    '送信後に送信ファイルを削除するにチェックがある場合送信ファイルを削除する
                    System.IO.File.Delete(InputFilePath)
                Catch ex As Exception
                    'ファイル破壊から例外が発生することはまずないと思われる、が、
                    'やはりファイルが削除できないなどの例外が発生する可能性は低くあり、
                    '対処を考えておかないとならない。
                    'が、接続先にファイルが送られているため考えにくい
                    '一応残しておく

                    MsgBox("指定したデータファイルは正常に送信しましたが、指定データファイルの削除に失敗しました。" & vbCrLf & _
                       "データ種[" & Me.cboTarget1.Text & "]" & vbCrLf & _
                       "送信ファイル[" & Me.InputFilePath & "]" & vbCrLf & _
                       "例外エラー内容：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "送信ファイル削除エラー")

                    ' This message and the next stress that the file went out and must be deleted
                    ' by hand to avoid sending it twice.
                    MsgBox("対象データファイルは接続先へ送信されています！送信指定ファイルの削除のみ失敗しました。" & vbCrLf & _
                       "データ種[" & Me.cboTarget1.Text & "]" & vbCrLf & _
                       "送信ファイル[" & Me.InputFilePath & "]", MsgBoxStyle.Exclamation, "送信ファイル削除エラー")

                    MsgBox("【ご注意】" & vbCrLf & "対象データファイルは接続先へ送信されています！二重送信にならないようご注意ください。" & vbCrLf & _
                       "対象データファイルの削除は手動で行ってください。" & vbCrLf & "送信ファイル[" & Me.InputFilePath & "]" & vbCrLf & _
                       "※手動で削除できない場合、しばらく待ってから削除するかＰＣを再起動後に削除してください。", MsgBoxStyle.Critical, "データ送信時例外エラー")
                    ' Leaves before the success message, which would wrongly suggest that
                    ' everything finished.
                    Exit Sub
                End Try
            End If

            MsgBox("指定したデータファイルを正常に送信しました。" & vbCrLf & "データ種[" & Me.cboTarget1.Text & "]" & vbCrLf & "送信ファイル[" & Me.InputFilePath & "]", MsgBoxStyle.Information, "送信完了")
        Catch ex As Exception
            ' Any exception, including those rethrown from the copy, move and directory steps,
            ' ends up here with three messages telling the user to check whether the data arrived.
            MsgBox("データ送信処理時例外エラー発生" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            MsgBox("データ送信時に例外エラーが発生しました" & vbCrLf & _
            "対象データファイルが接続先に送信されていない可能性があります" & vbCrLf & _
            "対象データが接続先に届いているかどうかご確認ください" & vbCrLf & _
            "接続先に届いていない場合、ネットワークの状態、通信設定／通信ファイル設定に間違いがないかなどの確認を行ってください" & vbCrLf & _
            "上記に問題がない場合、サポートデスクへご連絡ください", MsgBoxStyle.Critical, "データ送信時例外エラー")
            MsgBox("【ご注意】" & vbCrLf & "当エラーが表示された場合、必ず接続先へデータが届いていることの確認、及びネットワーク状態や通信設定／通信ファイル設定のご確認をお願いします" & vbCrLf & _
            "確認頂けない場合、正常に運用できない可能性があります", MsgBoxStyle.Critical, "データ送信時例外エラー")
        End Try

    End Sub
    '***********************************************************************
    'メソッド名     cboTarget1_SelectedIndexChanged()
    '処理概要       データ種コンボボックス選択時処理
    '***********************************************************************
    Private Sub cboTarget1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTarget1.SelectedIndexChanged
        ' The selected value comes from the bound ComboListMember.ID; for the blank first entry it
        ' is the empty ID, so SEL_DATA_ID ends up empty.
        Try
            If cboTarget1.SelectedIndex = -1 OrElse cboTarget1.SelectedIndex = 0 Then
                SEL_DATA_ID = String.Empty
            End If
            SEL_DATA_ID = cboTarget1.SelectedValue.ToString
        Catch ex As Exception
            ' Errors are shown rather than thrown, because this runs as an event handler.
            MsgBox("データ種コンボボックスの選択処理時例外エラー発生" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#End Region

#Region "データファイル関連処理"

    '***********************************************************************
    'メソッド名     setPSTNworkDir()
    '処理概要       PSTN通信用ワーク一時ファイル格納ディレクトリが作成されているか
    '               していない場合は作成する
    '***********************************************************************
    Private Sub setPSTNworkDir()
        Try
            ' The work directory is under Info.DIR_WK; the save directory is under the chain XML
            ' directory, with a user-code folder added below.
            dirPSTNWork = System.IO.Path.Combine(Info.DIR_WK, "PSTNWork\send")
            dirPSTNSave = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "send")

            If System.IO.Directory.Exists(dirPSTNWork) = False Then
                System.IO.Directory.CreateDirectory(dirPSTNWork)
            Else
                'あらかじめファイルを削除しておく
                Dim delFiles As String() = System.IO.Directory.GetFiles(dirPSTNWork, "*")
                Dim i As Integer
                For i = 0 To delFiles.Length - 1
                    System.IO.File.Delete(delFiles(i))
                Next
            End If

            ' Both levels are created in turn, so a missing "send" folder and a missing user
            ' folder are each handled.
            If Not System.IO.Directory.Exists(dirPSTNSave) Then
                System.IO.Directory.CreateDirectory(dirPSTNSave)
            End If
            ' From here dirPSTNSave points at the user's own folder, so archives from different
            ' users never mix.
            dirPSTNSave = System.IO.Path.Combine(dirPSTNSave, Info.USER_CODE)
            If Not System.IO.Directory.Exists(dirPSTNSave) Then
                System.IO.Directory.CreateDirectory(dirPSTNSave)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "チェック状態操作関連処理"

    '***********************************************************************
    'メソッド名     setCheckBoxCheck(byref chkbox As Checkbox)
    '処理概要       GeneralSetting Enterless Checkbox用
    '***********************************************************************
    Private Sub setCheckBoxCheck(ByRef CheckB As CheckBox)

        Try
            ' Reads the stored value by control name and user code; a value equal to "TRUE" in any
            ' letter case checks the box, and anything else leaves the designer default.
            Dim strArray As String = GnXml.getValue(CheckB.Name, Info.USER_CODE, c_CHECKED)
            If Not strArray = String.Empty Then
                If strArray.ToUpper = "TRUE" Then
                    CheckB.Checked = True
                End If
            End If
        Catch ex As Exception
            '特になし(至らない可能性・・・、が問題なし)
        End Try
    End Sub

    '***********************************************************************
    'メソッド名     setCheckBoxRec(byref chkbox As Checkbox)
    '処理概要       GeneralSetting Enterless Checkbox用
    '***********************************************************************
    Private Sub setCheckBoxRec(ByRef CheckB As CheckBox)

        Try
            ' Writes the current state as "TRUE" or "FALSE" into memory only; the file is written
            ' by xmlFileMake in OnClosing.
            If CheckB.Checked Then
                GnXml.setEditValue(CheckB.Name, Info.USER_CODE, c_CHECKED, "TRUE")
            Else
                GnXml.setEditValue(CheckB.Name, Info.USER_CODE, c_CHECKED, "FALSE")
            End If
        Catch ex As Exception
            '特になし(至らない可能性・・・、が問題なし)
        End Try
    End Sub

#End Region

#Region "フォーム終了処理用サブ"
    ''' <summary>
    ''' ツールバーボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        ' Close raises OnClosing, which saves the settings.
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' このフォームが閉じられる時に処理します　
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The checkbox state must be recorded before xmlFileMake writes the settings file; errors
        ' are swallowed so closing is never blocked.
        Try

            setCheckBoxRec(Me.chkFileDel)

            GnXml.xmlFileMake()

            ' Runs the history controller's clean-up as the form closes.
            clsHistoryCtrl.deleteHistory()

            Info.setProcHistory(Me.Text, "画面終了", 0)

        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "キー制御処理"
    '***********************************************************************
    'メソッド名     ProcessCmdKey(byref msg As Message, keyData As Keys) As Boolean
    '処理概要       キーイベント制御処理
    '***********************************************************************
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim bln As Boolean
        Try
            ' KeyPreview is turned off while a key is handled and turned back on in Finally, even
            ' if handling throws.
            Me.KeyPreview = False

            Select Case keyData

                ' F12 closes the form and returns True, so the key is not passed on; other keys go
                ' to the base handler.
                Case Keys.F12
                    '終了(F12）
                    Call KEY_F12_Press()
                    bln = True
                    Return bln
            End Select

            bln = MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
        Return bln
    End Function

    '***********************************************************************
    'メソッド名     KEY_F12_Press()
    '処理概要       終了(F12）押下時処理
    '***********************************************************************
    Private Sub KEY_F12_Press()
        ' Closing through here runs OnClosing, just as the toolbar exit does.
        Me.Close()
    End Sub
#End Region

#Region "コンボボックスリストメンバー"

    ''' <summary>
    ''' コンボボックスに使用するリストメンバークラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ComboListMember
        ''' <summary>
        ''' Both values are fixed at construction and exposed read-only, so list entries do not
        ''' change after binding.
        ''' </summary>
        Private localID As String = String.Empty
        Private localName As String = String.Empty
        Public Sub New(ByVal paraID As String, ByVal paraNAME As String)

            Me.localID = paraID
            Me.localName = paraNAME
        End Sub

        Public ReadOnly Property ID() As String
            Get
                Return Me.localID
            End Get
        End Property
        Public ReadOnly Property NAME() As String
            Get
                Return Me.localName
            End Get
        End Property
    End Class

#End Region

End Class
