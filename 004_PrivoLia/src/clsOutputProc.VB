Imports System.IO

Public Class clsOutputProc


    Private oxml As clsOutputXml
    Private OutColumns() As System.Data.DataRow
    Private OutCSVSplit() As String
    Private ChainCode As String
    Private UserCode As String
    Private strXmlDir As String
    Private strDataID As String
    Private DataOnlineFlg As Integer
    Private XmlDefaultFile As String
    Private XmlUserFile As String
    Private XmlUserFixedFile As String
    Private blnHistoryRecFlg As Boolean = False
    Private HistoryObj As IT2History.clsRegistHistory
    Private Const c_DataID_PriceTag As String = "PTB"
    Private Const c_DataID_PricePts As String = "PTS"
    '
    ' パラメータなし
    ' 
    '
    Public Sub New(ByVal paraChainCode As String, _
                     ByVal paraUserCode As String, _
                     ByVal paraXmlDir As String)
        ChainCode = paraChainCode
        UserCode = paraUserCode
        strXmlDir = paraXmlDir
    End Sub


    '
    ' パラメータあり　履歴処理で用いる
    ' 
    '
    Public Sub New(ByVal paraChainCode As String, _
                     ByVal paraUserCode As String, _
                     ByVal paraXmlDir As String, _
                     ByRef parahistoryObj As IT2History.clsRegistHistory)
        ChainCode = paraChainCode
        UserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = parahistoryObj
        blnHistoryRecFlg = True
    End Sub

    ' 
    ' 出力処理の初期化
    ' 
    ' 
    Public Function initOutputProc(ByVal paraDataID As String, _
                                    ByVal ProcType As Integer, _
                                    ByVal DataType As Integer) As Boolean
        Dim DRow As System.Data.DataRow
        Try
            'データＩＤを設定する
            strDataID = paraDataID
            '出力<-->入力定義ファイルよりＩＮ定義データ行を取得する

            Dim InOutXml As New clsInOutXml

            InOutXml.initReadXml(strXmlDir)
            InOutXml.getInOutDefineDr(DRow, strDataID, ProcType, 2)

            If IsNothing(DRow) = True Or IsDBNull(DRow) = True Then
                'データ未定義エラー
                Return False
            End If

            '初期定義ファイルを設定
            XmlDefaultFile = InOutXml.getDataDefFile(DRow)
            XmlUserFile = InOutXml.getDataUsrFile(DRow)
            XmlUserFixedFile = InOutXml.getDataUsrFixFile(DRow)
            'COPS追加機能によりデータパスの変更（３品目日付け配信・データダウンロードについて）
            '特定のデータにおいて変更対象。
            '変更対象なら・・・
            Select Case strDataID
                Case "DAI", _
                     "DAS", _
                     "DSS"


                    XmlDefaultFile = IO.Path.Combine(strXmlDir, XmlDefaultFile)
                    XmlUserFile = XmlDefaultFile
                    XmlUserFixedFile = XmlDefaultFile
                Case Else
                    ''対象でないなら、データパスの変更(こっちはOKだから仮としてそのままにしておく)
                    XmlDefaultFile = IO.Path.Combine(strXmlDir, XmlDefaultFile)
                    XmlUserFile = IO.Path.Combine(strXmlDir, XmlUserFile)
                    XmlUserFixedFile = IO.Path.Combine(strXmlDir, XmlUserFixedFile)


            End Select
            DataOnlineFlg = DataType

            '２８．１２．１８　修正　初期化時にユーザファイルのみ読み取れたら完了としている
            ' 場合、項目数が正常にセットできない。
            'オンラインデータダウンロード
            Select Case DataType
                Case 0
                    '出力処理の初期定義ファイルを読込む
                    oxml = New clsOutputXml(XmlDefaultFile)
                    If oxml.initOutputXml() = False Then
                        Return False
                    End If

                Case 1
                    '出力処理のユーザー定義ファイルを読込む
                    If File.Exists(XmlUserFile) = False Then
                        File.Copy(XmlDefaultFile, XmlUserFile)
                    End If

                    oxml = New clsOutputXml(XmlUserFile)

                    If oxml.initOutputXml() = False Then
                        oxml = New clsOutputXml(XmlDefaultFile)
                        If oxml.initOutputXml() = False Then
                            Return False
                        End If

                    End If

                Case 2
                    'Pricetagはデータ読込時、読込AREAからの削除項目の判定が必要な為変更
                    If File.Exists(XmlUserFixedFile) = False Then
                        File.Copy(XmlDefaultFile, XmlUserFixedFile)
                    End If

                    oxml = New clsOutputXml(XmlUserFixedFile)
                    oxml.initOutputXml()

                    'Pricetagはデータ読込時、読込AREAからの削除項目の判定が必要な為変更
                    If Not (strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts) Then
                        oxml = New clsOutputXml(XmlDefaultFile)
                        If oxml.initOutputXml() = False Then
                            Return False
                        End If
                    End If

            End Select

            '項目定義情報をテーブルにて取得する
            If oxml.getColumnDataRowArray(OutColumns) = False Then
                Throw New Exception("入力定義ファイルに不備があります。データ項目定義エラー")
            End If

            ReDim OutCSVSplit(0 To oxml.getCsvInfoLength)

        Catch ex As Exception
            Throw New Exception("データ出力初期化処理:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return True

    End Function

    Public Function OutputDS2FIX(ByRef outDs As DataSet, ByVal strFIXFilePath As String, Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        Dim fs As StreamWriter = Nothing
        Try
            If IsNothing(outDs) = True Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            Dim intPrintSeq As Integer
            Dim intOutputExistsFlg As Integer
            Dim intItemSeqNo As Integer
            Dim lonOutputCnt As Long = 0
            Dim strExecResult As String
            Dim DB2STR As New WeldeVio.ClsFuncDataSet

            If strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts Then
                ReDim OutCSVSplit(0 To 999)
            End If

            Dim strFIXTmpFilePath As String = strFIXFilePath & ".tmp"
            fs = New StreamWriter(strFIXTmpFilePath, AddWriteFlg, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim outDr() As System.Data.DataRow = outDs.Tables(0).Select()

            For rc As Integer = 0 To outDr.Length - 1

                For colidx As Integer = 0 To OutColumns.Length - 1
                    '出力対象データチェック

                    intOutputExistsFlg = oxml.getUserUsed(OutColumns(colidx))
                    If strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts Then

                        intItemSeqNo = oxml.getUserNoSet(OutColumns(colidx))
                        If intItemSeqNo = 1 Then
                            Continue For
                        End If
                    End If

                    If intOutputExistsFlg <> 0 Then
                        'CSV出力イメージデータ順序を判定
                        intPrintSeq = oxml.getCSVno(OutColumns(colidx))

                        '出力情報区分をチェック
                        Select Case oxml.getOutputType(OutColumns(colidx))
                            Case 0

                                strExecResult = DB2STR.DB2String(outDr(rc)(DB2STR.DB2String(oxml.getOutputDBColumn(OutColumns(colidx)))))

                            Case 1
                                strExecResult = oxml.getFixedValue(OutColumns(colidx))

                            Case 2
                                strExecResult = Now

                        End Select

                        '項目サイズ　データ型に応じて、文字列を編集する
                        Select Case oxml.getItemAttribute(OutColumns(colidx))
                            Case 0
                                strExecResult = String.Concat("""", strExecResult, """")

                            Case 1


                            Case 9
                                If strExecResult = "0" Then
                                    strExecResult = ""
                                Else

                                End If

                        End Select

                        OutCSVSplit(intPrintSeq) = strExecResult
                    End If
                Next
                fs.WriteLine(procSplit2CSV(OutCSVSplit))

                '出力件数ＩＮＣ
                lonOutputCnt = lonOutputCnt + 1

            Next

            fs.Close()
            fs = Nothing
            outDr = Nothing

            Dim OutFile As New clsFixConv(strFIXTmpFilePath, XmlUserFixedFile, ChainCode, strXmlDir)
            Dim RetVal As Boolean = False
            RetVal = OutFile.Csv2Fix(strFIXFilePath)
            If RetVal = False Then
                Try
                    File.Delete(strFIXFilePath)

                Catch ex As Exception

                End Try
                Throw New Exception(OutFile.ERR_MSG)
            End If

            OutFile = Nothing
            File.Delete(strFIXTmpFilePath)
            '履歴オブジェクトがセットされていたら、履歴出力を行なう
            If blnHistoryRecFlg = True Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, lonOutputCnt, strFIXFilePath, "正常終了", 0)
                Catch Ex As Exception
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If
            Return RetVal
        Catch ex As Exception
            Throw New Exception("データ出力固定長処理:" & ex.Message() & vbCrLf & ex.StackTrace)
        Finally
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Function


    Public Function OutputDS2CSV(ByRef outDs As DataSet, ByVal strCSVFilePath As String, Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        Dim fs As StreamWriter = Nothing
        Try
            If IsNothing(outDs) = True Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            Dim intPrintSeq As Integer
            Dim intOutputExistsFlg As Integer
            Dim lonOutputCnt As Long = 0
            Dim strExecResult As String
            Dim DB2STR As New WeldeVio.ClsFuncDataSet

            fs = New StreamWriter(strCSVFilePath, AddWriteFlg, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim outDr() As System.Data.DataRow = outDs.Tables(0).Select()

            For rc As Integer = 0 To outDr.Length - 1

                For colidx As Integer = 0 To OutColumns.Length - 1
                    '出力対象データチェック

                    intOutputExistsFlg = oxml.getUserUsed(OutColumns(colidx))

                    If intOutputExistsFlg <> 0 Then
                        'CSV出力イメージデータ順序を判定
                        intPrintSeq = oxml.getCSVno(OutColumns(colidx))

                        '出力情報区分をチェック
                        Select Case oxml.getOutputType(OutColumns(colidx))
                            Case 0

                                strExecResult = DB2STR.DB2String(outDr(rc)(DB2STR.DB2String(oxml.getOutputDBColumn(OutColumns(colidx)))))

                            Case 1
                                strExecResult = oxml.getFixedValue(OutColumns(colidx))

                            Case 2
                                strExecResult = Now

                        End Select

                        '項目サイズ　データ型に応じて、文字列を編集する
                        Select Case oxml.getItemAttribute(OutColumns(colidx))
                            Case 0
                                If strExecResult <> String.Empty Then
                                    If (strExecResult.Length) = 8 Then
                                        If oxml.getBMSDateType(OutColumns(colidx)) = True Then
                                            strExecResult = Mid(strExecResult, 1, 4) & "-" & Mid(strExecResult, 5, 2) & "-" & Mid(strExecResult, 7, 2)
                                        End If
                                    End If
                                End If

                                strExecResult = String.Concat("""", strExecResult, """")

                            Case 1


                            Case 9
                                If strExecResult = "0" Then
                                    strExecResult = ""
                                Else

                                End If

                        End Select

                        OutCSVSplit(intPrintSeq) = strExecResult
                    End If
                Next
                fs.WriteLine(procSplit2CSV(OutCSVSplit))

                '出力件数ＩＮＣ
                lonOutputCnt = lonOutputCnt + 1

            Next

            fs.Close()

            '履歴オブジェクトがセットされていたら、履歴出力を行なう
            If blnHistoryRecFlg = True Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, lonOutputCnt, strCSVFilePath, "正常終了", 0)
                Catch Ex As Exception
                    MsgBox(Ex.Message & vbCrLf & Ex.StackTrace)
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If


            Return True

        Catch ex As Exception
            Throw New Exception("データ出力CSV処理:" & ex.Message() & vbCrLf & ex.StackTrace)
        Finally
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Function
    'ケース・パック用特殊ＣＳＶ出力
    Public Function OutputDS2CSVforCK(ByRef outDs As DataSet, ByVal strCSVFilePath As String, Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        Dim fs As StreamWriter = Nothing
        Try
            If IsNothing(outDs) = True Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            Dim intPrintSeq As Integer
            Dim intOutputExistsFlg As Integer
            Dim lonOutputCnt As Long = 0
            Dim strExecResult As String
            Dim DB2STR As New WeldeVio.ClsFuncDataSet

            fs = New StreamWriter(strCSVFilePath, AddWriteFlg, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim outDr() As System.Data.DataRow = outDs.Tables(0).Select()
            Dim numberInput As String


            For rc As Integer = 0 To outDr.Length - 1

                For colidx As Integer = 0 To OutColumns.Length - 1
                    '出力対象データチェック

                    intOutputExistsFlg = oxml.getUserUsed(OutColumns(colidx))

                    If intOutputExistsFlg <> 0 Then
                        'CSV出力イメージデータ順序を判定
                        intPrintSeq = oxml.getCSVno(OutColumns(colidx))

                        '出力情報区分をチェック
                        Select Case oxml.getOutputType(OutColumns(colidx))
                            Case 0

                                strExecResult = DB2STR.DB2String(outDr(rc)(DB2STR.DB2String(oxml.getOutputDBColumn(OutColumns(colidx)))))

                            Case 1
                                strExecResult = oxml.getFixedValue(OutColumns(colidx))

                            Case 2
                                strExecResult = Now

                        End Select

                        '項目サイズ　データ型に応じて、文字列を編集する
                        Select Case oxml.getItemAttribute(OutColumns(colidx))
                            Case 0
                                '欠品マスタ以外はさわらない
                                If oxml.getItemLength(OutColumns(colidx)) > 0 Then
                                    '文字列に半角のものがあるかどうか
                                    Dim Wide As String = StrConv(strExecResult, VbStrConv.Wide)
                                    'まずヌルのとき
                                    If strExecResult = "" Then
                                        '半角のセットとなる空文字でセット
                                        strExecResult = strExecResult.PadRight(oxml.getItemLength(OutColumns(colidx)))
                                    ElseIf Wide = strExecResult Then
                                        '空か全角のとき
                                        strExecResult = strExecResult.PadRight(oxml.getItemLength(OutColumns(colidx)), "　"c)
                                    Else
                                        'それ以外のときは、半角のセットとなる空文字でセット
                                        strExecResult = strExecResult.PadRight(oxml.getItemLength(OutColumns(colidx)))
                                    End If
                                End If

                            Case 1


                            Case 9
                                If strExecResult = "0" Then
                                    strExecResult = ""
                                Else

                                End If
                            Case 20
                                'ＣＳＶ用の全角スペース
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "　"
                                End If
                                '項目の長さに応じて、昼禰加工を行う。
                                strExecResult = strExecResult.PadRight(oxml.getItemLength(OutColumns(colidx)), "　"c)

                            Case 21
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                Else
                                    numberInput = strExecResult.Substring(0, 1)
                                    If IsNumeric(strExecResult) Then
                                        '全角数字の可能性をつぶす。
                                        strExecResult = Format(CDbl(strExecResult), "0.00")
                                        strExecResult = strExecResult.Replace(".", "")
                                        If numberInput = "-" Then
                                            strExecResult = strExecResult.Replace(numberInput, "")
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                            strExecResult = String.Concat(numberInput, strExecResult)
                                        Else
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                        End If

                                    Else
                                        '項目の長さに応じて、昼禰加工を行う。
                                        strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")

                                    End If

                                End If
                            Case 22
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                Else
                                    numberInput = strExecResult.Substring(0, 1)
                                    If IsNumeric(strExecResult) Then
                                        '全角数字の可能性をつぶす。
                                        strExecResult = Format(CDbl(strExecResult), "0.00")
                                        strExecResult = strExecResult.Replace(".", "")
                                        If numberInput = "-" Then
                                            strExecResult = strExecResult.Replace(numberInput, "")
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                            strExecResult = String.Concat(numberInput, strExecResult)
                                        Else
                                            If CDbl(strExecResult) > 0 Then
                                                '項目の長さに応じて、昼禰加工を行う。
                                                strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                                strExecResult = String.Concat("+", strExecResult)
                                            Else
                                                '項目の長さに応じて、昼禰加工を行う。
                                                strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                            End If

                                        End If
                                    Else
                                        '項目の長さに応じて、昼禰加工を行う。
                                        strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")

                                    End If

                                End If


                            Case 23 '国内加工ケース入数
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "000"

                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "000"
                                Else
                                    If IsNumeric(strExecResult) Then
                                        '全角数字の可能性をつぶす。
                                        strExecResult = Format(CDbl(strExecResult), "0.00")
                                        strExecResult = strExecResult.Replace(".", "")
                                        '   H22.03.15 前ゼロなし扱い
                                    End If
                                End If

                            Case 24
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                Else
                                    numberInput = strExecResult.Substring(0, 1)
                                    If IsNumeric(strExecResult) Then
                                        If numberInput = "-" Then
                                            strExecResult = strExecResult.Replace(numberInput, "")
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                            strExecResult = String.Concat(numberInput, strExecResult)
                                        Else
                                            If CDbl(strExecResult) > 0 Then
                                                '項目の長さに応じて、昼禰加工を行う。
                                                strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                                strExecResult = String.Concat("+", strExecResult)
                                            Else
                                                '項目の長さに応じて、昼禰加工を行う。
                                                strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                            End If
                                        End If
                                    Else
                                        '項目の長さに応じて、昼禰加工を行う。
                                        strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                    End If


                                End If


                            Case 25 '数値＋付与無し
                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"
                                Else
                                    If IsNumeric(strExecResult) Then
                                        If CDbl(strExecResult) > 0 Then
                                            strExecResult = String.Concat("+", strExecResult)
                                        End If
                                    End If
                                End If

                            Case 26

                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                Else
                                    numberInput = strExecResult.Substring(0, 1)
                                    If IsNumeric(strExecResult) Then
                                        If numberInput = "-" Then
                                            strExecResult = strExecResult.Replace(numberInput, "")
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                            strExecResult = String.Concat(numberInput, strExecResult)
                                        Else
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                        End If

                                    Else
                                        '項目の長さに応じて、昼禰加工を行う。
                                        strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")

                                    End If

                                End If
                            Case 27

                                If strExecResult Is DBNull.Value Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                ElseIf strExecResult = String.Empty Then
                                    strExecResult = "0"

                                    '項目の長さに応じて、昼禰加工を行う。
                                    strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                Else
                                    numberInput = strExecResult.Substring(0, 1)
                                    If IsNumeric(strExecResult) Then
                                        '全角数字の可能性をつぶす。
                                        strExecResult = Format(CDbl(strExecResult), "0.000")
                                        strExecResult = strExecResult.Replace(".", "")
                                        If numberInput = "-" Then
                                            strExecResult = strExecResult.Replace(numberInput, "")
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)) - 1, "0")
                                            strExecResult = String.Concat(numberInput, strExecResult)
                                        Else
                                            '項目の長さに応じて、昼禰加工を行う。
                                            strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")
                                        End If

                                    Else
                                        '項目の長さに応じて、昼禰加工を行う。
                                        strExecResult = strExecResult.PadLeft(oxml.getItemLength(OutColumns(colidx)), "0")

                                    End If

                                End If
                        End Select

                        OutCSVSplit(intPrintSeq) = strExecResult
                    End If
                Next
                '出荷データの場合（出荷データは１レコード出力でデータ入力を使うため）
                If strDataID = "DEL" Then
                    '納品データと出荷データで使い分け(納品データ002の時は出荷)
                    If outDr(rc)("CKOL_DELV_FORM_CD") <> 1 Then
                        '出荷データは棚割り側に出力する。
                        For i As Integer = 31 To 49
                            OutCSVSplit(i) = String.Empty
                        Next
                        If OutCSVSplit(26).Trim = 0 Then
                            OutCSVSplit(26) = "  "
                        End If
                    Else
                        '納品データは納品側に出力する。
                        For i As Integer = 9 To 30
                            OutCSVSplit(i) = String.Empty
                        Next
                        If OutCSVSplit(46).Trim = 0 Then
                            OutCSVSplit(46) = "  "
                        End If
                    End If
                ElseIf strDataID = "INS" Then
                    If outDr(rc)("CKIS_DATA_TYPE") <> 1 Then

                        '全メンバーの場合(他はクリア)
                        For i As Integer = 19 To 26
                            OutCSVSplit(i) = String.Empty
                        Next
                        '母艦の場合(棚割は無視)
                    Else
                        For i As Integer = 9 To 18
                            OutCSVSplit(i) = String.Empty
                        Next
                    End If
                End If

                fs.WriteLine(procSplit2CSV(OutCSVSplit))
                '出力件数ＩＮＣ
                lonOutputCnt = lonOutputCnt + 1

            Next

            fs.Close()

            '履歴オブジェクトがセットされていたら、履歴出力を行なう
            If blnHistoryRecFlg = True Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, lonOutputCnt, strCSVFilePath, "正常終了", 0)
                Catch Ex As Exception
                    MsgBox(Ex.Message & vbCrLf & Ex.StackTrace)
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If


            Return True

        Catch ex As Exception
            Throw New Exception("データ出力CSV処理:" & ex.Message() & vbCrLf & ex.StackTrace)
        Finally
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Function

    '
    ' 配列をＣＳＶ文字列に編集する。
    ' 
    '
    Private Function procSplit2CSV(ByRef splitAry() As String, Optional ByVal strChar As String = ",") As String
        Dim CsvStr As String
        Try
            For i As Integer = 1 To splitAry.Length - 1
                If IsNothing(splitAry(i)) Then
                    CsvStr += ","
                Else
                    CsvStr = CsvStr + splitAry(i) + ","
                End If
            Next
            CsvStr = CsvStr.Substring(0, CsvStr.Length - 1)
            procSplit2CSV = CsvStr
        Catch ex As Exception
            procSplit2CSV = ""

        End Try

    End Function

End Class
