''' <summary>
''' Holds the process-wide paths and settings for the backup tool, plus helpers for reading and
''' writing the settings XML, tar compression, recursive file search, history logging and error
''' text. CsBackupMain.Main fills the public path fields before anything else runs, and the other
''' members read them without checking, so they must be set first. WriteHistory builds one row for
''' the PROC_HISTORY table of the history database, with a management number from GetManageNo and
''' the column list in colArray. strSystemCount is the only state shared across history writes, and
''' CsAutoBackup resets it at the start of each automatic run.
''' </summary>
Module Common

#Region "ディレクトリ"
    Public AppPath As String
    Public BackupPath As String
    ''' <summary>
    ''' Parsed from the Used element of the settings XML; Main skips the automatic backup only when
    ''' this is 0, so any other value turns it on.
    ''' </summary>
    Public BK_MODE As Integer
    Public BK_FOLDER As String

    Public Const BACKUP_XML As String = "Backuptool.xml"
    Public Const IT2SYSTEM_XML As String = "IT2System.xml"
    Public Const PROCESS_XML As String = "ProcessManage.xml"


    ''' <summary>
    ''' FileCountCheck compares the number of existing backups with this value; once 7 or more
    ''' exist, the oldest is deleted after a new backup succeeds, so the count stays at 7.
    ''' </summary>
    Public Const bfLimit As Integer = 7 '世代数
    Public Const fibkLimit As Integer = 2 '世代数

    ' ディレクトリ区切り文字
    Public DirSep As String
    ''' <summary>
    ''' Folder names that Main joins onto AppPath; the settings folder sits one level deeper, under
    ''' ACMSLITENEO_DIR.
    ''' </summary>
    Public Const MDB_DIR As String = "mdb"
    Public Const CONF_DIR As String = "conf"
    Public Const ACMSLITENEO_DIR As String = "PRIVANOLiteNeo"
    Public Const SETTINGS_DIR As String = "Settings"
    Public Const RPT_DIR As String = "rpt"
    Public Const XSD_DIR As String = "xsd"
    Public Const IBKWORK_DIR As String = "iBkWork"

    ' ディレクトリパス
    Public MDB_DIR_PATH As String
    ''' <summary>
    ''' HISTORY_PATH and CONF_DIR_PATH are read directly by WriteHistory and CreateXMLFile, so
    ''' calling those before Main has assigned these paths gives them empty paths.
    ''' </summary>
    Public CONF_DIR_PATH As String
    Public SETTINGS_DIR_PATH As String
    Public HISTORY_PATH As String
    Public RPT_DIR_PATH As String
    Public XSD_DIR_PATH As String
    Public CERT_DIR_PATH As String

#End Region

    ''' <summary>
    ''' Backuptool.xmlから復元ディレクトリキーを識別してディレクトリパスを保持
    ''' </summary>
    Public Const SETTING_TABLE As String = "Setting" 'Backuptool.xmlテーブル名
    ''' <summary>
    ''' Used and WkDir are element names under the Setting element, written by CreateXMLFile and
    ''' read back through readXML with SETTING_TABLE as the table name.
    ''' </summary>
    Public Const USE_KEY As String = "Used" '復元ディレクトリ識別キー
    Public Const DIR_KEY As String = "WkDir" '復元ディレクトリ識別キー

    Public Const PROCESSKEY_1 As String = "Status" '処理状態識別キー1
    Public Const PROCESSKEY_2 As String = "EndDate" '処理状態識別キー2

    Public Const BASIC_INFO_TABLE As String = "BASIC_INFO" '処理状態テーブル名
    Public Const VERSION_KEY As String = "VERSION" 'バージョン情報キー


    '履歴ファイル(IT2history.mdb)
    Public Const HISTORY_FILE As String = "IT2history.mdb"
    Public Const quateRen_1 As String = "IT1iteran" 'itran1解析キー
    Public Const quateRen_2 As String = "IT2iteran" 'itran2解析キー
    Public Const SCHEDULER As String = "SelsaLia" 'タスクスケジューラ用

    ''' <summary>
    ''' Sequence counter that GetManageNo appends to each history key; it lives for the whole
    ''' process and is reset to 0 by CsAutoBackup at the start of an automatic run.
    ''' </summary>
    Public strSystemCount As Long = 0

    ''' <summary>
    ''' CsAutoBackup writes the same two extensions as literal strings rather than through these
    ''' constants.
    ''' </summary>
    Public Const FILE_EX_BK As String = ".ibk" 'バックアップファイル拡張子
    Public Const FILE_EX_FBK As String = ".fibk" 'バックアップファイル拡張子

    'エラーコード
    Public Const ERR_CODE_AUTO_BACKUP As String = "2000"
    Public Const ERR_CODE_ESCAPE As String = "2001"
    Public Const ERR_CODE_RESTORE As String = "2100"

    ''' <summary>
    ''' バックアップファイルフォルダ
    ''' </summary>
    Public Const DIR_BACKUP As String = "BackupDir"

    ''' <summary>
    ''' 指定xmlファイルから指定キーのデータを取得する
    ''' </summary>
    ''' <param name="xmlPath"></param>
    ''' <param name="table"></param>
    ''' <param name="nodeName"></param>
    ''' <returns></returns>
    Public Function readXML(ByVal xmlPath As String, ByVal table As String, ByVal nodeName As String) As String
        ' The file is loaded into a DataSet, so each repeated element becomes a table and its
        ' child elements become columns; only the first row is read.
        Try
            Dim ds As New DataSet
            Dim val As String = String.Empty
            If System.IO.File.Exists(xmlPath) = False Then Return String.Empty
            ds.ReadXml(xmlPath)
            If table.Equals(String.Empty) = False Then
                ' An empty table name falls back to the first table in the DataSet.
                val = CStr(ds.Tables(table).Rows(0).Item(nodeName))
            Else
                val = CStr(ds.Tables(0).Rows(0).Item(nodeName))
            End If
            ds.Dispose()
            Return val
        Catch ex As Exception
            ' A missing table, column or row, a null value or a parse error all end here, so
            ' callers cannot tell an empty value from a missing one.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' xmlファイルにデータを書き込む
    ''' </summary>
    ''' <param name="xmlPath"></param>
    ''' <param name="nodeName"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Function writeXML(ByVal xmlPath As String, ByVal nodeName As String, ByVal value As String) As Boolean
        Try
            ' A missing file is reported as failure; no new file is created here.
            If System.IO.File.Exists(xmlPath) = False Then Return False
            Dim xmldoc As New System.Xml.XmlDocument
            xmldoc.Load(xmlPath)

            ' The tag search covers the whole document, so if several elements share the name,
            ' only the first one is changed.
            Dim texts As Xml.XmlNodeList = xmldoc.GetElementsByTagName(nodeName)
            If texts.Count = 0 Then
                '追加
                Dim root As Xml.XmlElement = xmldoc.DocumentElement(SETTING_TABLE)
                Dim e As Xml.XmlElement = xmldoc.CreateElement(nodeName)
                Dim t As Xml.XmlText = xmldoc.CreateTextNode(value)
                e.AppendChild(t)
                root.AppendChild(e)

                xmldoc.Save(xmlPath)
                ' The new element has been saved at this point, yet the result is False, so a
                ' False return covers both this case and failure.
                Return False
            End If
            '修正
            texts(0).InnerText = value
            xmldoc.Save(xmlPath)
            xmldoc = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 指定ファイルを指定フォルダに圧縮
    ''' </summary>
    ''' <param name="rootPath">圧縮元ディレクトリパス</param>
    ''' <param name="outFile">圧縮結果ファイルパス</param>
    ''' <param name="inFile">圧縮対象ファイルパス</param>
    ''' <returns></returns>
    Public Function CompressionFile(ByVal rootPath As String, ByVal outFile As String, ByVal inFile As ArrayList) As Boolean
        Try
            Dim tar As New IT2Compress.clsTar(rootPath)
            ' Any nonzero status from the tar routine counts as failure; exceptions are turned
            ' into False as well.
            If tar.TarCompressMultiFile(outFile, inFile) <> 0 Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 指定ファイルを展開
    ''' </summary>
    ''' <param name="rootPath">展開先ディレクトリパス</param>
    ''' <param name="inFile">圧縮ファイルパス</param>
    ''' <returns></returns>
    Public Function DeCompressionFile(ByVal rootPath As String, ByVal inFile As String) As Boolean
        Try
            Dim tar As New IT2Compress.clsTar(rootPath)
            If tar.TarExpand(inFile) <> 0 Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 指定ディレクトリの指定フィルタのファイルパス一覧を取得(サブディレクトリ再帰検索)
    ''' </summary>
    ''' <param name="stRootPath">検索ディレクトリ</param>
    ''' <param name="stPattern">検索フィルタ</param>
    ''' <returns></returns>
    Public Function GetFilesMostDeep(ByVal stRootPath As String, ByVal stPattern As String) As String()
        ' Files directly in a folder come first, followed by each subfolder's files in the order
        ' GetDirectories returns them.
        Dim al As New Specialized.StringCollection
        Try
            ' まずファイルパス一覧を取得
            For Each stFilePath As String In IO.Directory.GetFiles(stRootPath, stPattern)
                al.Add(stFilePath)
            Next stFilePath

            ' 次にサブディレクトリ検索
            For Each stDirPath As String In IO.Directory.GetDirectories(stRootPath)
                Dim stFiles() As String = GetFilesMostDeep(stDirPath, stPattern)
                ' A subfolder that cannot be read returns Nothing from its recursive call and is
                ' left out without stopping the scan.
                If (Not stFiles Is Nothing) Then
                    al.AddRange(stFiles)
                End If
            Next stDirPath

            ' 復帰値作成 
            Dim stRet(al.Count - 1) As String
            al.CopyTo(stRet, 0)
            Return stRet
        Catch ex As Exception
            ' Only a failure on the top folder itself shows up as Nothing for the caller.
            Return Nothing
        End Try
    End Function

    '指定ディレクトリ以下のフルパス取得(再帰)
    ''' <summary>
    ''' 指定されたディレクトリの指定フォルダのフルパス取得(サブディレクトリ再帰検索)
    ''' </summary>
    ''' <param name="strParentPath">検索ディレクトリパス</param>
    ''' <param name="strChildName">検索フォルダ名</param>
    ''' <returns>該当するフルパス</returns>
    ''' <remarks></remarks>
    Public Function GetDirPath(ByVal strParentPath As String, ByVal strChildName As String) As String
        Try
            Dim rtPath As String = String.Empty
            ' Depth-first search: the first subfolder whose full path contains strChildName is
            ' returned, otherwise the search goes into that subfolder before moving on to its
            ' siblings.
            For Each iPath As String In System.IO.Directory.GetDirectories(strParentPath)
                If iPath.IndexOf(strChildName) = -1 Then
                    '指定された取得ディレクトリ名以外
                    rtPath = GetDirPath(iPath, strChildName)
                    If rtPath = String.Empty Then
                        Continue For
                    Else
                        Return rtPath
                    End If
                Else
                    Return iPath
                End If
            Next
            ' Reached when nothing matched anywhere below, so the result is an empty string.
            Return rtPath
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    '履歴書込
    ''' <summary>
    ''' 履歴ファイルへの書き込み
    ''' </summary>
    ''' <param name="strContents">書き込みメッセージ</param>
    ''' <returns>true:実行成功 false:異常終了</returns>
    ''' <remarks></remarks>
    Public Function WriteHistory(ByVal strContents As String) As Boolean
        Try
            Dim db As New TelteVik.clsdbctl
            db.strDBpath = BackupTool.Common.HISTORY_PATH
            db.DBOpen()

            Dim sql As String

            ' Each call advances the shared counter, so two history rows written in the same
            ' second still get different numbers.
            Dim manageNo As String = GetManageNo()
            sql = "INSERT INTO PROC_HISTORY("
            ' colArray lists 15 columns, and the values appended below follow that same order, one
            ' for each column; only strContents has its single quotes doubled.
            sql &= String.Join(", ", colArray)
            sql &= ") VALUES("

            '管理番号
            sql &= "'" & manageNo & "',"
            '結果
            sql &= "'" & DBNull.Value & "',"
            '分類キー１
            sql &= "'" & DBNull.Value & "',"
            '分類キー２
            sql &= "'" & DBNull.Value & "',"
            '分類キー３
            sql &= "'" & DBNull.Value & "',"
            'レベル
            sql &= "" & 0 & ","
            '処理種別
            sql &= "" & 0 & ","
            '処理名称
            sql &= "'" & "自動ﾊﾞｯｸｱｯﾌﾟﾂｰﾙ" & "',"
            '処理内容
            sql &= "'" & Replace(strContents, "'", "''") & "',"
            '補足１
            sql &= "'" & DBNull.Value & "',"
            '補足２
            sql &= "'" & DBNull.Value & "',"
            '補足数値１
            sql &= "" & 0 & ","
            '補足数値２
            sql &= "" & 0 & ","
            '出力日時
            sql &= "'" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "',"
            '終了日時
            sql &= "'" & DBNull.Value & "'"


            sql &= ")"

            db.BeginTrans()
            Try
                ' Execute returning 0 means success. Any other value shows the driver's message,
                ' and the function returns its default False because WriteHistory is never
                ' assigned on that path.
                Select Case db.Execute(sql)
                    Case 0
                        db.CommitTrans()
                        WriteHistory = True
                    Case Else
                        MsgBox(db.ERR_MSG)
                End Select
            Catch ex As Exception
                ' The rollback runs only when Execute throws; the connection is closed in every
                ' case.
                db.RollbackTrans()
            Finally
                db.DBClose()
            End Try
        Catch ex As Exception
            ' Connection or numbering failures are raised again with the method name, so callers
            ' such as CsAutoBackup.Backup see an exception rather than False.
            Throw New Exception("履歴書込エラー : WriteHistory" & vbCrLf & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    '''履歴テーブルカラム
    ''' </summary>
    Private colArray As String() = New String() {"PH_NO", "PH_CHAIN_CD", "PH_CHAIN_NAME", "PH_CLAIM_CD", "PH_CLAIM_NAME", "PH_LEVEL", "PH_PROC_TYPE", "PH_PROC_NAME", "PH_PROC_CONTENTS", "PH_EXTRA_TEXT1", "PH_EXTRA_TEXT2", "PH_EXTRA_NUM1", "PH_EXTRA_NUM2", "PH_ADD_DATE", "CH_PROGRAM_ID"}


    ''' <summary>
    '''管理番号を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetManageNo() As String
        Try
            ' The counter gives 1 to 999 as "001" to "999". At 1000, Format gives "1000" and Right
            ' keeps "000". The next call resets it and gives "001" again.
            If strSystemCount >= 1000 Then
                strSystemCount = 0
            End If

            strSystemCount += 1

            ' Mid from position 4 drops the first three year digits, leaving 11 characters (last
            ' year digit plus MMddHHmmss); with the 3-digit counter, the number is 14 characters
            ' long.
            Return Mid(Now.ToString("yyyyMMddHHmmss"), 4) & Microsoft.VisualBasic.Right(Format(strSystemCount, "000"), 3)
        Catch ex As Exception
            Throw New Exception("管理番号取得エラー : GetManageNo" & vbCrLf & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' 設定ファイルを新規で作成する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateXMLFile()
        Try
            Dim xmlDocument As New System.Xml.XmlDocument
            ' Writes a default settings file, replacing any existing one, and creates the conf
            ' folder if needed; AppPath must already be set, since it forms the default work
            ' folder.
            Dim filePath As String = System.IO.Path.Combine(BackupTool.Common.CONF_DIR_PATH, BACKUP_XML)
            If System.IO.Directory.Exists(BackupTool.Common.CONF_DIR_PATH) = False Then
                IO.Directory.CreateDirectory(BackupTool.Common.CONF_DIR_PATH)
            End If

            '書き込む文字列を作る
            Dim stXML As String = String.Empty
            stXML &= "<?xml version='1.0'?>"
            stXML &= "<BackupToolXML>"
            stXML &= "<" & SETTING_TABLE & ">"
            stXML &= "<" & USE_KEY & ">" & 0 & "</" & USE_KEY & ">"
            ' The default WkDir is an absolute path, so when Main later calls
            ' Path.Combine(AppPath, BK_FOLDER), the result is this path unchanged.
            stXML &= "<" & DIR_KEY & ">" & System.IO.Path.Combine(AppPath, "wk\backupAt") & "</" & DIR_KEY & ">"
            stXML &= "</" & SETTING_TABLE & ">"
            stXML &= "</BackupToolXML>"

            ' xml内の書き込み
            xmlDocument.LoadXml(stXML)

            xmlDocument.Save(filePath)

            xmlDocument = Nothing
        Catch ex As Exception
            Throw New Exception(ShowErrMsg("設定ファイルの作成に失敗しました", ex.Message.ToString, ex.StackTrace.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' エラーメッセージ作成
    ''' </summary>
    ''' <param name="errHeader"></param>
    ''' <param name="errMsg"></param>
    ''' <param name="errStack"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowErrMsg(ByVal errHeader As String, ByVal errMsg As String, ByVal errStack As String) As String
        Try
            Dim Message As String = String.Empty
            ' Only builds the text (header, detail, location); callers decide whether to show it
            ' in a message box or throw it.
            Message &= errHeader & vbNewLine
            Message &= "エラー詳細:" & vbNewLine
            Message &= errMsg & vbNewLine
            Message &= "エラー発生場所:" & vbNewLine
            Message &= errStack & vbNewLine
            Return Message
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' ファイルが読み取り専用である場合Falseを返す
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConfirmFileReadOnly(ByVal filePath As String) As Boolean
        Try
            ' Returns True when the file is writable; a missing or unreadable file raises an
            ' exception and so also gives False.
            If (System.IO.File.GetAttributes(filePath) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
