Imports WeldeVio
Imports System.IO
Imports IT2ShareInfo.clsShareInfo

Public Class clsV7InputAutoItemMaster

    Private strXmlDir As String                 ' チェーンXML
    Private DBEctl As ZenmeRa.clsDBEngineCtl    ' DBエンジン
    Private strChainCode As String
    Private strUserCode As String
    Private log As IT2logger.clsLogger
    Private dateInsert As Date
    Private Const GN_SETFILE As String = "GN_SetupChain.xml"
    Private Const ORDER2ITEMMASTER_MAP_FILE As String = "SET_ITEM_MASTER_MAP.xml"
    Public ErrMsg As String
    Private HistoryObj As IT2History.clsRegistHistory
    Private strInputFile As String
    Private info As IT2ShareInfo.clsShareInfo

    Private Const t_ITEM_AUTO_REC As String = "ITEM_AUTO_REC"
    Private Const t_MAPPING As String = "MAPPING"
    Private Const c_CSV_LENGTH As String = "CSV_LENGTH"
    Private Const c_UP As String = "UP"
    Private Const c_INDEX As String = "INDEX"

    ''' <summary>
    ''' All collaborators come from the shared info object; HISTORY_OBJECT must be a
    ''' clsRegistHistory or the CType throws.
    ''' </summary>
    Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraInputFile As String)

        info = paraInfo
        DBEctl = info.DBECTL
        log = New IT2logger.clsLogger()
        strChainCode = info.CHAIN_CODE
        strUserCode = info.USER_CODE
        strXmlDir = info.DIR_CHAIN_XML
        dateInsert = Now
        HistoryObj = CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory)                                                            ' 輸入履歴オブジェクト
        strInputFile = paraInputFile

    End Sub

    Public Function setItemMaster(ByRef OrderListDs As DataSet, ByRef OrderDetailDs As DataSet) As Integer
        Dim vInput As clsV7InputProc
        Dim dr() As DataRow
        ' This default holds when the setup file cannot be read.
        Dim DataID As String = "MTI"

        Try
            vInput = New clsV7InputProc(info)
            Dim GenericXML As clsGeneralXml
            Dim GenericXML2 As clsGeneralXml
            Dim csvLen As Integer   ' CSVの長さ
            Dim fld() As String
            Dim csvAry As System.Collections.ArrayList
            csvAry = New System.Collections.ArrayList
            GenericXML = New clsGeneralXml(IO.Path.Combine(strXmlDir, GN_SETFILE))
            If GenericXML.initReadXml Then
                ' Only the value TRUE in any letter case picks MIU: "true" gives MIU, "1" gives
                ' MTI.
                If GenericXML.getValue(t_ITEM_AUTO_REC, c_UP).ToUpper = "TRUE" Then
                    DataID = "MIU"
                Else
                    DataID = "MTI"
                End If
            End If
            GenericXML = Nothing

            vInput.setDataID(DataID)
            vInput.setInputFilePath(strInputFile)
            vInput.initInputDefineInfo(0, 0)
            vInput.initData()
            GenericXML2 = New clsGeneralXml(IO.Path.Combine(strXmlDir, ORDER2ITEMMASTER_MAP_FILE))     ' オーダー XMLクラスの初期化
            ' Unlike the setup file, the mapping file is required; an unreadable file stops the
            ' run with its ERR_MSG.
            If (GenericXML2.initReadXml() = False) Then
                Throw New Exception(GenericXML2.ERR_MSG)
            End If
            ' New String(csvLen) {} takes an upper bound, hence the minus one: CSV_LENGTH 30 gives
            ' csvLen 29 and arrays of 30 fields, indices 0 to 29.
            csvLen = CType(GenericXML2.getValue(c_CSV_LENGTH, False), Integer) - 1

            Dim csvField() As DataRow = Nothing
            ' csvField is used only for its count; mapping entry j is read by the key j.ToString
            ' and fills fld(j - 1), so entries are keyed 1 to n and n must not exceed CSV_LENGTH.
            GenericXML2.getDataRowAry(csvField, t_MAPPING)
            dr = OrderDetailDs.Tables(0).Select("")
            ' 必要データの取得とCSVの生成
            Dim intRec As Integer = 0
            For i As Integer = 0 To dr.Length - 1
                ' A fresh array per row; positions no mapping fills, or whose column is in neither
                ' table, stay Nothing.
                fld = New String(csvLen) {}
                For j As Integer = 1 To csvField.Length
                    Dim chainName As String = GenericXML2.getValue(t_MAPPING, j.ToString)               ' 変換後の列名を取得
                    ' The detail table is searched first, so a column name present in both tables
                    ' is taken from the detail row.
                    If OrderDetailDs.Tables(0).Columns.Contains(chainName) Then
                        If IsDBNull(dr(i).Item(chainName)) Then
                            fld(j - 1) = ""
                        Else
                            fld(j - 1) = CType(dr(i).Item(chainName), String)
                        End If
                    Else
                        If OrderListDs.Tables(0).Columns.Contains(chainName) Then
                            ' INDEX key 0 names the order-list column and key 1 the detail column
                            ' holding its value. Example: with list column K and detail column D,
                            ' a detail row with D = 15 selects list rows where K = '15' and uses
                            ' the first match; no match or a null gives an empty field.
                            Dim keyFld As String = GenericXML2.getValue(c_INDEX, "0")
                            Dim DetailFld As String = GenericXML2.getValue(c_INDEX, "1")                    ' データ挿入先フィールド名
                            Dim keyAry As String = If(IsDBNull(dr(i).Item(DetailFld)), "", CType(dr(i).Item(DetailFld), String))
                            Dim findR() As DataRow = OrderListDs.Tables(0).Select(keyFld + " = '" + keyAry + "'")
                            If findR.Length = 0 OrElse IsDBNull(findR(0).Item(chainName)) Then
                                fld(j - 1) = ""
                            Else
                                fld(j - 1) = CType(findR(0).Item(chainName), String)
                            End If
                        End If
                    End If
                Next
                csvAry.Add(fld)
            Next

            vInput.setMemCSV(csvAry)
            ' Only the first collected error message is raised.
            If vInput.checkMemCsvInputData = False Then
                Throw New Exception(CType(vInput.ErrAryLst(0), String))
            End If
            If vInput.setMemCsv2DataSet = False Then
                Throw New Exception("格納データに不備があるため、格納に失敗しました")
            End If
            ' InsertDB results 0, 1 and 2 are committed and any other value rolled back; 1 and 2
            ' also produce the history entry noting duplicate registrations, with level 0 instead
            ' of vInput.Level.
            vInput.DBTransaction()
            Dim ret As Integer = vInput.InsertDB
            If ret = 0 Then
                vInput.DBCommit()
            ElseIf ret = 1 Or ret = 2 Then
                vInput.DBCommit()
            Else
                vInput.DBRollBack()
            End If
            If ret = 1 Or ret = 2 Then
                HistoryObj.registInOutHistoryNotDBE(0,
                                                    0,
                                                    DataID,
                                                    CType(dr.Length, Long),
                                                    vInput.InsertParentCount,
                                                    vInput.InsertChildCount,
                                                    vInput.UpdateParentCount,
                                                    vInput.UpdateChildCount,
                                                    vInput.ErrParentCount,
                                                    vInput.ErrChildCount,
                                                    strInputFile,
                                                    "自動商品マスタ登録時、重複登録データあり",
                                                    0)
            Else
                HistoryObj.registInOutHistoryNotDBE(0,
                                                    0,
                                                    DataID,
                                                    CType(dr.Length, Long),
                                                    vInput.InsertParentCount,
                                                    vInput.InsertChildCount,
                                                    vInput.UpdateParentCount,
                                                    vInput.UpdateChildCount,
                                                    vInput.ErrParentCount,
                                                    vInput.ErrChildCount,
                                                    strInputFile,
                                                    "自動商品マスタ登録",
                                                    vInput.Level)
            End If
            ' The return counts inserted parent rows only; updated and failed rows appear only in
            ' the history entry.
            Return (vInput.InsertParentCount)
        Catch ex As Exception
            ' If vInput is still Nothing because the failure came early, this throws and the
            ' history entry is skipped. The original exception is still rethrown.
            Try
                ' No transaction is open before DBTransaction, and the rollback then throws.
                Try
                    ' Rollback errors are ignored so the history entry is still attempted.
                    vInput.DBRollBack()
                Catch exr As Exception
                End Try
                ' The failure entry uses level 9 and the exception text, and records 0 rows when
                ' dr was never filled.
                HistoryObj.registInOutHistoryNotDBE(0,
                                                    0,
                                                    DataID,
                                                    CType(If(dr Is Nothing, 0, dr.Length), Long),
                                                    vInput.InsertParentCount,
                                                    vInput.InsertChildCount,
                                                    vInput.UpdateParentCount,
                                                    vInput.UpdateChildCount,
                                                    vInput.ErrParentCount,
                                                    vInput.ErrChildCount,
                                                    strInputFile,
                                                    "商品マスタ自動登録エラー:" + ex.Message,
                                                    9)

            Catch exp As Exception
            Finally
            End Try
            ' The same exception object reaches the caller, with its original message.
            Throw ex

        Finally
            vInput = Nothing
        End Try
    End Function
End Class
