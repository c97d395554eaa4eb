' Turns the rows of an order-detail dataset into in-memory CSV records and runs them through
' clsInputProc to register item master data automatically. An environment XML picks the data ID,
' and a map XML picks which dataset column fills each CSV field. The records then pass a
' must-check, conversion to a DataSet, the database insert, and a commit or rollback chosen by the
' insert result. Every outcome, failures included, is recorded through the clsRegistHistory object
' given to the constructor.
Imports WeldeVio
Imports WeldeVio.CommonLib
Imports IT2logger
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports ZenmeRa
Imports System.Xml
Imports IT2History

Public Class clsInputAutoItemMaster
    ''引数：メニュー番号
    ''戻り値：なし
    Private strXmlDir As String
    Private DBEctl As clsDBEngineCtl
    Private strChainCode As String
    Private strUserCode As String
    Private log As clsLogger
    Private dateInsert As DateTime
    Private ORDER2ITEMMASTER_MAP_FILE As String = "SET_ITEM_MASTER_MAP.xml"
    Public ErrMsg As String

    ''入出力履歴登録クラスオブジェクト変数
    Private HistoryObj As clsRegistHistory
    Private strInputFile As String

    ''' <summary>
    ''' Keeps the caller's DB engine and history object by reference; setItemMaster uses them for
    ''' the import and the history rows.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraXmlDir As String, ByRef paraHistoryObj As clsRegistHistory, ByVal paraInputFile As String)

        DBEctl = paraDBE
        log = New clsLogger()
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        dateInsert = Now()
        HistoryObj = paraHistoryObj
        strInputFile = paraInputFile

        Return
    End Sub
    ''' <summary>
    ''' Returns the number of parent rows inserted. On failure the exception reaches the caller
    ''' after the cleanup in Catch.
    ''' </summary>
    Public Function setItemMaster(ByRef OrderDetailDs As System.Data.DataSet) As Integer

        Dim InputDefineData As clsInputProc
        Dim DrAry As DataRow()
        Dim strDataID As String = "MTI"
        Try
            InputDefineData = New clsInputProc(DBEctl, strChainCode, strUserCode, strXmlDir, strInputFile)

            Dim i_GeneralXml As clsGeneralXml
            Dim i_MemCsv() As String
            Dim i_CSVLine As Integer
            Dim i_iCnt As Integer
            Dim i_MemList As New ArrayList
            Dim RTN As Integer   '// 処理結果

            ' MIU is chosen only when ITEM_AUTO_REC/UP reads TRUE in any letter case. A missing or
            ' unreadable environment file, or any other value, keeps MTI.
            Dim envGeneralXml As New clsGeneralXml(Path.Combine(strXmlDir, "GN_EnvDefinitMaintenance.xml"))
            If envGeneralXml.initReadXml = True Then
                If envGeneralXml.getValue("ITEM_AUTO_REC", "UP").ToUpper = "TRUE" Then
                    strDataID = "MIU"
                Else
                    strDataID = "MTI"
                End If
            End If
            envGeneralXml = Nothing

            ' strDataID is also the ID written to every history entry below, so the import and its
            ' history record always name the same data.
            Call InputDefineData.setDataID(strDataID)       '//処理対象データを設定
            Call InputDefineData.initInputDefineInfo(0, 0)  '//入力情報の初期化
            Call InputDefineData.initData()                 '//入力データ・エラー情報初期化

            '// マップファイルより、自動登録用商品マスタのCSVに対するマッピングルールを取得
            '// 発注情報の明細データをCSV形式に変換し
            '// 格納クラスに配置して、自動登録実施

            i_GeneralXml = New clsGeneralXml(Path.Combine(strXmlDir, ORDER2ITEMMASTER_MAP_FILE))
            ' A missing or malformed map file ends the run with the reader's error text before
            ' InsertDB is reached.
            If i_GeneralXml.initReadXml() = False Then
                Throw New Exception(i_GeneralXml.ERR_MSG)
            End If

            '//入力CSV１行長を取得
            i_CSVLine = CInt(i_GeneralXml.getValue("CSV_LENGTH", False))

            Dim i_MappingObj() As DataRow
            i_GeneralXml.getDataRowAry(i_MappingObj, "MAPPING")

            ' Select() with no filter returns every row of the first table.
            DrAry = OrderDetailDs.Tables(0).Select

            For i_RecCnt As Integer = 0 To DrAry.Length - 1

                ' ReDim gives CSV_LENGTH + 1 slots, because VB bounds are inclusive. A fresh array
                ' is needed for each record because i_MemList keeps a reference to it; reusing one
                ' array would make every entry show the last record.
                ReDim i_MemCsv(i_CSVLine)

                '//'入力項目数で格納クラス
                For i_iCnt = 1 To i_MappingObj.Length - 1

                    ' Mapping keys start at 1 and key k fills slot k-1, up to one less than the
                    ' MAPPING row count. With 4 mapping rows, keys 1 to 3 fill slots 0 to 2. Each
                    ' key's value names the dataset column to read, DBNull becomes an empty
                    ' string, and slots that are not reached stay Nothing.
                    If IsDBNull(DrAry(i_RecCnt).Item(CStr(i_GeneralXml.getValue("MAPPING", i_iCnt.ToString())))) Then
                        i_MemCsv(i_iCnt - 1) = ""	   '// null対応
                    Else
                        i_MemCsv(i_iCnt - 1) = CStr(DrAry(i_RecCnt).Item(CStr(i_GeneralXml.getValue("MAPPING", i_iCnt.ToString()))))
                    End If

                Next i_iCnt
                i_MemList.Add(i_MemCsv) '//格納クラス配置
            Next i_RecCnt


            '//格納クラスにセット
            InputDefineData.setMemCSV(i_MemList)


            '// mustチェックを実施
            If Not InputDefineData.checkMemCsvInputData Then
                ' Only the first collected error message is raised.
                Throw New Exception(CStr(InputDefineData.ErrAryLst(0)))
            End If

            '//格納クラスより読込、チェックを実行する(最大4000件)
            If Not InputDefineData.setMemCsv2DataSet Then
                Throw New Exception("格納データに不備があるため、格納に失敗しました")
            End If


            '//更新処理
            RTN = InputDefineData.InsertDB()

            ' Results 0, 1 and 2 all commit, and any other result rolls back. Results 1 and 2 are
            ' logged at level 0 as runs with duplicate data; every other result is logged with the
            ' import's own level, and the method still returns normally.
            If RTN = 0 Then
                Call InputDefineData.InsertDBcommit()

            ElseIf RTN = 1 Or RTN = 2 Then
                Call InputDefineData.InsertDBcommit()

            Else
                Call InputDefineData.InsertDBRollBack()
            End If

            If RTN = 1 Or RTN = 2 Then
                Call HistoryObj.registInOutHistoryNotDBE(0, 0, strDataID _
                                , CLng(DrAry.Length) _
                                , CLng(InputDefineData.InsertParentCount) _
                                , CLng(InputDefineData.InsertChildCount) _
                                , CLng(InputDefineData.UpdateParentCount) _
                                , CLng(InputDefineData.UpdateChildCount) _
                                , CLng(InputDefineData.ErrParentCount) _
                                , CLng(InputDefineData.ErrChildCount) _
                                , strInputFile, "自動商品マスタ登録時、重複登録データあり", 0)
            Else
                Call HistoryObj.registInOutHistoryNotDBE(0, 0, strDataID _
                                , CLng(DrAry.Length) _
                                , CLng(InputDefineData.InsertParentCount) _
                                , CLng(InputDefineData.InsertChildCount) _
                                , CLng(InputDefineData.UpdateParentCount) _
                                , CLng(InputDefineData.UpdateChildCount) _
                                , CLng(InputDefineData.ErrParentCount) _
                                , CLng(InputDefineData.ErrChildCount) _
                                , strInputFile, "自動商品マスタ登録", InputDefineData.Level)
            End If

            ' After a rollback this still returns the import's parent insert count rather than
            ' raising an error.
            Return InputDefineData.InsertParentCount

        Catch ex As Exception
            ' The inner Try swallows failures of the rollback or the history write, so the
            ' original error is the one rethrown. The history is written also when no transaction
            ' was open or InputDefineData was never created. Level 9 marks the run as failed.
            Try
                ' No transaction is open before InsertDB, and the rollback then throws.
                Try
                    If InputDefineData IsNot Nothing Then Call InputDefineData.InsertDBRollBack()
                Catch exRb As Exception
                End Try

                Call HistoryObj.registInOutHistoryNotDBE(0, 0, strDataID _
                        , CLng(If(DrAry Is Nothing, 0, DrAry.Length)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.InsertParentCount)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.InsertChildCount)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.UpdateParentCount)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.UpdateChildCount)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.ErrParentCount)) _
                        , CLng(If(InputDefineData Is Nothing, 0, InputDefineData.ErrChildCount)) _
                        , strInputFile, "商品マスタ自動登録エラー:" & ex.Message, 9)
            Catch exp As Exception

            End Try

            ' Rethrows the caught exception object itself, so the caller sees the original
            ' message.
            Throw ex
        Finally
            InputDefineData = Nothing

        End Try
    End Function

End Class
