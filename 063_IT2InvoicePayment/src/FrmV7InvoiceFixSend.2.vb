' Lets the user pick a claim date and runs SendInvoice, which selects unsent rows for this chain
' and user up to that date. SendInvoice writes those rows through OutputDS2CSV_Invoice to
' Invoice.csv in DIR_WK, then runs an update with the same filter inside a transaction to mark
' them sent. strSendDate and strClaimDay are form fields set at the start of each send. The
' constructor fixes info and the ex_ column names; four of those names come from chain settings.
Imports WeldeVio

''' <summary>
''' 請求確定送信（V7）。請求日を選び、その日までの未送信の請求元データ（エンジン INVOICEPAYMENT の
''' INVOICE_SEND_DATA）を送信ファイル（作業フォルダの Invoice.csv）に書き、INVOICE_SEND_UPDATE で送信済みにする
''' （状態 1、請求日、送信日時）。
''' </summary>
Partial Public Class FrmV7InvoiceFixSend

    Private Const ENGINE_NAME As String = "INVOICEPAYMENT"
    Private Const SEND_SQL_ID As String = "INVOICE_SEND_DATA"
    Private Const UPDATE_SQL_ID As String = "INVOICE_SEND_UPDATE"
    Private Const OutFileName As String = "Invoice.csv"

    Friend WithEvents lblClaimDay As System.Windows.Forms.Label
    Friend WithEvents dtpClaimDay As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        InitializeComponent()
        ' info must be set before the assignments below, because the tax, price and tax-type
        ' column names are read from it.
        info = paraInfo

        '列名定義（税・請求金額の列はチェーン設定の DBCOLUMN_*）
        ex_IS_PAYER_CD = "IS_PAYER_CD"
        ex_IS_PAYER_GLN = "IS_PAYER_GLN"
        ex_IS_PAYER_NAME = "IS_PAYER_NAME"
        ex_IS_PAYER_KANA = "IS_PAYER_KANA"
        ex_IS_BUYER_CD = "IS_BUYER_CD"
        ex_IS_BUYER_GLN = "IS_BUYER_GLN"
        ex_IS_BUYER_NAME = "IS_BUYER_NAME"
        ex_IS_BUYER_KANA = "IS_BUYER_KANA"
        ex_IS_CLAIM_NO = "IS_CLAIM_NO"
        ex_IS_CLAIM_CD = "IS_CLAIM_CD"
        ex_IS_CLAIM_GLN = "IS_CLAIM_GLN"
        ex_IS_CLAIM_NAME = "IS_CLAIM_NAME"
        ex_IS_CLAIM_KANA = "IS_CLAIM_KANA"
        ex_IS_TRADE_NUMBER = "IS_TRADE_NUMBER"
        ex_IS_ISSUE_CD = "IS_ISSUE_CD"
        ex_IS_SEQUENTIAL = "IS_SEQUENTIAL"
        ex_IS_SHIPLOC_CD = "IS_SHIPLOC_CD"
        ex_IS_SHIPLOC_GLN = "IS_SHIPLOC_GLN"
        ex_IS_SHIPLOC_NAME = "IS_SHIPLOC_NAME"
        ex_IS_SHIPLOC_KANA = "IS_SHIPLOC_KANA"
        ex_IS_SELLER_CD = "IS_SELLER_CD"
        ex_IS_SELLER_GLN = "IS_SELLER_GLN"
        ex_IS_SELLER_NAME = "IS_SELLER_NAME"
        ex_IS_SELLER_KANA = "IS_SELLER_KANA"
        ex_IS_MAJOR_CATEG = "IS_MAJOR_CATEG"
        ex_IS_SUB_MAJOR_CATEG = "IS_SUB_MAJOR_CATEG"
        ex_IS_TRANS_OWNERSHIP_DATE = "IS_TRANS_OWNERSHIP_DATE"
        ex_IS_TOTAL_TAX = info.DBCOLUMN_TOTAL_TAX
        ex_IS_CLAIM_SIGN = "IS_CLAIM_SIGN"
        ex_IS_CLAIM_PRICE = info.DBCOLUMN_CLAIM_PRICE
        ex_IS_CLAIM_TYPE = "IS_CLAIM_TYPE"
        ex_IS_UNPAID_CA_TYPE = "IS_UNPAID_CA_TYPE"
        ex_IS_PAY_CONTENTS = "IS_PAY_CONTENTS"
        ex_IS_TAXTYPE_CD = info.DBCOLUMN_TAXTYPE_CD
        ex_IS_TAX_RATE = info.DBCOLUMN_TAX_RATE
    End Sub

    Private Sub InitializeComponent()
        lblClaimDay = New System.Windows.Forms.Label
        dtpClaimDay = New System.Windows.Forms.DateTimePicker
        btnSend = New System.Windows.Forms.Button
        btnClose = New System.Windows.Forms.Button
        SuspendLayout()
        lblClaimDay.Text = "請求日"
        lblClaimDay.Location = New System.Drawing.Point(20, 24)
        lblClaimDay.AutoSize = True
        dtpClaimDay.Format = System.Windows.Forms.DateTimePickerFormat.Short
        dtpClaimDay.Location = New System.Drawing.Point(90, 20)
        dtpClaimDay.Width = 130
        btnSend.Text = "送信"
        btnSend.Location = New System.Drawing.Point(20, 60)
        btnSend.Size = New System.Drawing.Size(100, 30)
        btnClose.Text = "閉じる"
        btnClose.Location = New System.Drawing.Point(130, 60)
        btnClose.Size = New System.Drawing.Size(100, 30)
        ClientSize = New System.Drawing.Size(260, 110)
        Controls.AddRange(New System.Windows.Forms.Control() {lblClaimDay, dtpClaimDay, btnSend, btnClose})
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "請求確定送信"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSend.Click
        ' Answering No leaves the data and the file untouched.
        If MsgBox("請求データ送信を開始します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Text) = MsgBoxResult.No Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only the date part is passed, so the picker's time of day never affects the yyyyMMdd
            ' claim date.
            Dim cnt As Integer = SendInvoice(dtpClaimDay.Value.Date)
            Me.Cursor = Cursors.Default
            ' Zero means no matching rows and no file. Otherwise the shown path is DIR_WK joined
            ' directly to the file name, so DIR_WK must end with a separator.
            If cnt = 0 Then
                MsgBox("送信対象データはありませんでした", MsgBoxStyle.Information, Text)
            Else
                MsgBox("送信ファイルを作成しました（" & cnt & "件）" & vbCrLf & info.DIR_WK & OutFileName, MsgBoxStyle.Information, Text)
            End If
        Catch ex As Exception
            ' The cursor reset is repeated here because an exception skips the reset that follows
            ' SendInvoice.
            Me.Cursor = Cursors.Default
            MsgBox("送信処理に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' 請求日（この日までの取引先所有権取得日）の未送信の請求元データを送信ファイルに書き、送信済みにする。
    ''' 書いた伝票数を返す（0 ならファイルは作らない）。失敗は例外。
    ''' </summary>
    Public Function SendInvoice(ByVal claimDay As Date) As Integer
        ' Captured once, so every row marked in this run gets the same send timestamp.
        strSendDate = Now
        strClaimDay = Format(claimDay, "yyyyMMdd")

        Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(ENGINE_NAME)
        If Not engine.engineStatus Then engine.engineStart(True)
        Dim sx As New ZenmeRa.clsSqlXml
        Dim dr As DataRow = Nothing
        engine.makeDataRowSelect(dr, SEND_SQL_ID)
        ' The select definition's table name is also used to look up the chain and user columns
        ' below.
        Dim table As String = sx.getTableName(dr)

        '対象：このチェーン・ユーザーの未送信で、請求日までの伝票
        Dim where As New IT2EXHashTable
        ' Each of these filters is added only if the engine reports a column for this table; an
        ' empty name skips it.
        If engine.getChainCodeDBColumn(table) <> String.Empty Then where.Add(engine.getChainCodeDBColumn(table), info.CHAIN_CODE)
        If engine.getUserCodeDBColumn(table) <> String.Empty Then where.Add(engine.getUserCodeDBColumn(table), info.USER_CODE)
        ' A DBNull send date picks rows not yet sent; the same where object is reused by the
        ' update, so it targets the same condition as the select.
        where.Add("IS_SEND_DATE", System.DBNull.Value)
        ' The claim date is compared as an integer, so the column must hold yyyyMMdd numbers for
        ' <= to order by date.
        where.Add("IS_TRANS_OWNERSHIP_DATE", CInt(strClaimDay), "<=")

        Dim outDs As New DataSet
        If Not engine.getDataDataSet(outDs, SEND_SQL_ID, where, Nothing) Then Throw New Exception(engine.ERR_MSG)
        ' No rows returns before the file is written or the update runs, so nothing is marked
        ' sent.
        If outDs.Tables(0).Rows.Count = 0 Then Return 0

        ' The file is written before the update; if the update then rolls back, the file remains
        ' while the rows stay unsent.
        If Not OutputDS2CSV_Invoice(outDs, info.DIR_WK & OutFileName) Then Throw New Exception("送信ファイル出力処理にてエラーが発生しました")

        '送信済みにする
        Dim upDr As DataRow = Nothing
        engine.makeDataRowUpdate(upDr, UPDATE_SQL_ID)
        Dim cols As New IT2EXHashTable
        cols.Add("IS_STATUS", 1)
        cols.Add("IS_CLAIM_ADD_DATE", claimDay)
        cols.Add("IS_SEND_DATE", strSendDate)
        ' Builds an UPDATE that sets status 1, the claim date and the send time, under the where
        ' filter.
        Dim upSql As String = New ZenmeRa.clsSQLEdit().makeSQLUpdate(upDr, cols, where, Nothing, "")
        engine.engineTransStart()
        ' Any non-zero result from executeSQL counts as failure and is rolled back.
        If engine.executeSQL(upSql) <> 0 Then
            engine.engineTransRollBack()
            Throw New Exception("請求送信更新処理に失敗しました" & vbCrLf & engine.ERR_MSG)
        End If
        engine.engineTransCommit()
        ' The returned count comes from SendRecordCount, not from the row count of outDs.
        Return CInt(SendRecordCount)
    End Function

    ''' <summary>
    ''' CSV の一項目（末尾にカンマ）。kind 0：文字のまま、1：金額・率（数値は桁区切り・末尾の 0 なしの形）、
    ''' 3：日付（yyyyMMdd は yyyy-MM-dd、空欄は空欄）。
    ''' </summary>
    Private Function makeCSVColumn(ByVal value As String, ByVal kind As Integer) As String
        ' Nothing becomes "", so every item still ends with a comma.
        Dim s As String = If(value, String.Empty)
        Select Case kind
            Case 1
                If s.Trim <> String.Empty AndAlso IsNumeric(s) Then
                    ' Example: "1200.50" becomes "1200.5" and "3.000" becomes "3"; invariant
                    ' culture keeps "." as the separator, and the format adds no grouping.
                    s = CDec(s).ToString("0.##########", Globalization.CultureInfo.InvariantCulture)
                End If
            Case 3
                ' Only an 8-character numeric value is reformatted, e.g. "12345678" becomes
                ' "1234-56-78"; other values pass through unchanged.
                If s.Length = 8 AndAlso IsNumeric(s) Then
                    s = s.Substring(0, 4) & "-" & s.Substring(4, 2) & "-" & s.Substring(6, 2)
                End If
        End Select
        Return s & ","
    End Function

    ''' <summary>行末のカンマを一つ取る。</summary>
    Private Function removeC(ByVal line As String) As String
        ' Only one trailing comma is removed, which turns the joined comma-terminated items into a
        ' CSV line.
        If line.EndsWith(",") Then Return line.Substring(0, line.Length - 1)
        Return line
    End Function

End Class
