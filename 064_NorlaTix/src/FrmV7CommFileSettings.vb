' Maintains a list of communication-file definitions: a data type name, a receive or send mode, a
' document format and type, an optional output folder and file name, and an optional replacement
' character code. The records are read and written through a clsCommFileXML object, and
' clsScreenCtl lays out the controls and binds the MultiRow grid. The screen starts in browse mode
' (scrMode 0). New and Edit switch it to modes 1 and 2, lock the list and fill the entry panel,
' and Save validates the input, copies the fields into clsCommFileXML, writes the record, reloads
' the list and returns to browse mode. Checking a row in the grid sets selectDataID and
' selectDataName, which Edit, Delete and the duplicate-name check all read, and every list reload
' clears them.
Imports System.IO
Imports WeldeVio
Imports IT2ShareInfo
Imports GarleDex
Imports System.Xml
Imports System.IO.File
Imports Microsoft.Win32
Imports GrapeCity.Win.MultiRow

Public Class FrmV7CommFileSettings

    Inherits System.Windows.Forms.Form
    '共通クラス
    Dim Info As clsShareInfo
    ''' <summary>
    ''' Created in MakeInitDisplay. It must exist before any control property, grid setup or grid
    ''' binding call.
    ''' </summary>
    Dim scr As clsScreenCtl

    '画面情報
    Private Const DISPLAY_ID As String = "DISP_FrmV7CommFileSettings"

    '初期表示時のTEMPLATE格納用
    Dim MyDefaultTemplate As Template

    ''' <summary>
    ''' Grid key passed to both scr.setMultiRow and scr.setGirdDataBind, so these two calls refer to
    ''' the same grid definition.
    ''' </summary>
    Private Const GRID_NAME As String = "MrTmpl_DataTypeList1"

    Dim ds As New DataSet

    ''' <summary>
    ''' Holds the single record being worked on. btnNew_Click clears it with reSetCommData,
    ''' btnEdit_Click fills it with getTargetData, and btnSave_Click writes its properties before
    ''' saving. The option dialog receives the same instance.
    ''' </summary>
    Dim clsSetFileXML As clsCommFileXML
    ''' <summary>
    ''' Screen mode: 0 is browse, 1 is new entry, 2 is editing. btnSave_Click confirms and saves
    ''' only for 1 and 2.
    ''' </summary>
    Dim scrMode As Integer = 0
    ''' <summary>
    ''' ID of the checked grid row, taken from column 0, or empty when nothing is selected. Edit and
    ''' Delete refuse to run while it is empty, and ErrCheck passes it to checkDataName along with
    ''' the typed name.
    ''' </summary>
    Dim selectDataID As String = String.Empty
    ''' <summary>
    ''' Name of the checked grid row, taken from column 2. It is used only in the delete
    ''' confirmation text.
    ''' </summary>
    Dim selectDataName As String = String.Empty

    ''' <summary>
    ''' The form keeps prmInfo so it can use it in Load. The object must therefore be fully set up
    ''' before the form is shown.
    ''' </summary>
    Public Sub New(ByRef prmInfo As clsShareInfo)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.Info = prmInfo

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' If the first display cannot be built, the error is shown and the form is disposed instead of
    ''' being left half-initialised.
    ''' </summary>
    Private Sub FrmV7CommFileSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            '初期表示時のTEMPLATE格納
            ds = DataSet1.Clone()

            Call MakeInitDisplay()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    '表示の初期化
    Private Sub MakeInitDisplay()

        ' The order matters. scr must be built and its screen definition loaded before controls
        ' are configured, and clsSetFileXML must be initialised before ListDataShow reads records
        ' from it. InitScreen runs last, so the form opens in browse mode.
        Try
            '初期化処理
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The screen definition is read from the chain XML folder, from a file named after
            ' DISPLAY_ID, here DISP_FrmV7CommFileSettings.xml.
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))

            Me.Text = scr.getMyTitle()

            scr.setSimpleObjectProperty(gpFileInfo)
            scr.setSimpleObjectProperty(lblContent1)
            scr.setSimpleObjectProperty(lblContent2)
            scr.setSimpleObjectProperty(lblContent3)
            scr.setSimpleObjectProperty(lblContent4)
            scr.setSimpleObjectProperty(lblFileOutputInfo1)
            scr.setSimpleObjectProperty(lblFileOutputInfo2)
            scr.setSimpleObjectProperty(lblCharaCode)
            scr.setSimpleObjectProperty(txtContent1)
            scr.setSimpleObjectProperty(cboContent2)
            scr.setSimpleObjectProperty(txtContent3)
            scr.setSimpleObjectProperty(txtContent4)
            scr.setSimpleObjectProperty(txtFileOutputInfo1)
            scr.setSimpleObjectProperty(txtFileOutputInfo2)
            scr.setSimpleObjectProperty(cboCharaCode)

            clsSetFileXML = New clsCommFileXML(Info)
            clsSetFileXML.initSetXML()

            'マルチロウの初期表示
            MyDefaultTemplate = GcMultiRow1.Template

            ' The grid is set up before ListDataShow, because ListDataShow binds rows through scr
            ' under the same GRID_NAME.
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables("Table1"), GRID_NAME, "0")
            Call ListDataShow()
            GcMultiRow1.Refresh()

            ' Index 0 is a blank entry, 1 is receive ("0") and 2 is send ("1"). btnEdit_Click
            ' depends on these positions when it sets SelectedIndex.
            cboContent2.Items.Clear()
            cboContent2.Text = String.Empty
            cboContent2.Items.Add(String.Empty)
            cboContent2.Items.Add("0:受信")
            cboContent2.Items.Add("1:送信")

            '初期処理
            Call InitScreen()

            'ログ出力（画面全体）
            Info.setProcHistory(Me.Text, "画面開始", 0)


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Puts the screen back into browse mode. It disables and clears the entry panel, empties the
    ''' character code list so it stays empty until a mode is chosen, and re-enables the list and
    ''' the New, Edit and Delete buttons.
    ''' </summary>
    Private Sub InitScreen()

        Try
            gpFileInfo.Enabled = False
            txtContent1.Text = String.Empty
            cboContent2.Text = String.Empty
            txtContent3.Text = String.Empty
            txtContent4.Text = String.Empty
            ' Unlike btnNew_Click, browse mode leaves the output check ticked. Both New and Edit
            ' overwrite it before the panel can be used.
            chkFileOutputInfo.Checked = True
            txtFileOutputInfo1.Text = String.Empty
            txtFileOutputInfo2.Text = String.Empty
            chkCharaCode.Checked = False
            cboCharaCode.Text = String.Empty

            cboCharaCode.Items.Clear()
            cboCharaCode.Text = String.Empty

            btnNew.Enabled = True
            btnEdit.Enabled = True
            btnDelete.Enabled = True
            GcMultiRow1.Enabled = True

            scrMode = 0

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the mode list with the same three items and positions as MakeInitDisplay.
    ''' </summary>
    Private Sub setDataTypeCombo()

        Try
            cboContent2.Items.Clear()
            cboContent2.Text = String.Empty
            cboContent2.Items.Add(String.Empty)
            cboContent2.Items.Add("0:受信")
            cboContent2.Items.Add("1:送信")


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the character code list for a mode. "0" gives codes 01 to 06, "1" gives codes 11 to
    ''' 16, and any other value leaves only the blank item. The list is cleared first, so any
    ''' earlier choice is lost. Within each mode, index 1 to 6 follow the same vendor order, which
    ''' is why btnEdit_Click maps both "03" and "13" to index 3. btnEdit_Click passes an Integer,
    ''' and VB converts it to "0" or "1" for the Select Case.
    ''' </summary>
    Private Sub setCharaCodeCombo(ByVal strDataTypeCode As String)

        Try

            cboCharaCode.Items.Clear()
            cboCharaCode.Text = String.Empty
            cboCharaCode.Items.Add(String.Empty)

            Select Case strDataTypeCode
                Case "0"
                    cboCharaCode.Items.Add("01:IBM EBCDIC")
                    cboCharaCode.Items.Add("02:IBM EBCDIC日本語カタカナ拡張")
                    cboCharaCode.Items.Add("03:日立 EBCDIC")
                    cboCharaCode.Items.Add("04:日立 EBCDIC日本語カタカナ拡張")
                    cboCharaCode.Items.Add("05:NEC EBCDIC")
                    cboCharaCode.Items.Add("06:NEC EBCDIC日本語カタカナ拡張")
                Case "1"
                    cboCharaCode.Items.Add("11:IBM EBCDIC")
                    cboCharaCode.Items.Add("12:IBM EBCDIC日本語カタカナ拡張")
                    cboCharaCode.Items.Add("13:日立 EBCDIC")
                    cboCharaCode.Items.Add("14:日立 EBCDIC日本語カタカナ拡張")
                    cboCharaCode.Items.Add("15:NEC EBCDIC")
                    cboCharaCode.Items.Add("16:NEC EBCDIC日本語カタカナ拡張")
            End Select

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Receive mode ("0") ticks and enables the output settings. Any other value, including the
    ''' blank entry, unticks and disables them. The character code list is then rebuilt for the new
    ''' mode. This handler also runs when btnEdit_Click changes SelectedIndex, so the stored output
    ''' and code values must be applied after the mode.
    ''' </summary>
    Private Sub cboContent2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboContent2.SelectedIndexChanged

        Try

            Dim strContent2 As String = cboContent2.getSplitStringBf

            If strContent2 = "0" Then
                chkFileOutputInfo.Checked = True '#4814
                chkFileOutputInfo.Enabled = True
                grpFileOutputInfo.Enabled = True
            Else
                chkFileOutputInfo.Checked = False
                chkFileOutputInfo.Enabled = False
                grpFileOutputInfo.Enabled = False
            End If

            Call setCharaCodeCombo(cboContent2.getSplitStringBf)

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            ' The dialog opens at the current folder when the text box holds an existing path, and
            ' the text box changes only when the user confirms with OK.
            Dim oSelectFolder As New FolderBrowserDialog
            oSelectFolder.Description = "出力フォルダを選択してください"
            oSelectFolder.ShowNewFolderButton = True

            If Not txtFileOutputInfo1.Text.Equals(String.Empty) AndAlso _
                Directory.Exists(txtFileOutputInfo1.Text) Then
                oSelectFolder.SelectedPath = txtFileOutputInfo1.Text
            End If

            If oSelectFolder.ShowDialog() = DialogResult.OK Then
                txtFileOutputInfo1.Text = oSelectFolder.SelectedPath
            End If

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the output folder and file name group only while its check box is ticked. ErrCheck
    ''' validates those fields under the same condition.
    ''' </summary>
    Private Sub chkFileOutputInfo_CheckedChanged(sender As Object, e As EventArgs) Handles chkFileOutputInfo.CheckedChanged

        Try

            If chkFileOutputInfo.Checked = True Then
                grpFileOutputInfo.Enabled = True
            Else
                grpFileOutputInfo.Enabled = False
            End If

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the character code group only while its check box is ticked. btnSave_Click stores
    ''' the code only under the same condition.
    ''' </summary>
    Private Sub chkCharaCode_CheckedChanged(sender As Object, e As EventArgs) Handles chkCharaCode.CheckedChanged

        Try

            If chkCharaCode.Checked = True Then
                grpCharaCode.Enabled = True
            Else
                grpCharaCode.Enabled = False
            End If

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Try

            ' If the user confirms, InitScreen discards the panel contents. clsSetFileXML is not
            ' touched here, because New resets it and Edit reloads it before their next use.
            Dim ret As MsgBoxResult = MsgBox("編集中の通信ファイル情報をキャンセルします。" + vbCrLf + _
                    "よろしいですか？" + vbCrLf + "（編集中の情報は破棄されます）", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "キャンセル")

            If ret = MsgBoxResult.No Then
                Exit Sub
            End If

            Call InitScreen()


        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' The steps run in order: validate, confirm for the current mode, copy the panel into
    ''' clsSetFileXML, save as new or overwrite selectDataID, then reload the list and return to
    ''' browse mode. A failed check or a No answer leaves the panel as it is, so the user can
    ''' correct it.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Try
            'エラーチェック実施
            If ErrCheck() = False Then
                Exit Sub
            End If

            Select Case scrMode
                Case 1
                    Dim ret1 As MsgBoxResult = MsgBox("新規通信ファイル情報の登録保存を行います。" + vbCrLf + _
                        "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "新規保存")
                    If ret1 = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Case 2
                    Dim ret1 As MsgBoxResult = MsgBox("通信ファイル情報の変更を行います。" + vbCrLf + _
                        "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "変更保存")
                    If ret1 = MsgBoxResult.No Then
                        Exit Sub
                    End If
            End Select


            clsSetFileXML.DATA_NAME = txtContent1.Text.Trim
            ' Only the mode code is stored, not the "0:受信" display text.
            clsSetFileXML.REC_SND_MODE = cboContent2.getSplitStringBf
            clsSetFileXML.DOC_FORMAT = txtContent3.Text.Trim
            clsSetFileXML.DOC_TYPE = txtContent4.Text.Trim

            ' When output is off, OUTPUT_USED is "0" and the folder and file name are saved as
            ' empty strings, whatever the text boxes still hold. btnEdit_Click reads the same
            ' "0"/"1" flags back.
            If chkFileOutputInfo.Checked = True Then
                clsSetFileXML.OUTPUT_USED = "1"
                clsSetFileXML.OUTPUT_DIR = txtFileOutputInfo1.Text.Trim
                clsSetFileXML.OUTPUT_FILE_NAME = txtFileOutputInfo2.Text.Trim
            Else
                clsSetFileXML.OUTPUT_USED = "0"
                clsSetFileXML.OUTPUT_DIR = String.Empty
                clsSetFileXML.OUTPUT_FILE_NAME = String.Empty
            End If

            ' The same pattern applies to character replacement. REP_TEXT_USE is "1" together with
            ' the selected code, or "0" together with an empty code.
            If chkCharaCode.Checked = True Then
                clsSetFileXML.REP_TEXT_USE = "1"
                clsSetFileXML.REP_TEXT_CODE = cboCharaCode.getSplitStringBf
            Else
                clsSetFileXML.REP_TEXT_USE = "0"
                clsSetFileXML.REP_TEXT_CODE = String.Empty
            End If

            Select Case scrMode

                '保存の種類にてコール変更
                Case 1
                    '新規データ追加
                    clsSetFileXML.saveNewData()

                    MsgBox("新規通信ファイル情報を保存しました。", MsgBoxStyle.Information, "新規保存")

                Case 2
                    '変更データを上書き保存
                    clsSetFileXML.saveEditData(selectDataID)

                    MsgBox("通信ファイル情報を変更しました。", MsgBoxStyle.Information, "変更保存")
            End Select

            ' ListDataShow also clears the selection, because the reloaded rows may no longer
            ' match the old one.
            Call ListDataShow()
            Call InitScreen()


        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Opens an empty panel for a new record. The output settings stay unticked and disabled until
    ''' receive mode is chosen in cboContent2. The list and the New, Edit and Delete buttons stay
    ''' locked until Save or Cancel calls InitScreen.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click

        Try
            gpFileInfo.Enabled = True
            txtContent1.Text = String.Empty
            cboContent2.Text = String.Empty
            txtContent3.Text = String.Empty
            txtContent4.Text = String.Empty
            chkFileOutputInfo.Checked = False
            chkFileOutputInfo.Enabled = False
            grpFileOutputInfo.Enabled = False
            txtFileOutputInfo1.Text = String.Empty
            txtFileOutputInfo2.Text = String.Empty
            chkCharaCode.Checked = False
            grpCharaCode.Enabled = False
            cboCharaCode.Text = String.Empty


            btnNew.Enabled = False
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            GcMultiRow1.Enabled = False

            ' Clears the held record so that nothing from an earlier edit is saved along with the
            ' new data.
            clsSetFileXML.reSetCommData()

            scrMode = 1

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        Try
            If selectDataID.Equals(String.Empty) Then
                MsgBox("対象を選択してください。", MsgBoxStyle.Exclamation, "通信ファイル情報選択")
                Exit Sub
            End If

            ' Loads the selected record into clsSetFileXML's properties, which then fill the
            ' panel.
            clsSetFileXML.getTargetData(selectDataID)

            gpFileInfo.Enabled = True


            txtContent1.Text = clsSetFileXML.DATA_NAME

            ' Only the first character of the stored mode is used. "0" selects index 1 and "1"
            ' selects index 2, and any other value leaves the combo unchanged. The direct
            ' setCharaCodeCombo call rebuilds the same code list as the change handler.
            Select Case Mid(clsSetFileXML.REC_SND_MODE, 1, 1)
                Case "0"
                    cboContent2.SelectedIndex = 1
                    setCharaCodeCombo(0)
                Case "1"
                    cboContent2.SelectedIndex = 2
                    setCharaCodeCombo(1)
            End Select
            txtContent3.Text = clsSetFileXML.DOC_FORMAT
            txtContent4.Text = clsSetFileXML.DOC_TYPE

            ' These values are applied after the mode, so they override the defaults set by
            ' cboContent2_SelectedIndexChanged. For example, a receive record stored with
            ' OUTPUT_USED "0" ends up unticked even though the handler ticked it. Any other flag
            ' value keeps the handler's defaults.
            Select Case clsSetFileXML.OUTPUT_USED
                Case "0"
                    chkFileOutputInfo.Checked = False
                    grpFileOutputInfo.Enabled = False
                    txtFileOutputInfo1.Text = String.Empty
                    txtFileOutputInfo2.Text = String.Empty
                Case "1"
                    chkFileOutputInfo.Checked = True
                    grpFileOutputInfo.Enabled = True
                    txtFileOutputInfo1.Text = clsSetFileXML.OUTPUT_DIR
                    txtFileOutputInfo2.Text = clsSetFileXML.OUTPUT_FILE_NAME
            End Select

            Select Case clsSetFileXML.REP_TEXT_USE
                Case "0"
                    chkCharaCode.Checked = False
                    grpCharaCode.Enabled = False
                    cboCharaCode.SelectedText = String.Empty
                Case "1"
                    chkCharaCode.Checked = True
                    grpCharaCode.Enabled = True

                    ' Stored codes are mapped back to list positions. For example, "13" selects
                    ' index 3, which is "13:日立 EBCDIC" in the send list built above. An unknown
                    ' code leaves nothing selected.
                    Select Case (clsSetFileXML.REP_TEXT_CODE)
                        Case "01"
                            cboCharaCode.SelectedIndex = 1
                        Case "02"
                            cboCharaCode.SelectedIndex = 2
                        Case "03"
                            cboCharaCode.SelectedIndex = 3
                        Case "04"
                            cboCharaCode.SelectedIndex = 4
                        Case "05"
                            cboCharaCode.SelectedIndex = 5
                        Case "06"
                            cboCharaCode.SelectedIndex = 6
                        Case "11"
                            cboCharaCode.SelectedIndex = 1
                        Case "12"
                            cboCharaCode.SelectedIndex = 2
                        Case "13"
                            cboCharaCode.SelectedIndex = 3
                        Case "14"
                            cboCharaCode.SelectedIndex = 4
                        Case "15"
                            cboCharaCode.SelectedIndex = 5
                        Case "16"
                            cboCharaCode.SelectedIndex = 6
                    End Select
            End Select

            ' Editing locks the list, so the selected row and selectDataID cannot change before
            ' Save or Cancel.
            btnNew.Enabled = False
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            GcMultiRow1.Enabled = False

            scrMode = 2

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the checked record after confirmation. Only the list is reloaded, which clears the
    ''' selection. The entry panel is not reset.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Try
            If selectDataID.Equals(String.Empty) Then
                MsgBox("対象を選択してください。", MsgBoxStyle.Exclamation, "通信ファイル情報選択")
                Exit Sub
            End If

            Dim ret1 As MsgBoxResult = MsgBox("データ種[" + selectDataName + "]を削除します。" + vbCrLf + _
                    "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "通信ファイル情報削除")

            If ret1 = MsgBoxResult.No Then
                Exit Sub
            End If

            '削除データを保存
            Call clsSetFileXML.saveDeleteData(selectDataID)

            Call ListDataShow()

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Collects every problem into one message instead of stopping at the first. The IIf adds a
    ''' line break only when Msg already holds text. For example, a blank name and a blank format
    ''' give two lines, each built from its label. It returns False after showing the message.
    ''' Exceptions are wrapped and rethrown, so btnSave_Click's handler reports them.
    ''' </summary>
    Private Function ErrCheck() As Boolean

        Try
            Dim Msg As String = String.Empty

            If txtContent1.Text.Trim.Equals(String.Empty) Then
                Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblContent1.Text & "を設定してください。"
            End If

            If cboContent2.Text.Trim.Equals(String.Empty) Then
                Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblContent2.Text & "を設定してください。"
            End If

            If txtContent3.Text.Trim.Equals(String.Empty) Then
                Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblContent3.Text & "を設定してください。"
            End If

            If txtContent4.Text.Trim.Equals(String.Empty) Then
                Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblContent4.Text & "を設定してください。"
            End If

            ' The duplicate-name check passes selectDataID, so checkDataName can tell the record
            ' being edited apart from other records with the same name.
            If clsSetFileXML.checkDataName(txtContent1.Text.Trim, selectDataID) = True Then
                Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & _
                        "データ種名[" & txtContent1.Text.Trim() & "]は既に存在します。" & vbCrLf & _
                        "[" & txtContent1.Text.Trim() & "]以外で設定してください。"
            End If


            ' Folder and file name are checked only while output is ticked. Both must be
            ' non-blank, the folder must exist and be reachable, and the file name must not
            ' contain the forbidden path characters.
            If chkFileOutputInfo.Checked = True Then

                If txtFileOutputInfo1.Text.Trim.Equals(String.Empty) Then
                    Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblFileOutputInfo1.Text & "を設定してください。"
                End If

                If txtFileOutputInfo2.Text.Trim.Equals(String.Empty) Then
                    Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblFileOutputInfo2.Text & "を設定してください。"
                End If

                If txtFileOutputInfo1.Text.Trim() <> String.Empty Then
                    If Not Directory.Exists(txtFileOutputInfo1.Text) Then
                        Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & _
                               lblFileOutputInfo1.Text & "にて入力／選択されたフォルダが存在しない、またはアクセスできません。" & vbCrLf & _
                               "存在するフォルダを指定するか、またはアクセスできるフォルダを指定してください。" & vbCrLf & _
                               "※アクセスできない場合、ユーザのアクセス権限によるもの、または一時的なネットワーク不調などの可能性があります。"
                    End If
                End If

                If txtFileOutputInfo2.Text.Trim() <> String.Empty Then
                    ' A non-empty result from checkFilePathString is treated as the name
                    ' containing forbidden characters.
                    If clsSetFileXML.checkFilePathString(txtFileOutputInfo2.Text.Trim()) <> String.Empty Then
                        Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & _
                                lblFileOutputInfo2.Text & "に入力禁止文字があります。" & vbCrLf & _
                                "\ / : < > | * ? 及びダブルクォーテーションは利用できません。"
                    End If
                End If
            End If

            ' Only a blank selection is rejected here. The code itself is not checked against the
            ' mode.
            If chkCharaCode.Checked = True Then
                If cboCharaCode.Text.Trim.Equals(String.Empty) Then
                    Msg = Msg & IIf(Msg.Equals(String.Empty), String.Empty, vbCrLf) & lblCharaCode.Text & "を設定してください。"
                End If
            End If

            If Not Msg.Equals(String.Empty) Then
                MsgBox(Msg, MsgBoxStyle.Exclamation, "入力項目チェック")
                ErrCheck = False
            Else
                ErrCheck = True
            End If

        Catch ex As Exception
            Throw New Exception("エラーチェック処理にて例外エラー発生" + vbCrLf + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reloads the grid from clsSetFileXML. Each stored mode code "0" or "1" is rewritten to its
    ''' display text, for example "1" becomes "1:送信", before binding. Failures are wrapped and
    ''' rethrown to the caller.
    ''' </summary>
    Private Sub ListDataShow()

        Try
            Dim UseRows() As DataRow
            UseRows = clsSetFileXML.getUserDataDataTable

            For Each oRow As DataRow In UseRows
                Select Case oRow.Item("SND_RCV_MODE").ToString
                    Case "0"
                        oRow.Item("SND_RCV_MODE") = "0:受信"
                    Case "1"
                        oRow.Item("SND_RCV_MODE") = "1:送信"
                End Select
            Next oRow

            ' With no records the table is only cleared. Otherwise it is cleared and then rebound
            ' through scr.
            If UseRows.Count = 0 Then

                DataSet1.Tables("Table1").Clear()

            Else
                DataSet1.Tables("Table1").Clear()
                scr.setGirdDataBind(GRID_NAME, DataSet1.Tables("Table1"), UseRows, "0")

            End If
            ' Row positions may change after a reload, so any earlier selection is dropped.
            selectDataID = String.Empty
            selectDataName = String.Empty

        Catch ex As Exception
            Throw New Exception("一覧表示に失敗しました：ListDataShow" + vbCrLf + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' セルが変更された際に動作します。
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub GcMultiRow1_CellEditedFormattedValueChanged(sender As Object, e As GrapeCity.Win.MultiRow.CellEditedFormattedValueChangedEventArgs) Handles GcMultiRow1.CellEditedFormattedValueChanged

        ' The check box column acts as a single selection. Ticking a row stores its ID (column 0)
        ' and name (column 2) from Table1, and unticking it clears both. Column1 is then set to
        ' False in every row of DataTable1. Changes to other kinds of cell are ignored.
        Try
            'セルの値がチェックだった場合
            If e.Scope = CellScope.Row _
                    AndAlso TypeOf GcMultiRow1.CurrentCell Is CheckBoxCell Then
                'チェックならtrue
                If GcMultiRow1.CurrentCell.EditedFormattedValue = True Then
                    selectDataID = DataSet1.Tables("Table1").Rows(e.RowIndex).Item(0).ToString
                    selectDataName = DataSet1.Tables("Table1").Rows(e.RowIndex).Item(2).ToString
                Else
                    selectDataID = String.Empty
                    selectDataName = String.Empty
                End If
                'チェックが1つしか選択できないための処理
                For i As Integer = 0 To DataTable1.Rows.Count - 1
                    DataTable1.Rows(i).Item("Column1") = False
                Next
            End If

        Catch ex As Exception
            MsgBox("例外エラー発生" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick

        Try
            ' Closing goes through OnClosing, which logs the end of the screen. Any exception here
            ' is swallowed.
            Me.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 画面クローズ
    ''' </summary>
    ''' <param name="e">イベントオブジェクト</param>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        'ログ出力（画面全体）
        Info.setProcHistory(Me.Text, "画面終了", 0)

    End Sub

    Private Sub btnOption_Click(sender As Object, e As EventArgs) Handles btnOption.Click

        Try

            ' The option dialog receives the same clsSetFileXML instance, and the form is disposed
            ' after it closes.
            Dim frmOpt As FrmV7CommFileSettingsOption = New FrmV7CommFileSettingsOption(Info, clsSetFileXML)
            Dim dgRes As DialogResult = DialogResult.Cancel

            '設定処理結果をチェック
            dgRes = frmOpt.ShowDialog()

            frmOpt.Dispose()

        Catch ex As Exception
            Throw New Exception("オプション設定画面展開時に例外エラーが発生" + vbCrLf + ex.Message)
        End Try

    End Sub

    '----------------------------------------------------------------------------------
    '機能：ショートカットキー処理（F12で画面を閉じる）
    '----------------------------------------------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' KeyPreview is turned off while a key is handled, and the Finally block always turns it
        ' back on, even after an error.
        Try

            KeyPreview = False

            Select Case keyData

                '終了
                Case Keys.F12
                    ' F12 closes the form, and returning True stops the key from being passed on.
                    ' Every other key goes to the base handler.
                    Call KEY_F12_Press()
                    Return True                     'イベントを処理

                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)

            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            KeyPreview = True
        End Try

    End Function

    '----------------------------------------------------------------------------------
    '機能：閉じるボタン処理
    '----------------------------------------------------------------------------------
    Private Sub KEY_F12_Press()

        ' Closes the form the same way as the exit toolbar button.
        Me.Close()

    End Sub

End Class
