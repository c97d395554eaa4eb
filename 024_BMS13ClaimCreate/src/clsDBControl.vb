' Copies invoice source data for one chain and user into the INSERT_SQL_ID table.
' CreateInvoiceData starts the engine if it is stopped and gets the insert table's name. It then
' runs each source SQL_ID with a chain/user filter and collects the results in memory. All
' collected rows are then executed inside one transaction. Any failure raises an exception, so the
' caller must catch it rather than test a return value.
Imports WeldeVio

''' <summary>
''' 請求元データの作成。設定のエンジンで、元データの SQL_ID（請求元データの列名で取り出す定義）ごとに
''' このチェーン・ユーザーの行を取り、INSERT_SQL_ID の表へ一つのトランザクションで書く。
''' チェーン・ユーザーの列は sysconf の DB_DEFAULT_WHERE（元の表の名前）から。
''' </summary>
Public Class clsDBControl

    Private claimInfo As clsClaimCreateInfo

    Public Sub New(ByVal paraClaimInfo As clsClaimCreateInfo)
        claimInfo = paraClaimInfo
    End Sub

    ''' <summary>作成した行数を返す。失敗は例外（ロールバック済み）。</summary>
    Public Function CreateInvoiceData() As Integer
        Dim info As IT2ShareInfo.clsShareInfo = claimInfo.ShareInfo
        Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(claimInfo.ENGINE_NAME)
        Dim sx As New ZenmeRa.clsSqlXml
        Dim count As Integer = 0
        ' Passing True to engineStart only when the engine is stopped avoids restarting one
        ' already in use.
        If Not engine.engineStatus Then engine.engineStart(True)

        Dim insDr As DataRow = Nothing
        engine.makeDataRowInsert(insDr, claimInfo.INSERT_SQL_ID)
        Dim insTable As String = sx.getTableName(insDr)

        '元データを読んでから（読み取りはトランザクションの外）、まとめて書く
        Dim tables As New List(Of DataTable)
        For Each sqlId As String In claimInfo.SOURCE_SQL_ID
            Dim srcDr As DataRow = Nothing
            engine.makeDataRowSelect(srcDr, sqlId)
            Dim srcTable As String = sx.getTableName(srcDr)
            Dim where As New IT2EXHashTable
            ' A filter column is added only when the engine maps one for that table. Otherwise
            ' that code is not filtered.
            If engine.getChainCodeDBColumn(srcTable) <> String.Empty Then where.Add(engine.getChainCodeDBColumn(srcTable), info.CHAIN_CODE)
            If engine.getUserCodeDBColumn(srcTable) <> String.Empty Then where.Add(engine.getUserCodeDBColumn(srcTable), info.USER_CODE)

            Dim ds As New DataSet
            ' A failed read throws before the transaction starts, so nothing has been written and
            ' no rollback is needed.
            If Not engine.getDataDataSet(ds, sqlId, where, Nothing) Then Throw New Exception("請求元データ作成処理エラー" & vbCrLf & engine.ERR_MSG)
            ds.Tables(0).TableName = insTable
            tables.Add(ds.Tables(0))
        Next

        engine.engineTransStart()
        Try
            For Each tbl As DataTable In tables
                For Each r As DataRow In tbl.Rows
                    ' A nonzero result aborts everything. For example, sources of 3 and 5 rows
                    ' return 8 on success, but if any single row fails, nothing is committed.
                    If engine.executeDataRow(r) <> 0 Then Throw New Exception(engine.ERR_MSG)
                    count += 1
                Next
            Next
            engine.engineTransCommit()
        Catch ex As Exception
            engine.engineTransRollBack()
            ' The rollback runs first, then the original message is wrapped with the common error
            ' heading.
            Throw New Exception("請求元データ作成処理エラー" & vbCrLf & ex.Message)
        End Try
        Return count
    End Function

End Class
