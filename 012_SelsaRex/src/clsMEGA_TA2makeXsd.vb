' Turns the sorted rows of a source DataSet's first table into slip rows in a new DataSet whose
' schema is read from an XSD file. setXsd loads the layout definition through clsPrintXml and
' groups adjacent source rows by delivery, seller, trade number, category and date. For the first
' row of each group it fills the header columns from the definition's data map, and each source
' row adds numbered detail columns. A slip holds at most nine detail lines, so longer groups
' continue on further slips. Each finished slip is added once, or as numbered copies chosen by the
' output mode given to the constructor.
Option Explicit On

Imports WeldeVio
Imports clsPrintXml = SelsaRex.clsPrintXml

Public Class clsMEGA_TA2makeXsd
    Private Pxml As clsPrintXml
    Private strRptDefFile As String  '帳票レイアウト定義体のファイル名
    ''' <summary>
    ''' Mode 1 adds each slip twice with PAGE_NO 1 and 2, mode 2 adds it three times with PAGE_NO 1
    ''' to 3, and any other value adds it once with PAGE_NO untouched.
    ''' </summary>
    Private output_mode As Integer  '1:仕入先用 2:顧客出荷用データ作成 0:それ以外

    ''' <summary>
    ''' Only stores the settings; the definition file is read again on every setXsd call.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String, ByVal outputMode As Integer)
        strRptDefFile = paraRptDefFile
        output_mode = outputMode
    End Sub

    ''' <summary>
    ''' Replaces PrintDataSet with a new DataSet. It returns False if the definition or its data map
    ''' cannot be read, or on any exception. An empty source adds no rows and still returns True.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As System.Data.DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim sno() As DataRow = Nothing
            Dim pdatarow As DataRow = Nothing
            Dim dmap() As DataRow = Nothing
            Dim ics As New ClsFuncDataSet
            Dim vstrGroupKey As String = String.Empty
            Dim vOldstrGroupKey As String = String.Empty
            ' lngCountEQ9 counts every source row handled and serves only to tell whether a filled
            ' slip is pending. lngCount is the number of detail lines on the current slip.
            Dim lngCountEQ9 As Integer = 0
            Dim lngCount As Integer = 0

            Pxml = New clsPrintXml
            ' Pxml must be initialised here before the data map and its column-name lookups are
            ' used below.
            If Pxml.initReadXml(strRptDefFile) = False Then Return False

            '書式定義体XMLファイルからデータセットにスキーマを読み込む
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)

            'ソート候補
            sno = paraDs.Tables(0).Select("", "OL_FINL_DELV_CD,OL_SELLER_CD,OL_TRADE_NUMBER,OL_MAJOR_CATEG,OL_ORDER_CATEG_CD,OL_ORDER_DATE,OL_FINL_DELV_DATE,OD_LINE_NO")

            '定義データのデータマップを取得
            If Pxml.getDataMapDataRowAry(dmap) = False Then Return False

            'データセットに値をセットする
            For Each drSource As DataRow In sno

                ' The key holds the same fields as the sort above without OD_LINE_NO, so rows with
                ' equal keys arrive next to each other.
                vstrGroupKey = ics.DB2String(drSource("OL_FINL_DELV_CD")) & ":" & ics.DB2String(drSource("OL_MAJOR_CATEG")) & ":" & ics.DB2String(drSource("OL_ORDER_CATEG_CD")) & ":" & ics.DB2String(drSource("OL_SELLER_CD")) & ":" & ics.DB2String(drSource("OL_TRADE_NUMBER")) & ":" & ics.DB2String(drSource("OL_ORDER_DATE")) & ":" & ics.DB2String(drSource("OL_FINL_DELV_DATE"))

                If vOldstrGroupKey <> vstrGroupKey Or lngCount >= 9 Then

                    ' On the very first source row nothing has been filled yet, so there is
                    ' nothing to add.
                    If lngCountEQ9 > 0 Then
                        If output_mode = 1 Then
                            For icnt As Integer = 1 To 2
                                Dim dr As DataRow = PrintDataSet.Tables(0).NewRow
                                ' Copying ItemArray gives every copy the same header and detail
                                ' values; only PAGE_NO differs between them.
                                dr.ItemArray = pdatarow.ItemArray
                                ics.setObj2DrNoNull(dr, "PAGE_NO", icnt)
                                PrintDataSet.Tables(0).Rows.Add(dr)
                            Next
                        ElseIf output_mode = 2 Then
                            '出荷用3枚複写
                            For icnt As Integer = 1 To 3
                                Dim dr As DataRow = PrintDataSet.Tables(0).NewRow
                                dr.ItemArray = pdatarow.ItemArray
                                ics.setObj2DrNoNull(dr, "PAGE_NO", icnt)
                                PrintDataSet.Tables(0).Rows.Add(dr)
                            Next

                        Else
                            ' pdatarow is pointed at a fresh row just below, so the row added here
                            ' is not written to again.
                            PrintDataSet.Tables(0).Rows.Add(pdatarow)
                        End If
                    End If

                    vOldstrGroupKey = vstrGroupKey

                    ' The header is filled from the row that opens the slip. A continuation slip
                    ' after nine lines takes its header from its own first row, which has the same
                    ' key fields.
                    pdatarow = PrintDataSet.Tables(0).NewRow
                    lngCount = 0

                    '注文書・納品書共通項目（コードリストを参照する項目を含む）をセットする
                    '（最初のデータのものが使われます）
                    For lngIndex As Integer = 0 To dmap.Length - 1
                        '共通項目のデータセット
                        If IsDBNull(drSource(Pxml.getDBColumnName(dmap(lngIndex)))) Then
                            '項目値がNULLの場合は、ブランク文字を設定する
                            ics.setObj2DrNoNull(pdatarow, Pxml.getXSDColumnName(dmap(lngIndex)), "")
                        ElseIf IsDBNull(Pxml.getCodeListName(dmap(lngIndex))) Then
                            ' Entries with no code list name and entries naming a code list are
                            ' both copied with the source value.
                            ics.setObj2DrNoNull(pdatarow, Pxml.getXSDColumnName(dmap(lngIndex)), drSource(Pxml.getDBColumnName(dmap(lngIndex))))
                        ElseIf Pxml.getCodeListName(dmap(lngIndex)) = String.Empty Then
                            ics.setObj2DrNoNull(pdatarow, Pxml.getXSDColumnName(dmap(lngIndex)), drSource(Pxml.getDBColumnName(dmap(lngIndex))))
                        Else
                            ics.setObj2DrNoNull(pdatarow, Pxml.getXSDColumnName(dmap(lngIndex)), drSource(Pxml.getDBColumnName(dmap(lngIndex))))
                        End If

                    Next

                End If

                lngCountEQ9 = lngCountEQ9 + 1
                ' The counter is raised before use, so detail column suffixes run from 1 to 9. For
                ' example, the 3rd line of a slip writes SHO_NM_A_3.
                lngCount = lngCount + 1    '明細部が物理制限（９行まで）に達したら改頁する

                '納品書の明細部をデータセットにセットする
                ics.setObj2DrNoNull(pdatarow, "SHO_NM_A_" & lngCount.ToString, drSource("OD_ITEM_KANA"))    '商品名（仕入先)
                ics.setObj2DrNoNull(pdatarow, "SHO_NM_B_" & lngCount.ToString, drSource("OD_SUPP_ITEM_CD"))    '商品名（取引先)（ＰＯ用)
                ics.setObj2DrNoNull(pdatarow, "GTIN_" & lngCount.ToString, drSource("OD_GTIN"))
                ics.setObj2DrNoNull(pdatarow, "SHO_CD_A_" & lngCount.ToString, drSource("OD_ORDER_ITEM_CD"))    '商品コード（仕入先）
                ics.setObj2DrNoNull(pdatarow, "COLOR_" & lngCount.ToString, drSource("OD_COLOR_KANA"))  'カラー
                ics.setObj2DrNoNull(pdatarow, "IRISU_" & lngCount.ToString, drSource("OD_ORDER_UNIT"))  '入数（注文単位）
                ics.setObj2DrNoNull(pdatarow, "SIZE_" & lngCount.ToString, drSource("OD_SIZE_KANA"))  'サイズ
                ics.setObj2DrNoNull(pdatarow, "CASE_" & lngCount.ToString, drSource("OD_ORDER_UNIT_QUANT"))  'ケース（注文単位の数）
                ics.setObj2DrNoNull(pdatarow, "SU_" & lngCount.ToString, drSource("OD_ORDER_QUANT"))  '数（注文数）
                ics.setObj2DrNoNull(pdatarow, "TEI_SU_" & lngCount.ToString, drSource("OD_SHIP_QUANT"))  '出荷数
                ics.setObj2DrNoNull(pdatarow, "GEN_TAN_" & lngCount.ToString, drSource("OD_ORIGNL_PRICE"))  '原単価
                ics.setObj2DrNoNull(pdatarow, "GEN_GAK_" & lngCount.ToString, drSource("OD_AMOUNT_ORIGNL_PRICE"))  '原価額
                ics.setObj2DrNoNull(pdatarow, "BAI_TAN_" & lngCount.ToString, drSource("OD_SELL_PRICE"))  '売単価
                ics.setObj2DrNoNull(pdatarow, "BAI_GAK_" & lngCount.ToString, drSource("OD_AMOUNT_SELL_PRICE"))  '売価額
            Next

            ' Adds the last pending slip the same way the loop does, since no later key change
            ' will flush it. AcceptChanges then marks all added rows as unchanged.
            If pdatarow Is Nothing = False Then
                '最後の１行分をデータセットにセット
                If output_mode = 1 Then
                    For icnt As Integer = 1 To 2
                        Dim dr As DataRow = PrintDataSet.Tables(0).NewRow
                        dr.ItemArray = pdatarow.ItemArray
                        ics.setObj2DrNoNull(dr, "PAGE_NO", icnt)
                        PrintDataSet.Tables(0).Rows.Add(dr)
                    Next
                ElseIf output_mode = 2 Then
                    '出荷用3枚複写
                    For icnt As Integer = 1 To 3
                        Dim dr As DataRow = PrintDataSet.Tables(0).NewRow
                        dr.ItemArray = pdatarow.ItemArray
                        ics.setObj2DrNoNull(dr, "PAGE_NO", icnt)
                        PrintDataSet.Tables(0).Rows.Add(dr)
                    Next

                Else
                    PrintDataSet.Tables(0).Rows.Add(pdatarow)
                End If

                'データセットの最終調整
                PrintDataSet.AcceptChanges()
            End If

            Return True

        Catch ex As Exception
            ' The error is shown to the user with its stack trace, and the caller only sees False.
            MsgBox("テスト商会様専用TA2型伝票出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

End Class
