''' <summary>
''' Edits the line-feed and EOF options held in a clsCommFileXML definition. On load it fills the
''' two code lists and sets the controls from the definition's flag and code properties; on OK it
''' checks the input and writes it back. Adding and deleting line feeds are kept mutually exclusive
''' by two check-box handlers, which detach each other while they run. The EOF add and delete boxes
''' are kept exclusive by their own handlers. The updateFlag field links the buttons to OnClosing:
''' only a successful OK clears it, so every other close asks for confirmation first.
''' </summary>
Public Class FrmV7CommFileSettingsOption

#Region " フィールド "

    ''' <summary>共通クラス</summary>
    Private Info As IT2ShareInfo.clsShareInfo

    ''' <summary>ファイル定義XMLクラス</summary>
    Private clsSetFileXML As clsCommFileXML

    ''' <summary>閉じるとき確認するかどうか</summary>
    Private updateFlag As Boolean = True

#End Region

#Region " コンストラクタ等 "

    ''' <summary>
    ''' Only stores the references; the controls are filled later, in the Load handler.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByRef prmCommFile As clsCommFileXML)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Info = prmInfo
        clsSetFileXML = prmCommFile

    End Sub

#End Region

#Region " 画面ロード "

    ''' <summary>
    ''' Runs the steps in the order the form depends on: disable both groups, detach the two
    ''' line-feed handlers, fill the lists, apply the stored values, then attach the handlers again.
    ''' Any failure is shown with its stack trace, and the form is disposed rather than shown
    ''' half-built.
    ''' </summary>
    Private Sub FrmV7CommFileSettingsOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '************************************************************************
        '* 機能      : 画面ロード時の処理
        '************************************************************************

        Try

            '初期表示

            '改行コードGroupbox
            Me.grpAddLFCode.Enabled = False
            Me.grpDelLFCode.Enabled = False

            'チェックボックスイベント一時削除
            RemoveHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            RemoveHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

            ' The lists must exist before setObjectData runs, because it selects items by index 1
            ' to 5; with empty lists those assignments would throw and end up in the Catch below.
            setLineFeedCodeList()   '改行コードリスト設定
            setObjectData()         'オブジェクトデータ設定

            'チェックボックスイベント追加
            AddHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            ' These handlers are attached only by AddHandler, not by Handles, so the Checked
            ' values set by setObjectData did not run the exclusion logic; from here on, user
            ' clicks do.
            AddHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()

        End Try

    End Sub

#End Region

#Region " 初期表示 "

    ''' <summary>
    ''' 画面オブジェクトデータを設定する
    ''' </summary>
    Private Sub setObjectData()

        Try

            'XMLの定義を元に設定する

            '改行コードを付加する場合
            If clsSetFileXML.LF_ADD_USED = "1" Then

                ' Add takes precedence: because of the ElseIf, when both LF_ADD_USED and
                ' LF_DEL_USED are "1", only the add side is loaded. The handler is detached at
                ' this point, so the group is enabled by hand on the next line.
                Me.chkAddLFCode.Checked = True
                Me.grpAddLFCode.Enabled = True

                'XML定義 ListIndex 1（固定）：CR/LF 2：LF/CR 3：CR 4：LF 9：任意コード(コントロール入力）
                Select Case clsSetFileXML.LF_CODE

                    ' Codes "1" to "4" map to the same list index, because index 0 is the blank
                    ' item, and "9" maps to index 5, the last item. Any other LF_CODE leaves the
                    ' list unselected, so saving later reports that no code was chosen.
                    Case "1"    'CR/LF

                        ' Assigning SelectedIndex raises cboAddLFCode_SelectedIndexChanged, which
                        ' is wired by Handles and stays attached, so the free-code box follows the
                        ' chosen item.
                        Me.cboAddLFCode.SelectedIndex = 1

                    Case "2"    'LF/CR

                        Me.cboAddLFCode.SelectedIndex = 2

                    Case "3"    'CR

                        Me.cboAddLFCode.SelectedIndex = 3

                    Case "4"    'LF

                        Me.cboAddLFCode.SelectedIndex = 4

                    Case "9"    '任意コード(コントロール入力)

                        ' Index 5 is "9:任意コード". The text box is filled from LF_CODE_ANY and
                        ' enabled here explicitly, as well as by the selection handler.
                        Me.cboAddLFCode.SelectedIndex = 5
                        Me.txtOtherAddLFCode.Text = clsSetFileXML.LF_CODE_ANY
                        Me.txtOtherAddLFCode.Enabled = True

                End Select

                ' Only the add side has an interval; btnSave_Click reads it back through
                ' GetLongItem.
                Me.txtAddLFCodeLemgth.Text = clsSetFileXML.LF_CODE_INTERVAL.ToString

                Me.cboAddLFCode.Enabled = True
                Me.txtAddLFCodeLemgth.Enabled = True

            ElseIf clsSetFileXML.LF_DEL_USED = "1" Then

                '改行コードを削除する場合
                Me.chkDelLFCode.Checked = True
                Me.grpDelLFCode.Enabled = True

                'XML定義 ListIndex 1（固定）：CR/LF 2：LF/CR 3：CR 4：LF 9：任意コード(コントロール入力）
                Select Case clsSetFileXML.LF_CODE

                    Case "1"    'CR/LF

                        Me.cboDelLFCode.SelectedIndex = 1

                    Case "2"    'LF/CR

                        Me.cboDelLFCode.SelectedIndex = 2

                    Case "3"    'CR

                        Me.cboDelLFCode.SelectedIndex = 3

                    Case "4"    'LF

                        Me.cboDelLFCode.SelectedIndex = 4

                    Case "9"    '任意コード(コントロール入力)

                        ' Uses the same index mapping as the add list. The delete side has no
                        ' interval field, so only the code and the free code are restored.
                        Me.cboDelLFCode.SelectedIndex = 5
                        Me.txtOtherDelLFCode.Text = clsSetFileXML.LF_CODE_ANY
                        Me.txtOtherDelLFCode.Enabled = True

                End Select

                Me.cboDelLFCode.Enabled = True

            End If

            'EOF設定
            'EOFを付加する場合
            If clsSetFileXML.EOF_ADD_USE = "1" Then

                Me.chkEOFAdd.Checked = True

            End If

            'EOFを削除する場合
            If clsSetFileXML.EOF_DEL_USE = "1" Then

                ' Both EOF boxes have Handles-wired handlers that stay active here. If both EOF
                ' flags are "1", checking chkEOFDel runs chkEOFDel_CheckedChanged, which unchecks
                ' chkEOFAdd, so the form opens with only delete checked.
                Me.chkEOFDel.Checked = True

            End If

        Catch ex As Exception
            ' Prefixes the error with a stage label for the message shown by the Load handler.
            ' Only the message text is carried over, so the stack trace shown is that of this new
            ' exception.
            Throw New Exception("画面ロード時オブジェクト設定エラー" + vbCrLf + ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' 改行コードリストを取得する
    ''' </summary>
    Private Sub setLineFeedCodeList()
        Try

            'XML定義 ListIndex 0：半角
            '                   1（固定）：CR/LF 
            '                   2：LF/CR 
            '                   3：CR 
            '                   4：LF 
            '                   9：任意コード(コントロール入力）

            '改行コード付加リストを更新
            Me.cboAddLFCode.Items.Clear()
            Me.cboAddLFCode.Text = String.Empty
            ' Index 0 is an empty item, so an empty Text means no code was chosen, which
            ' btnSave_Click checks. Items 1 to 5 carry the XML code before the colon, and
            ' setObjectData depends on exactly this order.
            Me.cboAddLFCode.Items.Add(String.Empty)      '0:半角ブランク
            Me.cboAddLFCode.Items.Add("1:CR/LF")          'CR/LF
            Me.cboAddLFCode.Items.Add("2:LF/CR")          'LF/CR
            Me.cboAddLFCode.Items.Add("3:CR")             'CR
            Me.cboAddLFCode.Items.Add("4:LF")             'LF
            Me.cboAddLFCode.Items.Add("9:任意コード")    '任意コード

            '改行コード削除リストを更新
            Me.cboDelLFCode.Items.Clear()
            Me.cboDelLFCode.Text = String.Empty
            ' The delete list must keep the same six items in the same order as the add list,
            ' because setObjectData and btnSave_Click use one index and code mapping for both.
            Me.cboDelLFCode.Items.Add(String.Empty)      '０:半角ブランク
            Me.cboDelLFCode.Items.Add("1:CR/LF")          'CR/LF
            Me.cboDelLFCode.Items.Add("2:LF/CR")          'LF/CR
            Me.cboDelLFCode.Items.Add("3:CR")             'CR
            Me.cboDelLFCode.Items.Add("4:LF")             'LF
            Me.cboDelLFCode.Items.Add("9:任意コード")    '任意コード

        Catch ex As Exception
            Throw New Exception("改行コードリスト取得エラー" + vbCrLf + ex.Message)

        End Try

    End Sub

#End Region

#Region " イベント処理 "

    ''' <summary>
    ''' 改行コードを付加チェックボックスのテェック状態が変化したときにより、活性/非活性を変更する
    ''' </summary>
    Private Sub chkAddLFCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Both handlers are detached first; otherwise unchecking chkDelLFCode below would run
        ' chkDelLFCode_CheckedChanged inside this handler.
        Try
            'チェックボックスイベント一時削除
            RemoveHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            RemoveHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

            If Me.chkAddLFCode.Checked = True Then

                ' This is Not of a True value, so delete is always cleared here and only the add
                ' group stays enabled.
                Me.chkDelLFCode.Checked = Not Me.chkAddLFCode.Checked
                Me.grpAddLFCode.Enabled = True
                Me.grpDelLFCode.Enabled = False

            Else

                ' Unchecking add does not touch the delete side, so both options can end up off.
                Me.grpAddLFCode.Enabled = False

            End If

            'チェックボックスイベント追加
            AddHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            AddHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 改行コードを削除チェックボックスのテェック状態が変化したときにより、活性/非活性を変更する
    ''' </summary>
    Private Sub chkDelLFCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            'チェックボックスイベント一時削除
            RemoveHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            RemoveHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

            ' If add is checked here, delete has just been checked, since the two were exclusive
            ' before the click. Add is therefore cleared (Not of True) and the delete group takes
            ' over.
            If Me.chkAddLFCode.Checked = True Then

                Me.chkAddLFCode.Checked = Not Me.chkDelLFCode.Checked
                Me.grpAddLFCode.Enabled = False
                Me.grpDelLFCode.Enabled = True

            ElseIf Me.chkDelLFCode.Checked = True Then

                Me.grpDelLFCode.Enabled = True

            Else

                ' Reached when delete was unchecked and add is also off, so neither group is
                ' enabled.
                Me.grpDelLFCode.Enabled = False

            End If

            'チェックボックスイベント追加
            AddHandler Me.chkAddLFCode.CheckedChanged, AddressOf Me.chkAddLFCode_CheckedChanged
            AddHandler Me.chkDelLFCode.CheckedChanged, AddressOf Me.chkDelLFCode_CheckedChanged

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 改行コードリストで選択されたリストにより、任意コードをイネーブル/ディスエーブルにする
    ''' </summary>
    Private Sub cboAddLFCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddLFCode.SelectedIndexChanged

        ' getSplitStringBf is compared with "9", the code before the colon of the last list item.
        ' Every other item, including the blank one, disables the free-code box.
        Try

            'XML定義で設定している
            '9：任意コード(コントロール入力）
            '選択されたリストが「任意コード」の場合、任意コードの入力を可能にする
            '「任意コード」以外を選択した時は、 任意コードをdisable

            'スプリットされた左側が９（任意コード）の場合
            If Me.cboAddLFCode.getSplitStringBf = "9" Then

                Me.txtOtherAddLFCode.Enabled = True

                'それ以外
            Else

                Me.txtOtherAddLFCode.Enabled = False

            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 改行コードリストで選択されたリストにより、任意コードをイネーブル/ディスエーブルにする
    ''' </summary>
    Private Sub cboDelLFCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelLFCode.SelectedIndexChanged

        ' Mirrors the add-list handler for the delete side. Since it is wired by Handles, it also
        ' fires when setObjectData assigns SelectedIndex.
        Try

            'XML定義で設定している
            '9：任意コード(コントロール入力）
            '選択されたリストが「任意コード」の場合、任意コードの入力を可能にする
            '「任意コード」以外を選択した時は、 任意コードをdisable

            'スプリットされた左側が９（任意コード）の場合
            If Me.cboDelLFCode.getSplitStringBf = "9" Then

                Me.txtOtherDelLFCode.Enabled = True

                'それ以外
            Else

                Me.txtOtherDelLFCode.Enabled = False

            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' EOFを付加を選択した時にEOFを削除を解除する
    ''' </summary>
    Private Sub chkEOFAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEOFAdd.CheckedChanged

        Try

            If Me.chkEOFAdd.Checked = True AndAlso Me.chkEOFDel.Checked = True Then

                ' Unchecking chkEOFDel raises chkEOFDel_CheckedChanged, but its condition is then
                ' False, so the two handlers do not loop.
                Me.chkEOFDel.Checked = False

            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' EOFを削除を選択した時にEOFを付加を解除する
    ''' </summary>
    Private Sub chkEOFDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEOFDel.CheckedChanged

        Try

            If Me.chkEOFDel.Checked = True AndAlso Me.chkEOFAdd.Checked = True Then

                ' Unchecking chkEOFAdd raises chkEOFAdd_CheckedChanged, which then does nothing
                ' because chkEOFAdd is no longer checked.
                Me.chkEOFAdd.Checked = False

            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' OKをクリックされた時の処理
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        '************************************************************************
        '* 機能      : 実行処理
        '*           : データをXMLに設定する
        '************************************************************************

        Try
            ' Collects every failed check so that one message lists them all; each IIf adds a line
            ' break only when something is already collected. An empty errMsg at the end means the
            ' input is accepted.
            Dim errMsg As String = String.Empty

            '入力チェック（全角・桁数等）
            '省略

            '入力チェック規約（改行コード）
            '改行コードを付加する場合：省略不可。またLFCODE_INTERVALに１～
            '改行コードを削除する場合：省略不可。上記以外：省略可。

            '改行コードを付加チェックボックスにチェックマークがある場合
            If Me.chkAddLFCode.Checked = True Then

                If Me.cboAddLFCode.Text.Equals(String.Empty) Then
                    errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[付加する改行コード]を選択してください。"
                End If

                ' GetLongItem returns 0 for empty or non-numeric text and for numbers outside the
                ' Integer range. For example, "", "abc" and "-3" all fail here, while "80" passes.
                If Me.GetLongItem(Me.txtAddLFCodeLemgth.Text) <= 0 Then
                    errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[付加間隔]には1以上の整数を指定してください。"
                End If

            End If

            '改行コードを削除チェックボックスにチェックマークがある場合
            If Me.chkDelLFCode.Checked = True Then

                If Me.cboDelLFCode.Text.Equals(String.Empty) Then
                    errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[削除する改行コード]を選択してください。"
                End If

            End If

            '改行コードに任意コード選択の場合
            If Me.chkAddLFCode.Checked = True AndAlso Me.cboAddLFCode.getSplitStringBf = "9" Then

                '任意コード未入力 →ＮＧ
                If Me.txtOtherAddLFCode.Text.Trim.Equals(String.Empty) Then

                    errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[任意コード]を入力してください。"

                Else

                    ' The converted value is discarded: Convert.ToInt32 with base 16 serves only
                    ' as a check. For example, "0D" passes, while "G1" throws and adds the message
                    ' below. The trimmed text, not a number, is what gets saved.
                    Try

                        '任意コード　16進数変換
                        System.Convert.ToInt32(Me.txtOtherAddLFCode.Text.Trim, 16)

                    Catch ex As Exception

                        errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[任意コード]には16進数の値を設定してください。"

                    End Try

                End If

            End If

            '改行コードに任意コード選択の場合
            If Me.chkDelLFCode.Checked = True AndAlso Me.cboDelLFCode.getSplitStringBf = "9" Then

                '任意コード未入力 →ＮＧ
                If Me.txtOtherDelLFCode.Text.Trim.Equals(String.Empty) Then

                    errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[任意コード]を入力してください。"

                Else

                    ' Applies the same hex check to the delete side's free code.
                    Try

                        '任意コード　16進数変換
                        System.Convert.ToInt32(Me.txtOtherDelLFCode.Text.Trim, 16)

                    Catch ex As Exception

                        errMsg = errMsg & IIf(errMsg.Equals(String.Empty), String.Empty, vbCrLf) & "[任意コード]には16進数の値を設定してください。"

                    End Try

                End If

            End If

            If errMsg.Equals(String.Empty) = False Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, "入力チェック")
                ' Leaves updateFlag True and the form open; nothing is written to clsSetFileXML
                ' unless every check passes.
                Exit Sub
            End If

            ' Select Case True runs the first Case whose value is True, so add is tested before
            ' delete. The check-box handlers normally allow at most one of them.
            Select Case True

                Case Me.chkAddLFCode.Checked    '改行を付加する場合

                    clsSetFileXML.LF_ADD_USED = "1"
                    clsSetFileXML.LF_DEL_USED = "0"
                    ' Stores the prefix before the colon of the selected item, e.g. "3" for
                    ' "3:CR", which setObjectData maps back to index 3.
                    clsSetFileXML.LF_CODE = Me.cboAddLFCode.getSplitStringBf                        '改行コード（CR/LF、LF/CR、CR、LF、任意コード）
                    If Me.cboAddLFCode.getSplitStringBf = "9" Then                                  '任意コードが選択されたとき、入力値をコード定義
                        clsSetFileXML.LF_CODE_ANY = Me.txtOtherAddLFCode.Text.Trim
                    Else
                        clsSetFileXML.LF_CODE_ANY = String.Empty
                    End If
                    ' This value already passed validation above, so it is at least 1 here.
                    clsSetFileXML.LF_CODE_INTERVAL = Me.GetLongItem(Me.txtAddLFCodeLemgth.Text)     '改行コード付加間隔バイト数

                Case Me.chkDelLFCode.Checked    '改行を削除する場合

                    ' The delete branch writes no LF_CODE_INTERVAL, so whatever interval the
                    ' definition held stays in place.
                    clsSetFileXML.LF_ADD_USED = "0"
                    clsSetFileXML.LF_DEL_USED = "1"
                    clsSetFileXML.LF_CODE = Me.cboDelLFCode.getSplitStringBf                        '改行コード（CR/LF、LF/CR、CR、LF、任意コード）
                    If Me.cboDelLFCode.getSplitStringBf = "9" Then                                  '任意コードが選択されたとき、入力値をコード定義
                        clsSetFileXML.LF_CODE_ANY = Me.txtOtherDelLFCode.Text.Trim
                    Else
                        clsSetFileXML.LF_CODE_ANY = String.Empty
                    End If

                Case Else                       '改行コード定義を行わない場合

                    ' With neither option checked, every line-feed property is reset, and the
                    ' interval is set to 0.
                    clsSetFileXML.LF_ADD_USED = "0"
                    clsSetFileXML.LF_DEL_USED = "0"
                    clsSetFileXML.LF_CODE = String.Empty                                            '改行コード（CR/LF、LF/CR、CR、LF、任意コード）
                    clsSetFileXML.LF_CODE_INTERVAL = 0                                              '改行コード付加間隔バイト数
                    clsSetFileXML.LF_CODE_ANY = String.Empty                                        '改行コード（任意コード）

            End Select

            ' The EOF flags are written as a pair with at most one "1", and add is tested first.
            If Me.chkEOFAdd.Checked Then

                clsSetFileXML.EOF_ADD_USE = "1"
                clsSetFileXML.EOF_DEL_USE = "0"

            ElseIf Me.chkEOFDel.Checked Then

                clsSetFileXML.EOF_ADD_USE = "0"
                clsSetFileXML.EOF_DEL_USE = "1"

            Else

                clsSetFileXML.EOF_ADD_USE = "0"
                clsSetFileXML.EOF_DEL_USE = "0"

            End If

            '閉じる時の確認を出さない
            updateFlag = False

            ' updateFlag was cleared just before this, so OnClosing closes without asking.
            Me.Close()

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Cancelをクリックされた時の処理
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '閉じる時の確認を出す
        updateFlag = True

        ' Closing then asks for confirmation. Answering No keeps the form open with the edits;
        ' either way, nothing is written to clsSetFileXML from this path.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 閉じる時呼ばれる
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Try

            If updateFlag = True Then

                If MsgBox("現在表示されているオプション設定をキャンセルします。" + vbCrLf + _
                          "よろしいですか？", MsgBoxStyle.YesNo, "オプション設定キャンセル") = MsgBoxResult.No Then

                    ' Setting Cancel stops the close. Answering Yes lets the form close, and the
                    ' edits are dropped, since only btnSave_Click writes them.
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try


    End Sub

#End Region

#Region " Functions"

    ''' <summary>
    ''' Parses the value as a Long and then narrows it to Integer. A number beyond the Integer range
    ''' makes CType throw, and the Catch turns that into 0, e.g. "5000000000" gives 0. DBNull and
    ''' text that is not a whole number also give 0, and callers treat 0 as invalid.
    ''' </summary>
    Private Function GetLongItem(ByVal obj As Object) As Integer

        Try

            Dim longWk As Long = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            If Long.TryParse(obj, longWk) Then
                Return CType(longWk, Integer)
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

#End Region

End Class
