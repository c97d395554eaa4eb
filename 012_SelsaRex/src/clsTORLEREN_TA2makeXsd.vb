' Builds a slip-style print dataset from order rows. It reads a report definition XML through
' clsPrintXml and loads an XSD schema into a new DataSet. The source rows are then sorted and
' packed into output rows, each holding header columns mapped from the definition plus up to nine
' numbered detail slots. The constructor stores the definition path, and AddressInfo may be set
' before setXsd runs.
Imports WeldeVio
Imports WeldeVio.ClsFuncDataSet

Public Class clsTORLEREN_TA2makeXsd

    Dim Pxml As clsPrintXml
    Dim strRptDefFile As String                                     '帳票定義体XMLファイル
    ''' <summary>
    ''' Only elements 0 and 1 are read in setXsd; an array with fewer elements throws there, and
    ''' setXsd then returns False.
    ''' </summary>
    Dim strAddressInfo As String()                                  '取引先アドレス
    Public Property AddressInfo() As String()
        Get
            Return strAddressInfo
        End Get
        Set(ByVal Value() As String)
            strAddressInfo = Value
        End Set
    End Property

    '**********************************************************************************************
    '　機能：コンストラクタ
    '　引数：(I/ )ByRef paraRptDefFile As String：帳票定義体XMLファイル
    '* 戻値：なし
    '* 機能：
    '
    '**********************************************************************************************
    Public Sub New(ByRef paraRptDefFile As String)
        ' The path is only stored here; it is read in setXsd, so a bad path shows up as a False
        ' result from that call.
        strRptDefFile = paraRptDefFile
    End Sub
    '**********************************************************************************************
    '　機能：データセット構築
    '　引数：(I/O)DataSet パラ）ds	 	出力用データテーブル
    '* 戻値：BOOL  True: 帳票定義体XMLから読込成功
    '* 機能：帳票定義体XMLから読込、帳票の構造を持たせる
    '
    '**********************************************************************************************
    Public Function setXsd(ByVal paraDs As DataSet, _
                            ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        ' Any exception shows a message box and returns False; PrintDataSet may then hold a partly
        ' built table.
        Try
            Dim drs() As DataRow = Nothing
            Dim dr As DataRow = Nothing
            Dim drMaps() As DataRow = Nothing
            Dim Fn As New ClsFuncDataSet
            ' The composite key always contains colons, so it never equals this empty start value
            ' and the first source row always opens a new output row.
            Dim strKey As String = String.Empty         '比較キー
            Dim strCompKey As String = String.Empty     'グルーピングキー
            ' i counts all processed detail rows and is used only to tell whether a previous
            ' output row exists to be added.
            Dim i As Integer = 0
            Dim cnt As Integer = 0
            ' Ｐｘｍｌ初期化
            Pxml = New SelsaRex.clsPrintXml
            ' 帳票定義体XML読込
            If Pxml.initReadXml(strRptDefFile) <> True Then
                Return False
            End If
            ' ＸＳＤデータセット取得
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)
            'グルーピングのためにデータセットのコピーを作り、ソート処理をかける
            drs = paraDs.Tables(0).Select("", "OL_FINL_DELV_CD,OL_SELLER_CD,OL_TRADE_NUMBER,OL_MAJOR_CATEG,OL_TRADETYPE_CD,OL_ORDER_DATE,OL_FINL_DELV_DATE,OL_DELV_SERVICE_CD,OD_LINE_NO")
            ' 帳票内容取得
            If Pxml.getDataMapDataRowAry(drMaps) <> True Then
                Return False
            End If
            '行データ取得
            For Each dr1 As DataRow In drs
                'グルーピングキーを作成
                strCompKey = Fn.DB2String(dr1("OL_FINL_DELV_CD")) & ":" & _
                                        Fn.DB2String(dr1("OL_MAJOR_CATEG")) & ":" & _
                                        Fn.DB2String(dr1("OL_TRADETYPE_CD")) & ":" & _
                                        Fn.DB2String(dr1("OL_SELLER_CD")) & ":" & _
                                        Fn.DB2String(dr1("OL_TRADE_NUMBER")) & ":" & _
                                        Fn.DB2String(dr1("OL_ORDER_DATE")) & ":" & _
                                        Fn.DB2String(dr1("OL_FINL_DELV_DATE")) & ":" & _
                                        Fn.DB2String(dr1("OL_DELV_SERVICE_CD"))

                'グルーピングキーが「変わった」or行数が9行以上溜ったらＸＳＤに書き込み
                If strKey <> strCompKey Or cnt >= 9 Then      '明細行数は「9行」固定
                    ' The check is skipped on the first source row, when dr is still Nothing.
                    ' Example: 12 rows with one key fill slots 1 to 9; row 10 sees cnt = 9, adds
                    ' that row and starts another with the same header, filling slots 1 to 3.
                    If i > 0 Then
                        'データセットに書き込み
                        PrintDataSet.Tables(0).Rows.Add(dr)
                    End If
                    ' The sort uses all eight key columns, so rows sharing a key are adjacent even
                    ' though the key joins them in a different order. OD_LINE_NO last keeps
                    ' details in line order.
                    strKey = strCompKey
                    dr = PrintDataSet.Tables(0).NewRow()
                    cnt = 0
                    ' ヘッダーセット（最初の１行目を設定する）
                    For intCol As Integer = 0 To drMaps.Length - 1
                        ' A DBNull source value becomes an empty string. A mapping whose code list
                        ' name is neither DBNull nor empty is not written, leaving that column
                        ' unset.
                        If IsDBNull(dr1(Pxml.getDBColumnName(drMaps(intCol)))) Then
                            Fn.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drMaps(intCol)), "")
                        ElseIf IsDBNull(Pxml.getCodeListName(drMaps(intCol))) Then
                            Fn.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drMaps(intCol)), dr1(Pxml.getDBColumnName(drMaps(intCol))))
                        ElseIf Pxml.getCodeListName(drMaps(intCol)) = String.Empty Then
                            Fn.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drMaps(intCol)), dr1(Pxml.getDBColumnName(drMaps(intCol))))
                        End If
                    Next
                    ' When set, the address values fill the two address columns of every output
                    ' row.
                    If Not strAddressInfo Is Nothing Then
                        Fn.setObj2DrNoNull(dr, "TORI_ADDRESS_1", strAddressInfo(0))
                        Fn.setObj2DrNoNull(dr, "TORI_ADDRESS_2", strAddressInfo(1))
                    End If
                End If
                ' cnt is raised before the detail is written, so slot suffixes run from 1 to 9.
                i = i + 1
                cnt = cnt + 1

                '明細
                Fn.setObj2DrNoNull(dr, "SHO_NM_A_" & cnt.ToString(), dr1("OD_DETAIL_CATEG"))
                ' Each detail value goes into the column ending in the slot number; for example,
                ' the third line of a slip writes SHO_NM_A_3 through BAI_GAK_3, so the XSD must
                ' define these columns for 1 to 9.
                Fn.setObj2DrNoNull(dr, "SHO_NM_B_" & cnt.ToString(), dr1("OD_ITEM_KANA"))
                Fn.setObj2DrNoNull(dr, "GTIN_" & cnt.ToString(), dr1("OD_GTIN"))
                Fn.setObj2DrNoNull(dr, "SHO_CD_A_" & cnt.ToString(), dr1("OD_ORDER_ITEM_CD"))
                Fn.setObj2DrNoNull(dr, "IRISU_" & cnt.ToString(), dr1("OD_ORDER_UNIT"))
                Fn.setObj2DrNoNull(dr, "CASE_" & cnt.ToString(), dr1("OD_ORDER_UNIT_QUANT"))
                Fn.setObj2DrNoNull(dr, "TEI_CASE_" & cnt.ToString(), dr1("OD_SHIP_UNIT_QUANT"))
                Fn.setObj2DrNoNull(dr, "TANI_" & cnt.ToString(), dr1("OD_ORDER_UNIT_PACKAGE"))
                Fn.setObj2DrNoNull(dr, "SU_" & cnt.ToString(), dr1("OD_ORDER_QUANT"))
                Fn.setObj2DrNoNull(dr, "TEI_SU_" & cnt.ToString(), dr1("OD_SHIP_QUANT"))
                Fn.setObj2DrNoNull(dr, "GEN_TAN_" & cnt.ToString(), dr1("OD_ORIGNL_PRICE"))
                Fn.setObj2DrNoNull(dr, "GEN_GAK_" & cnt.ToString(), dr1("OD_AMOUNT_ORIGNL_PRICE"))
                Fn.setObj2DrNoNull(dr, "BAI_TAN_" & cnt.ToString(), dr1("OD_SELL_PRICE"))
                Fn.setObj2DrNoNull(dr, "BAI_GAK_" & cnt.ToString(), dr1("OD_AMOUNT_SELL_PRICE"))
            Next
            'ループ終了後の残りデータの吐き出し
            If Not dr Is Nothing Then
                ' This adds the last, possibly partly filled row. With no source rows dr stays
                ' Nothing, so the table stays empty and the function still returns True.
                PrintDataSet.Tables(0).Rows.Add(dr)
                PrintDataSet.AcceptChanges()
            End If
            Return True
        Catch ex As Exception
            ' The message shows the exception text and stack trace before False is returned.
            MsgBox("取引先A様専用TA2型伝票出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
End Class
