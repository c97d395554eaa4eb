' Loads a code-list XML file into a DataSet and answers lookups against its CODE_LIST table, whose
' rows pair a LIST_KEY and ITEM_KEY with ITEM_VALUE1 and ITEM_VALUE2. initCodeList must run before
' any lookup, and it replaces the loaded data on each call. getFindCode and getFindCodeToNoCode
' return one row's values, alone or joined with the code. The getCodeList family returns one array
' entry per row of a list key, optionally led by an empty entry. No method throws: failures set
' ERR_MSG and ERR_NO and return False, an empty string or Nothing.
Imports System.Data

Public Class clsCodeListXml
    ''' <summary>
    ''' CLASS_ID and SUB_ID are prefixed to every exception message stored in ERR_MSG.
    ''' </summary>
    Private Const CLASS_ID As String = "SCREEN"

#Region "メンバー変数"
    Private strXml As String
    ''' <summary>
    ''' Stays Nothing until initCodeList runs, so a lookup made before then fails through its catch
    ''' path with ERR_NO 255.
    ''' </summary>
    Private CodeDs As DataSet
    ''' <summary>
    ''' ERR_MSG and ERR_NO keep the last failure, because successful calls never clear them.
    ''' </summary>
    Private strErrMsg As String
    Private intErrNo As Integer
#End Region
#Region "定数"
    Private Const SUB_ID As String = "[clsCodeListXml] "
    Private Const c_CODE_LIST As String = "CODE_LIST"
    Private Const c_LIST_KEY As String = "LIST_KEY"
    Private Const c_ITEM_KEY As String = "ITEM_KEY"
    Private Const c_ITEM_VALUE1 As String = "ITEM_VALUE1"
    Private Const c_ITEM_VALUE2 As String = "ITEM_VALUE2"
    ''' <summary>
    ''' This column is optional. When the table has it, the list builders sort their rows by it.
    ''' </summary>
    Private Const c_LIST_NO As String = "LIST_NO"

#End Region

    '-------------------------------------------------------------------------------
    ' コンストラクタ
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal paraPath)
        ' The path is only stored here and is not checked until initCodeList runs.
        strXml = paraPath
    End Sub

    ''' <summary>
    ''' エラーメッセージ
    ''' </summary>
    Public Property ERR_MSG() As String
        Get
            Return strErrMsg
        End Get
        Set(ByVal Value As String)
            strErrMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' エラー№
    ''' </summary>
    Public Property ERR_NO() As Integer
        Get
            Return intErrNo
        End Get
        Set(ByVal Value As Integer)
            intErrNo = Value
        End Set
    End Property


    ''' <summary>
    ''' コードリストXMLファイルをDataSetへ読込み
    ''' </summary>
    Public Function initCodeList() As Boolean
        Try
            ' クリア
            CodeDs = Nothing
            ' The old DataSet is replaced before the file check. A failed reload therefore leaves
            ' an empty set, and later lookups fail instead of returning stale codes.
            CodeDs = New DataSet

            If Not System.IO.File.Exists(strXml) Then
                ' 設定無し
                ERR_MSG = "読込むXMLファイルが存在しません：" & strXml
                ' Error 100 marks a missing file, and 255 marks any exception during loading or
                ' lookup.
                ERR_NO = 100
                Return False
            End If
            ' 設定読込み
            CodeDs.ReadXml(strXml)
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return False
        End Try
        Return True
    End Function

#Region "1件検索処理"

    ''' <summary>
    ''' 名称1の取得処理
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="code">コード</param>
    ''' <returns>名称1</returns>
    Public Function getFindCode(ByVal strKey As String, ByVal code As String, ByVal rtnType As Integer, Optional ByVal splitChar As String = ":") As String
        Dim FoundDs As DataSet
        Dim FoundRows1() As DataRow
        Dim rtnCode As String

        Try
            ' Only the first matching row is used. With no match, FoundRows1(0) throws, the catch
            ' records error 255 and the result is an empty string.
            FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "' AND ITEM_KEY='" & code & "'")
            ' Types 1, 2 and 3 return ITEM_VALUE1, ITEM_VALUE2 or both joined, and 11, 12 and 13
            ' put the code in front. For example, type 13 with code A, values X and Y and
            ' separator : gives A:X:Y. Any other type returns Nothing.
            Select Case rtnType
                Case 1
                    'REM-0007 rev start 20120307
                    rtnCode = CStr(FoundRows1(0).Item(c_ITEM_VALUE1))
                    'REM-0007 rev end 20120307
                    'REM-0007 add start 20120307
                Case 2
                    rtnCode = CStr(FoundRows1(0).Item(c_ITEM_VALUE2))
                Case 3
                    rtnCode = CStr(FoundRows1(0).Item(c_ITEM_VALUE1) & splitChar & FoundRows1(0).Item(c_ITEM_VALUE2))
                    'REM-0007 add end 20120321
                Case 11
                    rtnCode = CStr(code & splitChar & FoundRows1(0).Item(c_ITEM_VALUE1))
                Case 12
                    rtnCode = CStr(code & splitChar & FoundRows1(0).Item(c_ITEM_VALUE2))
                Case 13
                    rtnCode = CStr(code & splitChar & FoundRows1(0).Item(c_ITEM_VALUE1) & splitChar & FoundRows1(0).Item(c_ITEM_VALUE2))

            End Select

            Return rtnCode
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' 名称1の取得処理
    ''' (該当コードが無い場合はそのコードを返す)
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="code">コード</param>
    ''' <returns>名称1 or code</returns>
    Public Function getFindCodeToNoCode(ByVal strKey As String, ByVal code As String, ByVal rtnType As Integer, Optional ByVal splitChar As String = ":") As String
        Dim rtncode As String
        Try
            rtncode = getFindCode(strKey, code, rtnType, splitChar)
            ' Nothing and an empty string both compare equal to String.Empty here. A missing code,
            ' an empty name or an unknown rtnType therefore all fall back to the code itself,
            ' while the error fields set by getFindCode on a miss stay set.
            If rtncode = String.Empty Then
                rtncode = code
            End If
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return ""
        End Try
        Return rtncode

    End Function

#End Region

#Region "リスト作成処理"
    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList(ByVal strKey As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            Dim bList As New ArrayList
            Dim FoundRows1() As DataRow
            'REM 20120223 rev start
            If CodeDs.Tables(c_CODE_LIST).Columns.Contains(c_LIST_NO) Then
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'", c_LIST_NO)
            Else
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'")
            End If

            'REM 20120223 rev end
            If firstNull Then
                bList.Add("")
            End If
            For index As Integer = 0 To FoundRows1.Length - 1
                bList.Add(FoundRows1(index).Item(c_ITEM_KEY))
            Next
            ' Returns an empty array when the key has no rows, and Nothing only after an exception
            ' such as a missing CODE_LIST table.
            Return bList.ToArray
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="strSplitChar">分割文字</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_2item(ByVal strKey As String, ByVal strSplitChar As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            Dim bList As New ArrayList
            Dim FoundRows1() As DataRow
            'REM 20120223 rev start
            If CodeDs.Tables(c_CODE_LIST).Columns.Contains(c_LIST_NO) Then
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'", c_LIST_NO)
            Else
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'")
            End If

            'REM 20120223 rev end
            If firstNull Then
                bList.Add("")
            End If
            For index As Integer = 0 To FoundRows1.Length - 1
                ' Each entry is ITEM_KEY, the separator and ITEM_VALUE1, so key 01 with value X
                ' and separator : gives 01:X.
                bList.Add(FoundRows1(index).Item(c_ITEM_KEY) & strSplitChar & FoundRows1(index).Item(c_ITEM_VALUE1))
            Next
            Return bList.ToArray
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_2item(ByVal strKey As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            ' Delegates with : as the separator. Assigning to the function name sets its return
            ' value.
            getCodeList_2item = getCodeList_2item(strKey, ":", firstNull)
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="strSplitChar">分割文字</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_3item(ByVal strKey As String, ByVal strSplitChar As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            Dim bList As New ArrayList
            Dim FoundRows1() As DataRow
            'REM 20120223 rev start
            If CodeDs.Tables(c_CODE_LIST).Columns.Contains(c_LIST_NO) Then
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'", c_LIST_NO)
            Else
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'")
            End If

            'REM 20120223 rev end
            If firstNull Then
                bList.Add("")
            End If
            For index As Integer = 0 To FoundRows1.Length - 1
                'REM-0007 rev start 20120307
                bList.Add(FoundRows1(index).Item(c_ITEM_KEY) & strSplitChar & FoundRows1(index).Item(c_ITEM_VALUE1) & strSplitChar & FoundRows1(index).Item(c_ITEM_VALUE2))
                'REM-0007 rev end 20120321
            Next
            Return bList.ToArray
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_3item(ByVal strKey As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            ' Delegates in the same way, with : as the separator.
            getCodeList_3item = getCodeList_3item(strKey, ":", firstNull)
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function
    'REM-0007 add start 20120307
    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="strSplitChar">分割文字</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_4item(ByVal strKey As String, ByVal strSplitChar As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            Dim bList As New ArrayList
            Dim FoundRows1() As DataRow
            'REM 20120223 rev start
            If CodeDs.Tables(c_CODE_LIST).Columns.Contains(c_LIST_NO) Then
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'", c_LIST_NO)
            Else
                FoundRows1 = CodeDs.Tables(c_CODE_LIST).Select("LIST_KEY='" & strKey & "'")
            End If

            'REM 20120223 rev end
            If firstNull Then
                bList.Add("")
            End If
            For index As Integer = 0 To FoundRows1.Length - 1
                ' Unlike the 2-item list, this joins ITEM_KEY with ITEM_VALUE2 and leaves
                ' ITEM_VALUE1 out.
                bList.Add(FoundRows1(index).Item(c_ITEM_KEY) & strSplitChar & FoundRows1(index).Item(c_ITEM_VALUE2))
            Next
            Return bList.ToArray
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' コードのリストを作成
    ''' </summary>
    ''' <param name="strKey">リストキー</param>
    ''' <param name="firstNull">最初に空をいれるか</param>
    Public Function getCodeList_4item(ByVal strKey As String, Optional ByVal firstNull As Boolean = False) As Object()
        Try
            ' Delegates with : as the separator.
            getCodeList_4item = getCodeList_4item(strKey, ":", firstNull)
        Catch ex As Exception
            ERR_MSG = CLASS_ID & SUB_ID & ":" & ex.Message & ":" & ex.StackTrace
            ERR_NO = 255
            Return Nothing
        End Try
    End Function
    'REM-0007 add end 20120321

#End Region

End Class
