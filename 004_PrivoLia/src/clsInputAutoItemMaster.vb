' Converts the rows of the first table of a DataSet into in-memory CSV records, using a column
' mapping read from SET_ITEM_MASTER_MAP.xml, and passes them through clsInputProc. The order of
' calls is: choose the record ID, prepare InputProc, load the records, check them, convert them to
' a DataSet, insert, then commit or roll back. One history entry is written on success and another
' on failure. The caller gets the parent insert count, or the original exception after a rollback
' attempt and an error history entry.
Imports System.IO
Imports System.Xml
Imports WeldeVio
Imports IT2ShareInfo.ShareInfo
Imports GarleDex.Message
Imports IT2logger
Imports ZenmeRa
Imports TelteVik
Imports IT2History
Public Class clsInputAutoItemMaster

    Private strXmlDir As String
    Private DBEctl As ZenmeRa.clsDBEngineCtl
    Private strChainCode As String
    Private strUserCode As String
    Private log As clsLogger
    Private dateInsert As DateTime                                  ' 処理日付
    ''' <summary>
    ''' File name resolved against strXmlDir; its CSV_LENGTH value sizes each record, and its
    ''' MAPPING entries name a source column for each position.
    ''' </summary>
    Private ORDER2ITEMMASTER_MAP_FILE As String = "SET_ITEM_MASTER_MAP.xml"
    Public ErrMsg As String
    Private HistoryObj As clsRegistHistory
    Private strInputFile As String

    ''' <summary>
    ''' Only stores the arguments and stamps the current time; no file or database work happens
    ''' until setItemMaster.
    ''' </summary>
    Public Sub New(ByRef paraDBE As ZenmeRa.clsDBEngineCtl, ByVal paraChainCode As String, _
                       ByVal paraUserCode As String, ByVal paraXmlDir As String, ByRef paraHistoryObj As clsRegistHistory, ByVal paraInputFile As String)

        DBEctl = paraDBE
        log = New clsLogger()
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        dateInsert = Now
        HistoryObj = paraHistoryObj
        strInputFile = paraInputFile

    End Sub

    Public Function setItemMaster(ByRef OrderDetailDs As DataSet) As Integer

        Dim InputProc As clsInputProc
        Dim OrderDr() As DataRow
        ' "MTI" stays the record ID when GN_EnvDefinitMaintenance.xml cannot be read.
        Dim strRecID As String = "MTI"
        Dim OrderMapXml As clsGeneralXml
        Dim intCsvLength As Integer
        Dim i As Integer
        Dim MemPosition As Integer
        Dim arrString As ArrayList
        Dim stritemMaterData As String()
        Dim xmlGeneralClass As clsGeneralXml
        Dim mapDrAry() As DataRow


        Try
            InputProc = New clsInputProc(DBEctl, strChainCode, strUserCode, strXmlDir, strInputFile)
            arrString = New ArrayList

            '汎用定義ファイルからレコード種別を特定する
            xmlGeneralClass = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(strXmlDir, "GN_EnvDefinitMaintenance.xml"))

            If xmlGeneralClass.initReadXml() Then
                ' The comparison ignores case, so "true" or "True" selects "MIU"; any other value
                ' selects "MTI".
                If xmlGeneralClass.getValue("ITEM_AUTO_REC", "UP").ToUpper() = "TRUE" Then
                    strRecID = "MIU"
                Else
                    strRecID = "MTI"
                End If
            End If
            xmlGeneralClass = Nothing

            'InputProcクラスの初期化
            InputProc.setDataID(strRecID)
            ' These three calls prepare InputProc for the chosen record ID before any records are
            ' handed to it.
            InputProc.initInputDefineInfo(0, 0)
            InputProc.initData()

            OrderMapXml = New WeldeVio.clsGeneralXml(Path.Combine(strXmlDir, ORDER2ITEMMASTER_MAP_FILE))
            ' A missing or unreadable mapping file ends the run through the Catch below, with the
            ' reader's ERR_MSG as the message.
            If Not OrderMapXml.initReadXml() Then
                Throw New Exception(OrderMapXml.ERR_MSG)
            End If

            intCsvLength = OrderMapXml.getValue("CSV_LENGTH", False)
            OrderMapXml.getDataRowAry(mapDrAry, "MAPPING")

            OrderDr = OrderDetailDs.Tables(0).Select()

            For i = 0 To OrderDr.Length() - 1

                ' ReDim uses an upper bound, so CSV_LENGTH 10 gives slots 0 to 10. A new array is
                ' made for each row so the list entries stay independent, and slots with no
                ' mapping stay Nothing.
                ReDim stritemMaterData(intCsvLength)

                ' Keys "1" to Length-1 are looked up in MAPPING to get a source column name, and
                ' key n fills slot n-1. For example, four MAPPING rows fill slots 0, 1 and 2 from
                ' keys "1", "2" and "3".
                For MemPosition = 1 To mapDrAry.Length() - 1

                    ' A DBNull source value is stored as "" so the record never holds DBNull.
                    If IsDBNull(OrderDr(i).Item(OrderMapXml.getValue("MAPPING", MemPosition.ToString()))) Then
                        stritemMaterData(MemPosition - 1) = ""
                    Else
                        stritemMaterData(MemPosition - 1) = OrderDr(i).Item(OrderMapXml.getValue("MAPPING", MemPosition.ToString()))
                    End If

                Next

                arrString.Add(stritemMaterData)

            Next

            InputProc.setMemCSV(arrString)

            '入力チェック開始
            If Not InputProc.checkMemCsvInputData() Then
                ' Only the first collected error message is carried into the exception.
                Throw New Exception(CStr(InputProc.ErrAryLst.Item(0)))
            End If

            'dataset格納開始
            If Not InputProc.setMemCsv2DataSet Then
                Throw New Exception("格納データに不備があるため、格納に失敗しました")
            End If

            'データベースに格納開始
            Dim InsertResult As Integer
            InsertResult = InputProc.InsertDB()
            ' Results 0, 1 and 2 commit and any other result rolls back, all without throwing. For
            ' example, result 3 rolls back, still writes history at InputProc.Level and returns
            ' InsertParentCount.
            If InsertResult = 0 Then
                InputProc.InsertDBcommit()
            ElseIf InsertResult = 1 Or InsertResult = 2 Then
                InputProc.InsertDBcommit()
            Else
                InputProc.InsertDBRollBack()
            End If

            ' Results 1 and 2 get the duplicate-data remark at level 0; every other result uses
            ' the plain remark and InputProc.Level.
            If InsertResult = 1 Or InsertResult = 2 Then
                HistoryObj.registInOutHistoryNotDBE(0, 0, _
                                                         strRecID, _
                                                         OrderDr.Length, _
                                                         InputProc.InsertParentCount, _
                                                         InputProc.InsertChildCount, _
                                                         InputProc.UpdateParentCount, _
                                                         InputProc.UpdateChildCount, _
                                                         InputProc.ErrParentCount, _
                                                         InputProc.ErrChildCount, _
                                                         strInputFile, _
                                                         "自動商品マスタ登録時、重複登録データあり", 0)
            Else
                HistoryObj.registInOutHistoryNotDBE(0, 0, _
                                                         strRecID, _
                                                         OrderDr.Length, _
                                                         InputProc.InsertParentCount, _
                                                         InputProc.InsertChildCount, _
                                                         InputProc.UpdateParentCount, _
                                                         InputProc.UpdateChildCount, _
                                                         InputProc.ErrParentCount, _
                                                         InputProc.ErrChildCount, _
                                                         strInputFile, _
                                                         "自動商品マスタ登録", InputProc.Level)
            End If
            ' Only the parent insert count is returned; child, update and error counts appear only
            ' in the history entry.
            Return InputProc.InsertParentCount

        Catch ex As Exception
            ' The inner Try keeps a failure during rollback or history writing from replacing the
            ' original error. If clsInputProc was never created, the history is written with zero
            ' counts.
            Try
                ' No transaction is open before InsertDB, and the rollback then throws.
                Try
                    InputProc.InsertDBRollBack()
                Catch ex3 As Exception
                End Try
                ' Level 9 marks the failure entry. The row count is 0 when the exception came
                ' before OrderDr was filled.
                HistoryObj.registInOutHistoryNotDBE(0, 0, _
                                                         strRecID, _
                                                         If(OrderDr Is Nothing, 0, OrderDr.Length), _
                                                         If(InputProc Is Nothing, 0, InputProc.InsertParentCount), _
                                                         If(InputProc Is Nothing, 0, InputProc.InsertChildCount), _
                                                         If(InputProc Is Nothing, 0, InputProc.UpdateParentCount), _
                                                         If(InputProc Is Nothing, 0, InputProc.UpdateChildCount), _
                                                         If(InputProc Is Nothing, 0, InputProc.ErrParentCount), _
                                                         If(InputProc Is Nothing, 0, InputProc.ErrChildCount), _
                                                         strInputFile, _
                                                         "商品マスタ自動登録エラー:" + ex.Message, 9)
            Catch ex2 As Exception

            End Try
            Throw ex

        Finally
            ' Dropping the reference runs on both the success and failure paths.
            InputProc = Nothing
        End Try


    End Function

End Class
