' Supports a maintenance form that shows environment details, opens folders and links, starts
' helper programs under bin2, applies OEM branding and changes two Jet databases. Startup-style
' routines fill labels from the registry, XML settings files and the quateRen database.
' setChainComboForURL fills the chain combo, and its selection handler then looks up a per-chain
' endpoint URL. getOemFlg must run before setOemPropaty, because it sets SystemOemFlg and the
' three picture paths that the branding step loads. The invoice reset builds its statements in the
' shared SQLArray list and runs them in one ExecuteSQLAry call.
Imports IT2Compress
Imports System.Xml
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Reflection
Imports System.IO

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' イオン発注訂正処理
    ''' </summary>
    ''' <param name="strUserCode">ユーザーコード</param>
    ''' <returns>成否</returns>
    Private Function AEONInvoiceUpdate(ByVal strUserCode As String) As Boolean

        ' Declared outside the Try so that the Finally block can release whatever was opened
        ' before an exception.
        Dim cn As OleDbConnection = Nothing
        Dim cm As OleDbCommand = Nothing

        Try

            '-----------------------------------------------------
            '   領域設定
            '-----------------------------------------------------
            Dim strConn As String
            Dim dr As OleDbDataReader

            Dim strInvoiceListTbl As String = "INVOICE_LIST"
            Dim strInvoiceSourceTbl As String = "INVOICE_SOURCE"
            Dim altranData As New ArrayList
            Dim strSQL As String = String.Empty

            ' A missing database file is reported to the user and gives False without opening any
            ' connection.
            If Not IO.File.Exists(strMyPath & "\mdb\BMS13data03.mdb") Then
                MsgBox("[BMS13data03.mdb]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            strConn = Nothing
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & "\mdb\BMS13data03.mdb"
            cn = New OleDbConnection(strConn)
            cn.Open()
            cm = cn.CreateCommand
            ' Collects each distinct transfer date of the test-flagged list rows for the fixed
            ' chain code and this user before anything is deleted, because those dates are the
            ' only link to the source rows reset below. A quote in the user code is doubled, so
            ' ab'c becomes ab''c inside the literal.
            cm.CommandText = "SELECT DISTINCT IL_TRANS_DATE FROM " & strInvoiceListTbl & " WHERE IL_CHAIN_CD = '9999900000001' AND IL_USER_CD = '" & Replace(strUserCode, "'", "''") & "' AND IL_TESTFLG = '1' ORDER BY IL_TRANS_DATE"
            dr = cm.ExecuteReader
            While dr.Read()
                altranData.Add(dr.Item("IL_TRANS_DATE"))
            End While
            ' The reader is closed before the queued statements run on the same connection.
            dr.Close()
            dr = Nothing

            ' The delete is only queued here. It removes exactly the list rows whose dates were
            ' just read.
            strSQL = "DELETE FROM " & strInvoiceListTbl
            strSQL = strSQL & " WHERE IL_CHAIN_CD = '9999900000001'"
            strSQL = strSQL & " AND IL_USER_CD = '" & Replace(strUserCode, "'", "''") & "'"
            strSQL = strSQL & " AND IL_TESTFLG = '1'"
            SQLArray.Add(strSQL)

            ' Adds one reset statement per collected date. If no test rows exist, only the delete
            ' is queued.
            For i As Integer = 0 To altranData.Count - 1
                strSQL = "UPDATE " & strInvoiceSourceTbl & " SET "
                strSQL = strSQL & "IS_STATUS = 0, "
                strSQL = strSQL & "IS_EXTRA_TEXT1 = NULL, "
                strSQL = strSQL & "IS_CLAIM_ADD_DATE = NULL, "
                strSQL = strSQL & "IS_SEND_DATE = NULL "
                strSQL = strSQL & " WHERE IS_CHAIN_CD = '9999900000001'"
                strSQL = strSQL & " AND IS_USER_CD = '" & Replace(strUserCode, "'", "''") & "'"
                ' Matches source rows whose send date equals the list row's transfer date, written
                ' as a Jet #...# literal in yyyy/MM/dd HH:mm:ss form. The same UPDATE clears
                ' IS_SEND_DATE, so a reset row no longer matches any later date.
                strSQL = strSQL & " AND IS_SEND_DATE = #" & Format(GetDateItem(altranData(i)), "yyyy/MM/dd HH:mm:ss") & "#"
                SQLArray.Add(strSQL)

            Next

            ' All queued statements are handed to ExecuteSQLAry together with this connection and
            ' command. A False result is passed back to the caller unchanged.
            If Not ExecuteSQLAry(SQLArray, cn, cm) Then
                Return False
            End If

            cm.CommandText = Nothing
            cm = Nothing

            cn.Close()
            cn = Nothing

            Return True

        Catch ex As Exception
            ' Exceptions go back to the caller. The Finally block still closes the connection
            ' first.
            Throw ex
        Finally
            ' Covers the early return and the exception paths, where the cleanup above is skipped.
            If Not IsNothing(cm) Then
                cm.CommandText = Nothing
                cm = Nothing
            End If
            If Not IsNothing(cn) Then
                cn.Close()
                cn = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Appends one row to PROC_HISTORY in IT2history.mdb. It gives True on commit and False on a
    ''' database error or any other exception, which is swallowed and leaves the Boolean default
    ''' False.
    ''' </summary>
    Public Function AEONregistProcHistory(ByVal strTitle As String, ByVal strContents As String, Optional ByVal intLevel As Integer = 0) As Boolean

        Dim cn As OleDbConnection = Nothing
        Dim cm As OleDbCommand = Nothing

        Try
            '-----------------------------------------------------
            '   領域設定
            '-----------------------------------------------------
            Dim strConn As String
            Dim strSql As String
            Dim strManageNo As String
            Dim strCont As String
            Dim strChainCd As String = String.Empty
            Dim strChainName As String = String.Empty
            Dim strClaimCode As String = String.Empty
            Dim strClaimName As String = String.Empty
            Dim strVer As String
            Dim strDBname As String = String.Empty

            ' Only the first 70 characters of the contents are stored. Shorter text is kept whole.
            strCont = Mid(strContents, 1, 70)
            strChainCd = AEON_CHAIN_CODE
            strChainName = "イオン(ＢＭＳ１．３)"
            ' The claim code and name are items 0 and 1 that CodeListValue takes from the selected
            ' send-user entry, so this depends on cboSendUser's current selection.
            strClaimCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            strClaimName = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 1)
            ' getVersion never throws. A missing version file stores the unknown-version text
            ' instead.
            strVer = getVersion()
            strDBname = "IT2history.mdb"

            strConn = Nothing
            ' Unlike the invoice database, this path is built from MDB_DIR and is not checked for
            ' existence. A failed Open lands in the outer Catch and gives False.
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strDBname

            cn = New OleDbConnection(strConn)
            cn.Open()

            cm = cn.CreateCommand()

            '管理番号の作成
            strManageNo = getManageNo()

            '管理履歴テーブルへ更新
            strSql = "INSERT INTO PROC_HISTORY ("
            strSql += "PH_NO,PH_CHAIN_CD,PH_CHAIN_NAME,PH_CLAIM_CD,PH_CLAIM_NAME,PH_LEVEL,PH_PROC_NAME,PH_PROC_CONTENTS,PH_EXTRA_TEXT1,PH_ADD_DATE)"
            ' The timestamp is Now converted to text with the current culture's format. The chain
            ' code, chain name and version are inserted without quote doubling.
            strSql = strSql & " VALUES ('" & strManageNo & "','" & strChainCd & "','" & strChainName & "','" & Replace(strClaimCode, "'", "''") & "','" & Replace(strClaimName, "'", "''") & "'," & intLevel & ",'" & Replace(strTitle, "'", "''") & "','" & Replace(strCont, "'", "''") & "','" & strVer & "','" & Now & "')"

            cm.CommandText = strSql
            ' The single insert runs in its own transaction, so a failed insert is rolled back
            ' before False is returned.
            Dim tr As OleDbTransaction = cn.BeginTransaction()

            cm.Transaction = tr

            Try
                ' A negative affected-row count is treated as failure.
                If (cm.ExecuteNonQuery() < 0) Then
                    Return False
                End If
            Catch oleex As OleDbException
                ' Only OleDbException is handled here. Other exceptions reach the outer Catch and
                ' also give False.
                tr.Rollback()
                Return False
            End Try

            tr.Commit()

            Return True

        Catch ex As Exception
            '例外が発生した時の処理
        Finally
            If Not IsNothing(cm) Then
                cm.CommandText = Nothing
                cm = Nothing
            End If
            If Not IsNothing(cn) Then
                cn.Close()
                cn = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the version from the BASIC_INFO table of the XML file at getVersionFilePath. Every
    ''' failure, whether an empty path, a missing file, no rows, an empty value or an exception,
    ''' gives the same unknown-version text.
    ''' </summary>
    Private Function getVersion() As String
        Dim strVersion As String = String.Empty
        Dim strNullErr As String = "不明"

        Try
            Dim strVersionPath As String = getVersionFilePath()
            If strVersionPath = String.Empty Then
                Return strNullErr
            End If

            If Not IO.File.Exists(strVersionPath) Then
                Return strNullErr
            End If

            Dim ds As New DataSet
            ds.ReadXml(strVersionPath)

            ' Select with no filter returns every row, and only the first row's VERSION is used.
            Dim drr As DataRow() = ds.Tables("BASIC_INFO").Select
            If drr.Length = 0 Then
                Return strNullErr
            End If

            strVersion = drr(0).Item("VERSION").ToString
            If strVersion = String.Empty Then
                Return strNullErr
            End If

            ds.Dispose()

            Return strVersion

        Catch ex As Exception
            Return strNullErr
        End Try
    End Function

    ''' <summary>
    ''' Any exception while building the path gives an empty string, which getVersion treats as
    ''' missing.
    ''' </summary>
    Private Function getVersionFilePath() As String
        Try
            ' GetParent of the calling assembly's file path is the folder holding it, and
            ' GetDirectoryName goes one level higher. For C:\App\bin\X.exe the result is C:\App\
            ' followed by c_CONF and c_VERSION_FILE.
            Dim strPath As String = Path.Combine(Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName), c_CONF), c_VERSION_FILE)
            Return strPath
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' バックアップツール起動処理(アンインストール時)
    ''' </summary>
    ''' <param name="sender">押下されたオブジェクト</param>
    ''' <param name="e">イベントに関するデータを格納しているオブジェクト</param>
    ''' <returns>なし</returns>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Starts the backup tool with the argument 7 and blocks this form's thread until the
            ' tool exits, so the form does not respond meanwhile.
            Using toolProcess As Process = Process.Start(IO.Path.Combine(strMyPath, "bin2\BackupTool.exe"), CStr(7))
                toolProcess.WaitForExit()
            End Using
        Catch ex As Exception
            MsgBox("退避/復元画面の表示に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the error-log folder path whether or not it exists. The open button is only ever
    ''' enabled here, never disabled.
    ''' </summary>
    Private Sub dispAeonTab()

        Try
            Dim strDir As String = "wk\ErrLog"
            Dim strChkDir As String = IO.Path.Combine(strMyPath, strDir)
            Label32.Text = strChkDir
            If IO.Directory.Exists(strChkDir) Then
                btnLogDirOpen.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "エラーログタブ設定")
        End Try

    End Sub

    Private Sub btnLogDirOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogDirOpen.Click
        Try
            ' The /root switch opens Explorer rooted at the path shown in Label32.
            Shell("explorer /root," & Label32.Text, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "エラーログフォルダ展開")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the download link from the settings XML. Each missing piece, whether the table, a row
    ''' or an empty LinkURL, gets the same message and stops.
    ''' </summary>
    Private Sub btnDownLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownLoad.Click

        Try

            Dim DR As DataRow() = Nothing
            Dim strURL As String = String.Empty

            ' Reloads dsXML on every click, so edits to the settings file take effect without
            ' restarting.
            If Not readSettingXml(dsXML) Then
                MsgBox("設定ファイル読み込み失敗", MsgBoxStyle.Exclamation, "手順書ダウンロード")
                Exit Sub
            End If

            If Not dsXML.Tables.Contains("DownloadLink") Then
                MsgBox("ダウンロードページへのリンクが存在しません", MsgBoxStyle.Exclamation, "手順書ダウンロード")
                Exit Sub
            End If

            ' An empty filter returns all rows, and only the first row's LinkURL is used.
            DR = dsXML.Tables("DownloadLink").Select("")
            If DR.Length = 0 Then
                MsgBox("ダウンロードページへのリンクが存在しません", MsgBoxStyle.Exclamation, "手順書ダウンロード")
                Exit Sub
            End If

            strURL = GetStringItem(DR(0).Item("LinkURL"))

            If strURL = String.Empty Then
                MsgBox("ダウンロードページへのリンクが存在しません", MsgBoxStyle.Exclamation, "手順書ダウンロード")
                Exit Sub
            End If

            ' Process.Start on a URL hands it to the system's default handler.
            Diagnostics.Process.Start(strURL)

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "手順書ダウンロード")
        End Try

    End Sub

#Region "ExitButton"
    ''' <summary>
    ''' Disposing the form closes its window directly.
    ''' </summary>
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' The close request is answered by disposing the form. The Cancel flag in e is never read.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.Dispose()
    End Sub

#End Region

#Region "EDI OEM対応"

    ''' <summary>
    ''' Any exception is swallowed. Steps already done, such as the switched constants, stay
    ''' applied.
    ''' </summary>
    Private Sub setOEM()

        'OEM情報取得
        Try
            ' Must run first, because it sets SystemOemFlg and the picture paths used by
            ' setOemPropaty.
            getOemFlg()
            'OEM版のみの処理
            If SystemOemFlg = 1 Then
                'xmlから設定済みのシステムOEMフラグがOEM版なら
                '■ 共通／OEM 値の設定
                setCommonValue()

                'パネル、アイコン画像の差し替え
                setOemPropaty()

                'OEM専用の問い合わせについてを表示
                Label25.Text = "内部バージョン"
                lblOEM1.Visible = True
                lblOEM1.Text = "●本製品に関するお問い合わせについて" & _
                    vbNewLine & vbNewLine & _
                    "有償保守サービスにご加入のお客様を対象として「ＯＥＭサポートセンター」にて、" & _
                    vbNewLine & _
                    "ページ・電話のいずれかの方法でお問い合わせを受け付けています。それぞれのお問" & _
                    vbNewLine & _
                    "い合わせ方法については、別途お送りしている書面に記載されていますのでそちらを" & _
                    vbNewLine & _
                    "ご確認ください。尚、お問い合わせ受付時には製品名・バージョン・シリアル番号が" & _
                    vbNewLine & _
                    "必要となります。"
                lblOEM2.Visible = True
                lblOEM2.Text = "●有償サービスのご加入について" & _
                    vbNewLine & vbNewLine & _
                    "既に製品をご購入のお客様でも、ご加入いただくことが可能です。"
                lblOEM3.Visible = True
                lblOEM3.Text = "詳しくは、"
                LinkLabel1.Visible = True
                LinkLabel1.Text = "http://www.oem-partner.example/edi/support/sp.html"
                lblOEM4.Visible = True
                lblOEM4.Text = "をご覧ください。"

                'ツールバーアイコンの調整
                ctlToolBar_Exit.ImageList = oemImageList
                ' Index 0 refers to the OEM image list that was just assigned to the toolbar.
                ToolBar_Exit.ImageIndex = 0

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the label's own text as a link. Failures are silently ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start(LinkLabel1.Text.Trim)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A missing XML file means the standard edition (flag 0). A present file must contain the
    ''' c_OEM_SYSTEM table, and its first row's c_TYPE value becomes the flag.
    ''' </summary>
    Private Sub getOemFlg()
        Try
            Dim ds As New DataSet
            If System.IO.File.Exists(strMyPath & strXmlPath_AE) Then
                'xmlが存在する場合
                ds.ReadXml(strMyPath & strXmlPath_AE)
                ' If the table or row is missing, this throws. The catch then skips the
                ' picture-path assignments below, and they keep their earlier values.
                SystemOemFlg = ds.Tables(c_OEM_SYSTEM).Rows(0).Item(c_TYPE)
            Else
                'xmlが無い場合は標準版として認識
                SystemOemFlg = 0
            End If
            'リソース関連フォルダパス
            ctlPanelPic = strMyPath & "\wk\XyBBack.gif"
            ' These paths are set for both editions but are only loaded when the flag is 1.
            frmPanelPic = strMyPath & "\wk\XgBack.gif"
            iconPic = strMyPath & "\wk\ico2_garnemex.ico"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Repeats the edition check, so calling it on the standard edition changes nothing.
    ''' </summary>
    Private Sub setOemPropaty()
        Try
            If SystemOemFlg = 1 Then
                'アイコン、パネルのOEM対応
                setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Me.Icon and Me.BackgroundImage are passed ByRef as properties. VB writes the local values
    ''' back to them when the method returns, which is how the form's icon and background are
    ''' replaced.
    ''' </summary>
    Private Sub setOEMProperty(ByRef icon As System.Drawing.Icon, ByRef GPanel As Image, ByRef Panel1 As System.Windows.Forms.Panel)
        Try
            ' The images load in order. If one fails, the later ones are skipped and the targets
            ' not yet assigned keep their old values.
            Panel1.BackgroundImage = Image.FromFile(ctlPanelPic)
            GPanel = Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches the basic-info constant and the registry key to their OEM values, so any code
    ''' reading them afterward uses the OEM settings.
    ''' </summary>
    Private Sub setCommonValue()
        'ConstValue
        c_BASIC_INFO = c_BASIC_INFO_OEM

        'レジストリキー用
        strRegKey = strRegKey_OEM

    End Sub

#End Region

    ' <summary>
    ' ファンクションキー操作処理
    ' </summary>
    ' <param name="msg">ウィンドウメッセージに関する情報を格納しているオブジェクト</param>
    ' <param name="keyData">キー情報を格納しているオブジェクト</param>
    ' <returns>処理済：True　未処理：False</returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' If an exception occurs, a message is shown and the function ends with the default False,
        ' meaning not handled.
        Try

            ' KeyPreview is off while the key is handled, and Finally always turns it back on.
            KeyPreview = False
            ' キーが押された場合の処理を記述する
            Select Case keyData
                ' Returning True swallows F4 and F10, so neither reaches the focused control or
                ' the default handling.
                Case Keys.F4
                    Return True
                Case Keys.F10
                    Return True
                ' F12 closes the form, which reaches the OnClosing override above.
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    ' All other keys get the normal processing.
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch exp As Exception
            MsgBox("画面処理に失敗しました" & vbNewLine & exp.Message & vbNewLine & exp.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            KeyPreview = True
        End Try
    End Function
    ''' <summary>
    ''' Like the other tool buttons, this starts an executable under bin2 of getMypath and blocks
    ''' until it exits. Only a failed start is reported.
    ''' </summary>
    Private Sub btnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModeChange.Click
        Try
            Using toolProcess As Process = Process.Start(IO.Path.Combine(getMypath, "bin2\SwitchingModeTool.exe"), "")
                toolProcess.WaitForExit()
            End Using
        Catch ex As Exception
            MsgBox("モード切替ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#Region "EDI"

    Private Sub btnNeoLogTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeoLogTool.Click
        Try
            Using toolProcess As Process = Process.Start(IO.Path.Combine(getMypath, "bin2\NeoLogAcquisition.exe"), "")
                toolProcess.WaitForExit()
            End Using
        Catch ex As Exception
            MsgBox("PRIVANOLiteNeoログ取得ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnDataDeleteTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataDeleteTool.Click
        Try
            Using toolProcess As Process = Process.Start(IO.Path.Combine(getMypath, "bin2\DataDeleteTool.exe"), "")
                toolProcess.WaitForExit()
            End Using
        Catch ex As Exception
            MsgBox("データ削除ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnChainUnVisibleTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChainUnVisibleTool.Click
        Try
            Using toolProcess As Process = Process.Start(IO.Path.Combine(getMypath, "bin2\HideChainTool.exe"), "")
                toolProcess.WaitForExit()
            End Using
        Catch ex As Exception
            MsgBox("チェーン非表示／再表示化ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Fills the basic-info tab. If the chain combo cannot be loaded, the URL label is left as it
    ''' was.
    ''' </summary>
    Private Sub setBasicInfo()

        Try

            lblInstallDir.Text = getInfoReg("Dir")
            ' The open button is enabled only when the registry gave a non-empty install
            ' directory.
            If Not lblInstallDir.Text.Equals(String.Empty) Then
                btnOpenInstallDir.Enabled = True
            End If

            lblFrameworkVersion.Text = getFrameworkInfo()

            lblNeoVersion.Text = getPRIVANOLiteNeoVerInfo()

            If Not setChainComboForURL() Then
                Exit Sub
            End If

            lblURL.Text = String.Empty

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
        End Try

    End Sub

    Private Sub btnOpenInstallDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenInstallDir.Click
        Try
            ' Opens Explorer rooted at the text of lblInstallPath.
            Shell("explorer /root," & lblInstallPath.Text, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "インストールディレクトリを開く")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the registry Release value under the v4 Full key to a display name, and falls back to
    ''' the older v4 key when Full is absent. Any exception gives strGetErr.
    ''' </summary>
    Private Function getFrameworkInfo() As String
        Dim strRet As String = String.Empty
        Dim decRelease As Decimal = 0
        Dim strDotNetVer As String = String.Empty

        Dim objKey As Microsoft.Win32.RegistryKey
        Try

            objKey = Microsoft.Win32.Registry.LocalMachine
            objKey = objKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", False)

            ' Without the Full key, the bare v4 key decides between plain 4.0 and no 4.x install.
            If IsNothing(objKey) Then

                objKey = Microsoft.Win32.Registry.LocalMachine
                objKey = objKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4", False)
                If IsNothing(objKey) Then
                    strDotNetVer = ".NET Framework 4系インストールなし"
                Else
                    strDotNetVer = ".NET Framework 4.0"
                    objKey.Close()
                End If

            Else

                ' A missing or unparsable Release value becomes 0, which falls to the Case Else
                ' branch.
                decRelease = GetDecimalItem(objKey.GetValue("Release"))

                Select Case decRelease

                    Case 378389                 '.NET Framework 4.5 [リリース キー: 378389]
                        strDotNetVer = ".NET Framework 4.5"

                    Case 378675, 378758         '.NET Framework 4.5.1 [リリース キー: 378675 (Windows 8.1 または Windows Server 2012 R2 の場合は 378758)]
                        strDotNetVer = ".NET Framework 4.5.1"

                    Case 379893                 '.NET Framework 4.5.2 [リリース キー: 379893]
                        strDotNetVer = ".NET Framework 4.5.2"

                    Case 393295, 393297         '.NET Framework 4.6 [リリース キー: 393295 (その他の OS の場合は 393297)]
                        strDotNetVer = ".NET Framework 4.6"

                    Case 394254, 394271         '.NET Framework 4.6.1 [リリース キー: 394254 (その他の OS の場合は 394271)]
                        strDotNetVer = ".NET Framework 4.6.1"

                    Case 394802, 394806         '.NET Framework 4.6.2 [リリース キー: 394802 (Windows 10 のその他の OS の場合は 394806)]
                        strDotNetVer = ".NET Framework 4.6.2"

                    ' 2017年4月5日
                    Case 460798, 460805         '.NET Framework 4.7 [リリース キー: 460798 (その他の OS の場合は 460805)]
                        strDotNetVer = ".NET Framework 4.7"

                    Case 461308, 461310         '.NET Framework 4.7.1 [リリース キー: 461308 (その他の OS の場合は 461310)]
                        strDotNetVer = ".NET Framework 4.7.1"

                    ' 2018年4月30日ごろ更新後
                    Case 461808, 461814         '.NET Framework 4.7.2 [リリース キー: 461808 (その他の OS の場合は 461814)]
                        strDotNetVer = ".NET Framework 4.7.2"

                    ' Any key above the highest listed one gets the newer-than-4.7.2 text. For
                    ' example, 461900 matches only this case.
                    Case Is > 461814
                        strDotNetVer = ".NET Framework 4.7.2 を超過"

                    ' Unlisted keys at or below 461814 are shown as 4.0. For example, 400000 and 0
                    ' both land here.
                    Case Else
                        strDotNetVer = ".NET Framework 4.0"

                End Select
                objKey.Close()

            End If

            strRet = strDotNetVer

            Return strRet

        Catch ex As Exception
            strRet = strGetErr
            Return strRet
        End Try
    End Function

#Region "V7"
    ''' <summary>
    ''' バージョン情報取得処理
    ''' </summary>
    ''' <returns>バージョン情報</returns>
    Private Function getPRIVANOLiteNeoVerInfo() As String
        Dim strReturn As String
        Try
            Dim strSysPath As String = IO.Path.Combine(strMyPath, "PRIVANOLiteNeo\System.settings")
            Dim strVer As String = String.Empty
            Dim xmlNode As XmlNodeList
            ' A missing settings file, or no matching Version node, gives an empty string.
            If Not File.Exists(strSysPath) Then
                Return String.Empty
            End If

            Dim xmlSysDoc As New XmlDocument
            xmlSysDoc.Load(strSysPath)
            ' If several Version nodes exist, the last one wins. InnerXml returns markup, so an
            ' escaped character stays escaped, for example &amp;.
            xmlNode = xmlSysDoc.SelectNodes("//setting[@name='Version']/value")

            For i As Integer = 0 To xmlNode.Count - 1
                strVer = xmlNode.Item(i).InnerXml()
            Next
            strReturn = strVer
            Return strReturn
        Catch ex As Exception
            strReturn = String.Empty
        End Try
        Return strReturn
    End Function
    ''' <summary>
    ''' 接続先URL用チェーンコンボセット
    ''' </summary>
    ''' <returns>成否</returns>
    Private Function setChainComboForURL() As Boolean

        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader

        Try
            ' Clearing first keeps repeated calls from adding duplicate entries.
            cboChainForURL.Items.Clear()

            ' If the database file is missing, the user is told and False is returned, leaving the
            ' combo empty.
            If Not System.IO.File.Exists(strMyPath & striTERAN_MDBPath) Then
                MsgBox("quateRen.mdbが存在しません", MsgBoxStyle.Exclamation, "再送信設定")
                Return False
            End If

            Dim strConn As String = Nothing
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & striTERAN_MDBPath
            cn = New OleDbConnection(strConn)
            cn.Open()

            cm = cn.CreateCommand
            cm.CommandText = "SELECT DISTINCT BST_SYA_CD, BST_BST_NM FROM ITMBST WHERE BST_DATA_KBN = '0' AND BST_FIL_NUM2 = 2 ORDER BY BST_SYA_CD"
            dr = cm.ExecuteReader()

            'チェーンコンボ追加
            cboChainForURL.Items.Add(String.Empty)

            ' Each entry is written as code:name. The selection handler then passes the entry to
            ' CodeListValue with index 0.
            While dr.Read()
                cboChainForURL.Items.Add(dr.Item("BST_SYA_CD").ToString & ":" & dr.Item("BST_BST_NM").ToString)
            End While

            dr.Close()
            dr = Nothing
            cm.CommandText = Nothing
            cm = Nothing

            cn.Close()
            cn = Nothing

            ' Any exception shows a message and then reaches the end of the function, which
            ' returns the default False.
            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
        End Try

    End Function

    ''' <summary>
    ''' 接続先確認
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub cboChainForURL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChainForURL.SelectedIndexChanged
        ' Shows the endpoint URL of the selected chain, read from that chain's
        ' CommunicationNeo.Xml file.
        Try

            Dim strChain As String = String.Empty
            Dim strURLSettingPath As String = String.Empty
            Dim ds As New DataSet

            ' Cleared first, so a blank selection or a missing file leaves the label empty rather
            ' than showing the previous chain's URL.
            lblURL.Text = String.Empty

            ' The leading empty combo entry lands here, which makes it a way to clear the label.
            If IsNothing(cboChainForURL.SelectedItem) OrElse GetStringItem(cboChainForURL.SelectedItem) = String.Empty Then
                Exit Sub
            End If

            strChain = CodeListValue(GetStringItem(cboChainForURL.SelectedItem), 0)

            ' For a chain value of 123, the path is strMyPath\conf\123\CommunicationNeo.Xml.
            strURLSettingPath = IO.Path.Combine(strMyPath, String.Concat("conf\", strChain, "\CommunicationNeo.Xml"))

            If Not File.Exists(strURLSettingPath) Then
                Exit Sub
            End If

            ds.ReadXml(strURLSettingPath)

            ' The first CHAIN_INFO row's ENDPOINT_URL is shown. A missing table or row throws and
            ' is reported by the Catch below.
            lblURL.Text = ds.Tables("CHAIN_INFO").Rows(0).Item("ENDPOINT_URL").ToString

            ds.Dispose()
            ds = Nothing

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "接続先URL確認")
        End Try
    End Sub

    ''' <summary>
    ''' Decimal型の値返却
    ''' </summary>
    ''' <param name="obj">オブジェクト</param>
    ''' <returns>Decimal型の値</returns>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        ' Converts any value to Decimal and never throws. DBNull, unparsable text and exceptions
        ' all give 0, so a real 0 cannot be told apart from a failure.
        Try

            Dim decItem As Decimal = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            ' For example, "12.5" gives 12.5 and "abc" gives 0.
            If Decimal.TryParse(obj, decItem) Then
                Return decItem
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

End Class
