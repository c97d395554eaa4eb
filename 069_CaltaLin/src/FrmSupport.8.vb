' Support form for one partial class of FrmSupport. On load it fills every tab in turn. It shows
' up to eight support messages, turning those that start with HTTP into clickable links, and it
' runs the PC migration tab. Export archives the mdb and conf folders into a date-named file,
' optionally splits it, and writes a matching check XML with the version and installed chains.
' Check validates that XML and enables Import only on the OK result. Import backs up the current
' mdb, rejoins split parts if needed, and extracts the archive into the install folder.
Imports System.IO

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

    '退避確認XML名（readCheckXml が読む <yyMMdd>_ExpCheck.xml）
    Private Const strCheckXmlName As String = "_ExpCheck.xml"

    '    *--------------------------------------------------------------------------------------
    '    * 機能      ： フォームロード処理（FrmV7Support と同じ順）
    '    *--------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Any exception skips all later steps and is reported in one message box.
        Try
            ' Computed once on load, so exports made after midnight still carry the load date in
            ' their file names.
            strDateNow = Format(DateTime.Now, "yyMMdd")
            strMyPath = getMypath()
            getCommonData()
            setOEM()
            Call dispInfo()
            Call dispAnaryze()
            Call dispLog()
            Call dispSupport()
            Call dispSendEdit()
            Call dispTaxSettings()
            Call setBasicInfo()
            Call dispMove()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "ロード処理")
        End Try
    End Sub

    'サポート情報表示（Msg1～8、HTTP で始まるものはクリックで開く）
    Private Function dispSupport() As Boolean
        Dim lbls() As Label = {lblMsg1, lblMsg2, lblMsg3, lblMsg4, lblMsg5, lblMsg6, lblMsg7, lblMsg8}
        Dim msgs() As String = {strMsg1, strMsg2, strMsg3, strMsg4, strMsg5, strMsg6, strMsg7, strMsg8}
        For i As Integer = 0 To lbls.Length - 1
            ' Blank or whitespace-only messages hide their label, but the text is still assigned.
            lbls(i).Visible = (msgs(i).Trim <> String.Empty)
            lbls(i).Text = msgs(i)
            ' The check ignores case and leading spaces, so " https:" also becomes a link.
            If lbls(i).Text.ToUpper.Trim.IndexOf("HTTP") = 0 Then
                lbls(i).ForeColor = Color.Blue
                AddHandler lbls(i).Click, AddressOf lblMsg_Click
            End If
        Next
        Return True
    End Function

    Private Sub lblMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The trimmed label text is handed to the shell, which opens it with its associated
            ' program.
            Process.Start(CType(sender, Label).Text.Trim)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")
        End Try
    End Sub

    'PC移行タブ（退避／復元）の表示：出力先、現バージョン、インストール済チェーン
    Private Sub dispMove()
        ' A stored value equal to strDefault means "use the desktop".
        txtExpFileOutPath.Text = IIf(strExpPath = strDefault, strDeskTopPath, strExpPath)
        txtCheckFileOutPath.Text = IIf(strCheckPath = strDefault, strDeskTopPath, strCheckPath)
        txtImpFileOutPath.Text = IIf(strImpPath = strDefault, strDeskTopPath, strImpPath)
        lblNowVer.Text = getVerXml()
        cboInstallChain.Items.Clear()
        For Each item As Object In cboChainForURL.Items
            ' Copies only the entries whose string form is non-empty.
            If GetStringItem(item) <> String.Empty Then cboInstallChain.Items.Add(item)
        Next
        If cboInstallChain.Items.Count > 0 Then cboInstallChain.SelectedIndex = 0
        btnCheck.Enabled = True
        btnExport.Enabled = True
    End Sub

    '確認開始
    Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheck.Click
        txtImpFileOutPath.Text = IIf(strImpPath = strDefault, strDeskTopPath, strImpPath)
        ' AndAlso reads the result label only when readCheckXml succeeded; both must hold for
        ' Import to be enabled.
        btnImport.Enabled = readCheckXml() AndAlso lblCheckResult.Text = "確認OK"
    End Sub

    '退避開始
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        If exportData() Then
            MsgBox("退避が完了しました" & vbCrLf & vbCrLf & txtExpFileOutPath.Text, MsgBoxStyle.Information, "PC移行ツール")
        Else
            MsgBox("退避処理に失敗しました", MsgBoxStyle.Exclamation, "PC移行ツール")
        End If
    End Sub

    ''' <summary>
    ''' mdb と conf を &lt;yyMMdd&gt;_ExpData にまとめ（chkDivi なら約3MBに分割）、readCheckXml が読む
    ''' &lt;yyMMdd&gt;_ExpCheck.xml（BaseInfo: WriteDate, Version, FileName、ChainInfo0..n: Code, Name）を書く。
    ''' </summary>
    Private Function exportData() As Boolean
        ' The archive path is the output folder plus the yyMMdd date and strExpData.
        Dim strOutFile As String = txtExpFileOutPath.Text & "\" & strDateNow & strExpData
        Dim files As New ArrayList
        For Each strDir As String In New String() {"mdb", "conf"}
            ' Only the folders among mdb and conf that actually exist are archived, as names
            ' relative to strMyPath.
            If Directory.Exists(strMyPath & "\" & strDir) Then files.Add(strDir)
        Next
        If Not CompressionFile(strMyPath, strOutFile, files) Then Return False
        ' A failed compression or split returns False before the check XML is written.
        If chkDivi.Checked AndAlso Not DivisionFile(strOutFile, strDiviBytes) Then Return False

        Dim ds As New DataSet("ExpCheck")
        Dim dt As DataTable = ds.Tables.Add("BaseInfo")
        dt.Columns.Add("WriteDate")
        dt.Columns.Add("Version")
        dt.Columns.Add("FileName")
        dt.Rows.Add(Format(Now, "yyyy/MM/dd HH:mm:ss"), getVerXml(), Path.GetFileName(strOutFile))
        For i As Integer = 0 To cboInstallChain.Items.Count - 1
            ' Each chain gets its own one-row table (ChainInfo0, ChainInfo1, ...), holding the
            ' code (element 0) and the name (element 1) from CodeListValue.
            dt = ds.Tables.Add("ChainInfo" & i)
            dt.Columns.Add("Code")
            dt.Columns.Add("Name")
            Dim strChain As String = GetStringItem(cboInstallChain.Items(i))
            dt.Rows.Add(CodeListValue(strChain, 0), CodeListValue(strChain, 1))
        Next
        ' The check XML sits next to the archive and shares its date prefix.
        ds.WriteXml(txtExpFileOutPath.Text & "\" & strDateNow & strCheckXmlName)
        registProcHistory("PC移行ツール", "退避処理 " & strOutFile)
        Return True
    End Function

    '復元開始
    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        If MsgBox("復元を開始します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PC移行ツール") <> MsgBoxResult.Yes Then Exit Sub
        If importData() Then
            btnImport.Enabled = False
            ' Any detail text from the check is appended to the completion message.
            MsgBox("復元が完了しました" & vbCrLf & "再起動してください" & IIf(lblCheckDetail.Text = String.Empty, "", vbCrLf & vbCrLf & lblCheckDetail.Text), MsgBoxStyle.Information, "PC移行ツール")
        Else
            MsgBox("復元処理に失敗しました", MsgBoxStyle.Exclamation, "PC移行ツール")
        End If
    End Sub

    ''' <summary>
    ''' 現在の mdb を退避（wk\backup\mdb_backup）し、分割ファイル（_C0…）なら結合してから、
    ''' インストール先に展開する。
    ''' </summary>
    Private Function importData() As Boolean
        Dim strImpFile As String = txtImpFileOutPath.Text
        ' The backup runs first, even if the rejoin or extraction fails later.
        getMDBBackup()
        ' Rejoins only when the plain file is missing but its "_C0" part exists; for example, with
        ' X missing and X_C0 present, UnitingFile rebuilds X.
        If Not File.Exists(strImpFile) AndAlso File.Exists(strImpFile & "_C0") Then
            If Not UnitingFile(strImpFile & "_C0", strImpFile) Then Return False
        End If
        If Not DeCompressionFile(strMyPath, strImpFile) Then Return False
        registProcHistory("PC移行ツール", "復元処理 " & strImpFile)
        Return True
    End Function

End Class
