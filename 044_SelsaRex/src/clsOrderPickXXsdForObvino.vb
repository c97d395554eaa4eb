' Turns shipment rows into print rows for a pick list that lays delivery destinations side by side
' per product. setXsd walks the source table in a fixed sort order and groups rows by seller code
' plus delivery date and by two extra text fields plus item code. Each group gets one print row
' with up to sixteen numbered destination slots of code, kana and summed quantity, continuing on
' further print rows when the group has more destinations. Column mapping comes from the report
' definition file given to the constructor, and the print table's shape from the XSD file passed
' to setXsd. Group totals of quantity, cost and selling amounts collect in three hashtables and
' are written back onto every print row of the group in a second pass.
Imports System.Data.OleDb
Imports IT2ShareInfo.CommonValue.ComVal
Imports WeldeVio

''' <summary>
''' 商品別納品先横並びピッキングリスト用XSD設定クラス
''' </summary>
''' <remarks></remarks>
Public Class clsOrderPickXXsdForObvino

    '====================================================================
    ' 定　義　部()
    '====================================================================
    Private strRptDefFile As String


    '====================================================================
    ' 関数名    ：clsOrderPickXXsdForObvino
    ' 機能      ：コンストラクタ
    ' 備考      ：
    ' 履歴      ：
    '           ：2013.10.25 初版
    '===================================================================
    Public Sub New(ByRef paraRptDefFile As String)
        ' Kept for setXsd, which reads it as the report definition holding the DB-to-XSD column
        ' mapping; nothing is read here.
        strRptDefFile = paraRptDefFile
    End Sub

    '====================================================================
    ' 関数名   ：setXsd
    ' 機能     ：XSDにデータをセットする
    ' 返り値    : boolean 成功の場合：True、失敗の場合：False
    ' 機能説明　
    ' 備考      ：
    ' 履歴      ：
    '           ：2013.10.25 初版
    '===================================================================
    Public Function setXsd(ByVal paraDs As DataSet _
                            , ByVal strXsdFile As String _
                            , ByRef PrintDataSet As DataSet) As Boolean

        ' Either early Exit Try skips both Return statements, so the function then ends with its
        ' default value False.
        Try
            Dim drSet As DataRow = Nothing
            Dim XmlRead As clsPrintXml                                   'XML読込　クラス
            Dim aryDr() As DataRow = Nothing
            Dim ClsFuncDataSet As New ClsFuncDataSet                                'DataSet用関数クラス

            ' These carry state across the loop: strNouki and strShouhin hold the current group's
            ' keys, strMecd and strMenm the destination whose quantity is still pending, and dr
            ' the previous source row.
            Dim strTimeTemp As String = String.Empty                 '
            Dim strNouki As String = String.Empty                    '納期
            Dim strGyousyaKaiDen As String = String.Empty            '業者会伝票
            Dim strShouhin As String = String.Empty                  '商品
            Dim strMeisaiBangou As String = String.Empty            '納品先コード
            Dim strMecd As String = String.Empty                     'メーカーコード

            ' decSu, decExVal and decBaiVal sum over the whole group; decPickTtlSu sums only the
            ' pending destination and is reset whenever a slot is written; intLineCnt counts slots
            ' filled on the current print row.
            Dim decSu As Decimal = 0                    '数量
            Dim decExVal As Decimal = 0                    '原単価合計
            Dim decBaiVal As Decimal = 0                    '売価合計
            Dim decPickTtlSu As Decimal = 0                 'ピック合計数
            Dim intTtlCnt As Integer = 0                 '伝票データ数
            Dim intLineCnt As Integer = 0                 '行カウント

            Dim strMeisaiKana As String = String.Empty               '納品先カナ
            Dim strMenm As String = String.Empty                     'メーカー名
            Dim dr As DataRow = Nothing
            '合計用
            Dim GokeiSuHt As New Hashtable
            ' Keyed by strNouki & strShouhin, the concatenated seller code, date, two extra texts
            ' and item code; Hashtable.Add throws on a key already present, which ends in the
            ' Catch and returns False.
            Dim GokeiGenHt As New Hashtable
            Dim GokeiBaiHt As New Hashtable

            XmlRead = New clsPrintXml

            ' If the definition cannot be read, the method returns False before PrintDataSet is
            ' touched.
            If XmlRead.initReadXml(strRptDefFile) = False Then
                Exit Try
            End If

            '出力データセット作成
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' On failure here PrintDataSet has already been replaced by a DataSet holding only the
            ' schema.
            If XmlRead.getDataMapDataRowAry(aryDr) = False Then
                Exit Try
            End If

            '商品別出荷指示データ一覧の部分
            '7月31日[ORDER BY ]を修正
            For Each rowShuka As DataRow In paraDs.Tables(0).Select("", "OL_SELLER_CD,OL_CORRECT_DIRCT_DELV_DATE,OD_EXTRA_TEXT4,OD_EXTRA_TEXT2,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD")

                ' The sort order matches the grouping keys, so rows of one group, and within it
                ' rows of one destination code, arrive adjacent; the running comparisons against
                ' the previous row rely on that.
                strTimeTemp = ClsFuncDataSet.DB2String(rowShuka("OL_SELLER_CD")) & ClsFuncDataSet.DB2String(rowShuka("OL_CORRECT_DIRCT_DELV_DATE"))
                '取引先コード＋社名＋商品コード(わかる条件で) ----------V2.0
                strGyousyaKaiDen = ClsFuncDataSet.DB2String(rowShuka("OD_EXTRA_TEXT4"))
                strGyousyaKaiDen &= ClsFuncDataSet.DB2String(rowShuka("OD_EXTRA_TEXT2"))
                strGyousyaKaiDen &= ClsFuncDataSet.DB2String(rowShuka("OD_ORDER_ITEM_CD"))
                ' This row's destination only becomes pending at the end of the iteration; it is
                ' written into a slot when a later row brings a different code or group, or after
                ' the loop.
                strMeisaiBangou = ClsFuncDataSet.DB2String(rowShuka("OL_FINL_DELV_CD"))

                strMeisaiKana = ClsFuncDataSet.DB2String(rowShuka("OL_FINL_DELV_KANA"))

                '日付データ担当者、店別業者会伝票のいずれかが異なる場合（上段を詰める
                If strTimeTemp <> strNouki Or strGyousyaKaiDen <> strShouhin Or intLineCnt >= 16 Then

                    '前データがあれば
                    If intTtlCnt > 0 Then

                        '一行目以外
                        If strTimeTemp <> strNouki Or strGyousyaKaiDen <> strShouhin Then
                            'メニュー５３用と同じ　メーカー名２、３行目対応

                            If intLineCnt >= 16 Then
                                'データセット追加
                                PrintDataSet.Tables(0).Rows.Add(drSet)
                                drSet = PrintDataSet.Tables(0).NewRow                '新規行設定
                                '項目数だけループ
                                For i As Integer = 0 To aryDr.Length - 1
                                    ' The continuation row repeats the header columns of dr, the
                                    ' previous source row, because the current row already belongs
                                    ' to the next group.
                                    If IsDBNull(dr(XmlRead.getDBColumnName(aryDr(i)))) Then
                                        If ClsFuncDataSet.getColType(dr, XmlRead.getDBColumnName(aryDr(i))) = 1 Then
                                            ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), 0)
                                        Else
                                            ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), "")
                                        End If
                                    Else
                                        '値設定()
                                        ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), dr(XmlRead.getDBColumnName(aryDr(i))))
                                    End If
                                Next
                                intLineCnt = 0
                            End If

                            ' Writes the old group's pending destination, into slot 1 of the
                            ' continuation row when the old row was full; clearing strMecd stops
                            ' the block further down from writing it a second time.
                            intLineCnt += 1
                            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_CD" & intLineCnt.ToString(), strMecd)
                            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_NM" & intLineCnt.ToString(), strMenm)
                            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_SU" & intLineCnt.ToString(), decPickTtlSu)
                            strMecd = String.Empty

                        End If

                        'データセット追加
                        PrintDataSet.Tables(0).Rows.Add(drSet)
                        ' The finished row was added whether the group ended or only its sixteen
                        ' slots filled; totals are stored and reset only on a real group change,
                        ' so a group spanning several print rows keeps one running total.
                        If strTimeTemp <> strNouki Or strGyousyaKaiDen <> strShouhin Then

                            '+合計用ハッシュテーブルをセットする -----------------------v2.0
                            GokeiSuHt.Add(strNouki & strShouhin, decSu)
                            GokeiGenHt.Add(strNouki & strShouhin, decExVal)
                            GokeiBaiHt.Add(strNouki & strShouhin, decBaiVal)

                            '+クリア -----------------------v2.0
                            decSu = 0
                            decExVal = 0
                            decBaiVal = 0
                            decPickTtlSu = 0
                        End If
                    End If

                    drSet = PrintDataSet.Tables(0).NewRow                '新規行設定

                    '項目数だけループ
                    For i As Integer = 0 To aryDr.Length - 1

                        ' Mapped DB columns holding DBNull get 0 when getColType reports 1 and an
                        ' empty string otherwise.
                        If IsDBNull(rowShuka(XmlRead.getDBColumnName(aryDr(i)))) Then
                            If ClsFuncDataSet.getColType(rowShuka, XmlRead.getDBColumnName(aryDr(i))) = 1 Then
                                ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), 0)
                            Else
                                ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), "")
                            End If
                        Else
                            '値設定()
                            ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), rowShuka(XmlRead.getDBColumnName(aryDr(i))))

                        End If
                    Next
                    '以降必須データ
                    strNouki = strTimeTemp
                    strShouhin = strGyousyaKaiDen
                    ' Reset so the next written slot is number 1 on the new print row.
                    intLineCnt = 0
                End If

                '一行目以外
                If strMecd <> String.Empty Then
                    'メニュー５３用と同じ　メーカー名２、３行目対応
                    If strMeisaiBangou <> strMecd Then
                        ' Example: one group with destinations A, A, B and quantities 2, 3, 4; the
                        ' third row sees B differ from pending A, writes slot 1 as A with 5, and
                        ' resets the destination sum before adding 4. Slots never exceed 16, since
                        ' a count of 16 forces a new print row at the top of the next iteration.
                        intLineCnt += 1
                        ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_CD" & intLineCnt.ToString(), strMecd)
                        ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_NM" & intLineCnt.ToString(), strMenm)
                        ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_SU" & intLineCnt.ToString(), decPickTtlSu)
                        decPickTtlSu = 0
                    End If
                End If

                '数量
                If Not IsDBNull(rowShuka("OD_SHIP_QUANT")) Then
                    ' DBNull quantities and amounts are skipped rather than treated as errors;
                    ' such a row still counts towards intTtlCnt.
                    decSu += CDec(rowShuka("OD_SHIP_QUANT"))
                    decPickTtlSu += CDec(rowShuka("OD_SHIP_QUANT"))
                End If

                '原単価(金額）
                If Not IsDBNull(rowShuka("OD_SHIP_AMOUNT_ORIGNL_PRICE")) Then
                    decExVal += CDec(rowShuka("OD_SHIP_AMOUNT_ORIGNL_PRICE"))
                End If

                '売単価（金額）
                If Not IsDBNull(rowShuka("OD_SHIP_AMOUNT_SELL_PRICE")) Then
                    decBaiVal += CDec(rowShuka("OD_SHIP_AMOUNT_SELL_PRICE"))
                End If

                intTtlCnt += 1
                ' The pending destination and dr now refer to this row, for the next iteration and
                ' for the final flush after the loop.
                strMecd = strMeisaiBangou
                strMenm = strMeisaiKana
                dr = rowShuka

            Next

            ' With no source rows there is nothing to print, so the output table stays empty.
            If intTtlCnt = 0 Then
                Return True
            End If

            '一行目以外
            If intLineCnt >= 16 Then
                'データセット追加
                PrintDataSet.Tables(0).Rows.Add(drSet)

                '+合計用ハッシュテーブルをセットする -----------------------v2.0
                If strTimeTemp <> strNouki Or strGyousyaKaiDen <> strShouhin Then
                    GokeiSuHt.Add(strNouki & strShouhin, decSu)
                    GokeiGenHt.Add(strNouki & strShouhin, decExVal)
                    GokeiBaiHt.Add(strNouki & strShouhin, decBaiVal)

                    '+クリア -----------------------v2.0
                    decSu = 0
                    decExVal = 0
                    decBaiVal = 0
                    decPickTtlSu = 0
                End If

                ' When the last print row is already full, the final pending destination goes into
                ' slot 1 of a continuation row copied from the last source row.
                drSet = PrintDataSet.Tables(0).NewRow                '新規行設定

                '項目数だけループ
                For i As Integer = 0 To aryDr.Length - 1

                    If IsDBNull(dr(XmlRead.getDBColumnName(aryDr(i)))) Then
                        If ClsFuncDataSet.getColType(dr, XmlRead.getDBColumnName(aryDr(i))) = 1 Then
                            ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), 0)
                        Else
                            ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), "")
                        End If
                    Else
                        '値設定()
                        ClsFuncDataSet.setObj2DrNoNull(drSet, XmlRead.getXSDColumnName(aryDr(i)), dr(XmlRead.getDBColumnName(aryDr(i))))
                    End If
                Next
                intLineCnt = 1
            Else
                ' Otherwise the final destination takes the next free slot; in the A, A, B example
                ' that is slot 2 as B with 4.
                intLineCnt += 1
            End If

            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_CD" & intLineCnt.ToString(), strMecd)
            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_MSE_NM" & intLineCnt.ToString(), strMenm)
            ClsFuncDataSet.setObj2DrNoNull(drSet, "RA044_SU" & intLineCnt.ToString(), decPickTtlSu)
            ' The row still being filled when the loop ends is added here, as the loop itself
            ' never adds it.
            PrintDataSet.Tables(0).Rows.Add(drSet)

            '最後のデータの合計も入れる -----------------------v2.0
            GokeiSuHt.Add(strNouki & strShouhin, decSu)
            ' Each group's totals enter the hashtables when the group closes; the last group
            ' closes only here.
            GokeiGenHt.Add(strNouki & strShouhin, decExVal)
            GokeiBaiHt.Add(strNouki & strShouhin, decBaiVal)

            '+ループで商品別数量，金額を取得する
            For Each rowtemp As DataRow In PrintDataSet.Tables(0).Rows

                ' A total is found only if RA044_TRI_CD, RA044_NOU_DT, RA044_SHO_KKK, RA044_SHO_NM
                ' and RA044_SHO_CD, in that order, concatenate to the same text as the source
                ' fields did; a key not present makes the Hashtable indexer return Nothing.
                strTimeTemp = ClsFuncDataSet.DB2String(rowtemp("RA044_TRI_CD")) & ClsFuncDataSet.DB2String(rowtemp("RA044_NOU_DT"))
                '取引先コード＋社名＋商品コード(わかる条件で)
                strTimeTemp &= ClsFuncDataSet.DB2String(rowtemp("RA044_SHO_KKK"))
                strTimeTemp &= ClsFuncDataSet.DB2String(rowtemp("RA044_SHO_NM"))
                strTimeTemp &= ClsFuncDataSet.DB2String(rowtemp("RA044_SHO_CD"))

                ' Every print row of a group, continuation rows included, receives the same group
                ' totals.
                rowtemp("RA044_SUM_SU") = GokeiSuHt(strTimeTemp)
                rowtemp("RA044_GEN_GAK") = GokeiGenHt(strTimeTemp)
                rowtemp("RA044_BAI_GAK") = GokeiBaiHt(strTimeTemp)
            Next

            ' Marks all built rows as unchanged, so the returned DataSet reports no pending
            ' changes.
            PrintDataSet.AcceptChanges()

            Return True

        Catch ex As Exception
            ' Any exception, such as a duplicate hashtable key or a column name missing from a
            ' row, is shown with its stack trace and reported to the caller as False.
            MsgBox("商品別納品先横並びピッキングリスト出力エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try

    End Function
End Class
