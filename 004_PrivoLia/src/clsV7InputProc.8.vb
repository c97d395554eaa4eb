' Decides whether an incoming receipt or receipt-correction row should replace a matching row
' already stored in the parent table, and records text about the outcome. The two check functions
' query the parent table by chain code plus key columns and compare creation timestamps. When the
' incoming row is at least as new, they queue the stored row's sequence value in
' CydevikBMSDelDataIndexAry and return True. Outcomes of DataOverlapCheck are appended to a
' Shift_JIS log under the work folder's ErrLog directory. createAEONLogMsg formats a
' stored/incoming or deleted/corrected pair of rows into one two-line message in AeonMsgAry, which
' must already be created.
Imports System.IO

Partial Public Class clsV7InputProc

    'ローカル変数

    'public変数

    Public AeonMsgAry As ArrayList
    ''' <summary>
    ''' Builds one message from two rows: errFlag True labels them as duplicate (stored vs
    ''' received), False as correction (deleted vs corrected). Both rows must carry every listed
    ''' column; a missing column throws, and the exception is rethrown to the caller.
    ''' </summary>
    Private Sub createAEONLogMsg(ByVal delDr As DataRow, ByVal newDr As DataRow, ByVal errFlag As Boolean)
        Try


            Dim strLogMes As String = String.Empty

            If errFlag Then
                strLogMes = "[重複]ＤＢデータ："
            Else
                strLogMes = "[訂正]削除データ："
            End If

            strLogMes &= "受信日 = [" & delDr("AL_RECV_DATE") & "]"
            strLogMes &= "/請求取引先コード = [" & delDr("AL_CLAIM_CD") & "]"
            strLogMes &= "/取引番号 = [" & delDr("AL_TRADE_NUMBER") & "]"
            strLogMes &= "/自由使用欄カナ = [" & delDr("AL_FREE_KANA") & "]"
            strLogMes &= "/支払法人コード = [" & delDr("AL_PAYER_CD") & "]"
            strLogMes &= "/発注者コード = [" & delDr("AL_BUYER_CD") & "]"
            strLogMes &= "/最終納品先コード = [" & delDr("AL_FINL_DELV_CD") & "]"
            strLogMes &= "/直接納品先コード = [" & delDr("AL_DIRCT_DELV_CD") & "]"
            strLogMes &= "/計上部署コード = [" & delDr("AL_SHIPLOC_CD") & "]"
            strLogMes &= "/最終納品日 = [" & delDr("AL_FINL_DELV_DATE") & "]"
            strLogMes &= "/計上日 = [" & delDr("AL_TRANS_OWNERSHIP_DATE") & "]"
            strLogMes &= "/商品分類（大） = [" & delDr("AL_MAJOR_CATEG") & "]"
            strLogMes &= "/商品分類（中） = [" & delDr("AL_SUB_MAJOR_CATEG") & "]"
            strLogMes &= "/処理種別 = [" & delDr("AL_TRADETYPE_CD") & "]"
            strLogMes &= "/原価金額合計 = [" & delDr("AL_AMOUNT_ORIGNL_PRICE_TOTAL") & "]"
            strLogMes &= "/売価金額合計 = [" & delDr("AL_AMOUNT_SELL_PRICE_TOTAL") & "]"
            strLogMes &= "/数量合計 = [" & delDr("AL_QUANT_TOTAL") & "]"
            strLogMes &= "/重量合計 = [" & delDr("AL_UNIT_WEIGHT_TOTAL") & "]"
            ' The line break splits the message into an old-row line and a new-row line; the
            ' second line has no trailing break.
            strLogMes &= vbCrLf

            If errFlag Then
                strLogMes &= "[重複]受信データ："
            Else
                strLogMes &= "[訂正]訂正データ："
            End If

            strLogMes &= "受信日 = [" & newDr("AL_RECV_DATE") & "]"
            strLogMes &= "/請求取引先コード = [" & newDr("AL_CLAIM_CD") & "]"
            strLogMes &= "/取引番号 = [" & newDr("AL_TRADE_NUMBER") & "]"
            strLogMes &= "/自由使用欄カナ = [" & newDr("AL_FREE_KANA") & "]"
            strLogMes &= "/支払法人コード = [" & newDr("AL_PAYER_CD") & "]"
            strLogMes &= "/発注者コード = [" & newDr("AL_BUYER_CD") & "]"
            strLogMes &= "/最終納品先コード = [" & newDr("AL_FINL_DELV_CD") & "]"
            strLogMes &= "/直接納品先コード = [" & newDr("AL_DIRCT_DELV_CD") & "]"
            strLogMes &= "/計上部署コード = [" & newDr("AL_SHIPLOC_CD") & "]"
            strLogMes &= "/最終納品日 = [" & newDr("AL_FINL_DELV_DATE") & "]"
            strLogMes &= "/計上日 = [" & newDr("AL_TRANS_OWNERSHIP_DATE") & "]"
            strLogMes &= "/商品分類（大） = [" & newDr("AL_MAJOR_CATEG") & "]"
            strLogMes &= "/商品分類（中） = [" & newDr("AL_SUB_MAJOR_CATEG") & "]"
            strLogMes &= "/処理種別 = [" & newDr("AL_TRADETYPE_CD") & "]"
            strLogMes &= "/原価金額合計 = [" & newDr("AL_AMOUNT_ORIGNL_PRICE_TOTAL") & "]"
            strLogMes &= "/売価金額合計 = [" & newDr("AL_AMOUNT_SELL_PRICE_TOTAL") & "]"
            strLogMes &= "/数量合計 = [" & newDr("AL_QUANT_TOTAL") & "]"
            strLogMes &= "/重量合計 = [" & newDr("AL_UNIT_WEIGHT_TOTAL") & "]"

            ' AeonMsgAry is never created in this code, so the caller must assign it before the
            ' first call.
            AeonMsgAry.Add(strLogMes)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the incoming record should be stored: either no stored match exists,
    ''' or it is at least as new. Returns False when it is discarded. Needs strChainCode,
    ''' ParentDBE, ixml and CydevikBMSDelDataIndexAry set beforehand.
    ''' </summary>
    Private Function DataOverlapCheck(ByVal dataDr As DataRow) As Boolean
        Dim ds As New DataSet
        Try
            Dim strSQL As String = String.Empty
            Dim resSQL As String = String.Empty

            Dim keyItem As New ArrayList
            Dim dbCreationDate As String = String.Empty
            Dim dbDataCreationDate As String = String.Empty
            Dim dataCreationDate As String = String.Empty

            ' The key differs by data type: "REC" matches on the direct delivery date, "RCC" on
            ' AL_EXTRA_TEXT1 in that position. Any other strDataID adds no key columns and no
            ' accept-type filter, so only the chain code is matched.
            Select Case strDataID
                Case "REC"
                    keyItem.Add("AL_SELLER_GLN")
                    keyItem.Add("AL_TRADE_NUMBER")
                    keyItem.Add("AL_FINL_DELV_CD")
                    keyItem.Add("AL_DIRCT_DELV_DATE")
                Case "RCC"
                    keyItem.Add("AL_SELLER_GLN")
                    keyItem.Add("AL_TRADE_NUMBER")
                    keyItem.Add("AL_FINL_DELV_CD")
                    keyItem.Add("AL_EXTRA_TEXT1")
            End Select

            ' Quotes are doubled so each value stays inside its SQL string literal; the chain-code
            ' column name comes from ParentDBE for the parent table.
            strSQL &= " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & Replace(strChainCode, "'", "''") & "'"
            'キー内容での上書き抑制のSQL作成
            For Each item As String In keyItem
                ' Every key column is compared as a quoted string.
                strSQL &= " AND " & item & " = '" & Replace(GetStringItem(dataDr(item)), "'", "''") & "'"
            Next
            Select Case strDataID
                Case "REC"
                    ' Accept type 0 for receipts and 1 for corrections keeps the two kinds from
                    ' matching each other.
                    strSQL &= " AND AL_ACCEPT_TYPE = 0"
                Case "RCC"
                    strSQL &= " AND AL_ACCEPT_TYPE = 1"
            End Select

            'Select文の作成
            resSQL = "SELECT AL_INDEX,AL_DATA_CREATE_DATE,AL_SELLER_GLN,AL_TRADE_NUMBER,AL_FINL_DELV_CD,AL_DIRCT_DELV_DATE,AL_EXTRA_TEXT1 FROM " & ixml.getParentTable() & strSQL

            ' A False result is turned into an exception carrying ParentDBE.ERR_MSG, which the
            ' outer Catch wraps again.
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, resSQL) Then
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            ' Only the first returned row is compared and queued.
            If ds.Tables(0).Rows.Count > 0 Then
                dbDataCreationDate = GetStringItem(ds.Tables(0).Rows(0)("AL_DATA_CREATE_DATE"))
                dataCreationDate = GetStringItem(dataDr("AL_DATA_CREATE_DATE"))

                ' An incoming row with no creation date can never win, so it is logged as
                ' discarded.
                If dataCreationDate = String.Empty Then
                    CreateCydevikLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End If

                '比較
                Dim dbDateTime As Date
                Dim dataDateTime As Date
                Try
                    ' An unreadable stored date becomes Date.MinValue, so any parseable incoming
                    ' date is at least as new and wins.
                    dbDateTime = Date.Parse(dbDataCreationDate)
                Catch ex2 As Exception
                    dbDateTime = Date.MinValue
                End Try
                Try
                    ' An unreadable incoming date, unlike an unreadable stored one, causes the
                    ' incoming row to be discarded.
                    dataDateTime = Date.Parse(dataCreationDate)
                Catch ex2 As Exception
                    CreateCydevikLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End Try

                ' The comparison is >=, so equal timestamps favour the incoming row.
                If dataDateTime >= dbDateTime Then
                    ' Despite its name, dbCreationDate receives the parent table's sequence column
                    ' value, which is what gets queued; that column must be among those selected
                    ' above or the lookup throws.
                    dbCreationDate = GetStringItem(ds.Tables(0).Rows(0)(ixml.getParentSEQCol))
                    ' The Contains check keeps each stored index once even when several incoming
                    ' rows match the same stored row.
                    If Not CydevikBMSDelDataIndexAry.Contains(dbCreationDate) Then
                        CydevikBMSDelDataIndexAry.Add(dbCreationDate)
                    End If
                    CreateCydevikLogFile(dataDr, dbDataCreationDate, dataCreationDate, 0)
                    Return True
                Else
                    CreateCydevikLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End If
            Else
                ' No stored match means the row is new; True is returned without writing a log
                ' line.
                Return True
            End If

        Catch ex As Exception
            ' The original exception is wrapped, so callers see a plain Exception whose message
            ' adds the inner message on a new line.
            Throw New Exception("受領／受領訂正データ同一伝票チェック処理にて例外エラー発生" & vbCrLf & ex.Message)
        Finally
            ' Runs on every path, including the early Returns, so the DataSet is always disposed.
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function


    ''' <summary>
    ''' type 0 logs an overwrite and 1 a discard; any other value writes the line without that
    ''' label.
    ''' </summary>
    Private Sub CreateCydevikLogFile(ByVal dataDr As DataRow, ByVal dbCreationDate As String, ByVal dataCreationDate As String, ByVal type As Integer)
        Dim sw As StreamWriter = Nothing

        ' Every failure in here is swallowed, so a logging problem never changes the duplicate
        ' decision.
        Try
            Dim strLogFold As String = "ErrLog"
            ' The name comes from dateInsert to the second, so all lines written with the same
            ' dateInsert append to one file, e.g. CydevikBMS_yyyyMMddHHmmss.log.
            Dim logFilename As String = "CydevikBMS_" & Format(dateInsert, "yyyyMMddHHmmss") & ".log"

            ' The log folder is ErrLog under info.DIR_WK and is created on first use.
            Dim dirName As String = System.IO.Path.Combine(info.DIR_WK, strLogFold)
            Dim logFilePath As String = System.IO.Path.Combine(dirName, logFilename)

            Dim strLine As String = String.Empty
            'ディレクトリがなければ作成
            If Directory.Exists(dirName) = False Then
                Directory.CreateDirectory(dirName)
            End If

            'ファイル出力
            sw = New StreamWriter(logFilePath, True, System.Text.Encoding.GetEncoding("shift_jis"))
            ' Any strDataID other than "REC" or "RCC" leaves both the heading and the key fields
            ' out of the line.
            Select Case strDataID
                Case "REC"
                    strLine &= "【受領 "
                Case "RCC"
                    strLine &= "【受領訂正 "
            End Select

            Select Case type
                Case 0
                    strLine &= "受信データで上書】データ内容："
                Case 1
                    strLine &= "受信データを破棄】データ内容："
            End Select

            ' Both timestamps are written as the raw strings, so empty or unparseable values
            ' appear exactly as compared.
            strLine &= "作成日時(受信データ) = [" & dataCreationDate & "] "
            strLine &= "/ 作成日時(既存データ) = [" & dbCreationDate & "] "

            Select Case strDataID
                Case "REC"
                    strLine &= "/ 取引先GLN = [" & GetStringItem(dataDr("AL_SELLER_GLN")) & "] "
                    strLine &= "/ 取引番号 = [" & GetStringItem(dataDr("AL_TRADE_NUMBER")) & "] "
                    strLine &= "/ 最終納品先コード = [" & GetStringItem(dataDr("AL_FINL_DELV_CD")) & "] "
                    strLine &= "/ 納入指定年月日 = [" & GetStringItem(dataDr("AL_DIRCT_DELV_DATE")) & "] "
                ' For corrections, AL_EXTRA_TEXT1 is logged under the delivery-date label,
                ' matching its place in the lookup key.
                Case "RCC"
                    strLine &= "/ 取引先GLN = [" & GetStringItem(dataDr("AL_SELLER_GLN")) & "] "
                    strLine &= "/ 取引番号 = [" & GetStringItem(dataDr("AL_TRADE_NUMBER")) & "] "
                    strLine &= "/ 最終納品先コード = [" & GetStringItem(dataDr("AL_FINL_DELV_CD")) & "] "
                    strLine &= "/ 納入指定年月日 = [" & GetStringItem(dataDr("AL_EXTRA_TEXT1")) & "] "
            End Select

            ' The writer was opened in append mode, so each decision adds one line to the shared
            ' file.
            sw.WriteLine(strLine)

        Catch ex As Exception

        Finally
            ' sw is still Nothing if opening failed; the inner Try swallows the resulting
            ' exception from Close.
            Try
                sw.Close()
                sw = Nothing
            Catch ex2 As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same decision as DataOverlapCheck with a fixed six-column key. It always matches
    ''' receipts (accept type 0), logs through CreateTalneZaLogFile and queues into the same
    ''' index list.
    ''' </summary>
    Private Function DataOverlapCheckTalneZa(ByVal dataDr As DataRow) As Boolean
        Dim ds As New DataSet
        Try
            Dim strSQL As String = String.Empty
            Dim resSQL As String = String.Empty

            Dim keyItem As New ArrayList
            Dim dbCreationDate As String = String.Empty
            Dim dbDataCreationDate As String = String.Empty
            Dim dataCreationDate As String = String.Empty

            ' These six key columns are used whatever strDataID is, unlike the per-type keys in
            ' DataOverlapCheck.
            keyItem.Add("AL_CLAIM_CD")
            keyItem.Add("AL_BUYER_CD")
            keyItem.Add("AL_DIRCT_DELV_CD")
            keyItem.Add("AL_TRADE_NUMBER")
            keyItem.Add("AL_FINL_DELV_DATE")
            keyItem.Add("AL_TRADETYPE_CD")

            ' Quotes are doubled here too, and the chain code is always the first condition.
            strSQL &= " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & Replace(strChainCode, "'", "''") & "'"
            'キー内容での上書き抑制のSQL作成
            For Each item As String In keyItem
                strSQL &= " AND " & item & " = '" & Replace(GetStringItem(dataDr(item)), "'", "''") & "'"
            Next
            ' The fixed filter means only stored receipts are ever matched.
            strSQL &= " AND AL_ACCEPT_TYPE = 0"

            'Select文の作成
            resSQL = "SELECT AL_INDEX,AL_DATA_CREATE_DATE,AL_CLAIM_CD,AL_BUYER_CD,AL_DIRCT_DELV_CD,AL_TRADE_NUMBER,AL_FINL_DELV_DATE,AL_TRADETYPE_CD FROM " & ixml.getParentTable() & strSQL

            ' A False result from the lookup is raised with ParentDBE.ERR_MSG and then wrapped by
            ' the outer Catch.
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, resSQL) Then
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                dbDataCreationDate = GetStringItem(ds.Tables(0).Rows(0)("AL_DATA_CREATE_DATE"))
                dataCreationDate = GetStringItem(dataDr("AL_DATA_CREATE_DATE"))

                ' A missing incoming creation date discards the row, as in DataOverlapCheck.
                If dataCreationDate = String.Empty Then
                    CreateTalneZaLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End If

                '比較
                Dim dbDateTime As Date
                Dim dataDateTime As Date
                Try
                    ' An unreadable stored date falls back to Date.MinValue, so any parseable
                    ' incoming date replaces it.
                    dbDateTime = Date.Parse(dbDataCreationDate)
                Catch ex2 As Exception
                    dbDateTime = Date.MinValue
                End Try
                Try
                    dataDateTime = Date.Parse(dataCreationDate)
                Catch ex2 As Exception
                    CreateTalneZaLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End Try

                ' Ties again go to the incoming row because the comparison is >=.
                If dataDateTime >= dbDateTime Then
                    dbCreationDate = GetStringItem(ds.Tables(0).Rows(0)(ixml.getParentSEQCol))
                    ' The sequence value goes into the same CydevikBMSDelDataIndexAry list that
                    ' DataOverlapCheck fills, so both checks feed one set of stored indexes;
                    ' duplicates are skipped.
                    If Not CydevikBMSDelDataIndexAry.Contains(dbCreationDate) Then
                        CydevikBMSDelDataIndexAry.Add(dbCreationDate)
                    End If
                    CreateTalneZaLogFile(dataDr, dbDataCreationDate, dataCreationDate, 0)
                    Return True
                Else
                    CreateTalneZaLogFile(dataDr, dbDataCreationDate, dataCreationDate, 1)
                    Return False
                End If
            Else
                ' No match returns True without logging.
                Return True
            End If

        Catch ex As Exception
            ' The wrapped message names the receipt check, and the original message follows on a
            ' new line.
            Throw New Exception("受領データ同一伝票チェック処理にて例外エラー発生" & vbCrLf & ex.Message)
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function
End Class
