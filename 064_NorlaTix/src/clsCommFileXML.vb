' Stores each user's communication data-type settings as rows of one table in an XML-backed
' DataSet and pushes the active rows into another settings store through the CylaNor classes. The
' constructor fixes the file path, and initSetXML must run before any other call because it loads
' or builds the table and adds columns missing from older files. A caller either loads a row into
' the private fields with getTargetData or clears them with reSetCommData, sets the properties,
' then calls saveNewData, saveEditData or saveDeleteData. Each save rewrites the whole file and
' then calls NeoFileUpdate. Rows are never removed; deletion sets DEL_FLAG to 1, and the list
' queries keep only the current USER_CODE with DEL_FLAG = 0.
Option Explicit On

Imports IT2ShareInfo
Imports WeldeVio
Imports System
Imports System.IO


Public Class clsCommFileXML

    ''' <summary>
    ''' Shared context set once by the constructor; the code reads DIR_CHAIN_XML, USER_CODE,
    ''' CHAIN_CODE and DIR_ROOT from it, so it must not be Nothing when the class is built.
    ''' </summary>
    Private info As clsShareInfo
    ''' <summary>
    ''' Full path of the settings file, built in the constructor; initSetXML reads it and every save
    ''' overwrites it completely.
    ''' </summary>
    Private SET_FILE_PATH As String = String.Empty

    ''' <summary>
    ''' In-memory copy of the settings file that every method except NeoFileUpdate reads and
    ''' changes; it stays empty until initSetXML runs, so calls made before that find no table and
    ''' fail.
    ''' </summary>
    Private dsXML As New System.Data.DataSet

    ' XMLファイル
    Private Const SET_FILE_NAME As String = "CommProcInfo.xml"

    ' Dataset名称
    Private Const DS_NAME As String = "CommFileSettings"

    'テーブル名
    Private Const TABLE_NAME As String = "COMM_FILE_INFO"

    ' カラム名
    Private Const COL_DATA_ID As String = "DATA_ID"
    ''' <summary>
    ''' These column names double as the XML element names, so renaming one leaves existing files
    ''' with a column this code no longer reads.
    ''' </summary>
    Private Const COL_USER_CODE As String = "USER_CODE"
    Private Const COL_DATA_NAME As String = "DATA_NAME"
    Private Const COL_MODE As String = "SND_RCV_MODE"
    Private Const COL_DOC_FORMAT As String = "DocumentFormat"
    Private Const COL_DOC_TYPE As String = "DocumentType"
    Private Const COL_OUTPUT_USE As String = "OutputUse"
    Private Const COL_OUTPUT_DIR As String = "OutputDir"
    Private Const COL_OUTPUT_FILE_NAME As String = "OutputFileName"
    Private Const COL_REP_TEXT_USE As String = "TextCodeRepUse"
    Private Const COL_REP_TEXT_CODE As String = "RepTextCode"
    Private Const COL_DEL_FLAG As String = "DEL_FLAG"
    '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
    ' 改行 
    Private Const COL_LF_ADD_USE As String = "LineFeedAddUse"
    Private Const COL_LF_DEL_USE As String = "LineFeedDelUse"
    '----> REV.030 2010.03.11 ADD
    Private Const COL_LF_CODE As String = "LineFeedCode" 'REV.030
    Private Const COL_LF_CODE_ANY As String = "LineFeedCodeAny" 'REV.030
    Private Const COL_LF_CODE_INTERVAL As String = "LineFeedInterval" 'REV.030
    '<---- REV.030 2010.03.11 ADD
    ' 終端文字
    Private Const COL_EOF_ADD_USE As String = "EOFAddUse"
    Private Const COL_EOF_DEL_USE As String = "EOFDelUse"
    '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------

    Private setDATA_ID As String = String.Empty
    ''' <summary>
    ''' No property exposes this field; getTargetData and reSetCommData fill it, but the save
    ''' methods write info.USER_CODE, so its value never reaches the file.
    ''' </summary>
    Private setUSER_CODE As String = String.Empty
    Private setDATA_NAME As String = String.Empty
    Private setMODE As String = String.Empty
    ''' <summary>
    ''' Backs the DOC_FORMAT property and the DocumentFormat column; the missing "t" in the name is
    ''' how it is spelled everywhere in this class.
    ''' </summary>
    Private seDOC_FORMAT As String = String.Empty
    Private setDOC_TYPE As String = String.Empty
    Private setOUTPUT_USED As String = String.Empty
    Private setOUTPUT_DIR As String = String.Empty
    Private setOUTPUT_FILE_NAME As String = String.Empty
    Private setREP_TEXT_USE As String = String.Empty
    Private setREP_TEXT_CODE As String = String.Empty
    '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
    ' 改行
    Private setLF_ADD_USED As String = String.Empty
    Private setLF_DEL_USED As String = String.Empty
    Private setLF_CODE As String = String.Empty '#004
    '----> REV.030 2010.03.11 ADD
    Private setLF_CODE_ANY As String = String.Empty 'REV.030
    ''' <summary>
    ''' The only numeric setting; its column is typed Long, and getTargetData fills it through
    ''' GetLongItem.
    ''' </summary>
    Private setLF_CODE_INTERVAL As Long = 0 'REV.030
    '<---- REV.030 2010.03.11 ADD
    ' 終端文字
    Private setEOF_ADD_USE As String = String.Empty
    Private setEOF_DEL_USE As String = String.Empty
    '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------

    Private Const COMM_FILE_NAME As String = "CommunicationNeo.Xml"
    Private COMM_FILE_PATH As String = String.Empty
    Private NEO_COMM_FILE_PATH As String = String.Empty

    Private Const COL_COMM_DATA_ID As String = "DATA_ID"

    '　コンストラクタ
    Public Sub New(ByVal paraInfo As clsShareInfo)

        ' All later paths and user filters depend on this reference.
        info = paraInfo

        ' The settings file lives in the folder given by DIR_CHAIN_XML, whereas NeoFileUpdate
        ' builds its own path from DIR_ROOT and CHAIN_CODE.
        SET_FILE_PATH = System.IO.Path.Combine(info.DIR_CHAIN_XML, SET_FILE_NAME)

    End Sub

#Region "プロパティー"

    ''' <summary>
    ''' The properties below do no checking; they only get or set the private fields that
    ''' getTargetData fills and the save methods write into the row.
    ''' </summary>
    Public Property DATA_ID() As String
        Get
            Return setDATA_ID
        End Get
        Set(ByVal Value As String)
            setDATA_ID = Value
        End Set
    End Property

    Public Property DATA_NAME() As String
        Get
            Return setDATA_NAME
        End Get
        Set(ByVal Value As String)
            setDATA_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' The save methods write this value to SND_RCV_MODE, and NeoFileUpdate treats '0' as receive
    ''' and '1' as send, so other values reach neither list there.
    ''' </summary>
    Public Property REC_SND_MODE() As String
        Get
            Return setMODE
        End Get
        Set(ByVal Value As String)
            setMODE = Value
        End Set
    End Property

    Public Property DOC_FORMAT() As String
        Get
            Return seDOC_FORMAT
        End Get
        Set(ByVal Value As String)
            seDOC_FORMAT = Value
        End Set
    End Property

    Public Property DOC_TYPE() As String
        Get
            Return setDOC_TYPE
        End Get
        Set(ByVal Value As String)
            setDOC_TYPE = Value
        End Set
    End Property

    Public Property OUTPUT_USED() As String
        Get
            Return setOUTPUT_USED
        End Get
        Set(ByVal Value As String)
            setOUTPUT_USED = Value
        End Set
    End Property

    Public Property OUTPUT_DIR() As String
        Get
            Return setOUTPUT_DIR
        End Get
        Set(ByVal Value As String)
            setOUTPUT_DIR = Value
        End Set
    End Property

    Public Property OUTPUT_FILE_NAME() As String
        Get
            Return setOUTPUT_FILE_NAME
        End Get
        Set(ByVal Value As String)
            setOUTPUT_FILE_NAME = Value
        End Set
    End Property

    Public Property REP_TEXT_USE() As String
        Get
            Return setREP_TEXT_USE
        End Get
        Set(ByVal Value As String)
            setREP_TEXT_USE = Value
        End Set
    End Property

    Public Property REP_TEXT_CODE() As String
        Get
            Return setREP_TEXT_CODE
        End Get
        Set(ByVal Value As String)
            setREP_TEXT_CODE = Value
        End Set
    End Property

    '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
    Public Property LF_ADD_USED() As String
        Get
            Return setLF_ADD_USED
        End Get
        Set(ByVal Value As String)
            setLF_ADD_USED = Value
        End Set
    End Property

    Public Property LF_DEL_USED() As String
        Get
            Return setLF_DEL_USED
        End Get
        Set(ByVal Value As String)
            setLF_DEL_USED = Value
        End Set
    End Property

    '----> REV.030 2010.03.11 ADD
    Public Property LF_CODE() As String 'REV.030
        Get
            Return setLF_CODE
        End Get
        Set(ByVal Value As String)
            setLF_CODE = Value
        End Set
    End Property

    Public Property LF_CODE_ANY() As String 'REV.030
        Get
            Return setLF_CODE_ANY
        End Get
        Set(ByVal Value As String)
            setLF_CODE_ANY = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Long to match the Long column, although getTargetData can only load values that fit in
    ''' an Integer because GetLongItem returns Integer.
    ''' </summary>
    Public Property LF_CODE_INTERVAL() As Long 'REV.030
        Get
            Return setLF_CODE_INTERVAL
        End Get
        Set(ByVal Value As Long)
            setLF_CODE_INTERVAL = Value
        End Set
    End Property
    '<---- REV.030 2010.03.11 ADD

    Public Property EOF_ADD_USE() As String
        Get
            Return setEOF_ADD_USE
        End Get
        Set(ByVal Value As String)
            setEOF_ADD_USE = Value
        End Set
    End Property

    Public Property EOF_DEL_USE() As String
        Get
            Return setEOF_DEL_USE
        End Get
        Set(ByVal Value As String)
            setEOF_DEL_USE = Value
        End Set
    End Property
    '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------

#End Region

    '----------------------------------------------------------------------
    '　機能：初期設定時処理
    '　引数：なし
    '　戻値：True        :OK
    '　　　　Flase       :NG
    '----------------------------------------------------------------------
    Public Function initSetXML() As Boolean

        ' Returns True after a load or a fresh schema, returns False only when a damaged file
        ' cannot be deleted, and turns any other exception into one carrying a read-error message.
        Try

            ' 設定ファイル存在確認
            If File.Exists(SET_FILE_PATH) Then
                ' A file that cannot be parsed is reported, deleted and replaced by an empty
                ' schema, so its old rows are lost; the new file is written only by the next save.
                Try
                    dsXML.ReadXml(SET_FILE_PATH)
                Catch ex As Exception
                    MsgBox("通信ファイル設定管理ファイルの読込に失敗しました。" + vbCrLf + _
                           "ファイルが破損している可能性があります。" + vbCrLf + _
                           "ファイルの再作成を行います。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "通信ファイル設定管理ファイル読込")
                    Try
                        ' If the delete fails, the method stops here and returns False, leaving
                        ' the damaged file on disk.
                        File.Delete(SET_FILE_PATH)
                    Catch ex2 As Exception
                        MsgBox("通信ファイル設定管理ファイルの削除に失敗しました。" + vbCrLf + _
                               "処理続行不可のため処理を中断します。" + vbCrLf + _
                               "ＰＣ再起動後に再度実施してもエラーが出る場合はサポートデスクまでご連絡ください。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "通信ファイル設定管理ファイル読込")
                        Return (False)
                    End Try
                    createDsSetFile()
                End Try
                ' A file that parses but yields no tables gets a brand-new DataSet with the full
                ' schema, and the column checks below then find every column present.
                If dsXML.Tables.Count = 0 Then
                    dsXML = New System.Data.DataSet
                    createDsSetFile()
                End If
                '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
                '   旧バージョンアップデート用（旧バージョンには下記項目がない為）
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_ADD_USE) = False Then
                    ' Files written before the line-feed and EOF settings existed lack these
                    ' columns; adding them gives existing rows DBNull there, which GetStringItem
                    ' and GetLongItem later read as "" and 0.
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_ADD_USE, GetType(String))
                End If
                '----> REV.030 2010.03.11 ADD
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_DEL_USE) = False Then
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_DEL_USE, GetType(String))
                End If
                '#004 ---->
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE) = False Then
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE, GetType(String))
                End If
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE_ANY) = False Then 'REV.030
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE_ANY, GetType(String)) 'REV.030
                End If 'REV.030
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE_INTERVAL) = False Then 'REV.030
                    ' The interval column is the only one added as Long, matching createDsSetFile,
                    ' so new and upgraded tables share the same type.
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE_INTERVAL, GetType(Long)) 'REV.030
                End If 'REV.030
                '#004 <----
                '<---- REV.030 2010.03.11 ADD
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_EOF_ADD_USE) = False Then
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_EOF_ADD_USE, GetType(String))
                End If
                If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_EOF_DEL_USE) = False Then
                    dsXML.Tables(TABLE_NAME).Columns.Add(COL_EOF_DEL_USE, GetType(String))
                End If
                '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------
            Else
                ' With no file, only the empty schema exists in memory; the file first appears
                ' when a save calls WriteXml.
                createDsSetFile()
            End If

            ' Both branches reach here only after the table and every column are in place, which
            ' the row reads and writes rely on.
            Return (True)

        Catch ex As Exception
            ' The original exception type is lost and callers see only this prefix followed by the
            ' inner message.
            Throw New Exception("通信ファイル設定管理ファイル読込例外エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：設定格納用データセット作成
    '　引数：なし
    '　戻値：なし
    '----------------------------------------------------------------------
    Private Sub createDsSetFile()

        ' Builds the empty table with every column. Tables.Add throws if a table with this name
        ' already exists, so it is only called on a DataSet that lacks it.
        Try
            ' DataSetName becomes the root element name when WriteXml saves the file.
            dsXML.DataSetName = DS_NAME
            dsXML.Tables.Add(TABLE_NAME)
            With dsXML.Tables(TABLE_NAME)
                ' The order of these Add calls fixes the order of child elements written for each
                ' row; DEL_FLAG, added last, is Integer and holds 0 for active and 1 for deleted.
                .Columns.Add(COL_DATA_ID, GetType(String))
                .Columns.Add(COL_USER_CODE, GetType(String))
                .Columns.Add(COL_DATA_NAME, GetType(String))
                .Columns.Add(COL_MODE, GetType(String))
                .Columns.Add(COL_DOC_FORMAT, GetType(String))
                .Columns.Add(COL_DOC_TYPE, GetType(String))
                .Columns.Add(COL_OUTPUT_USE, GetType(String))
                .Columns.Add(COL_OUTPUT_DIR, GetType(String))
                .Columns.Add(COL_OUTPUT_FILE_NAME, GetType(String))
                .Columns.Add(COL_REP_TEXT_USE, GetType(String))
                .Columns.Add(COL_REP_TEXT_CODE, GetType(String))
                '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
                .Columns.Add(COL_LF_ADD_USE, GetType(String))
                .Columns.Add(COL_LF_DEL_USE, GetType(String))
                .Columns.Add(COL_LF_CODE, GetType(String)) '#004
                '----> REV.030 2010.03.11 ADD
                'REV.030
                .Columns.Add(COL_LF_CODE_ANY, GetType(String))
                'REV.030
                .Columns.Add(COL_LF_CODE_INTERVAL, GetType(Long))
                '<---- REV.030 2010.03.11 ADD
                .Columns.Add(COL_EOF_ADD_USE, GetType(String))
                .Columns.Add(COL_EOF_DEL_USE, GetType(String))
                '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------
                .Columns.Add(COL_DEL_FLAG, GetType(Integer))
            End With

        Catch ex As Exception
            ' Any failure while defining the schema reaches initSetXML as this wrapped exception.
            Throw New Exception("通信ファイル設定管理ファイル新規作成エラー" + vbCrLf + ex.Message)
        End Try

    End Sub

    '----------------------------------------------------------------------
    '　機能：ＸＭＬデータコレクション取得
    '　引数：なし
    '　戻値：該当データ行
    '----------------------------------------------------------------------
    Public Function getUserDataDataTable() As DataRow()

        Try

            ' USER_CODE is concatenated straight into the filter expression. Sorting by DATA_ID
            ' compares strings, which matches numeric order only because getNewDataID pads IDs to
            ' five digits. With no match the result is an empty array.
            Return (dsXML.Tables(TABLE_NAME).Select("USER_CODE = '" + info.USER_CODE + "' AND DEL_FLAG = 0", "DATA_ID"))

        Catch ex As Exception
            Throw New Exception("通信ファイル設定一覧データ取得エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' valType chooses receive or send rows, and the result maps each row's DATA_ID to its
    ''' DATA_NAME for the current user's active rows.
    ''' </summary>
    Public Function getDataTypeList(ByVal valType As Integer) As IT2EXHashTable

        Try
            Dim resultRow As DataRow() = Nothing
            Dim list As New IT2EXHashTable

            ' valType is compared as text, so valType 1 builds SND_RCV_MODE = '1'; a stored value
            ' longer than one character, such as "1x", fails to match until a save trims it.
            resultRow = dsXML.Tables(TABLE_NAME).Select("USER_CODE = '" + info.USER_CODE + "' AND SND_RCV_MODE = '" + _
                                                        valType.ToString + "' AND DEL_FLAG = 0", "DATA_ID")

            ' No matching rows gives an empty list, not Nothing, so callers can loop over it
            ' without checking.
            If resultRow.Length = 0 Then
                Return (list)
            Else
                For Each row As DataRow In resultRow
                    ' 項目名称
                    list.Add(GetStringItem(row(COL_DATA_ID)), GetStringItem(row(COL_DATA_NAME)), row("DATA_ID"))
                Next
            End If

            Return (list)

        Catch ex As Exception
            Throw New Exception("データ種一覧取得エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：設定データ取得及び設定
    '　引数：対象データ名
    '　戻値：True:取得成功
    '----------------------------------------------------------------------
    Public Function getTargetData(ByVal targetDataID As String) As Boolean

        ' Copies one row into the private fields so that the properties show it; it returns True
        ' on success and otherwise throws, never returning False.
        Try

            Dim resultFind As DataRow()

            ' The filter uses DATA_ID alone, with no user or DEL_FLAG check, so a logically
            ' deleted row or another user's row can still be loaded.
            resultFind = dsXML.Tables(TABLE_NAME).Select("DATA_ID = '" + targetDataID + "'", String.Empty)

            ' Only the first match is read. If nothing matches, indexing the empty array throws,
            ' and the Catch turns that into a data-fetch error.
            setDATA_ID = GetStringItem(resultFind(0)(COL_DATA_ID))
            setUSER_CODE = GetStringItem(resultFind(0)(COL_USER_CODE))
            setDATA_NAME = GetStringItem(resultFind(0)(COL_DATA_NAME))
            setMODE = GetStringItem(resultFind(0)(COL_MODE))
            seDOC_FORMAT = GetStringItem(resultFind(0)(COL_DOC_FORMAT))
            setDOC_TYPE = GetStringItem(resultFind(0)(COL_DOC_TYPE))
            setOUTPUT_USED = GetStringItem(resultFind(0)(COL_OUTPUT_USE))
            setOUTPUT_DIR = GetStringItem(resultFind(0)(COL_OUTPUT_DIR))
            setOUTPUT_FILE_NAME = GetStringItem(resultFind(0)(COL_OUTPUT_FILE_NAME))
            setREP_TEXT_USE = GetStringItem(resultFind(0)(COL_REP_TEXT_USE))
            setREP_TEXT_CODE = GetStringItem(resultFind(0)(COL_REP_TEXT_CODE))

            '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_ADD_USE) Then
                ' When a column is missing it is added rather than read, and the matching field
                ' keeps whatever it held before; calling reSetCommData first makes such fields
                ' empty.
                setLF_ADD_USED = GetStringItem(resultFind(0)(COL_LF_ADD_USE))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_ADD_USE, GetType(String))   ' 模式のため
            End If

            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_DEL_USE) Then
                setLF_DEL_USED = GetStringItem(resultFind(0)(COL_LF_DEL_USE))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_DEL_USE, GetType(String))   ' 模式のため
            End If

            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE) Then '#004
                setLF_CODE = GetStringItem(resultFind(0)(COL_LF_CODE))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE, GetType(String))   ' 模式のため
            End If

            '----> REV.030 2010.03.11 ADD
            'REV.030
            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE_ANY) Then
                setLF_CODE_ANY = GetStringItem(resultFind(0)(COL_LF_CODE_ANY))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE_ANY, GetType(String))   ' 模式のため
            End If
            'REV.030

            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_LF_CODE_INTERVAL) Then
                ' GetLongItem yields an Integer, which widens into this Long field; a blank cell
                ' gives 0.
                setLF_CODE_INTERVAL = GetLongItem(resultFind(0)(COL_LF_CODE_INTERVAL))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_LF_CODE_INTERVAL, GetType(Long))   ' 模式のため
            End If
            '<---- REV.030 2010.03.11 ADD

            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_EOF_ADD_USE) Then
                setEOF_ADD_USE = GetStringItem(resultFind(0)(COL_EOF_ADD_USE))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_EOF_ADD_USE, GetType(String))  ' 模式のため
            End If

            If dsXML.Tables(TABLE_NAME).Columns.Contains(COL_EOF_DEL_USE) Then
                setEOF_DEL_USE = GetStringItem(resultFind(0)(COL_EOF_DEL_USE))
            Else
                dsXML.Tables(TABLE_NAME).Columns.Add(COL_EOF_DEL_USE, GetType(String))  ' 模式のため
            End If
            '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------

            Return (True)

        Catch ex As Exception
            Throw New Exception("通信ファイル設定データ取得エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：設定データ格納変数クリア
    '　引数：なし
    '　戻値：True:取得成功  False:失敗
    '----------------------------------------------------------------------
    Public Function reSetCommData() As Boolean

        ' Prepares the fields for a new entry before saveNewData. It returns True, and the only
        ' assignment here that reads another object is info.USER_CODE.
        Try

            setDATA_ID = String.Empty
            ' Unlike the other fields, this one starts as the current user rather than empty.
            setUSER_CODE = info.USER_CODE
            setDATA_NAME = String.Empty
            setMODE = String.Empty
            seDOC_FORMAT = String.Empty
            setDOC_TYPE = String.Empty
            setOUTPUT_USED = String.Empty
            setOUTPUT_DIR = String.Empty
            setOUTPUT_FILE_NAME = String.Empty
            setREP_TEXT_USE = String.Empty
            setREP_TEXT_CODE = String.Empty
            '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
            setLF_ADD_USED = String.Empty
            setLF_DEL_USED = String.Empty
            setLF_CODE = String.Empty '#004
            '----> REV.030 2010.03.11 ADD
            setLF_CODE_ANY = String.Empty 'REV.030
            setLF_CODE_INTERVAL = 0 'REV.030
            '<---- REV.030 2010.03.11 ADD
            setEOF_ADD_USE = String.Empty
            setEOF_DEL_USE = String.Empty
            '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------

            Return (True)

        Catch ex As Exception
            Throw New Exception("通信ファイル設定データ取得エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：データ登録処理
    '　引数：なし
    '　戻値：True:登録成功  False:登録失敗
    '----------------------------------------------------------------------
    Public Function saveNewData() As Boolean

        ' Appends one row built from the private fields, gives it the next free DATA_ID, saves the
        ' file and pushes the change through NeoFileUpdate.
        Try

            ' The row is only created here; it joins the table at Rows.Add below, so getNewDataID
            ' does not count it.
            Dim row As DataRow = dsXML.Tables(TABLE_NAME).NewRow

            ' 2014/02/19 LONGTEXT対応 START
            For Each rowLongText As DataRow In dsXML.Tables(TABLE_NAME).Rows
                ' Trims SND_RCV_MODE to its first character on every row of every user, deleted
                ' rows included. For example "1ABC" becomes "1", and an empty or DBNull value
                ' becomes "".
                rowLongText(COL_MODE) = Mid(GetStringItem(rowLongText(COL_MODE)), 1, 1)
            Next

            ' Commits the trimmed values so that every row is in an unchanged state before the new
            ' row is filled.
            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            row("DATA_ID") = getNewDataID()
            ' The owner is always the current user, taken from info rather than from setUSER_CODE.
            row(COL_USER_CODE) = info.USER_CODE
            row(COL_DATA_NAME) = setDATA_NAME
            row(COL_MODE) = setMODE
            row(COL_DOC_FORMAT) = seDOC_FORMAT
            row(COL_DOC_TYPE) = setDOC_TYPE
            row(COL_OUTPUT_USE) = setOUTPUT_USED
            row(COL_OUTPUT_DIR) = setOUTPUT_DIR
            row(COL_OUTPUT_FILE_NAME) = setOUTPUT_FILE_NAME
            row(COL_REP_TEXT_USE) = setREP_TEXT_USE
            row(COL_REP_TEXT_CODE) = setREP_TEXT_CODE
            '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
            row(COL_LF_ADD_USE) = setLF_ADD_USED
            row(COL_LF_DEL_USE) = setLF_DEL_USED
            row(COL_LF_CODE) = setLF_CODE '#004
            '----> REV.030 2010.03.11 ADD
            row(COL_LF_CODE_ANY) = setLF_CODE_ANY 'REV.030
            ' A Long goes into the Long column created by createDsSetFile or added by initSetXML.
            row(COL_LF_CODE_INTERVAL) = setLF_CODE_INTERVAL 'REV.030
            '<---- REV.030 2010.03.11 ADD
            row(COL_EOF_ADD_USE) = setEOF_ADD_USE
            row(COL_EOF_DEL_USE) = setEOF_DEL_USE
            '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------
            row(COL_DEL_FLAG) = 0
            ' From this point getNewDataID would count the new row. AcceptChanges and WriteXml
            ' then save it, and NeoFileUpdate rereads its settings from disk, so the write has to
            ' come first.
            dsXML.Tables(TABLE_NAME).Rows.Add(row)

            ' 2014/02/19 LONGTEXT対応 START
            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            dsXML.WriteXml(SET_FILE_PATH)

            ' PRIVANOLiteNeo設定ファイル更新
            NeoFileUpdate()

            Return (True)

        Catch ex As Exception
            Throw New Exception("通信ファイル設定新規登録保存エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：データ更新処理
    '　引数：なし
    '　戻値：True:更新成功  False:更新失敗
    '----------------------------------------------------------------------
    Public Function saveEditData(ByVal targetDataID As String) As Boolean

        ' Applies the same mode trimming and commit as saveNewData before it changes the row.
        Try
            ' 2014/02/19 LONGTEXT対応 START

            For Each rowLongText As DataRow In dsXML.Tables(TABLE_NAME).Rows
                rowLongText(COL_MODE) = Mid(GetStringItem(rowLongText(COL_MODE)), 1, 1)
            Next

            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            ' データコレクション取得
            Dim row As DataRow = dsXML.Tables(TABLE_NAME).Select("DATA_ID = '" + targetDataID + "'", String.Empty)(0)

            row("DATA_ID") = targetDataID '#005
            row(COL_USER_CODE) = info.USER_CODE
            ' Every column is overwritten from the private fields, so they should hold a full set
            ' of values, for example from getTargetData. The later DEL_FLAG = 0 also makes a
            ' logically deleted row active again.
            row(COL_DATA_NAME) = setDATA_NAME
            row(COL_MODE) = setMODE
            row(COL_DOC_FORMAT) = seDOC_FORMAT
            row(COL_DOC_TYPE) = setDOC_TYPE
            row(COL_OUTPUT_USE) = setOUTPUT_USED
            row(COL_OUTPUT_DIR) = setOUTPUT_DIR
            row(COL_OUTPUT_FILE_NAME) = setOUTPUT_FILE_NAME
            row(COL_REP_TEXT_USE) = setREP_TEXT_USE
            row(COL_REP_TEXT_CODE) = setREP_TEXT_CODE
            '   REV.005 2008.12.18 追加 -------------------- START -------------------------------------------------
            row(COL_LF_ADD_USE) = setLF_ADD_USED
            ' The line-feed and EOF values saved here are whatever the fields hold, including ""
            ' for a row loaded before these columns existed.
            row(COL_LF_DEL_USE) = setLF_DEL_USED
            row(COL_LF_CODE) = setLF_CODE '#004
            '----> REV.030 2010.03.11 ADD
            row(COL_LF_CODE_ANY) = setLF_CODE_ANY 'REV.030
            row(COL_LF_CODE_INTERVAL) = setLF_CODE_INTERVAL 'REV.030
            '<---- REV.030 2010.03.11 ADD
            row(COL_EOF_ADD_USE) = setEOF_ADD_USE
            row(COL_EOF_DEL_USE) = setEOF_DEL_USE
            '   REV.005 2008.12.18 追加 -------------------- END   -------------------------------------------------
            row(COL_DEL_FLAG) = 0

            ' 2014/02/19 LONGTEXT対応 START
            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            dsXML.WriteXml(SET_FILE_PATH)

            ' PRIVANOLiteNeo設定ファイル更新
            NeoFileUpdate()

            Return (True)

        Catch ex As Exception
            Throw New Exception("通信ファイル設定変更保存エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：データ論理削除処理
    '　引数：なし
    '　戻値：True:保存成功  False:保存失敗
    '----------------------------------------------------------------------
    Public Function saveDeleteData(ByVal targetDataID As String) As Boolean

        ' Marks the row deleted but keeps it in the file, so getNewDataID still counts its ID and
        ' never hands it out again.
        Try
            ' 2014/02/19 LONGTEXT対応 START
            For Each rowLongText As DataRow In dsXML.Tables(TABLE_NAME).Rows
                rowLongText(COL_MODE) = Mid(GetStringItem(rowLongText(COL_MODE)), 1, 1)
            Next
            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            ' データコレクション取得
            Dim row As DataRow = dsXML.Tables(TABLE_NAME).Select("DATA_ID = '" + targetDataID + "'", String.Empty)(0)
            ' Only the flag changes; the other columns stay as they were, and getTargetData can
            ' still load the row by its ID.
            row(COL_DEL_FLAG) = 1

            ' 2014/02/19 LONGTEXT対応 START
            dsXML.AcceptChanges()
            ' 2014/02/19 LONGTEXT対応 E N D

            dsXML.WriteXml(SET_FILE_PATH)

            ' PRIVANOLiteNeo設定ファイル更新
            NeoFileUpdate()

            ' With no row for targetDataID, the indexing above throws first, and the Catch turns
            ' that into a delete error.
            Return (True)

        Catch ex As Exception
            Throw New Exception("通信ファイル設定削除エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：設定新規ＩＤ取得
    '　引数：なし
    '　戻値：新規データID
    '----------------------------------------------------------------------
    Private Function getNewDataID() As String

        ' Returns the next ID as a five-digit string, one more than the highest ID stored,
        ' counting deleted rows and rows of every user.
        Try
            Dim resultFind As DataRow() = Nothing
            Dim Count As Integer = 0

            ' データ件数
            resultFind = dsXML.Tables(TABLE_NAME).Select(String.Empty, "DATA_ID DESC")

            ' An empty table starts numbering at "00001".
            If resultFind.Length = 0 Then
                Return ("00001")
            Else
                ' The descending string sort puts the highest padded ID first, so "00042" gives 42
                ' and then "00043". A non-numeric top value reads as 0 and gives "00001".
                Count = GetIntegerItem(resultFind(0)("DATA_ID"))
                Count += 1
                ' The limit follows the five-digit format. The inner exception is caught and
                ' wrapped again by the Catch below, so its message appears with the prefix twice.
                If Count > 99999 Then
                    Throw New Exception("新規データＩＤ取得エラー" + vbCrLf + "登録可能なデータ数を超えました。" + vbCrLf + "サポートデスクにお問合せください。")
                End If
                ' Pads with leading zeros so that string sorting elsewhere keeps numeric order,
                ' for example 7 becomes "00007".
                Return (Count.ToString.PadLeft(5, "0"c))
            End If

        Catch ex As Exception
            Throw New Exception("新規データＩＤ取得エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：データ種名重複チェック
    '　引数：対象データ種名
    '　戻値：True:該当データあり
    '----------------------------------------------------------------------
    Public Function checkDataName(ByVal strDataName As String, ByVal targetDataID As String) As Boolean

        ' Returns True when another active row of the current user already uses strDataName; an
        ' empty targetDataID means a new entry that has no row of its own yet.
        Try

            Dim resultFind As DataRow() = dsXML.Tables(TABLE_NAME).Select("USER_CODE = '" + info.USER_CODE + "' AND DEL_FLAG = 0", "DATA_ID")

            For Each drv As DataRow In resultFind

                ' The comparison is exact and case-sensitive, so "Order" and "order" are treated
                ' as different names.
                If strDataName.Equals(GetStringItem(drv(COL_DATA_NAME))) Then
                    ' For a new entry, any row with the same name counts as a duplicate.
                    If targetDataID.Equals(String.Empty) Then
                        Return (True)
                    Else
                        ' When editing, a match on the row's own DATA_ID is skipped. For example,
                        ' editing "00003" while keeping its name returns False, but reusing the
                        ' name of "00005" returns True.
                        If targetDataID.Equals(GetStringItem(drv("DATA_ID"))) Then
                        Else
                            Return (True)
                        End If
                    End If
                End If

            Next

            Return (False)

        Catch ex As Exception
            Throw New Exception("データ種名チェックエラー" + vbCrLf + ex.Message)
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ファイル名文字列チェック
    '　引数：対象ファイル名
    '　戻値：存在するエラー文字文字列（""：問題なし）
    '----------------------------------------------------------------------
    Public Function checkFilePathString(ByVal strFileName As String) As String

        ' Reports the first forbidden character in the order the checks are written, not by its
        ' position in the string. For example "a:b\c" returns "\" because backslash is checked
        ' before colon. An empty result means none was found.
        Try

            If strFileName.IndexOf("\") >= 0 Then
                Return ("\")
            ElseIf strFileName.IndexOf("/") >= 0 Then
                Return ("/")
            ElseIf strFileName.IndexOf(":") >= 0 Then
                Return (":")
            ElseIf strFileName.IndexOf(">") >= 0 Then
                Return (">")
            ElseIf strFileName.IndexOf("<") >= 0 Then
                Return ("<")
            ElseIf strFileName.IndexOf("|") >= 0 Then
                Return ("|")
            ElseIf strFileName.IndexOf("*") >= 0 Then
                Return ("*")
            ElseIf strFileName.IndexOf("?") >= 0 Then
                Return ("?")
            ElseIf strFileName.IndexOf("""") >= 0 Then
                Return ("""")
            Else
                Return (String.Empty)
            End If

        Catch ex As Exception
            ' Rethrowing the caught object keeps the exception type but starts the stack trace
            ' again at this line.
            Throw ex
        End Try

    End Function


    Public Function NeoFileUpdate() As Boolean

        ' Reads the chain-level settings file and writes a receive or send define for each of the
        ' current user's active rows into the CylaNor settings through NeoSet and NeoControl.
        Try

            ' For example, CHAIN_CODE "C1" and USER_CODE "U1" give ITRN_C1_U1, so the check below
            ' looks for ...\PRIVANOLiteNeo\Settings\JX\Work\ITRN_C1_U1.xml.
            Dim NeoSystem As String = "ITRN_" + info.CHAIN_CODE + "_" + info.USER_CODE

            ' NeoSet describes the target installation; the receive and send defines are looked up
            ' on it and stored back into it.
            Dim NeoSet As New CylaNor.clsNeoSetInfo
            Dim SendDefine As CylaNor.clsNeoSetInfo.SEND_DEFINE
            Dim RecvDefine As CylaNor.clsNeoSetInfo.RECEIVE_DEFINE

            ' PRIVANOLiteNeo設定ファイルの存在確認
            If File.Exists(Path.Combine(Path.Combine(info.DIR_ROOT, "PRIVANOLiteNeo\Settings\JX\Work"), NeoSystem + ".xml")) = False Then
                ' With no work file for this user, nothing is synced and the method reports
                ' success, so the save methods still succeed.
                Return (True)
            End If

            ' PRIVANOLiteNeo設定クラスの情報設定
            NeoSet.InstallFolder = Path.Combine(info.DIR_ROOT, "PRIVANOLiteNeo")
            NeoSet.SystemName = "ITRN"
            NeoSet.NeoVersion = "1.0.0.0"
            NeoSet.User = info.CHAIN_CODE + "_" + info.USER_CODE

            ' PRIVANOLiteNeo設定クラスインスタンス
            Dim NeoControl As New CylaNor.clsNeoSetInterface(NeoSet)

            ' Called before any define is read or written below, with the same
            ' CHAIN_CODE_USER_CODE key as NeoSet.User.
            NeoControl.getNeoSettingInfo(info.CHAIN_CODE + "_" + info.USER_CODE)

            ' 送信データ種取得
            Dim resultFind_R As DataRow()
            Dim resultFind_S As DataRow()

            ' データコレクションフォルダ取得
            Dim dirPath As String = Path.Combine(info.DIR_ROOT, "conf\" + info.CHAIN_CODE)
            ' This local DataSet hides the dsXML field, so the method works from a fresh read of
            ' the file under DIR_ROOT\conf\<CHAIN_CODE> and not from the in-memory table.
            Dim dsXML As New System.Data.DataSet   'set用

            ' ファイルパスの取得
            dirPath = Path.Combine(dirPath, SET_FILE_NAME)

            ' If that file is missing, no define is touched, but setNeoCommSettingInfo below still
            ' runs.
            If File.Exists(dirPath) Then
                dsXML.ReadXml(dirPath)

                '////////////////////////////////////////////////////////////////////////////////
                ' 受信データ
                '//////////////////////////////////////////////////////////////////////////////// 
                ' データコレクション取得
                resultFind_R = dsXML.Tables(TABLE_NAME).Select("USER_CODE = '" + info.USER_CODE + _
                                   "' AND SND_RCV_MODE = '0' AND DEL_FLAG = 0", "DATA_ID")

                ' The '0' rows are the receive data types.
                For Each argDRV As DataRow In resultFind_R

                    ' 受信設定取得
                    RecvDefine = NeoSet.getReceiveDefine(argDRV(COL_DATA_ID))

                    ' If the lookup gives nothing or an empty RecvDataID, a new define is built;
                    ' otherwise the existing one is updated, keeping any members this code does
                    ' not set.
                    If IsNothing(RecvDefine) Or RecvDefine.RecvDataID = String.Empty Then

                        RecvDefine = New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE

                        RecvDefine.RecvDataID = CType(argDRV(COL_DATA_ID), String)
                        RecvDefine.DocumentType = CType(argDRV(COL_DOC_TYPE), String)
                        RecvDefine.FormatType = CType(argDRV(COL_DOC_FORMAT), String)
                        ' The work file is named after the data ID; for example "00003" gives
                        ' DIR_ROOT\wk\data\NeoWork\00003.
                        RecvDefine.DataFileName = Path.Combine(info.DIR_ROOT, "wk\data\NeoWork\" & argDRV(COL_DATA_ID))
                        NeoSet.setReceiveDefine(RecvDefine)

                    Else

                        ' Only the document type, format and file path are refreshed, and
                        ' RecvDataID stays as it was found.
                        RecvDefine.DocumentType = CType(argDRV(COL_DOC_TYPE), String)
                        RecvDefine.FormatType = CType(argDRV(COL_DOC_FORMAT), String)
                        RecvDefine.DataFileName = Path.Combine(info.DIR_ROOT, "wk\data\NeoWork\" & argDRV(COL_DATA_ID))
                        NeoSet.setReceiveDefine(RecvDefine)

                    End If
                Next


                '////////////////////////////////////////////////////////////////////////////////
                ' 送信データ
                '//////////////////////////////////////////////////////////////////////////////// 
                ' データコレクション取得
                resultFind_S = dsXML.Tables(TABLE_NAME).Select("USER_CODE = '" + info.USER_CODE + _
                                   "' AND SND_RCV_MODE = '1' AND DEL_FLAG = 0", "DATA_ID")

                ' The '1' rows are the send data types, handled the same way as the receive rows
                ' above.
                For Each argDRV As DataRow In resultFind_S
                    ' サーバ処理データ設定
                    SendDefine = NeoSet.getSendDefine(argDRV(COL_DATA_ID))

                    ' A new SEND_DEFINE is built when the lookup gives nothing or an empty
                    ' SendDataID.
                    If IsNothing(SendDefine) Or SendDefine.SendDataID = String.Empty Then
                        SendDefine = New CylaNor.clsNeoSetInfo.SEND_DEFINE

                        SendDefine.SendDataID = CType(argDRV(COL_DATA_ID), String)
                        SendDefine.DocumentType = CType(argDRV(COL_DOC_TYPE), String)
                        SendDefine.FormatType = CType(argDRV(COL_DOC_FORMAT), String)
                        SendDefine.DataFileName = Path.Combine(info.DIR_ROOT, "wk\data\NeoWork\" & argDRV(COL_DATA_ID))
                        NeoSet.setSendDefine(SendDefine)
                    Else

                        ' The existing define keeps its SendDataID and any other members, and only
                        ' these three are replaced.
                        SendDefine.DocumentType = CType(argDRV(COL_DOC_TYPE), String)
                        SendDefine.FormatType = CType(argDRV(COL_DOC_FORMAT), String)
                        SendDefine.DataFileName = Path.Combine(info.DIR_ROOT, "wk\data\NeoWork\" & argDRV(COL_DATA_ID))
                        NeoSet.setSendDefine(SendDefine)
                    End If
                Next

            End If

            '  Set情報保存
            NeoControl.setNeoCommSettingInfo()

            ' setNeoCommSettingInfo has already saved whatever defines were set above, so success
            ' here does not require that any row was found.
            Return True

        Catch ex As Exception
            Throw New Exception("PRIVANOLiteNeo連携ファイル設定保存エラー" + vbCrLf + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' DBNull gives "", and Nothing also ends as "" because the ToString failure is caught. Every
    ''' other value is returned as its ToString text.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String

        Try

            If IsDBNull(obj) Then
                Return String.Empty
            End If

            Return obj.ToString

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Option Strict is off, so TryParse receives obj converted to text. For example "00042" gives
    ''' 42, while DBNull or "abc" gives 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer

        Try

            Dim tmpNum As Integer = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            If Integer.TryParse(obj, tmpNum) Then
                Return tmpNum
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Parses as Long but returns Integer. A value beyond the Integer range, such as "3000000000",
    ''' makes CType throw, and the Catch returns 0.
    ''' </summary>
    Private Function GetLongItem(ByVal obj As Object) As Integer

        Try

            Dim tmpNum As Long = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            If Long.TryParse(obj, tmpNum) Then
                Return CType(tmpNum, Integer)
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function


End Class
