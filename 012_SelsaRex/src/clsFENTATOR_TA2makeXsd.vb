' Builds a print DataSet for TA2-style slips by combining a report layout definition, read through
' clsPrintXml, with a table schema loaded from an XSD file. Source order lines are sorted, and
' each run of consecutive lines that share a nine-field slip key becomes one print row. Header
' columns are copied once per row through the layout map, and up to nine item lines fill numbered
' item columns. The layout definition path given to the constructor is read first in setXsd.
Imports System.Data
Imports WeldeVio

Public Class clsFENTATOR_TA2makeXsd

    ''' <summary>
    ''' Recreated on every setXsd call and filled from strRptDefFile before any layout lookup.
    ''' </summary>
    Private Pxml As clsPrintXml
    Private strRptDefFile As String

    Sub New(ByRef paraRptDefFile As String)
        Me.strRptDefFile = paraRptDefFile
    End Sub

#Region "Xsd作成"
    ''' <summary>
    ''' 専用TA2型伝票のためのXSD作成
    ''' </summary>
    ''' <remarks>TA2伝票を出力する種単位に、該当種以外のレイアウト情報を使用しないように、渡されたbanleが属する種単位の処理を行う</remarks>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Try

            Dim selectRows() As System.Data.DataRow = Nothing
            Dim drPrintData As System.Data.DataRow = Nothing
            Dim orderRows() As System.Data.DataRow = Nothing

            Dim clsFDs As ClsFuncDataSet = New ClsFuncDataSet

            '初回フラッグ用
            Dim BeforeKey As String = String.Empty
            Dim ThisKey As String = String.Empty
            ' Count of item lines already placed in the current print row; after incrementing it
            ' also serves as the item column suffix, 1 to 9.
            Dim NijiKey As Integer = 0
            Dim rowCount As Integer = 0

            Pxml = New clsPrintXml
            If Not Pxml.initReadXml(strRptDefFile) Then
                Return False
            End If

            ' The caller's DataSet is replaced, and Tables(0) of the loaded schema is the target
            ' table.
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' The empty filter selects every row; the sort keeps lines of the same slip adjacent,
            ' so a key change means the slip has ended.
            selectRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_FINL_DELV_CD,OL_SELLER_CD,OL_TRADE_NUMBER,OD_LINE_NO")
            '行データ部項目のデータレイアウト情報を取得     
            If Not Pxml.getDataMapDataRowAry(orderRows) Then
                Return False
            End If
            Dim r As DataRow
            For Each r In selectRows


                ThisKey = clsFDs.DB2String(r.Item("OL_PAYER_CD")) & ":" & clsFDs.DB2String(r.Item("OL_FINL_DELV_CD")) & ":" &
                            clsFDs.DB2String(r.Item("OL_MAJOR_CATEG")) & ":" & clsFDs.DB2String(r.Item("OL_TRADETYPE_CD")) & ":" &
                             clsFDs.DB2String(r.Item("OL_SELLER_CD")) & ":" & clsFDs.DB2String(r.Item("OL_TRADE_NUMBER")) & ":" &
                             clsFDs.DB2String(r.Item("OL_ORDER_DATE")) & ":" & clsFDs.DB2String(r.Item("OL_FINL_DELV_DATE")) & ":" &
                             clsFDs.DB2String(r.Item("OL_DELV_SERVICE_CD"))
                ' For example, ten adjacent lines with one key fill suffixes 1 to 9 in one row; at
                ' the tenth line NijiKey is 9, so a continuation row with the same header starts
                ' and that line goes to suffix 1.
                If (BeforeKey <> ThisKey) Or (NijiKey >= 9) Then

                    '2週目以降伝票集約キーが異なる場合は１レコード追加
                    If rowCount > 0 Then
                        PrintDataSet.Tables(0).Rows.Add(drPrintData)
                    End If

                    ''集約対象項目（キー項目）をセッ 
                    BeforeKey = ThisKey

                    '新しい行を追加
                    drPrintData = PrintDataSet.Tables(0).NewRow
                    NijiKey = 0

                    ' Header values come only from the first line of each slip or continuation
                    ' row.
                    For i As Integer = 0 To orderRows.Length - 1

                        '前方一致処置（名称違い（レイアウト定義・Xsd）を吸収するため DBColumnNamePrefix の値を利用する）
                        Dim ColumnName As String = Pxml.getDBColumnName(orderRows(i))
                        ' A NULL source value is written as an empty string.
                        If IsDBNull(r(ColumnName)) Then
                            '項目にデータがNULLの場合はセットしない
                            clsFDs.setObj2DrNoNull(drPrintData, Pxml.getXSDColumnName(orderRows(i)), "")
                        Else
                            ' Only columns with no code list name (NULL or empty) are copied;
                            ' columns that name a code list are left unset here.
                            If IsDBNull(Pxml.getCodeListName(orderRows(i))) Then
                                clsFDs.setObj2DrNoNull(drPrintData, Pxml.getXSDColumnName(orderRows(i)), r(ColumnName))
                            ElseIf Pxml.getCodeListName(orderRows(i)) = String.Empty Then
                                clsFDs.setObj2DrNoNull(drPrintData, Pxml.getXSDColumnName(orderRows(i)), r(ColumnName))
                            End If
                        End If
                    Next
                End If

                '商品関連
                rowCount += 1
                ' Incremented before the item columns are written, so suffixes start at 1.
                NijiKey += 1

                '２重ループ対応（２重ループ内で項目値をセットする場合は、NullPoint対応する必要有り）
                '商品明細繰返し項目に関する処理
                '!!!!!データが存在しない場合もnullにならない？！

                clsFDs.setObj2DrNoNull(drPrintData, "SHO_NM_A_" & NijiKey.ToString, r.Item("OD_ITEM_KANA")) '商品名（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "KIKAKU_A_" & NijiKey.ToString, r.Item("OD_ITEM_SPEC_KANA")) '規格（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "COLOR_" & NijiKey.ToString, r.Item("OD_COLOR_KANA")) 'カラー（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "SIZE_" & NijiKey.ToString, r.Item("OD_SIZE_KANA")) 'サイズ（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "GTIN_" & NijiKey.ToString, r.Item("OD_GTIN"))  'GTIN(旧JAN)
                clsFDs.setObj2DrNoNull(drPrintData, "SHO_CD_A_" & NijiKey.ToString, r.Item("OD_ORDER_ITEM_CD")) '商品コード（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "IRISU_" & NijiKey.ToString, r.Item("OD_ORDER_UNIT")) '発注単位（全（半）角）
                clsFDs.setObj2DrNoNull(drPrintData, "CASE_" & NijiKey.ToString, r.Item("OD_ORDER_UNIT_QUANT")) 'ケース入り数
                clsFDs.setObj2DrNoNull(drPrintData, "SU_" & NijiKey.ToString, r.Item("OD_ORDER_QUANT")) '数量
                clsFDs.setObj2DrNoNull(drPrintData, "TEI_SU_" & NijiKey.ToString, r.Item("OD_SHIP_QUANT")) '数量（訂正）
                clsFDs.setObj2DrNoNull(drPrintData, "GEN_TAN_" & NijiKey.ToString, r.Item("OD_ORIGNL_PRICE")) '原単価（一般）
                clsFDs.setObj2DrNoNull(drPrintData, "GEN_TAN_TEI_" & NijiKey.ToString, r.Item("OD_SHIP_ORIGNL_PRICE")) '原単価（訂正）
                clsFDs.setObj2DrNoNull(drPrintData, "GEN_GAK_" & NijiKey.ToString, r.Item("OD_AMOUNT_ORIGNL_PRICE")) '原価金額
                clsFDs.setObj2DrNoNull(drPrintData, "BAI_TAN_" & NijiKey.ToString, r.Item("OD_SELL_PRICE")) '売単価
                clsFDs.setObj2DrNoNull(drPrintData, "BAI_GAK_" & NijiKey.ToString, r.Item("OD_AMOUNT_SELL_PRICE")) '売価金額

            Next

            '最後の１行== drPrintData = Nothing でない場合追加
            If Not drPrintData Is Nothing Then
                PrintDataSet.Tables(0).Rows.Add(drPrintData)
                PrintDataSet.AcceptChanges()
            End If
            Return True
        Catch ex As Exception
            ' Any failure is shown with its stack trace and reported as False; PrintDataSet may
            ' already hold partial rows.
            MsgBox("サンプル商事様専用TA2型伝票出力エラー:" & ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

End Class
