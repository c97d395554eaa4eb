' Turns order detail rows into item-master records and registers them through clsV7InputProc,
' recording the outcome in the history log. setItemMaster reads the chain setup XML to choose the
' data ID. A mapping XML's numbered MAPPING entries name the source column for each CSV position.
' Each value comes from the detail row or, failing that, from the order-list row whose key
' matches. The built rows go to clsV7InputProc as an in-memory CSV, which is checked, loaded into
' its dataset and inserted inside a transaction.
Imports System.IO
Imports WeldeVio
Imports WeldeVio.clsCommonFunc
Imports TelteVik.clsFileRegist
Imports ZenmeRa.clsDBEngineCtl
Imports ZenmeRa.clsBaseEngine
Imports IT2History.clsRegistHistory
Imports System.Data.OleDb

''' <summary>
''' 新V7標準入力処理クラス(TelWin専用)・自動商品マスタ取込み
''' </summary>
Public Class clsV7InputAutoItemMaster

    Private strXmlDir As String
    Private DBEctl As ZenmeRa.clsDBEngineCtl

    Private strChainCode As String
    Private strUserCode As String
    Private log As IT2logger.clsLogger

    '送信日時
    Private dateInsert As Date

    Private Const GN_SETFILE As String = "GN_SetupChain.xml"
    Private Const ORDER2ITEMMASTER_MAP_FILE As String = "SET_ITEM_MASTER_MAP.xml"

    Public ErrMsg As String                'HISTORY書込み用

    Private HistoryObj As IT2History.clsRegistHistory
    Private strInputFile As String
    Private info As IT2ShareInfo.clsShareInfo

    Private Const t_ITEM_AUTO_REC As String = "ITEM_AUTO_REC"
    Private Const t_MAPPING As String = "MAPPING"
    Private Const c_CSV_LENGTH As String = "CSV_LENGTH"
    Private Const c_UP As String = "UP"
    Private Const c_INDEX As String = "INDEX"


    ''' <summary>
    ''' Settings come from the shared info object: the DB controller, chain and user codes, XML
    ''' folder and history object, plus the input file name recorded in history.
    ''' </summary>
    Public Sub New( _
                    ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraInputFile As String)

        info = paraInfo
        DBEctl = info.DBECTL
        log = New IT2logger.clsLogger
        strChainCode = info.CHAIN_CODE

        strUserCode = info.USER_CODE
        strXmlDir = info.DIR_CHAIN_XML
        dateInsert = Now()

        HistoryObj = info.HISTORY_OBJECT

        strInputFile = paraInputFile
    End Sub

    Public Function setItemMaster(ByRef OrderListDs As DataSet, ByRef OrderDetailDs As DataSet) As Integer

        Dim proc As clsV7InputProc
        Dim OrderDetailAry() As DataRow
        Dim PDM_ID As String = "MTI"


        Try
            proc = New clsV7InputProc(info)

            Dim gnsetchain As New clsGeneralXml(IO.Path.Combine(strXmlDir, GN_SETFILE))

            Dim FieldCD As String
            Dim Mapcsv As clsGeneralXml
            Dim OneFieldAry() As String
            Dim f_Num As Integer

            Dim MemCSV As New ArrayList

            Dim MaxCol As Integer

            ' If the setup file cannot be read, or UP under ITEM_AUTO_REC is anything other than
            ' true in any letter case, the data ID stays MTI; only a true value selects MIU.
            If gnsetchain.initReadXml() Then
                If gnsetchain.getValue(t_ITEM_AUTO_REC, c_UP).ToUpper = "TRUE" Then
                    PDM_ID = "MIU"
                Else
                    PDM_ID = "MTI"
                End If
            End If

            gnsetchain = Nothing

            proc.setDataID(PDM_ID)
            proc.setInputFilePath(strInputFile)
            proc.initInputDefineInfo(0, 0)
            proc.initData()

            Mapcsv = New clsGeneralXml(IO.Path.Combine(strXmlDir, ORDER2ITEMMASTER_MAP_FILE))

            If Not Mapcsv.initReadXml Then
                Throw New Exception(Mapcsv.ERR_MSG)
            End If

            ' MaxCol is the last array index, so CSV_LENGTH 40 gives elements 0 to 39; a slot that
            ' no mapping fills stays Nothing.
            MaxCol = CInt(Mapcsv.getValue(c_CSV_LENGTH, False)) - 1

            ' Only the number of MAPPING rows is used here; entry j is then read by key j and
            ' written to position j - 1, so key 1 fills element 0, and more entries than
            ' CSV_LENGTH run past the array.
            Dim MappingElement(-1) As DataRow
            Mapcsv.getDataRowAry(MappingElement, t_MAPPING)

            OrderDetailAry = OrderDetailDs.Tables(0).Select("")

            For f_Num = 0 To OrderDetailAry.Length - 1

                ReDim OneFieldAry(MaxCol)

                For j As Integer = 1 To MappingElement.Length
                    FieldCD = Mapcsv.getValue(t_MAPPING, j.ToString)

                    ' A column present in the detail table wins over a same-named column in the
                    ' order list; DBNull becomes an empty string, and other values are converted
                    ' to String on assignment.
                    If OrderDetailDs.Tables(0).Columns.Contains(FieldCD) Then
                        If IsDBNull(OrderDetailAry(f_Num)(FieldCD)) Then
                            OneFieldAry(j - 1) = ""
                        Else
                            OneFieldAry(j - 1) = OrderDetailAry(f_Num)(FieldCD)
                        End If
                    ElseIf OrderListDs.Tables(0).Columns.Contains(FieldCD) Then

                        ' INDEX entries 0 and 1 name the order-list key column and the matching
                        ' detail column. The detail value, with quotes doubled, is matched as a
                        ' quoted literal. The first matching list row supplies the field, or an
                        ' empty string is used when none matches or the value is null.
                        Dim strMasterKey As String = Mapcsv.getValue(c_INDEX, "0")
                        Dim strDetailKey As String = Mapcsv.getValue(c_INDEX, "1")
                        Dim strKeyVal As String = If(IsDBNull(OrderDetailAry(f_Num)(strDetailKey)), "", OrderDetailAry(f_Num)(strDetailKey))

                        Dim OrderListRows As DataRow()

                        OrderListRows = OrderListDs.Tables(0).Select(strMasterKey + " = '" + Replace(strKeyVal, "'", "''") + "'")
                        If OrderListRows.Length = 0 OrElse IsDBNull(OrderListRows(0)(FieldCD)) Then
                            OneFieldAry(j - 1) = ""
                        Else
                            OneFieldAry(j - 1) = OrderListRows(0)(FieldCD)
                        End If
                    End If
                Next
                MemCSV.Add(OneFieldAry)
            Next

            proc.setMemCSV(MemCSV)

            ' A failed check reports only the first message in ErrAryLst.
            If Not proc.checkMemCsvInputData Then
                Throw New Exception(proc.ErrAryLst(0))
            End If
            If Not proc.setMemCsv2DataSet Then
                Throw New Exception("格納データに不備があるため、格納に失敗しました")
            End If

            proc.DBTransaction()

            ' Results 1 and 2 are committed like 0 but logged with level 0 as carrying duplicate
            ' data; any other result rolls back, is still logged with proc.Level, and the method
            ' still returns InsertParentCount.
            Dim rtn As Integer = proc.InsertDB()
            If rtn = 0 Then
                proc.DBCommit()
            ElseIf rtn = 1 Or rtn = 2 Then
                proc.DBCommit()
            Else
                proc.DBRollBack()
            End If

            If rtn = 1 Or rtn = 2 Then
                HistoryObj.registInOutHistoryNotDBE(0, 0, PDM_ID, OrderDetailAry.Length, _
                                          proc.InsertParentCount, proc.InsertChildCount, _
                                          proc.UpdateParentCount, proc.UpdateChildCount, proc.ErrParentCount, proc.ErrChildCount, _
                                          strInputFile, "自動商品マスタ登録時、重複登録データあり", 0)
            Else
                HistoryObj.registInOutHistoryNotDBE(0, 0, PDM_ID, OrderDetailAry.Length, _
                                          proc.InsertParentCount, proc.InsertChildCount, _
                                          proc.UpdateParentCount, proc.UpdateChildCount, proc.ErrParentCount, proc.ErrChildCount, _
                                          strInputFile, "自動商品マスタ登録", proc.Level)
            End If

            Return proc.InsertParentCount


        Catch ex As Exception
            ' Rollback and history logging are each wrapped, so a failure there, including proc
            ' never having been created, does not hide the original exception. That exception is
            ' rethrown after an entry with level 9 is recorded.
            Try
                proc.DBRollBack()
            Catch ex1 As Exception
            End Try
            Try
                HistoryObj.registInOutHistoryNotDBE(0, 0, PDM_ID, If(OrderDetailAry Is Nothing, 0, OrderDetailAry.Length), _
                                                    proc.InsertParentCount, proc.InsertChildCount, _
                                                    proc.UpdateParentCount, proc.UpdateChildCount, proc.ErrParentCount, proc.ErrChildCount, _
                                                    strInputFile, "商品マスタ自動登録エラー:" & ex.Message, 9)
            Catch ex1 As Exception
            End Try
            Throw ex
        Finally
            proc = Nothing
        End Try

    End Function
End Class
