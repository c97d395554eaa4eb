' Loads an XML parameter file into a DataSet and offers typed lookups over its tables for an
' update and install program. initReadXml must run first: it replaces the DataSet and returns
' False unless the file exists and defines the SET_DISP, VERUP, CHAIN_DIR and MSG tables. Every
' getter then reads that shared DataSet. Most getters read row 0 of a table and rethrow when the
' table, row or column is missing. getErrMsg, getEtcPGname, getCreateDir, getNETWK, getWININS,
' getSystemFile, getJXInfo, getJXChain and getSpaceReplaceText instead fall back to True, Nothing,
' a default path or an empty result when their table is absent. Calls made before initReadXml see
' an empty DataSet.
Option Explicit On

Imports System.Data
Imports System.IO
Imports IT2verup.Common

Public Class clsVerupXml

    '----------------------------------
    'パラメーター項目
    '----------------------------------

    Private Const c_SET_DISP As String = "SET_DISP"
    ''' <summary>
    ''' Columns of the SET_DISP table, each read only from its first row.
    ''' </summary>
    Private Const c_TITLE As String = "TITLE"
    Private Const c_MSG1 As String = "MSG1"
    Private Const c_MSG2 As String = "MSG2"

    Private Const c_VERSION As String = "VERSION"

    ''' <summary>
    ''' VERUP table and its columns. PROCESS_NAME is a prefix to which getProcessName appends an
    ''' index.
    ''' </summary>
    Private Const c_VERUP As String = "VERUP"
    Private Const c_INSTALL_PATH As String = "INSTALL_PATH"
    Private Const c_CHECK_FILE As String = "CHECK_FILE"
    Private Const c_Process_Name As String = "PROCESS_NAME"

    ''' <summary>
    ''' getChainDir sorts CHAIN_DIR rows by the directory column. c_DIRECTORY is Public so callers
    ''' can read that column from the rows returned.
    ''' </summary>
    Private Const c_CHAIN_DIR As String = "CHAIN_DIR"
    Public Const c_DIRECTORY As String = "directory"

    Private Const c_MSG As String = "MSG"
    Private Const c_errMSG As String = "ErrMSG"
    Private Const c_END_MSG As String = "END_MSG"

    ''' <summary>
    ''' Optional etcPG table and its columns, Public so callers can index the rows that getEtcPGname
    ''' returns.
    ''' </summary>
    Public Const c_etcPG As String = "etcPG"
    Public Const c_PROGRAM_NO As String = "PROGRAM_NO"
    Public Const c_PROGRAM_NAME As String = "PROGRAM_NAME"
    Public Const c_FOCUS As String = "FOCUS"

    ''' <summary>
    ''' Optional MAKE_DIR table, which getCreateDir returns whole.
    ''' </summary>
    Public Const c_MAKE_DIR As String = "MAKE_DIR"
    Public Const c_DIR_PATH As String = "DIR_PATH"

    ''' <summary>
    ''' Optional INSTALL table whose NETWK and WININS flags default to True.
    ''' </summary>
    Public Const c_INSTALL As String = "INSTALL"
    Public Const c_NETWK As String = "NETWK"
    Public Const c_WININS As String = "WININS"

    Private Const c_SYSTEM_FILE As String = "SYSTEM_FILE"
    ''' <summary>
    ''' Relative path that getSystemFile returns when SYSTEM_FILE cannot be read from VERUP.
    ''' </summary>
    Private Const c_IT2System As String = "conf\IT2System.xml"
    Private Const c_FWINFO As String = "FW_INFO"
    Private Const c_RELEASE_NO As String = "RELEASE_NO"
    Private Const c_EXEC_NAME As String = "EXEC_NAME"

    ''' <summary>
    ''' Optional tables for chain credentials, chain names and space replacement. Each reader checks
    ''' that its table exists before selecting.
    ''' </summary>
    Private Const c_JX_SET_CHAIN As String = "JX_SET_CHAIN"
    Private Const c_JX_SETTINGS As String = "JX_SETTINGS"
    Private Const c_CHAIN_CODE As String = "CHAIN_CODE"
    Private Const c_CHAIN_NAME As String = "CHAIN_NAME"
    Private Const c_BASIC_ID As String = "BASIC_ID"
    Private Const c_BASIC_PW As String = "BASIC_PW"
    Private Const c_MID_SPACE_REPLACE As String = "MID_SPACE_REPLACE"
    Private Const c_REPLACE_TEXT As String = "REPLACE_TEXT"
    '----------------------------------
    'メンバー
    '----------------------------------
    Private psDs As New DataSet

    Public errMsgDs As DataRow()

    '----------------------------------
    '初期化
    '----------------------------------
    Public Function initReadXml(ByVal paraXmlFile As String) As Boolean
        Try

            ' A missing file returns False without throwing and leaves the current DataSet
            ' untouched.
            If Not System.IO.File.Exists(paraXmlFile) Then
                Return False
            End If

            ' A fresh DataSet is made before each read so that tables from an earlier file do not
            ' linger. ReadXml infers the tables from the element names and reads every value as
            ' text. Malformed XML throws, and the Catch rethrows it.
            psDs = New DataSet()
            psDs.ReadXml(paraXmlFile)
            'パラメータ項目check
            If Not psDs.Tables.Contains(c_SET_DISP) Then
                Return False
            End If
            If Not psDs.Tables.Contains(c_VERUP) Then
                Return False
            End If
            If Not psDs.Tables.Contains(c_CHAIN_DIR) Then
                Return False
            End If
            If Not psDs.Tables.Contains(c_MSG) Then
                Return False
            End If


            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getTitle
    '機能 : 「タイトル」取得します
    '------------------------------------------------------------------------------------
    Public Function getTitle() As String
        Try
            ' Item returns Object, and the return converts it to String. A DBNull value therefore
            ' throws InvalidCastException, and an empty table throws IndexOutOfRangeException. The
            ' Catch rethrows both.
            Return psDs.Tables(c_SET_DISP).Rows(0).Item(c_TITLE)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getMsg1
    '機能 : 「メッセージ1」取得します
    '------------------------------------------------------------------------------------
    Public Function getMsg1() As String
        Try
            Return psDs.Tables(c_SET_DISP).Rows(0).Item(c_MSG1)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getMsg2
    '機能 : 「メッセージ2」取得します
    '------------------------------------------------------------------------------------
    Public Function getMsg2() As String
        Try
            Return psDs.Tables(c_SET_DISP).Rows(0).Item(c_MSG2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getInstallPath
    '機能 : 「インストール場所」取得します
    '------------------------------------------------------------------------------------
    Public Function getInstallPath() As String
        Try
            Return psDs.Tables(c_VERUP).Rows(0).Item(c_INSTALL_PATH)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getCheckFile
    '機能 : 「チェックファイル」取得します
    '------------------------------------------------------------------------------------
    Public Function getCheckFile() As String
        Try
            Return psDs.Tables(c_VERUP).Rows(0).Item(c_CHECK_FILE)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getProcessName
    '機能 : 「プロセス名」取得します
    '------------------------------------------------------------------------------------
    Public Function getProcessName(ByVal i As Integer) As String
        Try
            ' The column name is the prefix with i appended, so i = 2 reads PROCESS_NAME2. An
            ' index that has no matching column throws.
            Return psDs.Tables(c_VERUP).Rows(0).Item(c_Process_Name & i)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getChainDir
    '機能 : 「CHAIN_DIR」取得します
    '------------------------------------------------------------------------------------
    Public Function getChainDir() As DataRow()
        Try
            ' An empty filter selects all rows, sorted ascending by directory. The inferred
            ' columns are text, so the sort is by string order: "10" comes before "9".
            Return psDs.Tables(c_CHAIN_DIR).Select("", c_DIRECTORY)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getDirectory
    '機能 : 「ディレクトリ」取得します
    '------------------------------------------------------------------------------------
    Public Function getDirectory() As String
        Try
            ' Reads only the first CHAIN_DIR row in document order, unsorted, unlike getChainDir.
            Return psDs.Tables(c_CHAIN_DIR).Rows(0).Item(c_DIRECTORY)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getEndMsg
    '機能 : 「END_MSG」取得します
    '------------------------------------------------------------------------------------
    Public Function getEndMsg() As String
        Try
            ' Reads END_MSG from the first MSG row and rethrows on a missing row or column.
            Return psDs.Tables(c_MSG).Rows(0).Item(c_END_MSG)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getErrMsg
    '機能 : 「ErrMSG」取得します
    '------------------------------------------------------------------------------------
    Public Function getErrMsg() As DataRow()
        Dim iDatarow() As DataRow = Nothing
        Try
            ' Returns every MSG row with no filter. Any failure is swallowed, including a call
            ' made before initReadXml when the table lookup yields Nothing, so callers must test
            ' for Nothing.
            iDatarow = psDs.Tables(c_MSG).Select()
        Catch ex As Exception
        End Try
        Return iDatarow
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getEtcPGname
    '機能 : 「PGname」取得します
    '------------------------------------------------------------------------------------
    Public Function getEtcPGname() As DataRow()
        Dim iDatarow() As DataRow = Nothing
        Try
            ' etcPG is not required by initReadXml. When it is absent, the failure is swallowed
            ' and Nothing is returned. PROGRAM_NO is text, so the values 10 and 9 sort as 10, 9.
            iDatarow = psDs.Tables(c_etcPG).Select("", c_PROGRAM_NO)
        Catch ex As Exception
        End Try
        Return iDatarow
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getVersion
    '機能 : 「VERSION」取得します
    '------------------------------------------------------------------------------------
    Public Function getVersion() As String
        Try
            ' The version is kept in SET_DISP, not VERUP.
            Return psDs.Tables(c_SET_DISP).Rows(0).Item(c_VERSION)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getEtcPGNO
    '機能 : 「PROGRAM_NO」取得します
    '------------------------------------------------------------------------------------
    Public Function getEtcPGNO() As String
        Try
            ' Unlike getEtcPGname, this throws when etcPG is absent. It reads the first row in
            ' document order, not the smallest PROGRAM_NO.
            Return psDs.Tables(c_etcPG).Rows(0).Item(c_PROGRAM_NO)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getCreateDir
    '機能 : インストール時に作成するディレクトリを取得します
    '------------------------------------------------------------------------------------
    Public Function getCreateDir() As DataRow()
        Try
            ' Returns Nothing when no directories are configured, and all rows otherwise.
            If psDs.Tables.Contains(c_MAKE_DIR) Then
                Return psDs.Tables(c_MAKE_DIR).Select
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getNETWK
    '機能 : 「NETWK」取得します
    '------------------------------------------------------------------------------------
    Public Function getNETWK() As Boolean
        Dim bRet As Boolean
        Try
            ' A missing INSTALL table gives True. A first row that lacks NETWK or holds text that
            ' cannot convert to Boolean also reaches the Catch and gives True. Only a value that
            ' converts to False yields False.
            If Not psDs.Tables.Contains(c_INSTALL) Then
                Return True
            Else
                bRet = psDs.Tables(c_INSTALL).Rows(0).Item(c_NETWK)
            End If
        Catch ex As Exception
            bRet = True
        End Try
        Return bRet
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getWININS
    '機能 : 「WININS」取得します
    '------------------------------------------------------------------------------------
    Public Function getWININS() As Boolean
        Dim bRet As Boolean
        Try
            If Not psDs.Tables.Contains(c_INSTALL) Then
                Return True
            Else
                ' Same defaults as getNETWK, applied to the WININS column.
                bRet = psDs.Tables(c_INSTALL).Rows(0).Item(c_WININS)
            End If
        Catch ex As Exception
            bRet = True
        End Try
        Return bRet
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : getSystemFile
    '機能 : 「SystemFile」取得します
    '------------------------------------------------------------------------------------
    Public Function getSystemFile() As String
        Try
            ' A missing SYSTEM_FILE column, an empty VERUP table or a DBNull value all fall back
            ' to the default path instead of throwing.
            Return psDs.Tables(c_VERUP).Rows(0).Item(c_SYSTEM_FILE)
        Catch ex As Exception
            Return c_IT2System
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '関数名 : SuggestInfo
    'DataSetを取得
    '機能 : 「SuggestInfo」取得します
    '------------------------------------------------------------------------------------
    Public Function getSuggestInfo() As DataSet
        Try
            ' Copy duplicates both the schema and the data, so changes the caller makes never
            ' reach psDs.
            Return psDs.Copy
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Return Nothing in a Decimal function yields 0. So DBNull, unparsable text and any exception
    ''' all come back as 0, the same as a real zero: "abc" and "0" both give 0.
    ''' </summary>
    Public Function GetDecimalItem(ByVal obj As Object) As Decimal
        Try
            Dim amt As Decimal = 0

            If IsDBNull(obj) Then
                Return Nothing
            End If

            ' obj is converted to String for TryParse, which uses the current culture's number
            ' format.
            If Decimal.TryParse(obj, amt) Then
                Return amt
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up the basic ID and password for one chain code in JX_SETTINGS and returns them
    ''' through the ByRef parameters.
    ''' </summary>
    Public Sub getJXInfo(ByVal chainCode As String, ByRef strID As String, _
                        ByRef strPW As String)

        Try

            Dim ichaindata() As DataRow = Nothing

            ' Both outputs are cleared first, so a missing table or an unmatched code leaves them
            ' as empty strings rather than the caller's old values.
            strID = String.Empty
            strPW = String.Empty

            If Not psDs.Tables.Contains(c_JX_SETTINGS) Then
                Exit Sub
            End If

            ' Single quotes in chainCode are doubled so the value stays one string literal in the
            ' Select filter: A'B becomes 'A''B'.
            ichaindata = psDs.Tables(c_JX_SETTINGS) _
                        .Select("CHAIN_CODE = '" & Replace(chainCode, "'", "''") & "'")

            If ichaindata.Length <= 0 Then
                Exit Sub
            End If

            ' When several rows match, the first one wins. If BASIC_PW fails after BASIC_ID
            ' succeeded, strID keeps its new value while the exception propagates.
            strID = ichaindata(0).Item(c_BASIC_ID)
            strPW = ichaindata(0).Item(c_BASIC_PW)

        Catch ex As Exception

            Throw ex

        End Try


    End Sub


    ''' <summary>
    ''' Builds a map from chain code to chain name out of JX_SET_CHAIN.
    ''' </summary>
    Public Sub getJXChain(ByRef ht As Hashtable)

        Try

            Dim iChaindata() As DataRow = Nothing

            ' ht is replaced, so any table the caller passed in is discarded. The caller gets an
            ' empty table when JX_SET_CHAIN is absent or has no rows.
            ht = New Hashtable

            If Not psDs.Tables.Contains(c_JX_SET_CHAIN) Then
                Exit Sub
            End If

            ' An empty filter returns every row.
            iChaindata = psDs.Tables(c_JX_SET_CHAIN).Select(String.Empty)

            If iChaindata.Length <= 0 Then
                Exit Sub
            End If

            For Each iDr As DataRow In iChaindata
                ' Hashtable.Add throws on a duplicate CHAIN_CODE. The exception is rethrown while
                ' ht, which is ByRef, holds only the entries added so far.
                ht.Add(iDr.Item(c_CHAIN_CODE), iDr.Item(c_CHAIN_NAME))
            Next


        Catch ex As Exception

            Throw ex

        End Try


    End Sub

    ''' <summary>
    ''' Unlike getJXInfo, every failure here returns an empty string, as do a missing table and an
    ''' unmatched chain code. This includes an absent REPLACE_TEXT column and a DBNull value.
    ''' </summary>
    Public Function getSpaceReplaceText(ByVal chainCode As String) As String

        Try

            Dim iReplacedata() As DataRow = Nothing

            If Not psDs.Tables.Contains(c_MID_SPACE_REPLACE) Then
                Return String.Empty
            End If

            ' The same quote doubling as in getJXInfo keeps the chain code inside the filter
            ' literal, and only the first matching row is used.
            iReplacedata = psDs.Tables(c_MID_SPACE_REPLACE) _
                            .Select("CHAIN_CODE = '" & Replace(chainCode, "'", "''") & "'")

            If iReplacedata.Length <= 0 Then
                Return String.Empty
            End If

            Return iReplacedata(0).Item(c_REPLACE_TEXT)

        Catch ex As Exception

            Return String.Empty

        End Try

    End Function
End Class
