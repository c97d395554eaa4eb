' Builds the print DataSet for a supplier payment list from the first table of a payment DataSet,
' in two passes over rows sorted by payer, claim, start date and end date. The first pass reads
' the rows whose collation result is '00'. It folds each group of rows that share a key into one
' header row of totals and codes. The second pass turns each '04' row into a detail line. Each
' detail line starts from a copy of its group's header row, then gets mapped columns, customer
' data and store name. The finished lines are sorted and copied into a DataSet built from the
' given XSD schema.
Option Strict Off
Option Explicit On

Imports SelsaRex.clsFileAccess
Imports WeldeVio.clsCommon
Imports IT2ScreenControl.clsControlUtil
Imports SelsaRex.clsPrintUtil
Imports ZenmeRa.ClsDBUtility
Imports WeldeVio

''' <summary>
''' Set the customer properties and StoreList before calling setXsd, because the second pass reads
''' them for every detail line.
''' </summary>
Public Class clsTALDEBEX_PaymentList_makeXSD
    ''' <summary>
    ''' Created again on each setXsd call. It supplies the map between database columns and XSD
    ''' columns.
    ''' </summary>
    Private Pxml As clsPrintXml
    ''' <summary>
    ''' Kept from the constructor and read by initReadXml at the start of each setXsd call.
    ''' </summary>
    Private strRptDefFile As String

    ''' <summary>
    ''' Copied unchanged onto every detail row. It stays Nothing if the caller never sets it.
    ''' </summary>
    Private USER_NAME As String         '  変換情報の顧客名
    Private USER_ADDRESS As String      '  変換情報の顧客住所
    Private USER_TEL_NO As String      '  変換情報の顧客電話番号
    Private USER_POSTAL_CODE As String  '  変換情報の顧客の郵便番号

    '店名情報をもつテーブル
    Private STORE_LIST As New IT2EXHashTable


    ''' <summary>
    ''' 顧客の帳票情報取込みのコンストラクタ
    ''' </summary>
    Sub New(ByRef paraRptDefFile As String)
        ' Only stores the path. The definition file is not read until setXsd runs.
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' 顧客名称
    ''' </summary>
    Public Property UserName() As String
        Get
            Return USER_NAME
        End Get
        Set(ByVal Value As String)
            USER_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' 顧客住所
    ''' </summary>
    Public Property UserAddress() As String
        Get
            Return USER_ADDRESS
        End Get
        Set(ByVal Value As String)
            USER_ADDRESS = Value
        End Set
    End Property

    ''' <summary>
    ''' 顧客郵便番号
    ''' </summary>
    Public Property UserPostalCode() As String
        Get
            Return USER_POSTAL_CODE
        End Get
        Set(ByVal Value As String)
            USER_POSTAL_CODE = Value
        End Set
    End Property

    ''' <summary>
    ''' 電話番号
    ''' </summary>
    Public Property UserTelephoneNo() As String
        Get
            Return USER_TEL_NO
        End Get
        Set(ByVal Value As String)
            USER_TEL_NO = Value
        End Set
    End Property

    ''' <summary>
    ''' 店名情報をもつハッシュテーブルバッファ
    ''' </summary>
    Public Property StoreList() As IT2EXHashTable
        Get
            Return STORE_LIST
        End Get
        Set(ByVal Value As IT2EXHashTable)
            STORE_LIST = Value
        End Set
    End Property

    ''' <summary>
    ''' 帳票情報変換
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        ' Returns True once PrintDataSet holds the sorted rows. Returns False if the definition or
        ' the column map cannot be read, or if any step throws. PrintDataSet is replaced before
        ' the work starts, so after a failure it may be empty or partly filled.
        Try

            Dim WorkDr As DataRow = Nothing
            Dim ClsFDS As New ClsFuncDataSet

            Dim strHouJinKbn As String = String.Empty  '法人区分
            Dim strTwlTriCd As String = String.Empty   '取引先コード
            Dim strRowIndex As Integer = 0
            Dim WorkDataSet As New DataSet
            Dim CurrentKey As String = String.Empty
            Dim LastKey As String = String.Empty

            ' Maps each group key to the header row built from its '00' rows. These rows come from
            ' NewRow and are never added to a table; they serve only as templates for detail rows.
            Dim dtTtlHash As New IT2EXHashTable
            Dim dtTtlRow As DataRow = Nothing

            '*********************************************************
            '  定義ファイル読込み
            '*********************************************************
            Pxml = New clsPrintXml()
            ' Pxml must be loaded before getDataMapDataRowAry and the column-name calls below can
            ' be used.
            If Not Pxml.initReadXml(strRptDefFile) Then
                Return False
            End If

            '*********************************************************
            '  印刷帳票 DataSet の作成
            '*********************************************************
            PrintDataSet = New DataSet
            '印刷帳票 DataSet の設定
            PrintDataSet.ReadXmlSchema(strXsdFile)
            '印刷帳票用 DataTableの設定
            WorkDataSet = PrintDataSet.Clone
            Dim PrintDataRows As DataRow()
            ' Each map row pairs a source column with a print column. The second pass walks these
            ' pairs for each detail line.
            If Not Pxml.getDataMapDataRowAry(PrintDataRows) Then
                Return False
            End If
            'データ取込み
            strRowIndex = 0

            'データがある行を取得 
            '仮伝の場合とコンバート指示出力仕入先明細に出力する場合の抽出仕方が異なる
            '仮伝の場合、照合結果が「データがある場合でデータが一覧表で出力していない場合」として
            '抽出の条件を指示出力と異なり、PL_COLLATION_RESULTが"00"のレコードを抽出する。
            Dim DataRows As DataRow() = paraDs.Tables(0).Select("PL_COLLATION_RESULT = '00'",
                                                                "PL_PAYER_CD,PL_CLAIM_CD,PL_START_DATE,PL_END_DATE")
            '取得した行数分をデータセットに挿入する
            For intRowCount As Integer = 0 To DataRows.Length - 1

                Dim DataRow As DataRow = DataRows(intRowCount)

                'キー情報作成
                CurrentKey = GetStringItem(DataRow("PL_PAYER_CD")) & GetStringItem(DataRow("PL_CLAIM_CD")) & GetStringItem(DataRow("PL_START_DATE") & GetStringItem(DataRow("PL_END_DATE")))

                'キー情報がブレイクされている場合
                If CurrentKey.Equals(LastKey) = False Then
                    'ヘッダー情報が設定されている場合
                    If strRowIndex > 0 Then
                        '計データが存在しない場合(一覧表に表示無しのみが集計対象なので、一覧表表示データがある場合は集計が存在する）
                        If dtTtlHash.ContainsKey(LastKey) = False Then
                            dtTtlHash.Add(LastKey, WorkDr)
                        End If
                    End If
                    WorkDr = Nothing
                    '新データ行追加
                    WorkDr = WorkDataSet.Tables(0).NewRow

                    Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_HOUJIN_KBN", GetStringItem(DataRow("PL_PAYER_CD")))   '法人区分
                    Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TRI_CD", GetStringItem(DataRow("PL_CLAIM_CD")))       '取引先コード
                    Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_PAY_BEGI_DATE", GetStringItem(DataRow("PL_START_DATE")))
                    Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_PAY_END_DATE", GetStringItem(DataRow("PL_END_DATE")))
                End If

                ' This Select is based on the content code. Code 3001 writes the payment sum only
                ' when its individual code is "0000". Code 9000 fills the extra text fields.
                Select Case GetStringItem(DataRow("PL_PAY_CONTENTS"))
                    Case "3001"
                        Select Case GetStringItem(DataRow("PL_PAY_CONTENTS_INDIVIDUAL"))
                            Case "0000"
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_PAY_SUM", getPaymentPrice(DataRow))
                        End Select
                    Case "3002"  '相殺
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_SOUSAI_SUM", getPaymentPrice(DataRow))
                    Case "3003"  '振込額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TRANSFER_AMT", getPaymentPrice(DataRow))
                    Case "9000"
                        Dim dateStr As String = String.Empty
                        Select Case GetStringItem(DataRow("PL_PAY_CONTENTS_INDIVIDUAL"))
                            Case "0001"
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_TEXT1", GetStringItem(DataRow("PL_PAY_CONTENTS_KANA")))
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_EXTRA_TEXT1", GetStringItem(DataRow("PL_PAY_CONTENTS_NAME")))
                            Case "0002"
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_TEXT2", GetStringItem(DataRow("PL_PAY_CONTENTS_KANA")))
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_EXTRA_TEXT2", GetStringItem(DataRow("PL_PAY_CONTENTS_NAME")))
                            ' Date values are handled this way: an empty value exits the Select
                            ' and leaves the column untouched, and slashes and dashes are removed.
                            ' A value that fails CheckDate is written as empty text. For example,
                            ' "2020/1/5" becomes "202015", which has six characters, so the column
                            ' is set to empty.
                            Case "9001"
                                '日付の場合 (空の時入れない)
                                dateStr = GetStringItem(DataRow("PL_PAY_CONTENTS_KANA"))
                                If dateStr.Equals(String.Empty) Then
                                    Exit Select
                                End If
                                dateStr = Replace(dateStr, "/", "")
                                dateStr = Replace(dateStr, "-", "")
                                If CheckDate(dateStr) = False Then
                                    dateStr = String.Empty
                                End If
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_TEXT3", dateStr)
                            Case "9002"
                                dateStr = GetStringItem(DataRow("PL_PAY_CONTENTS_KANA"))
                                If dateStr.Equals(String.Empty) Then
                                    Exit Select
                                End If
                                dateStr = Replace(dateStr, "/", "")
                                dateStr = Replace(dateStr, "-", "")
                                If CheckDate(dateStr) = False Then
                                    dateStr = String.Empty
                                End If
                                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_TEXT4", dateStr)
                            ' Gives the same result as 9001 and 9002, but skips the empty value
                            ' with an If instead of Exit Select.
                            Case "9003"
                                dateStr = GetStringItem(DataRow("PL_PAY_CONTENTS_KANA"))
                                If Not dateStr.Equals(String.Empty) Then
                                    dateStr = Replace(dateStr, "/", "")
                                    dateStr = Replace(dateStr, "-", "")
                                    If CheckDate(dateStr) = False Then
                                        dateStr = String.Empty
                                    End If
                                    Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_TEXT5", dateStr)
                                End If
                        End Select
                End Select


                ' This Select runs for every row, whatever its content code, so one row can set
                ' columns in both Selects. If several rows in a group carry the same code, the
                ' last row sets the column.
                Select Case GetStringItem(DataRow("PL_PAY_CONTENTS_INDIVIDUAL"))
                    Case "1010" '前伝残額（仕入れ合計）
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_PRE_PAY_ZAN", getPaymentPrice(DataRow))
                    Case "1020" '前伝支払額（入金・出金・消費税合計）
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_PRE_PAY_AMT", getPaymentPrice(DataRow))
                    Case "1030" '今回仕入額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_CUR_SIIRE_AMT", getPaymentPrice(DataRow))
                    Case "1040" '今回支払預かり消費税金額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TMP_PAY_TAX", getPaymentPrice(DataRow))
                    Case "1050" '今回支払残額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_CUR_PAY_ZAN", getPaymentPrice(DataRow))
                    Case "1060" '次回への繰越額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_NEX_OVER_AMT", getPaymentPrice(DataRow))
                    Case "1070" '止め額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_STOP_AMT", getPaymentPrice(DataRow))
                    Case "1080" '今回支払予定額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_CUR_PAY_YOTEI_AMT", getPaymentPrice(DataRow))
                    Case "1090" '今回支払確定額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_CUR_PAY_FIX_AMT", getPaymentPrice(DataRow))
                    Case "2010" 'その他相殺・割戻額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_EXTRA_SOUSAI_AMT", getPaymentPrice(DataRow))
                    Case "2020" 'システム利用料額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_CENTER_USEAGE", getPaymentPrice(DataRow))
                    Case "2030" '手数料額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TA_AMT", getPaymentPrice(DataRow))
                    Case "2040" '振込手数料額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TAG_AMT", getPaymentPrice(DataRow))
                    Case "2050" '窓口確認書発行手数料
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_MAIL_AMT", getPaymentPrice(DataRow))
                    Case "2060"
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TMP_REC_TAX", getPaymentPrice(DataRow))
                    Case "2070" '日通立替額
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_NITTSU_ADV", getPaymentPrice(DataRow))
                    Case "2080"
                        Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TRANSFER_FEE", getPaymentPrice(DataRow))
                End Select
                ' A value above zero tells the code after the loop that WorkDr holds a group that
                ' has not been stored yet.
                strRowIndex = strRowIndex + 1
                LastKey = CurrentKey
            Next
            'ヘッダーデータで最後のデータがある場合
            If strRowIndex > 0 Then
                '計データが存在しない場合
                If dtTtlHash.ContainsKey(LastKey) = False Then
                    dtTtlHash.Add(LastKey, WorkDr)
                End If
            End If

            'データがある行を更新 
            '仮伝の場合とコンバート指示出力仕入先明細帳に出力する場合の抽出仕方が異なる
            '仮伝の場合、照合結果が「一覧表表示不要」の場合を抽出する
            Dim AddDataRows As DataRow() = paraDs.Tables(0).Select("PL_COLLATION_RESULT = '04'",
                                                                   "PL_PAYER_CD,PL_CLAIM_CD,PL_START_DATE,PL_END_DATE")
            '取得した行数分をデータセットに挿入する
            For intRowCount As Integer = 0 To AddDataRows.Length - 1
                Dim AddDataRow As DataRow = AddDataRows(intRowCount)

                CurrentKey = GetStringItem(GetStringItem(AddDataRow("PL_PAYER_CD"))) & GetStringItem(AddDataRow("PL_CLAIM_CD")) & GetStringItem(AddDataRow("PL_START_DATE") & GetStringItem(AddDataRow("PL_END_DATE")))
                '新データ行追加
                WorkDr = WorkDataSet.Tables(0).NewRow
                ' When no '00' group matches the key, the detail row starts blank. Its Int32 and
                ' Double total columns are later set to zero.
                If dtTtlHash.ContainsKey(CurrentKey) Then
                    dtTtlRow = dtTtlHash(CurrentKey)
                    ' Copying ItemArray gives each detail row its own values and leaves the
                    ' template row unchanged for the next detail row of the same group.
                    WorkDr.ItemArray = dtTtlRow.ItemArray
                End If

                ' Each mapped column gets the source value, or DBNull when the source is null. A
                ' mapped value overwrites any header value that was copied into the same column.
                For intDBColumnCount As Integer = 0 To PrintDataRows.Length - 1
                    If IsDBNull(AddDataRow(Pxml.getDBColumnName(PrintDataRows(intDBColumnCount)))) Then
                        Call ClsFDS.setObj2DrNoNull(WorkDr, Pxml.getXSDColumnName(PrintDataRows(intDBColumnCount)), DBNull.Value)
                    Else
                        Call ClsFDS.setObj2DrNoNull(WorkDr, Pxml.getXSDColumnName(PrintDataRows(intDBColumnCount)), AddDataRow(Pxml.getDBColumnName(PrintDataRows(intDBColumnCount))))
                    End If

                Next
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWL_TRI_NM", USER_NAME)    '取引先名称
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_POST", USER_POSTAL_CODE) '郵便番号
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_ADDRESS", USER_ADDRESS)  '住所
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_TEL", USER_TEL_NO)  '電話番号
                ' A ship location code that is not in STORE_LIST gives an empty store name.
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_TENPO_NAME", getStoreName(GetStringItem(AddDataRow("PL_SHIPLOC_CD"))))  '納品場所名

                ' The amount keeps its sign. For example, sign "-" with price 1200 stores -1200.
                Call ClsFDS.setObj2DrNoNull(WorkDr, "PK001_TWD1_SIIRE_AMT", getPaymentPrice(AddDataRow)) '仕入金額

                ' This runs after every value has been set, so only numeric columns that are still
                ' empty are set to zero.
                valueDataZeroSet(WorkDr)

                WorkDataSet.Tables(0).Rows.Add(WorkDr)

            Next

            ' An empty filter selects all rows. The sort puts header keys first and then the slip
            ' and delivery dates, department, store and slip number, and the printed rows follow
            ' this order.
            Dim WorkDataRowsSouhin As DataRow() = WorkDataSet.Tables(0).Select("",
                                                                               "PK001_TWL_HOUJIN_KBN," +
                                                                               "PK001_TWL_PAY_BEGI_DATE," +
                                                                               "PK001_TWL_PAY_END_DATE," +
                                                                               "PK001_TWL_TRI_CD," +
                                                                               "PK001_TWD1_DEN_DATE," +
                                                                               "PK001_TWD1_DELI_DATE," +
                                                                               "PK001_TWD1_BUMON_CD," +
                                                                               "PK001_TWD1_TENPO_CD," +
                                                                               "PK001_TWD1_DEN_NO")

            For intRowCount As Integer = 0 To WorkDataRowsSouhin.Length - 1
                Dim DataRow As DataRow = WorkDataRowsSouhin(intRowCount)
                ' A new row is created from the print table, because a row can be added only to
                ' the table that created it. Values move across through ItemArray.
                WorkDr = PrintDataSet.Tables(0).NewRow

                WorkDr.ItemArray = DataRow.ItemArray
                PrintDataSet.Tables(0).Rows.Add(WorkDr)
            Next

            ' Marks all copied rows as unchanged, so the returned DataSet carries no pending Added
            ' state.
            PrintDataSet.AcceptChanges()
            Return True
        Catch Ex As Exception

            ' The error is shown to the user, and the caller learns of the failure only through
            ' the False result.
            MsgBox("見本商店（ＢＭＳ）様専用仕入先明細帳出力エラー:" & Ex.Message & vbCrLf & Ex.StackTrace)
            Return False
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：　金額チェック
    '　引数：　試算表DR
    '　戻値：　金額
    '----------------------------------------------------------------------
    Private Function getPaymentPrice(ByVal dr As DataRow) As Decimal

        ' Applies the sign column to the price. For example, sign "-" with price "850" gives -850.
        ' Any other sign, including an empty one, keeps the price positive. A null or unparsable
        ' price gives 0.
        Try
            If GetStringItem(dr("PL_PAYMENT_SIGN")) = "-" Then
                Return 0 - GetDecimalItem(dr("PL_PAYMENT_PRICE"))
            Else
                Return GetDecimalItem(dr("PL_PAYMENT_PRICE"))
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
    '----------------------------------------------------------------------
    '　機能：　データナシのデータ列にゼロをセット
    '　引数：　LISTデータ行
    '----------------------------------------------------------------------
    Private Sub valueDataZeroSet(ByRef dr As DataRow)

        ' Sets DBNull values to zero in Int32 and Double columns only. Columns of other types keep
        ' their nulls.
        Try
            Dim ClsFDS As New ClsFuncDataSet
            For intColCount As Integer = 0 To dr.Table.Columns.Count - 1
                ' FullName starts with "SYSTEM.", so a match is always at an index above zero. For
                ' example, "SYSTEM.INT32" matches at index 7. Decimal, Int64 and String columns do
                ' not match.
                If dr.Table.Columns.Item(intColCount).DataType.FullName.ToUpper.IndexOf("INT32") > 0 OrElse
                    dr.Table.Columns.Item(intColCount).DataType.FullName.ToUpper.IndexOf("DOUBLE") > 0 Then

                    If IsDBNull(dr.Item(dr.Table.Columns.Item(intColCount).ColumnName)) Then
                        Call ClsFDS.setObj2DrNoNull(dr, dr.Table.Columns.Item(intColCount).ColumnName, 0)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 店名を取得する
    ''' </summary>
    Private Function getStoreName(ByVal StoreCode As String) As String
        Try
            ' An unknown code returns empty text instead of raising an error, so a missing store
            ' never stops the report.
            If STORE_LIST.ContainsKey(StoreCode) = False Then
                Return String.Empty
            End If
            Return GetStringItem(STORE_LIST(StoreCode))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトより文字列を返却
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            ' DBNull gives empty text. A Nothing value makes ToString throw, and the Catch also
            ' returns empty text.
            If IsDBNull(obj) Then
                Return String.Empty
            End If
            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトより数値を返却
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <returns>返却decimal値</returns>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Dim decResult As Decimal = 0
        Try
            If IsDBNull(obj) Then
                Return decResult
            End If

            ' With Option Strict Off, obj is converted to a string for TryParse. Text that does
            ' not parse returns OverFlowDec, which is 0 because getPaymentPrice passes only one
            ' argument.
            If Decimal.TryParse(obj, decResult) Then
                Return decResult
            Else
                Return OverFlowDec
            End If
        Catch
            Return decResult
        End Try
    End Function

    ''' <summary>
    ''' Accepts empty text or eight characters in year, month, day order. Any other length fails.
    ''' For example, "202015" has six characters and returns False.
    ''' </summary>
    Private Function CheckDate(ByVal str As String) As Boolean
        Try
            Dim valStr As String = str.Trim()
            Dim strYear As String
            Dim strMonth As String
            Dim strDay As String
            Select Case valStr.Length
                Case 0
                    Return True
                Case 8
                    strYear = Mid(valStr, 1, 4)
                    strMonth = Mid(valStr, 5, 2)
                    strDay = Mid(valStr, 7, 2)
                Case Else
                    Return False
            End Select
            ' The digits are rearranged into month/day/year text, and IsDate decides whether that
            ' date is real. A month part of "13" makes it return False.
            If Not IsDate("#" & strMonth & "/" & strDay & "/" & strYear & "#") Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' The wrapped exception reaches the Catch in setXsd, which shows the message and
            ' returns False.
            Throw New Exception("日付チェックエラー" & vbCrLf & ex.Message)
        End Try
    End Function

End Class
