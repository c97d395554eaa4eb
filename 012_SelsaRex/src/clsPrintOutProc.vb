' Runs one report print job from start to finish. initPrint looks up the report ID in the system
' config XML and loads that report's definition through clsPrintXml. It then resolves the schema,
' layout and setting file paths and loads the code lists. A getDBdata overload runs the select
' named in the definition and keeps its where conditions in UpdateWhereHash. A setXsdDs method
' then fills printDs in the schema's shape, and startPrintOut previews or prints it; when printing
' happened and an update was asked for, PrintUpDate stamps the current time on the same rows. The
' order must be initPrint, getDBdata, a setXsdDs method, then startPrintOut, because each step
' reads fields set by the one before.
Imports IT2ShareInfo

Imports ZenmeRa
Imports WeldeVio
Imports CaldaLio
Imports System.IO

''' <summary>
''' Instances carry state between calls, and each Boolean method that returns False leaves its
''' reason in ERR_MSG instead of throwing.
''' </summary>
Public Class clsPrintOutProc

#Region "メンバー"
    Private strErrMsg As String
    Private intErrNo As Integer

    Private Const c_REPORT_ID As String = "REPORT_ID"
    ''' <summary>
    ''' Name of the table in the system config XML that holds one row per report, filtered by
    ''' REPORT_ID in initPrint.
    ''' </summary>
    Private Const c_REPORT As String = "REPORT"
    Private Const c_REPORT_NAME As String = "REPORT_NAME"
    ''' <summary>
    ''' Column of that table giving the report definition file name, which is resolved against
    ''' DIR_CHAIN_XML.
    ''' </summary>
    Private Const c_REPORT_SET_FILE As String = "REPORT_SET_FILE"

    ''' <summary>
    ''' These paths are filled by initPrint. Only strXsdFile and strRptFile are checked for
    ''' existence there; strSettingFile is passed to the print form unchecked.
    ''' </summary>
    Public strReportID As String
    Public strRptDefFile As String
    Public strXsdFile As String
    Public strRptFile As String
    Public strSettingFile As String

    ''' <summary>
    ''' initPrint resets this flag, and startPrintOut copies it from the print form's PrintOutFlg;
    ''' it decides whether PrintUpDate runs.
    ''' </summary>
    Public blnPrintOutFlg As Boolean = False
    Public PrintXml As clsPrintXml

    Private info As clsShareInfo
    ''' <summary>
    ''' Data handed to the print form. Each setXsdDs call replaces it, so rows from an earlier job
    ''' are not carried over.
    ''' </summary>
    Public printDs As DataSet
    Private DBDs As DataSet
    ''' <summary>
    ''' The same hash object that the last getDBdata call used as its where conditions, including
    ''' any user and chain code entries added there, so PrintUpDate updates the rows that were
    ''' selected for printing.
    ''' </summary>
    Public UpdateWhereHash As IT2EXHashTable
    ''' <summary>
    ''' Maps each code list name from the report definition to its loaded clsCodeListXml;
    ''' setInitCodeList builds it and getCodeList reads it.
    ''' </summary>
    Private CodeListHash As Hashtable
#End Region

#Region "プロパティ"
    Public Property ERR_MSG() As String
        Get
            Return strErrMsg
        End Get
        Set(ByVal value As String)
            strErrMsg = value
        End Set
    End Property
    Public Property ERR_NO() As Integer
        Get
            Return intErrNo
        End Get
        Set(ByVal value As Integer)
            intErrNo = value
        End Set
    End Property
#End Region

#Region "初期化処理"
    ''' <summary>
    ''' Keeps the shared info object, which supplies the directories, the DB engine controller, the
    ''' user and chain codes and the BMS system number.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo)
        info = paraInfo
    End Sub

    ''' <summary>
    ''' Must succeed before any other method is used, since PrintXml and all file paths are set
    ''' here. Any failure returns False with ERR_MSG set, and fields assigned before the failure
    ''' keep their new values.
    ''' </summary>
    Public Function initPrint(ByVal strRptID As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim dr As DataRow
            Dim DrAry() As DataRow
            ' Reset first so a flag left by a previous job cannot trigger an update for this one.
            blnPrintOutFlg = False
            ds.ReadXml(Path.Combine _
                (info.DIR_CHAIN_XML, info.SYSCONF_FILE))
            '帳票定義XMLのファイル名を取得
            DrAry = ds.Tables(c_REPORT).Select("REPORT_ID='" & strRptID & "' ")

            If IsNothing(DrAry) Then
                ERR_MSG = "帳票定義XMLの読込みに失敗しました"
                Return False
            End If

            ' Exactly one config row must match. Zero rows (unknown ID) and two or more rows
            ' (duplicated ID) both fail here.
            If DrAry.Length <> 1 Then
                ERR_MSG = "帳票定義XMLの読込みに失敗しました(ReportIDが複数か設定されていない)"
                Return False
            End If
            dr = DrAry(0)
            strReportID = strRptID
            strRptDefFile = CType(dr(c_REPORT_SET_FILE), String)
            ' The file name from the config is relative, so it is joined to DIR_CHAIN_XML before
            ' clsPrintXml reads it.
            strRptDefFile = Path.Combine(info.DIR_CHAIN_XML, strRptDefFile)
            'この段階ではチェインコード・ユーザーコードは必要ない
            'それらが必要である条件をSetしなければならないが
            'ヘッダーモジュールが実装されてないこの段階ではまだわかりません。
            PrintXml = New clsPrintXml()
            ' Errors from loading the definition are passed through unchanged in ERR_MSG.
            If PrintXml.initReadXml(strRptDefFile) = False Then
                ERR_MSG = PrintXml.ERR_MSG
                Return False
            End If

            ' The definition names the schema, layout and setting files, and each is resolved
            ' against its own configured directory.
            strXsdFile = Path.Combine(info.DIR_CHAIN_XSD, PrintXml.getXSDFileName)
            strRptFile = Path.Combine(info.DIR_CHAIN_RPT, PrintXml.getRptFileName)

            strSettingFile = Path.Combine(info.DIR_CHAIN_XML, PrintXml.getGNSetFileName)

            'チェックファイルの存在確認
            If File.Exists(strXsdFile) = False Then
                ERR_MSG = "スキーマファイルが存在しませんでした" & vbCrLf & strXsdFile
                Return False
            End If

            If File.Exists(strRptFile) = False Then
                ERR_MSG = "帳票定義ファイルが存在しませんでした" & vbCrLf & strRptFile
                Return False
            End If
            ' Code lists load last, and setInitCodeList sets ERR_MSG itself on failure.
            If setInitCodeList() = False Then
                Return False
            End If
        Catch ex As Exception
            ERR_MSG = "帳票印刷初期化の読込みに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
        Return True
    End Function
#End Region


#Region "XSDへの流し込み処理"
    'ParaLeve1のDataWhere
    Public Function getDBdata(ByRef Ds As DataSet, _
                                ByVal ChainCodeUsed As Boolean, _
                                ByVal UserCodeUsed As Boolean, _
                                Optional whereHash As IT2EXHashTable = Nothing) As Boolean
        ' Passing an empty strWhere makes the main overload build the select with no extra filter.
        ' whereHash defaults to Nothing, so callers that set ChainCodeUsed or UserCodeUsed must
        ' supply a hash or the Insert call fails and False is returned.
        Try
            Return getDBdata(Ds, ChainCodeUsed, UserCodeUsed, whereHash, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the engine name and select SQL ID from the definition and starts the engine only if it
    ''' is not running. It then builds the SQL definition row, adds user and chain code conditions,
    ''' builds the SQL and loads the result into Ds under the definition's table name.
    ''' </summary>
    Public Function getDBdata(ByRef Ds As DataSet, _
                                        ByVal ChainCodeUsed As Boolean, _
                                         ByVal UserCodeUsed As Boolean, _
                                         ByVal whereHash As IT2EXHashTable, _
                                         ByVal strWhere As String) As Boolean

        Try
            Dim strDBEngine As String
            Dim strSelectSQL_ID As String
            Dim DBE As clsBaseEngine
            Dim dr As DataRow
            Dim insertHASH As IT2EXHashTable
            Dim strSQL As String

            Dim SqlXml As New clsSqlXml
            Dim SqlEdit As New clsSQLEdit
            ' Ds is ByRef, so the caller's variable is replaced by an empty dataset before the
            ' query fills it.
            Ds = Nothing
            Ds = New DataSet

            strDBEngine = PrintXml.getSelctDBEngine
            strSelectSQL_ID = PrintXml.getSelctSQL_ID


            DBE = info.DBECTL.getEngine(strDBEngine)
            If DBE.engineStatus = False Then
                If DBE.engineStart(True) = False Then
                    ERR_MSG = DBE.ERR_MSG
                    Return False
                End If
            End If
            ' The engine fills dr with the SQL definition for the ID; SqlXml takes the table name
            ' from it and SqlEdit builds the statement from it.
            If DBE.makeDataRowSelect(dr, strSelectSQL_ID) = False Then
                ERR_MSG = DBE.ERR_MSG
                Return False
            End If

            '必要な条件をここに
            If UserCodeUsed Then
                ' The condition's key is the engine's user code column for that table, so the
                ' column name can differ by engine while the value always comes from info.
                whereHash.Insert(DBE.getUserCodeDBColumn(SqlXml.getTableName(dr)), info.USER_CODE, 0)
            End If
            If ChainCodeUsed Then
                whereHash.Insert(DBE.getChainCodeDBColumn(SqlXml.getTableName(dr)), info.CHAIN_CODE, 0)
            End If


            ' An empty strWhere takes the three-argument form; otherwise the text is passed to
            ' makeSQLSelect as an extra condition.
            If strWhere = String.Empty Then
                strSQL = SqlEdit.makeSQLSelect(dr, whereHash, insertHASH)
            Else
                strSQL = SqlEdit.makeSQLSelect(dr, whereHash, insertHASH, strWhere)
            End If

            ' This is set before the empty-SQL check, so a failed build still leaves
            ' UpdateWhereHash pointing at this hash.
            UpdateWhereHash = whereHash
            ' An empty string means the build failed. The engine's ERR_MSG is appended and may
            ' hold text from an earlier call.
            If strSQL = String.Empty Then
                ERR_MSG = "SQL作成に失敗しました：" & DBE.ERR_MSG
                Return False
            End If

            If DBE.getDataDataSet(Ds, SqlXml.getTableName(dr), strSQL) = False Then
                ERR_MSG = "SQL実行に失敗しました：" & DBE.ERR_MSG
                Return False
            End If
            Return True
        Catch ex As Exception
            ERR_MSG = "DBデータ取得失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as the main overload, but the engine and select SQL ID are looked up by
    ''' strSQL_KEY, so one report can run several selects; this overload has no extra where text.
    ''' </summary>
    Public Function getDBdata(ByVal strSQL_KEY As String, ByRef Ds As DataSet, _
                                ByVal ChainCodeUsed As Boolean, _
                                ByVal UserCodeUsed As Boolean, _
                                Optional whereHash As IT2EXHashTable = Nothing) As Boolean
        Try
            Dim strDBEngine As String
            Dim strSelectSQL_ID As String
            Dim DBE As clsBaseEngine
            Dim dr As DataRow
            Dim insertHASH As IT2EXHashTable
            Dim strSQL As String

            Dim SqlXml As New clsSqlXml
            Dim SqlEdit As New clsSQLEdit
            Ds = Nothing
            Ds = New DataSet

            strDBEngine = PrintXml.getSelctDBEngine_fromKey(strSQL_KEY)
            strSelectSQL_ID = PrintXml.getSelectSQL_ID_fromKey(strSQL_KEY)

            DBE = info.DBECTL.getEngine(strDBEngine)
            If DBE.engineStatus = False Then
                If DBE.engineStart(True) = False Then
                    ERR_MSG = DBE.ERR_MSG
                    Return False
                End If
            End If
            If DBE.makeDataRowSelect(dr, strSelectSQL_ID) = False Then
                ERR_MSG = DBE.ERR_MSG
                Return False
            End If

            '必要な条件をここに
            If UserCodeUsed Then
                whereHash.Insert(DBE.getUserCodeDBColumn(SqlXml.getTableName(dr)), info.USER_CODE, 0)
            End If
            If ChainCodeUsed Then
                whereHash.Insert(DBE.getChainCodeDBColumn(SqlXml.getTableName(dr)), info.CHAIN_CODE, 0)
            End If

            strSQL = SqlEdit.makeSQLSelect(dr, whereHash, insertHASH)
            UpdateWhereHash = whereHash
            If strSQL = String.Empty Then
                ERR_MSG = "SQL作成に失敗しました：" & DBE.ERR_MSG
                Return False
            End If
            If DBE.getDataDataSet(Ds, SqlXml.getTableName(dr), strSQL) = False Then
                ERR_MSG = "SQL実行に失敗しました：" & DBE.ERR_MSG
                Return False
            End If
            Return True
        Catch ex As Exception
            ERR_MSG = "DBデータ取得失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try

    End Function

    ''' <summary>
    ''' printDs is rebuilt from the schema file so its first table has the layout's columns, and
    ''' then the first table of paraDs is mapped into it.
    ''' </summary>
    Public Function setXsdDsFromSimgleDs(ByRef paraDs As DataSet) As Boolean
        Try
            'スキーマファイルを読み込む
            printDs = New DataSet
            printDs.ReadXml(strXsdFile)
            Return convDS2XSD(paraDs)
        Catch ex As Exception
            ERR_MSG = "スキーマへのデータ変換失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins a parent set and a child set into one flat table of parent columns followed by child
    ''' columns before mapping. For example, parents A with three matching children and B with none
    ''' give four rows: A plus each child, then B with empty child columns. Column names must differ
    ''' between the two sets, since adding a duplicate name throws and the method returns False.
    ''' </summary>
    Public Function setXsdDsFromRelationDs(ByVal paraParentKeyColumn As String, ByVal paraParentDs As DataSet _
                                                , ByVal paraChildKeyColumn As String, ByVal paraChildDs As DataSet) As Boolean
        Try
            Dim forDS As New DataSet
            Dim forDT As DataTable
            Dim NewDR As DataRow
            Dim ForkeyPDR As DataRow
            Dim ForkeyCDR() As DataRow
            Dim PDr As DataRow
            Dim clmAdd As DataColumn
            forDT = New DataTable
            forDT.TableName = "RelationTableTmp"
            'スキーマファイルを読み込む
            printDs = New DataSet
            printDs.ReadXml(strXsdFile)
            ' These guards return False without setting ERR_MSG, so callers see the previous
            ' message.
            If IsNothing(paraParentDs) Then
                Return False
            End If
            If IsNothing(paraParentDs.Tables) Then
                Return False
            End If
            If paraParentDs.Tables.Count = 0 Then
                Return False
            End If
            If paraParentDs.Tables(0).Rows.Count = 0 Then
                Return False
            End If

            For i = 0 To paraParentDs.Tables(0).Columns.Count - 1
                clmAdd = New DataColumn
                clmAdd.DataType = paraParentDs.Tables(0).Columns(i).DataType
                clmAdd.ColumnName = paraParentDs.Tables(0).Columns(i).ColumnName
                clmAdd.MaxLength = paraParentDs.Tables(0).Columns(i).MaxLength
                forDT.Columns.Add(clmAdd)
            Next
            For i = 0 To paraChildDs.Tables(0).Columns.Count - 1
                clmAdd = New DataColumn
                clmAdd.DataType = paraChildDs.Tables(0).Columns(i).DataType
                clmAdd.ColumnName = paraChildDs.Tables(0).Columns(i).ColumnName
                clmAdd.MaxLength = paraChildDs.Tables(0).Columns(i).MaxLength
                forDT.Columns.Add(clmAdd)
            Next



            For i = 0 To paraParentDs.Tables(0).Rows.Count - 1
                NewDR = forDT.NewRow
                ' A second copy of the parent values, used as the starting point for every child
                ' row of this parent.
                ForkeyPDR = forDT.NewRow()
                PDr = paraParentDs.Tables(0).Rows(i)
                For j = 0 To paraParentDs.Tables(0).Columns.Count - 1
                    NewDR.Item(paraParentDs.Tables(0).Columns(j).ColumnName) = PDr.Item(paraParentDs.Tables(0).Columns(j))

                    ForkeyPDR.Item(paraParentDs.Tables(0).Columns(j).ColumnName) = PDr.Item(paraParentDs.Tables(0).Columns(j))


                Next

                ' The parent key value is quoted as a string literal in the filter, so the child
                ' key column is compared against its text form.
                ForkeyCDR = paraChildDs.Tables(0).Select(paraChildKeyColumn & "='" & PDr.Item(paraParentKeyColumn) & "' ")
                ' No matching children still gives one row, holding the parent values with the
                ' child columns left DBNull.
                If ForkeyCDR.Length = 0 Then
                    forDT.Rows.Add(NewDR)
                Else
                    For k = 0 To ForkeyCDR.Length - 1
                        NewDR = forDT.NewRow
                        ' Copying ItemArray fills every column with parent values, and the child
                        ' columns are then written over.
                        NewDR.ItemArray = ForkeyPDR.ItemArray
                        For j = 0 To paraChildDs.Tables(0).Columns.Count - 1
                            NewDR.Item(paraChildDs.Tables(0).Columns(j).ColumnName) = ForkeyCDR(k).Item(paraChildDs.Tables(0).Columns(j))
                        Next
                        forDT.Rows.Add(NewDR)
                    Next
                End If



            Next
            forDS.Tables.Add(forDT)
            ' convDS2XSD reads only Tables(0), so forDS holds just the flattened table.
            Return convDS2XSD(forDS)
        Catch ex As Exception
            ERR_MSG = "スキーマへのデータ変換失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes the caller's dataset as is, with no data map or code list conversion, so it must
    ''' already have the schema's shape. The same object is kept, not a copy.
    ''' </summary>
    Public Function setXsdDsFromXsdDs(ByVal paraDs As DataSet) As Boolean
        Try
            printDs = paraDs
            Return True
        Catch ex As Exception
            ERR_MSG = "スキーマへのデータ変換失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Adds one printDs row per source row. Each data map entry names a source DB column and a
    ''' target schema column: DBNull stays DBNull, entries with a code list name are translated
    ''' through getCodeList, and the rest are copied raw.
    ''' </summary>
    Private Function convDS2XSD(ByRef ds As DataSet) As Boolean
        Try
            Dim datamapdr() As DataRow
            Dim dr As DataRow
            Dim drAry() As DataRow
            Dim i As Integer
            Dim j As Integer
            Dim clsDs As New ClsFuncDataSet
            ' An empty filter selects every row of the source table.
            drAry = ds.Tables(0).Select("")
            ' The data map comes from the report definition and is read once for all rows.
            If PrintXml.getDataMapDataRowAry(datamapdr) = False Then
                ERR_MSG = PrintXml.ERR_MSG
                Return False
            End If
            Dim strData As String

            For i = 0 To drAry.Length - 1
                '1行づつ行を追加する。
                dr = printDs.Tables(0).NewRow
                For j = 0 To datamapdr.Length - 1
                    'DB側の項目がDBNullならはじく
                    If IsDBNull(drAry(i).Item(PrintXml.getDBColumnName(datamapdr(j)))) Then
                        clsDs.setObj2DrNoNull(dr, PrintXml.getXSDColumnName(datamapdr(j)), DBNull.Value)
                    Else
                        ' A code list name that is DBNull or empty both mean the raw value is
                        ' copied.
                        If IsDBNull(PrintXml.getCodeListName(datamapdr(j))) Then
                            'コードリストセットのXMLに書かれていない場合は
                            clsDs.setObj2DrNoNull(dr, PrintXml.getXSDColumnName(datamapdr(j)), drAry(i).Item(PrintXml.getDBColumnName(datamapdr(j))))
                        Else
                            If PrintXml.getCodeListName(datamapdr(j)) = String.Empty Then
                                'コードリストセットのXMLに書かれていない場合は
                                clsDs.setObj2DrNoNull(dr, PrintXml.getXSDColumnName(datamapdr(j)), drAry(i).Item(PrintXml.getDBColumnName(datamapdr(j))))
                            Else
                                ' The value is converted to String for the lookup, and the
                                ' definition's split mode picks how getCodeList matches it.
                                clsDs.setObj2DrNoNull(dr, _
                                    PrintXml.getXSDColumnName(datamapdr(j)), _
                                    getCodeList(PrintXml.getCodeListName(datamapdr(j)), _
                                    PrintXml.getCodeListkey(datamapdr(j)), _
                                    CType(drAry(i).Item(PrintXml.getDBColumnName(datamapdr(j))), String), _
                                    PrintXml.getCodeListSplit(datamapdr(j))))
                            End If
                        End If
                    End If
                Next
                ' The row is added only after every mapped column is set.
                printDs.Tables(0).Rows.Add(dr)
            Next
            Return True
        Catch ex As Exception
            ERR_MSG = "XSDスキーマへデータセット時にエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try

    End Function

#End Region

#Region "プレビュー及び、印刷処理"
    ''' <summary>
    ''' Needs printDs from a setXsdDs call. BMS system 7 uses clsV7Print and every other value uses
    ''' clsPrint; both get the same arguments and the same call order, PrepareReport and then either
    ''' ShowDialog for preview or PrintReport.
    ''' </summary>
    Public Function startPrintOut(ByVal blnPreview As Boolean, ByVal blnUpdate As Boolean) As Boolean
        Try
            If IsNothing(printDs) Then
                ERR_MSG = "スキーマが初期化されていません"
                Return False
            End If
            If info.CHAIN_BMS_SYSTEM = 7 Then
                Dim frmV7Print As New clsV7Print(printDs, strRptFile, strSettingFile, strReportID)
                Try
                If frmV7Print.PrepareReport(False) = False Then
                    ERR_MSG = "印刷処理失敗"
                    Return False
                End If
                If blnPreview Then
                    frmV7Print.ShowDialog()
                Else
                    If frmV7Print.PrintReport() = False Then
                        ERR_MSG = "印刷処理失敗"
                        Return False
                    End If
                End If
                ' The flag is taken from the form in both preview and direct print, so whether the
                ' update runs depends on what the form reports, not on blnPreview.
                blnPrintOutFlg = frmV7Print.PrintOutFlg
                Finally
                ' Finally disposes the form on every path, including the early Return False paths
                ' inside the Try.
                frmV7Print.Dispose()
                End Try
                frmV7Print = Nothing
            Else
                Dim frmPrint As New clsPrint(printDs, strRptFile, strSettingFile, strReportID)
                Try
                If frmPrint.PrepareReport(False) = False Then
                    ERR_MSG = "印刷処理失敗"
                    Return False
                End If
                If blnPreview Then
                    frmPrint.ShowDialog()
                Else
                    If frmPrint.PrintReport() = False Then
                        ERR_MSG = "印刷処理失敗"
                        Return False
                    End If
                End If
                blnPrintOutFlg = frmPrint.PrintOutFlg
                Finally
                frmPrint.Dispose()
                End Try
                frmPrint = Nothing
            End If

            ' The update runs only when the form reports printing and the caller asked for it. If
            ' the update fails, False is returned with PrintUpDate's message even though the print
            ' already happened.
            If blnPrintOutFlg And blnUpdate Then
                If PrintUpDate() = False Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ERR_MSG = "印刷処理失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function
#End Region

#Region "更新処理"
    ''' <summary>
    ''' Sets the definition's update column to the current time on the rows matched by
    ''' UpdateWhereHash, so it depends on an earlier getDBdata call. The engine and update SQL ID
    ''' also come from the definition.
    ''' </summary>
    Public Function PrintUpDate() As Boolean
        Try
            Dim strDBEngine As String
            Dim strSelectSQL_ID As String
            Dim strDBColumn As String
            Dim DBE As clsBaseEngine
            Dim dr As DataRow
            Dim whereUpDateHash As New IT2EXHashTable
            Dim SqlEdit As New clsSQLEdit
            Dim strSQL As String
            Dim insertHash As IT2EXHashTable

            strDBEngine = PrintXml.getUpdateDBEngine
            strSelectSQL_ID = PrintXml.getUpdateSQL_ID
            strDBColumn = PrintXml.getUpdateDataColumnName

            DBE = info.DBECTL.getEngine(strDBEngine)
            If DBE.engineStatus = False Then
                If DBE.engineStart(True) = False Then
                    ERR_MSG = DBE.ERR_MSG
                    Return False
                End If
            End If
            If DBE.makeDataRowUpdate(dr, strSelectSQL_ID) = False Then
                ERR_MSG = DBE.ERR_MSG
                Return False
            End If

            '必要な条件をここに
            whereUpDateHash.Add(strDBColumn, Now)

            strSQL = SqlEdit.makeSQLUpdate(dr, whereUpDateHash, UpdateWhereHash, insertHash)

            If strSQL = String.Empty Then
                ERR_MSG = "SQL作成に失敗しました：" & DBE.ERR_MSG
                Return False
            End If
            ' A non-zero return from executeSQL counts as failure; only zero is success.
            If DBE.executeSQL(strSQL) <> 0 Then
                ERR_MSG = "SQL実行に失敗しました：" & DBE.ERR_MSG
                Return False
            End If
            Return True
        Catch ex As Exception
            ERR_MSG = "DBデータ更新失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function
#End Region

#Region "コードリスト処理"

    ''' <summary>
    ''' Returns strValue unchanged when no code lists are loaded, when the list name is unknown, or
    ''' when the split mode is neither 1 nor 2. For example, mode 3 returns the DB value as is,
    ''' while modes 1 and 2 call getFindCodeToNoCode with 11 or 1 and a ":" separator.
    ''' </summary>
    Public Function getCodeList(ByVal strCodeListKey As String, ByVal strCodeKey As String, ByVal strValue As String, ByVal strSplitMode As Integer) As String
        Try
            If IsNothing(CodeListHash) Then
                Return strValue
            End If
            If CodeListHash.Contains(strCodeListKey) = False Then
                Return strValue
            End If
            Dim fetchCodeList As clsCodeListXml
            Dim strRtn As String = strValue
            fetchCodeList = CodeListHash(strCodeListKey)
            ' Despite its prefix, strSplitMode is an Integer, compared directly against the case
            ' values.
            Select Case strSplitMode
                Case 1
                    strRtn = fetchCodeList.getFindCodeToNoCode( _
                                            strCodeKey, _
                                            strValue, _
                                            11, ":")
                Case 2
                    strRtn = fetchCodeList.getFindCodeToNoCode( _
                                            strCodeKey, _
                                            strValue, _
                                            1, ":")

            End Select
            Return strRtn
        Catch ex As Exception
            ' Errors go up to convDS2XSD, whose own handler turns them into a False result with
            ' ERR_MSG.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a new hashtable on each call and loads every code list named in the definition from
    ''' DIR_CHAIN_XML. Two entries with the same name make Hashtable.Add throw, which returns False,
    ''' and a failure partway leaves the lists loaded so far in CodeListHash.
    ''' </summary>
    Public Function setInitCodeList() As Boolean
        Try
            Dim drAry() As DataRow
            CodeListHash = New Hashtable
            PrintXml.getCodeListDataRowAry(drAry)
            Dim dt As clsCodeListXml
            For Each dr As DataRow In drAry
                dt = New clsCodeListXml(Path.Combine(info.DIR_CHAIN_XML, PrintXml.getCodeListFile(dr)))
                If dt.initCodeList = False Then
                    ERR_MSG = dt.ERR_MSG
                    Return False
                End If
                ' The key is the code list name from the definition, which the data map entries
                ' later pass to getCodeList.
                CodeListHash.Add(PrintXml.getCodeList(dr), dt)
            Next
            Return True
        Catch ex As Exception
            ERR_MSG = "取得失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function
#End Region


End Class
