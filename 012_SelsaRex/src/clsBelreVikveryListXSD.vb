' Builds the print DataSet for the 納品明細書 or 物品受領書 report from order rows. The constructor picks
' the report name from the report type. setXsd loads a column map through clsPrintXml and reads
' the target schema from an XSD file, then copies and checks each source row into a staging table.
' Fixed-position fields are cut out of OL_FREE_KANA and OD_USE and checked as half-width numbers
' by DecimalCheck, and quantities are divided by the piece conversion count. Failures are written
' to a desktop log by CreateErrLogFile, and every line of a failed order is left out of the final
' sorted result.
Option Explicit On

Imports System.IO
Imports WeldeVio.clsCommon

Public Class clsBelreVikveryListXSD
    ''' <summary>
    ''' Created anew on every setXsd call and loaded from strRptDefFile there; it supplies the data
    ''' map rows and their DB/XSD column names.
    ''' </summary>
    Private Pxml As clsPrintXml

    Private strRptDefFile As String
    Private reportType As Integer   '出力帳票の種類
    Private reportName As String    '帳票名

    Public Sub New(ByRef paraRptDefFile As String, ByVal paraReportType As Integer)
        Try
            strRptDefFile = paraRptDefFile
            reportType = paraReportType
            '出力帳票の種類により、出力名を変更する
            Select Case reportType
                ' A report type other than these two leaves reportName Nothing, so the message
                ' texts and log file name built from it carry no report name.
                Case ReptKbn.ORDER   '納品明細書
                    reportName = "納品明細書"
                Case ReptKbn.RECEIVE   '物品受領書
                    reportName = "物品受領書"
            End Select

        Catch ex As Exception
            ' Any failure here is rethrown with a fixed Japanese prefix, and only the inner
            ' message is kept.
            Throw New Exception("納品明細書／物品受領書出力読込み例外エラー:" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

#Region " XSD作成 "
    '************************************************************************************************************
    '関数名 ：private function setXsd()
    '機能　 ：DataからXSDへ該当データを転送
    '返り値 ：Boolean
    '機能説明：XMPファイル内のタグXSDFilename（XSD定義ファイル格納場所）に格納されているXSDから、該当データをDataSetへ
    '　　　　：読込み、その後データヘッダー内のKEYITEMに該当する値のデータを検索しDataSetへ転送する。
    '          データが存在する場合TRUEを返し、処理中に例外エラーが発生した場合はFALSEを返す。
    '作成日 ：　- 2009.07.30 -
    '引数1  ：in  - DataSet - 処理対象データ（帳票出力対象のデータが格納されているDataSet）
    '引数2　：in - String - 【XMPファイル】    XSD定義ファイルが格納されているパス
    '引数3　：in/out - DataSet - XSDを参照しDataから転記するDataSet
    '************************************************************************************************************

    Public Function setXsd(ByVal paraDs As DataSet, _
                                           ByVal strXsdFile As String, _
                                           ByRef PrintDataSet As DataSet) As Boolean
        ' Returns True only when at least one row reaches PrintDataSet. It returns False if the
        ' definition file or data map cannot be read, if no row survives the checks, or on any
        ' exception, which is shown in a MsgBox rather than rethrown.
        Try
            Dim dataRow As DataRow = Nothing
            Dim aryDataMap() As DataRow = Nothing
            Dim objFds As New WeldeVio.ClsFuncDataSet
            Dim DsTempCsv As New DataSet
            Dim strTemp As String = String.Empty
            Dim decUnitQuant As Decimal = 0 '発注単位数
            Dim strErrMsg As String = String.Empty
            Dim arrErrList As New ArrayList
            Dim strErrFileName As String = String.Empty
            Dim bDataMapDataRowResult As Boolean = False
            Dim decBeforeQuant As Decimal = 0 '訂正前発注数量
            Dim decShipQuant As Decimal = 0 '納品数量
            Dim decPieceConv As Decimal = 0 'ピース換算数
            Dim ArrErrIdx As New ArrayList
            Dim STRIDX As String = String.Empty

            ' Must be initialised before getDataMapDataRowAry, which reads the map loaded by
            ' initReadXml.
            Pxml = New clsPrintXml

            'エラーが発生したハッシュキー入力用ArrayList
            ArrErrIdx = New ArrayList

            '入力チェック：XMPﾌｧｲﾙ(XSD定義)が設定されていなかった場合実行しない
            If Not Pxml.initReadXml(strRptDefFile) Then Return False

            'DataSet初期化
            PrintDataSet = New DataSet

            'XSD定義ファイルから必要なデータだけを取得
            PrintDataSet.ReadXmlSchema(strXsdFile)
            ' Clone copies only the schema, so the staging table starts empty with exactly the XSD
            ' columns; this also lets rows later be copied across by ItemArray.
            DsTempCsv = PrintDataSet.Clone

            '******************************************************************************
            'データヘッダー内のKEYITEM に該当する値のデータを検索しDataSet へ転送する
            '******************************************************************************
            'データマップ内DataRowを取得処理が失敗した場合FALSEを返す
            bDataMapDataRowResult = Pxml.getDataMapDataRowAry(aryDataMap)
            ' At this point PrintDataSet already holds the empty schema, so a caller that ignores
            ' False gets an empty table, not Nothing.
            If Not bDataMapDataRowResult Then Return False

            'データ転記
            Dim bError As Boolean
            ' Only the first table of paraDs is read. Each row must have OL_FREE_KANA, OD_USE,
            ' OD_SHIP_QUANT, OL_INDEX and the columns DecimalCheck quotes; a missing column raises
            ' an exception and the whole call returns False.
            For Each dr As DataRow In paraDs.Tables(0).Rows

                ' The new row stays detached until it is added below, so a row that fails a check
                ' is simply discarded.
                dataRow = DsTempCsv.Tables(0).NewRow

                'フラグ（呼び出し元で検知させる）
                bError = True

                ' Copies each mapped DB column into its XSD column; DBNull becomes an empty string
                ' so the staged row never holds DBNull for mapped columns.
                For i As Integer = 0 To aryDataMap.Length - 1 'データマップ内情報の件数分ループ
                    'XSD定義ファイルに該当項目があった場合
                    If IsDBNull(dr.Item(Pxml.getDBColumnName(aryDataMap(i)))) Then
                        'データがNULLの場合は空文字をセット
                        objFds.setObj2DrNoNull( _
                                   dataRow _
                                  , Pxml.getXSDColumnName(aryDataMap(i)) _
                                  , "")
                    Else
                        'XSDに存在するデータが見つかった場合NULL以外をセット
                        objFds.setObj2DrNoNull( _
                                              dataRow _
                                             , Pxml.getXSDColumnName(aryDataMap(i)) _
                                             , dr.Item(Pxml.getDBColumnName(aryDataMap(i))))
                    End If
                Next

                ' 「会員メッセージ」
                strTemp = Mid(GetStringItem(dr.Item("OL_FREE_KANA")), 1, 29)
                ' Mid is 1-based, so this takes characters 1 to 29. A shorter value gives what is
                ' there, and a start past the end gives an empty string instead of an error.
                objFds.setObj2DrNoNull( _
                                  dataRow _
                                 , "CYDEVIK_MESSAGE" _
                                 , strTemp)
                ' 「発注企業コード」
                strTemp = Mid(GetStringItem(dr.Item("OL_FREE_KANA")), 48, 4)
                ' Characters 48 to 51; the office code below starts at 53, so character 52 is
                ' skipped.
                objFds.setObj2DrNoNull( _
                                 dataRow _
                                , "ORDER_CYDEVIK_CODE" _
                                , strTemp)
                '「発注事業所コード」
                strTemp = Mid(GetStringItem(dr.Item("OL_FREE_KANA")), 53, 5)
                objFds.setObj2DrNoNull( _
                                 dataRow _
                                , "ORDER_OFFICE_CODE" _
                                , strTemp)
                '「訂正前発注単位数」
                strTemp = Mid(GetStringItem(dr.Item("OD_USE")), 1, 4)
                ' Characters 1 to 4 of OD_USE must be non-blank half-width numeric text. On
                ' failure the message is queued for the log and the column is left unset.
                If DecimalCheck(strTemp, dr, "訂正前発注単位数（「用途」の1～4桁）", decUnitQuant, strErrMsg) Then
                    '整数に変換可能であった場合
                    objFds.setObj2DrNoNull( _
                                     dataRow _
                                    , "TEISEIMAE_UNIT_QUANT" _
                                    , decUnitQuant)
                Else
                    '整数に変換不可能であった場合
                    arrErrList.Add(strErrMsg)
                    ' bError stays True only while every check on this row has passed; False keeps
                    ' the row out of the staging table.
                    bError = False
                End If

                '「訂正前発注数量」

                ' 値をクリア
                decBeforeQuant = 0

                ' Characters 5 to 11. This value is not written directly; it is divided by the
                ' piece conversion count before being stored as TEISEIMAE_QUANT.
                strTemp = Mid(GetStringItem(dr.Item("OD_USE")), 5, 7)
                If Not DecimalCheck(strTemp, dr, "訂正前発注数量（「用途」の5～11桁）", decBeforeQuant, strErrMsg) Then
                    '整数に変換不可能であった場合
                    arrErrList.Add(strErrMsg)
                    bError = False
                End If

                '「ピース換算数」
                ' 値をクリア
                decPieceConv = 0

                ' Characters 12 to 15. A failed check leaves decPieceConv at 0, which skips both
                ' divisions below.
                strTemp = Mid(GetStringItem(dr.Item("OD_USE")), 12, 4)
                If DecimalCheck(strTemp, dr, "ピース換算数（「用途」の12～15桁）", decPieceConv, strErrMsg) Then
                    '整数に変換可能であった場合
                    objFds.setObj2DrNoNull( _
                                                    dataRow _
                                                   , "PIECE_CONVERT_QUANT" _
                                                   , decPieceConv)
                Else
                    '整数に変換不可能であった場合
                    arrErrList.Add(strErrMsg)
                    bError = False
                End If

                '「会員指定入数」
                strTemp = Mid(GetStringItem(dr.Item("OD_USE")), 16, 4)
                ' Unlike the other OD_USE fields, a blank value here is allowed and is not
                ' checked, and KAIIN_SHITEI_IRISU is then left unset.
                If Not strTemp.Trim.Equals(String.Empty) Then
                    ' Reuses decUnitQuant, whose earlier value is already stored in
                    ' TEISEIMAE_UNIT_QUANT, so overwriting it is harmless.
                    If DecimalCheck(strTemp, dr, "会員指定入数（「用途」の16～19桁）", decUnitQuant, strErrMsg) Then
                        '整数に変換可能であった場合
                        objFds.setObj2DrNoNull( _
                                                dataRow _
                                               , "KAIIN_SHITEI_IRISU" _
                                               , decUnitQuant)
                    Else
                        '整数に変換不可能であった場合
                        arrErrList.Add(strErrMsg)
                        bError = False
                    End If
                End If


                '訂正前発注数量
                If (decPieceConv > 0) AndAlso (decBeforeQuant > 0) Then

                    '（訂正前発注数量　÷　ピース換算数）の値をセット
                    decBeforeQuant = ToRoundDown(decBeforeQuant / decPieceConv, 1)

                End If

                ' Example: quantity 25 with conversion 4 gives 6.25, which is rounded down to one
                ' decimal, giving 6.2. With a conversion of 0 the raw 25 is stored.
                objFds.setObj2DrNoNull( _
                       dataRow _
                      , "TEISEIMAE_QUANT" _
                      , decBeforeQuant)

                '納品数量
                ' 値をクリア
                decShipQuant = 0

                ' DBNull or text that Decimal.TryParse rejects both give 0, so a bad ship quantity
                ' is stored as 0 rather than reported.
                decShipQuant = GetDecimalItem(dr.Item("OD_SHIP_QUANT"))

                '納品数量
                If (decPieceConv > 0) AndAlso (decShipQuant > 0) Then

                    '（数量　÷　ピース換算数）の値をセット
                    decShipQuant = ToRoundDown(decShipQuant / decPieceConv, 1)

                End If

                ' Example: ship quantity 10 with conversion 3 gives 3.333…, which is stored as
                ' 3.3.
                objFds.setObj2DrNoNull( _
                        dataRow _
                       , "SHIP_QUANT" _
                       , decShipQuant)

                '入力チェックにエラーが無ければデータを作成する
                If bError = True Then
                    ' Only rows that passed every check are staged.
                    DsTempCsv.Tables(0).Rows.Add(dataRow)
                Else

                    ' エラーのオーダー番号を無ければ登録する
                    STRIDX = GetStringItem(dr.Item("OL_INDEX"))

                    ' Each failing order number is recorded once. Later the whole order, including
                    ' its lines that passed and were staged, is dropped.
                    With ArrErrIdx
                        If Not .Contains(STRIDX) Then
                            .Add(STRIDX)
                        End If
                    End With

                End If
            Next

            ' Marks the staged rows unchanged; they are only read by Select below.
            DsTempCsv.AcceptChanges()

            '------------------------------------------------------------------------------------
            'エラーが存在した場合はエラーログを作成しメッセージを表示する
            'エラーが存在する場合はエラー内容をログファイルへ書き込みファイルを出力する
            '******************************************************************************
            If arrErrList.Count > 0 Then
                ' Fills strErrFileName with the log file name so the message can show it to the
                ' user.
                CreateErrLogFile(arrErrList, strErrFileName)
                MsgBox("出力対象データ内にデータ不備があるため" + reportName + "にエラーのあった" + _
                "伝票情報が出力できませんでした。" + ControlChars.CrLf + "デスクトップに作成された" + _
                "エラーログファイルに詳細なエラー内容が記載されています。" + ControlChars.CrLf + _
                "エラーログファイル名：" + strErrFileName, MsgBoxStyle.Exclamation, _
                        reportName & "出力エラー")

                ' Reached only when errors exist. If no row at all passed, the user sees a second
                ' message and the method stops here.
                If DsTempCsv.Tables(0).Rows.Count = 0 Then
                    MsgBox(reportName + "に出力可能な該当データは存在しませんでした", MsgBoxStyle.Information, reportName + "出力")
                    Return False
                End If

            End If

            ' An empty filter selects every staged row, ordered by the listed columns; each must
            ' exist in the XSD schema or Select throws.
            Dim CsvDrAry As DataRow() = DsTempCsv.Tables(0).Select("", "OL_TESTFLG_ORDER,OL_USER_CD,OL_FINL_DELV_DATE,ORDER_CYDEVIK_CODE,ORDER_OFFICE_CODE,OL_DIRCT_DELV_NAME,OL_ADD_TRADE_NUMBER,OL_INDEX,OD_ADD_LINE_NO")
            For Each dr As DataRow In CsvDrAry
                STRIDX = GetStringItem(dr.Item("OL_INDEX"))

                'エラーのオーダーを省く
                With ArrErrIdx
                    ' Leaves out rows whose order had any failing line, so an order is printed
                    ' either completely or not at all.
                    If Not .Contains(STRIDX) Then
                        dataRow = PrintDataSet.Tables(0).NewRow
                        ' Works because both tables share the cloned schema, so column positions
                        ' match.
                        dataRow.ItemArray = dr.ItemArray
                        PrintDataSet.Tables(0).Rows.Add(dataRow)
                    End If
                End With
            Next

            PrintDataSet.AcceptChanges()

            '------------------------------------------------------------------------------------

            If PrintDataSet.Tables(0).Rows.Count = 0 Then
                MsgBox(reportName + "に出力可能な該当データは存在しませんでした", MsgBoxStyle.Information, reportName + "出力")
                Return False
            End If


            Return True

        Catch ex As Exception

            'エラーメッセージ表示
            MsgBox(reportName & "出力例外エラー:" & ex.Message & ControlChars.CrLf & ex.StackTrace)

            ' The stack trace goes into the MsgBox text, and PrintDataSet may be left partly
            ' filled.
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Validates a fixed-width field cut from OD_USE and returns True with its value in retValue.
    ''' On failure it returns False, sets retValue to 0 and builds in ErrMsg a message naming the
    ''' item, the bad value and the slip and line identifiers from dr. There are three cases: blank,
    ''' contains full-width characters, or not numeric.
    ''' </summary>
    Private Overloads Function DecimalCheck(ByVal obj As String, _
                        ByVal dr As DataRow, _
                        ByVal strItemName As String, _
                        ByRef retValue As Decimal, _
                        ByRef ErrMsg As String) As Boolean
        Dim HanFlg As Boolean
        Try

            HanFlg = False
            If Not obj.Trim.Equals(String.Empty) Then
                For i As Integer = 0 To obj.Length - 1

                    ' A character needing more than one Shift-JIS byte counts as full-width. For
                    ' example, "1２34" fails here before the numeric test, and the loop scans every
                    ' character without stopping early.
                    If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(obj.Substring(i, 1)) > 1 Then
                        HanFlg = True
                    End If

                Next
                If HanFlg Then

                    ErrMsg = "項目「" & strItemName & "」に全角値が設定されています。" & ControlChars.CrLf
                    ErrMsg += "エラー値：" & obj & ControlChars.CrLf
                    ErrMsg += "【エラーとなった伝票・明細情報】" & ControlChars.CrLf
                    ErrMsg += "利用会社コード：" & GetStringItem(dr("OL_SELLER_GLN")) & ControlChars.CrLf
                    ErrMsg += "発注帳合企業コード：" & GetStringItem(dr("OL_PAYER_CD")) & ControlChars.CrLf
                    ErrMsg += "最終納品先コード：" & GetStringItem(dr("OL_FINL_DELV_CD")) & ControlChars.CrLf
                    ErrMsg += "日生協取引先コード：" & GetStringItem(dr("OL_SELLER_CD")) & ControlChars.CrLf
                    ErrMsg += "指定納品日：" & GetStringItem(dr("OL_DIRCT_DELV_DATE")) & ControlChars.CrLf
                    ErrMsg += "伝票番号：" & GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & ControlChars.CrLf
                    ErrMsg += "行：" & GetStringItem(dr("OD_ADD_LINE_NO"))
                    retValue = 0
                    Return False

                Else

                    ' IsNumeric accepts padded values such as "  12", which then parse to 12. If
                    ' Decimal.TryParse rejects text that IsNumeric accepted, GetDecimalItem gives
                    ' the fallback 0 and the check still succeeds.
                    If IsNumeric(obj) Then
                        retValue = GetDecimalItem(obj, 0)
                        Return True
                    Else
                        ErrMsg = "項目「" & strItemName & "」に半角数値以外の文字が設定されています。" & ControlChars.CrLf
                        ErrMsg += "エラー値：" & obj & ControlChars.CrLf
                        ErrMsg += "【エラーとなった伝票・明細情報】" & ControlChars.CrLf
                        ErrMsg += "利用会社コード：" & GetStringItem(dr("OL_SELLER_GLN")) & ControlChars.CrLf
                        ErrMsg += "発注帳合企業コード：" & GetStringItem(dr("OL_PAYER_CD")) & ControlChars.CrLf
                        ErrMsg += "最終納品先コード：" & GetStringItem(dr("OL_FINL_DELV_CD")) & ControlChars.CrLf
                        ErrMsg += "日生協取引先コード：" & GetStringItem(dr("OL_SELLER_CD")) & ControlChars.CrLf
                        ErrMsg += "指定納品日：" & GetStringItem(dr("OL_DIRCT_DELV_DATE")) & ControlChars.CrLf
                        ErrMsg += "伝票番号：" & GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & ControlChars.CrLf
                        ErrMsg += "行：" & GetStringItem(dr("OD_ADD_LINE_NO"))
                        retValue = 0
                        Return False
                    End If
                End If

            Else

                ' Whitespace-only text counts as not set, as does an empty string from a short or
                ' null OD_USE.
                ErrMsg = "項目「" & strItemName & "」が設定されていせん。" & ControlChars.CrLf
                ErrMsg += "【エラーとなった伝票・明細情報】" & ControlChars.CrLf
                ErrMsg += "利用会社コード：" & GetStringItem(dr("OL_SELLER_GLN")) & ControlChars.CrLf
                ErrMsg += "発注帳合企業コード：" & GetStringItem(dr("OL_PAYER_CD")) & ControlChars.CrLf
                ErrMsg += "最終納品先コード：" & GetStringItem(dr("OL_FINL_DELV_CD")) & ControlChars.CrLf
                ErrMsg += "日生協取引先コード：" & GetStringItem(dr("OL_SELLER_CD")) & ControlChars.CrLf
                ErrMsg += "指定納品日：" & GetStringItem(dr("OL_DIRCT_DELV_DATE")) & ControlChars.CrLf
                ErrMsg += "伝票番号：" & GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & ControlChars.CrLf
                ErrMsg += "行：" & GetStringItem(dr("OD_ADD_LINE_NO"))
                retValue = 0
                Return False
            End If
        Catch ex As Exception
            ' The message from a missing column inside dr surfaces here, wrapped, and ends up in
            ' setXsd's catch.
            Throw New Exception("数値チェック処理にて例外エラー：" & ex.Message)
        End Try
    End Function

    Private Function ToRoundDown(ByVal dValue As Decimal, _
                            ByVal iDigits As Integer) As Decimal
        Try
            ' For iDigits 1, coef is 10, so 6.25 becomes Floor(62.5)/10 = 6.2.
            Dim coef As Decimal = CType(Math.Pow(10, iDigits), Decimal)

            ' Math.Floor rounds toward negative infinity, so negative input would move away from
            ' zero; setXsd calls this only with positive values.
            Return Math.Floor(dValue * coef) / coef
        Catch ex As Exception
            Throw New Exception("数値の端数処理にて例外エラー：" & ex.Message)
        End Try
    End Function
#End Region

#Region "汎用項目"
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            ' DBNull gives an empty string. A Nothing reference fails in ToString and also gives
            ' an empty string through the catch.
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' OverFlowDec defaults to 0, so DBNull, unparseable text and any exception all return 0 unless
    ''' a caller passes another fallback.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = Nothing) As Decimal
        Try
            Dim dValue As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            Else

                ' obj is converted to String implicitly before parsing, and the parse uses the
                ' current culture.
                If Decimal.TryParse(obj, dValue) Then
                    Return dValue
                Else
                    Return OverFlowDec
                End If

            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' DBNull, text that Integer.TryParse rejects, including values outside the Integer range, and
    ''' any exception all give 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim iValue As Integer = 0
            If IsDBNull(obj) Then
                Return 0
            Else

                If Integer.TryParse(obj, iValue) Then
                    Return iValue
                Else
                    Return 0
                End If

            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

#Region " ログファイル作成処理 "
    '************************************************************************************************************
    '機能 ：    エラーログ作成
    '          出力に関するエラーが発生した場合にエラーの詳細を記録するログファイルを作成する関数
    '特記事項： なし
    '引数     ： in  - ArrayList - エラー内容
    '　　　   :   in/out - String - 作成するファイル名(返り値)
    '返り値   :  なし
    '************************************************************************************************************

    Private Sub CreateErrLogFile(ByVal ErrList As ArrayList, ByRef ErrFileName As String)
        Dim writer As StreamWriter
        Dim filename As String
        Dim filePath As String
        Dim deskTopPath As String
        Try
            'ファイル名作成
            filename = reportName & "出力エラー" & Format(Now, "yyyyMMddHHmmss") & ".log"
            ' The file name combines the report name, "出力エラー" and a timestamp to the second. Two
            ' calls in the same second open the same file and, since the writer appends, add to
            ' it.
            deskTopPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            filePath = IO.Path.Combine(deskTopPath, filename)
            Dim cnt As Integer = 1
            ' Only the bare file name is returned, not the full path, because the user is told the
            ' file is on the desktop.
            ErrFileName = filename

            'フォルダ存在チェック
            If Not Directory.Exists(deskTopPath) Then
                '無い場合は作成
                Directory.CreateDirectory(deskTopPath)
            End If

            'StreamWriter作成
            writer = New StreamWriter(filePath, True _
                                      , System.Text.Encoding.GetEncoding("shift_jis"))

            'ファイル書込み
            writer.WriteLine(reportName & "の出力にて" & ErrList.Count & "件のエラーが検出されました" & ControlChars.CrLf)

            ' Messages are numbered from 1 in list order, each followed by a blank line.
            For Each ErrMsg As String In ErrList

                writer.WriteLine("■エラー内容" & cnt.ToString)
                writer.WriteLine(ErrMsg)
                writer.WriteLine("")
                cnt += 1

            Next

            ' StreamWriterClose
            writer.Close()
            ' Close flushes the Shift_JIS text to disk and releases the file before the caller
            ' shows its message.
            writer = Nothing

        Catch ex As Exception
            ' Any I/O failure is rethrown with a Japanese prefix and reaches setXsd's catch, which
            ' then returns False.
            Throw New Exception("ログファイル作成処理にて例外エラー：" & ex.Message)
        End Try

    End Sub

#End Region

End Class
