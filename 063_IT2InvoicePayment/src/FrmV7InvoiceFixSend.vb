' Writes the invoice rows in the first table of a DataSet to a Shift_JIS CSV file to be sent. The
' file has one H header record, then one pass over the rows. A payer/buyer record A is written
' when that key changes, a claim record B when its key changes, and every row gets one C detail
' record. The form fields info, strSendDate and strClaimDay, and the ex_ column-name fields, must
' be set before OutputDS2CSV_Invoice runs. The method also stores the row count in
' SendRecordCount.
Imports System.IO
Imports WeldeVio

Partial Public Class FrmV7InvoiceFixSend
    Inherits System.Windows.Forms.Form

    'メンバ変数宣言
    Private info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Set to the number of rows in table 0 and written into the header as the slip count, so it
    ''' counts C records, not A or B records.
    ''' </summary>
    Private SendRecordCount As Long
    ''' <summary>
    ''' Written into every B record as the claim date; it is not read from the rows, so all claims
    ''' in one file share it.
    ''' </summary>
    Private strClaimDay As String
    ''' <summary>
    ''' A DateTime despite the str prefix. It feeds both message IDs and the creation timestamp, so
    ''' one value ties them together within a file.
    ''' </summary>
    Private strSendDate As DateTime

    '=========================================================
    '列名定義
    Private ex_IS_PAYER_CD As String
    Private ex_IS_PAYER_GLN As String
    Private ex_IS_PAYER_NAME As String
    Private ex_IS_PAYER_KANA As String

    Private ex_IS_BUYER_CD As String
    Private ex_IS_BUYER_GLN As String
    Private ex_IS_BUYER_NAME As String
    Private ex_IS_BUYER_KANA As String

    Private ex_IS_CLAIM_NO As String
    Private ex_IS_CLAIM_CD As String
    Private ex_IS_CLAIM_GLN As String
    Private ex_IS_CLAIM_NAME As String
    Private ex_IS_CLAIM_KANA As String

    Private ex_IS_TRADE_NUMBER As String            '伝票番号
    Private ex_IS_ISSUE_CD As String                '発行事業所コード
    Private ex_IS_SEQUENTIAL As String              '伝票内発生順

    Private ex_IS_SHIPLOC_CD As String              '納品場所コード
    Private ex_IS_SHIPLOC_GLN As String             '納品場所GLN
    Private ex_IS_SHIPLOC_NAME As String            '納品場所名
    Private ex_IS_SHIPLOC_KANA As String            '納品場所名カナ

    Private ex_IS_SELLER_CD As String               '仕入先コード
    Private ex_IS_SELLER_GLN As String              '仕入先GLN
    Private ex_IS_SELLER_NAME As String             '仕入先名
    Private ex_IS_SELLER_KANA As String             '仕入先名カナ

    Private ex_IS_MAJOR_CATEG As String             '大分類
    Private ex_IS_SUB_MAJOR_CATEG As String         '中分類

    Private ex_IS_TRANS_OWNERSHIP_DATE As String    '取引先所有権取得日
    Private ex_IS_TOTAL_TAX As String               '合計税額
    Private ex_IS_CLAIM_SIGN As String              '伝票計符号
    Private ex_IS_CLAIM_PRICE As String             '伝票計
    Private ex_IS_CLAIM_TYPE As String              '伝票計区分

    Private ex_IS_UNPAID_CA_TYPE As String          '未収金区分
    Private ex_IS_PAY_CONTENTS As String            '支払内容

    Private ex_IS_TAXTYPE_CD As String              '税込区分
    Private ex_IS_TAX_RATE As String                '税率区分

    ''' <summary>
    ''' outDs is passed ByRef but never reassigned. Returns False only when outDs is Nothing, True
    ''' after writing every row, and rethrows any other failure.
    ''' </summary>
    Private Function OutputDS2CSV_Invoice(ByRef outDs As DataSet, ByVal strCSVFilePath As String) As Boolean
        Dim sw As StreamWriter = Nothing

        Try
            ' Returning here happens before the StreamWriter is created, so an existing file at
            ' strCSVFilePath is left untouched.
            If outDs Is Nothing Then Return False

            Dim shipdateRows() As DataRow
            Dim beforeRowStrA As String = String.Empty
            Dim createRowStrA As String = String.Empty
            Dim beforeRowStrB As String = String.Empty
            Dim createRowStrB As String = String.Empty
            Dim outputFlgA As Boolean = False
            Dim outputFlgB As Boolean = False
            Dim fdst As New ClsFuncDataSet()

            '出力対象抽出
            sw = New StreamWriter(strCSVFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' Select() with no filter returns every row in the table's current order. The A/B
            ' control break below only compares each row with the previous one, so rows must
            ' already be grouped by payer/buyer and claim keys, or the same A/B records repeat.
            shipdateRows = outDs.Tables(0).Select()

            ' Computed before any output because the header, which is written first, needs the
            ' count.
            SendRecordCount = shipdateRows.Length
            Dim CSVString As New System.Text.StringBuilder

            '============================================================
            'ヘッダー部出力　名称はEDI他社メニュー(WISE)バッチと同一にする
            'S ヘッダー部
            CSVString.Append(makeCSVColumn("H", 0))
            '発注者ID
            CSVString.Append(makeCSVColumn(info.USER_SBDH_ID, 0))
            '発注者IDパブリッシャー
            CSVString.Append(makeCSVColumn(info.USER_SBDH_ID_PUBLISHER, 0))
            'メッセージID　ここは受信先のメニューから任意に引き抜く
            '受信した値をセットすると戻しリンクのデータとみなされてしまうため
            'よって請求者となる自社のID GLN+日付を入れることにする
            '受信者ID
            CSVString.Append(makeCSVColumn(info.CHAIN_SBDH_ID, 0))
            '受信者IDパブリッシャー
            CSVString.Append(makeCSVColumn(info.CHAIN_SBDH_ID_PUBLISHER, 0))
            'SBDHタイプバージョン
            CSVString.Append(makeCSVColumn(info.CHAIN_SBDH_TYPE_VERSION, 0))
            'メッセージID
            '出力部分で出力
            Select Case info.CHAIN_CODE
                ' For this one chain code the message ID is a 17-digit timestamp down to
                ' milliseconds followed by USER_CODE.
                Case "4571416580005" '特定チェーン暫定対応
                    CSVString.Append(Format(strSendDate, "yyyyMMddHHmmssfff") & "-" & info.USER_CODE & ",")

                Case Else
                    ' For every other chain the ID joins both SBDH IDs and a 14-digit timestamp
                    ' down to seconds.
                    CSVString.Append(info.USER_SBDH_ID & "-" & info.CHAIN_SBDH_ID & "-" & Format(strSendDate, "yyyyMMddHHmmss") & ",")

            End Select
            'メッセージタイプ
            CSVString.Append("Invoice,")
            'メッセージ作成日時
            CSVString.Append(Format(strSendDate, "yyyy-MM-ddTHH:mm:ss") & ",")
            'テスト区分
            If info.TEST_FLG_CLAIM = 1 Then
                ' Only the value 1 marks a test message; any other value leaves the field empty.
                CSVString.Append("1,")
            Else
                CSVString.Append(",")
            End If
            '受信側メッセージID
            CSVString.Append(",")
            '発注側メッセージID
            '出力部分で出力
            Select Case info.CHAIN_CODE
                Case "4571416580005" '特定チェーン暫定対応
                    ' Built like the message ID above, with a "MSG-" prefix, so the two IDs stay
                    ' paired for both chain cases.
                    CSVString.Append("MSG-" & Format(strSendDate, "yyyyMMddHHmmssfff") & "-" & info.USER_CODE & ",")

                Case Else
                    CSVString.Append("MSG-" & info.USER_SBDH_ID & "-" & info.CHAIN_SBDH_ID & "-" & Format(strSendDate, "yyyyMMddHHmmss") & ",")

            End Select
            '返信用メッセージID
            CSVString.Append(",")
            '元メッセージID
            CSVString.Append(",")
            'レコード種ID
            CSVString.Append(",")
            '伝票枚数
            CSVString.Append(SendRecordCount & ",")
            '空白エリア
            CSVString.Append(",")
            ' The header is written without removeC, unlike the A, B and C records, so it ends
            ' exactly as built here, with a trailing comma.
            CSVString.Append(",")
            CSVString.Append(",")
            CSVString.Append(String.Empty)
            '行出力
            sw.WriteLine(CSVString.ToString)
            ' Setting Length to 0 empties the builder so the same instance can be reused for the
            ' next record.
            CSVString.Length = 0
            'E ヘッダー部

            '============================================================
            '明細部出力
            'S 明細部
            outputFlgA = False
            outputFlgB = False
            beforeRowStrA = String.Empty
            beforeRowStrB = String.Empty

            ' The A key is built from payer code and GLN plus buyer code and GLN only; names and
            ' kana are not part of it, so a name change alone does not start a new A record.
            For i As Integer = 0 To CType(shipdateRows.Length - 1, Integer)
                '請求元情報作成
                createRowStrA = _
                                fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_CD)) & "," & _
                                fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_GLN)) & "," & _
                                fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_CD)) & "," & _
                                fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_GLN)) & "," '末尾に","を追加する

                '請求先情報作成
                createRowStrB = _
                                fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_CD)) & "," & _
                                fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_GLN)) & ","  '末尾に","を追加する


                '請求元情報が変わったら請求元情報を出力する
                If Not createRowStrA.Equals(beforeRowStrA) Then
                    ' A new A block always forces a B record too. For example, rows 1 and 2 share
                    ' payer and claim, and row 3 has a new payer but the same claim: row 3 still
                    ' gets both A and B.
                    outputFlgA = True
                    outputFlgB = True
                    beforeRowStrA = createRowStrA
                End If

                'S 請求元部
                '請求元情報出力
                If outputFlgA Then
                    'レコード区分
                    CSVString.Append(makeCSVColumn("A", 0))
                    '請求者コード
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_CD)), 0))
                    '請求者GLN
                    If fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_GLN)) = String.Empty Then
                        ' An empty GLN is written as "0". The buyer, delivery-location and seller
                        ' GLNs follow the same rule, but the claim GLN in the B record does not.
                        CSVString.Append(makeCSVColumn("0", 0))
                    Else
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_GLN)), 0))
                    End If

                    '請求者名
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_NAME)), 0))
                    '請求者名カナ
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_PAYER_KANA)), 0))
                    '請求先コード
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_CD)), 0))
                    '請求先GLN
                    If fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_GLN)) = String.Empty Then
                        CSVString.Append(makeCSVColumn("0", 0))
                    Else
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_GLN)), 0))
                    End If

                    '請求先名
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_NAME)), 0))
                    '請求先名カナ
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_BUYER_KANA)), 0))

                    'レコード編集
                    'レコード出力
                    sw.WriteLine(removeC(CSVString.ToString))
                    ' Clearing the flag means the next row writes an A record only if its key
                    ' differs again.
                    CSVString.Length = 0
                    outputFlgA = False
                End If
                'E 請求元部

                '請求先情報が変わったら請求先情報を出力する
                If Not createRowStrB.Equals(beforeRowStrB) Then
                    ' The B key is claim code plus claim GLN. The claim number is not part of the
                    ' key, so two claim numbers under the same code and GLN share one B record.
                    outputFlgB = True
                    beforeRowStrB = createRowStrB
                End If

                'S 請求元部
                '請求先情報出力
                If outputFlgB Then
                    'レコード区分
                    CSVString.Append(makeCSVColumn("B", 0))
                    '請求元コード
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_CD)), 0))
                    '請求元GLN
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_GLN)), 0))
                    '請求元名
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_NAME)), 0))
                    '請求元名カナ
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_KANA)), 0))
                    '空白エリア
                    CSVString.Append(makeCSVColumn(String.Empty, 3))
                    '請求年月日
                    CSVString.Append(makeCSVColumn(strClaimDay, 3))
                    '請求書番号
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(ex_IS_CLAIM_NO)), 0))

                    'レコード編集
                    'レコード出力
                    sw.WriteLine(removeC(CSVString.ToString))
                    ' The B record written just above uses strClaimDay for every claim, and its
                    ' claim GLN is written as is, even when it is empty.
                    CSVString.Length = 0
                    ' Reset so that B is written again only on a key change or a forced A change.
                    outputFlgB = False
                End If
                'E 請求元部

                'S 明細部
                '義務付けデータ,推奨データ
                'レコード区分
                CSVString.Append(makeCSVColumn("C", 0))
                '伝票番号
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TRADE_NUMBER)), 0))
                '発行事業所コード
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_ISSUE_CD)), 0))
                '伝票内発生順
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SEQUENTIAL)), 1))

                '納品場所
                '納品場所コード
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SHIPLOC_CD)), 0))
                '納品場所GLN
                If fdst.DB2String(shipdateRows(i)(Me.ex_IS_SHIPLOC_GLN)) = String.Empty Then
                    ' Same zero-fill rule as the payer GLN: an empty delivery-location GLN becomes
                    ' "0".
                    CSVString.Append(makeCSVColumn("0", 0))
                Else
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SHIPLOC_GLN)), 0))
                End If

                '納品場所名
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SHIPLOC_NAME)), 0))
                '納品場所名カナ
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SHIPLOC_KANA)), 0))

                '仕入先
                '仕入先コード
                If fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_CD)) = String.Empty Then
                    '行末まで空白
                    CSVString.Append(makeCSVColumn("", 0))
                    ' With no seller code, four empty fields stand in for code, GLN, name and
                    ' kana, so the column count stays the same. Any seller GLN or name in the row
                    ' is then ignored.
                    CSVString.Append(makeCSVColumn("", 0))
                    CSVString.Append(makeCSVColumn("", 0))
                    CSVString.Append(makeCSVColumn("", 0))
                Else
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_CD)), 0))
                    '仕入先GLN
                    If fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_GLN)) = String.Empty Then
                        ' An empty seller GLN is written as "0", but only when a seller code
                        ' exists.
                        CSVString.Append(makeCSVColumn("0", 0))
                    Else
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_GLN)), 0))
                    End If

                    '仕入先名
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_NAME)), 0))
                    '仕入先名カナ
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SELLER_KANA)), 0))
                End If

                ' If both categories are empty, both fields stay empty. If only one is empty, that
                ' one becomes "0"; for example, major "12" with an empty sub gives "12","0".
                If fdst.DB2String(shipdateRows(i)(ex_IS_MAJOR_CATEG)) = String.Empty _
                    AndAlso fdst.DB2String(shipdateRows(i)(ex_IS_SUB_MAJOR_CATEG)) = String.Empty Then
                    '大分類と中分類が無い場合
                    '商品分類,大分類
                    CSVString.Append(makeCSVColumn("", 0))
                    '商品分類,中分類
                    CSVString.Append(makeCSVColumn("", 0))
                Else
                    '大分類が無い場合は「0」で埋める
                    If fdst.DB2String(shipdateRows(i)(Me.ex_IS_MAJOR_CATEG)) = String.Empty Then
                        '商品分類,大分類
                        CSVString.Append(makeCSVColumn("0", 0))
                    Else
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_MAJOR_CATEG)), 0))

                    End If

                    If fdst.DB2String(shipdateRows(i)(Me.ex_IS_SUB_MAJOR_CATEG)) = String.Empty Then
                        '商品分類,中分類
                        CSVString.Append(makeCSVColumn("0", 0))
                    Else
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_SUB_MAJOR_CATEG)), 0))
                    End If
                End If
                ' Tax fields written after this line follow three cases. If both tax type and rate
                ' are empty, both fields are empty. If only the tax type is empty, "00" is written
                ' with the rate. Otherwise both values are written as stored.
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TRANS_OWNERSHIP_DATE)), 3))
                '合計税額
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TOTAL_TAX)), 1))
                '伝票計符号
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_CLAIM_SIGN)), 0))
                '伝票計
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_CLAIM_PRICE)), 1))
                '伝票計区分
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_CLAIM_TYPE)), 0))
                '未収金区分
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_UNPAID_CA_TYPE)), 0))
                '支払内容
                CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_PAY_CONTENTS)), 0))

                '税率内訳　内容は一度のみの場合
                '税込区分
                If fdst.DB2String(shipdateRows(i)(Me.ex_IS_TAXTYPE_CD)) = String.Empty Then
                    '税率ランク1の区分が空の場合は、全て空にする
                    If fdst.DB2String(shipdateRows(i)(Me.ex_IS_TAX_RATE)) = String.Empty Then
                        '税込区分
                        CSVString.Append(makeCSVColumn("", 0))

                        '税率区分
                        CSVString.Append(makeCSVColumn("", 0))
                    Else
                        '税込区分
                        CSVString.Append(makeCSVColumn("00", 0))

                        '税率区分
                        CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TAX_RATE)), 1))
                    End If
                Else
                    '税込区分
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TAXTYPE_CD)), 0))

                    '税率区分
                    CSVString.Append(makeCSVColumn(fdst.DB2String(shipdateRows(i)(Me.ex_IS_TAX_RATE)), 1))
                End If

                '行出力
                sw.WriteLine(removeC(CSVString.ToString))
                ' Cleared after each C record, so the next row's A, B or C record starts from an
                ' empty builder.
                CSVString.Length = 0
                'E 明細部
            Next i

            ' With an empty table the loop does not run, and the file holds only the header with a
            ' slip count of 0.
            Return True
        Catch ex As Exception
            ' Any exception is passed to the caller; a partly written file remains on disk,
            ' because the Finally block only closes the writer.
            Throw ex
        Finally
            ' sw stays Nothing when the failure happens before or while the file is opened, so
            ' Close is called only on a writer that exists.
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Function

End Class
