''' <summary>
''' Stores string values under up to three keys in one DataTable, which is loaded from and saved to
''' an XML file. The constructor only records the path. initReadXml, initWriteXml or
''' newGeneralXmlDataset must run before any lookup, edit or delete, because all of them use
''' Tables(0) of the loaded DataSet and otherwise fall into their catch blocks. Edits change only
''' the in-memory rows until xmlFileMake writes the whole set back, and xmlFileMake refuses to do
''' that after initReadXml. Each method catches its own exceptions, puts the text in ERR_MSG and
''' reports failure as False or an empty string.
''' </summary>
Public Class clsGeneralXml

#Region "XML処理用"
'######################################################################
'XML処理用
'######################################################################
    Private Xmlds As DataSet
    ''' <summary>
    ''' Path given to the constructor; ReadXml and WriteXml read and write the whole file at this
    ''' path.
    ''' </summary>
    Private strFilePath As String
    ''' <summary>
    ''' Holds the text of the last failure. Successful calls never clear it, so check a method's
    ''' return value before reading it.
    ''' </summary>
    Private strErrMsg As String
    Private intErrNo As Integer


    '--カラム定義
    Private Const c_GENERAL As String = "GENERAL"
    ''' <summary>
    ''' These constants name the data set, its table and its columns when a new file is built. The
    ''' Select filters spell the column names out literally, so changing a column constant alone
    ''' would not change them.
    ''' </summary>
    Private Const c_GENERAL_VALUE As String = "GENERAL_VALUE"

    Private Const c_KEY1 As String = "KEY1"
    Private Const c_KEY2 As String = "KEY2"
    Private Const c_KEY3 As String = "KEY3"
    Private Const c_VALUE As String = "VALUE"

    '--設定ファイルの拡張子
    Public Const XML_EXT As String = ".xml"

#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Set only by initReadXml and never cleared in this class, so once it is set, xmlFileMake
    ''' keeps refusing to write for this instance.
    ''' </summary>
    Private ReadOnlyFlg As Boolean = False
    Public Sub New(paraFilePath As String)
        strFilePath = paraFilePath

    End Sub

    Property ERR_MSG() As String
        Get
            Return (strErrMsg)
        End Get
        Set(ByVal Value As String)
            strErrMsg = Value
        End Set
    End Property

    Property ERR_NO() As Integer
        Get
            Return (intErrNo)
        End Get
        Set(ByVal Value As Integer)
            intErrNo = Value
        End Set
    End Property

#End Region

    '######################################################################
    '機能             : Xmlの初期処理（アプリ設定読み取り専用。書き込みなし）
    'Arguments   Value: void
    'Return      Value: Boolean, True=Success, False=Failure
    '######################################################################
    Public Function initReadXml() As Boolean

        Try
            ' A missing file leaves the data set as it was and the flag unset; nothing is created
            ' in read mode.
            If System.IO.File.Exists(strFilePath) = False Then
                ERR_MSG = "設定ファイルが存在しません。file=" & strFilePath
                Return False
            End If
            'XMLファイル読み込み
            Xmlds = New DataSet
            Xmlds.ReadXml(strFilePath)

            ' Set only after ReadXml succeeds, so a failed read does not block writing.
            ReadOnlyFlg = True

        Catch ex As Exception
            ERR_MSG = ex.Message & ex.StackTrace
            Return False
        End Try

        Return True

    End Function
    '######################################################################
    '機能             : Xmlの初期処理（設定変更可）
    'Arguments   Value: void
    'Return      Value: Boolean, True=Success, False=Failure
    '######################################################################
    Public Function initWriteXml() As Boolean

        Try
            If System.IO.File.Exists(strFilePath) = False Then
                ' A missing file is created from the empty table plus one DUMMY row with all four
                ' columns filled. The written file therefore holds every column, and the reload
                ' infers the same four columns. The DUMMY row stays in the data.
                newGeneralXmlDataset()
                setNewData("DUMMY", "DUMMY", "DUMMY", "DUMMY")
                Xmlds.WriteXml(strFilePath)
                'XMLファイルを読み込み
                Xmlds = New DataSet
                ' The reload replaces the built data set with what ReadXml infers from the file,
                ' so both branches leave Xmlds in the same file-derived form.
                Xmlds.ReadXml(strFilePath)
            Else
                'XMLファイルを読み込み
                Xmlds = New DataSet
                Xmlds.ReadXml(strFilePath)
            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ex.StackTrace
            Return False
        End Try

        Return True

    End Function


	'######################################################################
	'機能         	：ファイル新規作成
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function newGeneralXmlDataset() As Boolean
        Try
            Dim DtGeneralValue As New DataTable
            With DtGeneralValue
                ' Columns.Add with only a name creates String columns, so keys and values are all
                ' compared as text.
                .TableName = c_GENERAL_VALUE
                .Columns.Add(c_KEY1)
                .Columns.Add(c_KEY2)
                .Columns.Add(c_KEY3)
                .Columns.Add(c_VALUE)
            End With

            ' Replaces any data set already loaded, so rows not yet written by xmlFileMake are
            ' lost.
            Xmlds = New DataSet
            Xmlds.DataSetName = c_GENERAL
            Xmlds.Tables.Add(DtGeneralValue)

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：セットデータをファイルに書く
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function xmlFileMake() As Boolean
        Try
            If ReadOnlyFlg = False Then     '読み取り専用ではない場合、書き込み
                ' With no data set loaded, an empty one is written, which replaces the file's
                ' contents.
                If IsNothing(Xmlds) Then Xmlds = New DataSet()
                Xmlds.WriteXml(strFilePath)
            Else
                ERR_MSG = "読み取り専用で開いているため、書き込みできません"
                Return False
            End If
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
        Return True
    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを取得（key1）
	'Return      Value: String, value or Null
	'######################################################################
    Public Function getValue(strKey1 As String, Optional rtnStringFlg As Boolean = False) As String

        Try
            Dim DrArry As DataRow()
            ' The key sits between single quotes in the filter, so a key that contains a quote
            ' makes Select throw and the call takes the catch path. Matching is on KEY1 alone, so
            ' rows that also carry KEY2 or KEY3 match too. With several matches, only the first
            ' row Select returns is read.
            DrArry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "'")
            ' An empty stored value gives the same fallback as any failure, including no matching
            ' row, where DrArry(0) throws. With rtnStringFlg the fallback is the key itself, so
            ' getValue("Title", True) returns "Title"; otherwise it is an empty string.
            If DrArry(0).Item(c_VALUE) = String.Empty Then
                If rtnStringFlg Then
                    Return strKey1
                Else
                    Return ""
                End If
            End If
            Return DrArry(0).Item(c_VALUE)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            If rtnStringFlg Then
                Return strKey1
            Else
                Return ""
            End If

        End Try


    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを取得（key1,key2）
	'Return      Value: String, value or Null
	'######################################################################
    Public Function getValue(strKey1 As String, strKey2 As String) As String

        Try
            Dim DrArry As DataRow()
            'WHERE part
            DrArry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "'")
            ' With no matching row, DrArry(0) throws, so a missing entry and an error both return
            ' an empty string. With several matches, the first one wins.
            Return DrArry(0).Item(c_VALUE)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return ""
        End Try

    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを取得（key1,key2,key3）
	'Return      Value: String, value or Null
	'######################################################################
    Public Function getValue(strKey1 As String, strKey2 As String, strKey3 As String) As String

        Try
            Dim DrArry As DataRow()
            'WHERE part
            DrArry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "' AND KEY3='" & strKey3 & "'")
            ' As in the two-key form, only the first match is returned, and a missing row ends in
            ' the catch with an empty string.
            Return DrArry(0).Item(c_VALUE)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return ""
        End Try


    End Function
	'######################################################################
	'機能         	：キーに一致する行の配列を返す（key1）
	'Return      Value: datarow(), Boolean, True=Success, False=Failure
	'######################################################################
    Public Function getDataRowAry(ByRef DrAry() As System.Data.DataRow, strKey1 As String) As Boolean

        Try
            ' Select returns an empty array when nothing matches, so True does not mean any rows
            ' were found. The rows are the table's own, so changing them changes the data that
            ' xmlFileMake writes.
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "'")

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True
    End Function

	'######################################################################
	'機能         	：キーに一致する行の配列を返す（key1,key2）
	'Return      Value: datarow(), Boolean, True=Success, False=Failure
	'######################################################################
    Public Function getDataRowAry(ByRef DrAry() As System.Data.DataRow, strKey1 As String, strKey2 As String) As Boolean
        Try
            ' Rows with the given KEY1 and KEY2 match whatever their KEY3 holds.
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "'")

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：キーに一致する行の配列を返す（key1,key2,key3）
	'Return      Value: datarow(), Boolean, True=Success, False=Failure
	'######################################################################
    Public Function getDataRowAry(ByRef DrAry() As System.Data.DataRow, strKey1 As String, strKey2 As String, strKey3 As String) As Boolean

        Try
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "' AND KEY3='" & strKey3 & "'")

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：新しい行に新規データを追加セット（key1）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function setNewData(strKey1 As String, strValue As String) As Boolean

        Try
            ' The row is appended without checking for an existing key, so adding a key twice
            ' creates a second row that lookups never reach. Columns not set here stay null and
            ' are left out of that row's XML.
            Dim Dr As DataRow = Xmlds.Tables(0).NewRow()
            Dr.Item(c_KEY1) = strKey1
            Dr.Item(c_VALUE) = strValue
            Xmlds.Tables(0).Rows.Add(Dr)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function


	'######################################################################
	'機能         	：新しい行に新規データを追加セット（key1,key2）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function setNewData(strKey1 As String, strKey2 As String, strValue As String) As Boolean

        Try
            Dim Dr As DataRow = Xmlds.Tables(0).NewRow()
            Dr.Item(c_KEY1) = strKey1
            Dr.Item(c_KEY2) = strKey2
            Dr.Item(c_VALUE) = strValue
            Xmlds.Tables(0).Rows.Add(Dr)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：新しい行に新規データを追加セット（key1,key2,key3）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function setNewData(strKey1 As String, strKey2 As String, strKey3 As String, strValue As String) As Boolean

        Try
            Dim Dr As DataRow = Xmlds.Tables(0).NewRow()
            Dr.Item(c_KEY1) = strKey1
            Dr.Item(c_KEY2) = strKey2
            Dr.Item(c_KEY3) = strKey3
            Dr.Item(c_VALUE) = strValue
            Xmlds.Tables(0).Rows.Add(Dr)
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを変更（key1）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function setEditValue(strKey1 As String, strValue As String) As Boolean

        Try
            Dim DrAry() As DataRow
            ' Only the first matching row is updated. With no match, the pair is appended through
            ' setNewData, whose Boolean is not checked, so ERR_MSG is the only trace if that add
            ' fails. The filter tests KEY1 alone, so a call with key "A" can update a row stored
            ' as ("A","B").
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "'")
            If IsNothing(DrAry) Then
                '新規データセット
                setNewData(strKey1, strValue)
            Else
                If DrAry.Length = 0 Then
                    '新規データセット
                    setNewData(strKey1, strValue)
                Else
                    DrAry(0).Item(c_VALUE) = strValue
                End If

            End If
        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを変更（key1,key2）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function setEditValue(strKey1 As String, strKey2 As String, strValue As String) As Boolean
        Try
            Dim DrAry() As DataRow
            ' An empty match appends a new row with KEY3 left null.
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "'")

            If IsNothing(DrAry) Then
                '新規データセット
                setNewData(strKey1, strKey2, strValue)
            Else
                If DrAry.Length = 0 Then
                    '新規データセット
                    setNewData(strKey1, strKey2, strValue)
                Else
                    DrAry(0).Item(c_VALUE) = strValue
                End If
            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function
    '######################################################################
    '機能         	：キーに一致するバリューを変更（key1,key2,key3）
    'Return      Value: Boolean, True=Success, False=Failure
    '######################################################################
    Public Function setEditValue(strKey1 As String, strKey2 As String, strKey3 As String, strValue As String) As Boolean
        Try
            Dim DrAry() As DataRow
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "' AND KEY3='" & strKey3 & "'")

            If IsNothing(DrAry) Then
                '新規データセット
                setNewData(strKey1, strKey2, strKey3, strValue)
            Else
                If DrAry.Length = 0 Then
                    '新規データセット
                    setNewData(strKey1, strKey2, strKey3, strValue)
                Else
                    DrAry(0).Item(c_VALUE) = strValue
                End If
            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを削除（key1）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function delValue(strKey1 As String) As Boolean
        Try
            Dim DrAry() As DataRow
            ' Every row with this KEY1 is removed, including rows that also carry KEY2 or KEY3, so
            ' delValue("A") removes both ("A","B") and ("A","C","D"). Removing rows inside the
            ' loop is fine because Select filled DrAry as a separate array. No match gives an
            ' empty array, so the loop does not run and True is returned.
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "'")
            'WHERE part

            If IsNothing(DrAry) Then
                'データなし
                Return True
            Else
                For i As Integer = 0 To DrAry.Length - 1
                    Xmlds.Tables(0).Rows.Remove(DrAry(i))
                Next
            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

	'######################################################################
	'機能         	：キーに一致するバリューを削除（key1,key2）
	'Return      Value: Boolean, True=Success, False=Failure
	'######################################################################
    Public Function delValue(strKey1 As String, strKey2 As String) As Boolean
        Try
            Dim DrAry() As DataRow
            ' Rows that match both keys are removed whatever their KEY3 holds.
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "'")
            If IsNothing(DrAry) Then
                'データなし
                Return True
            Else
                For i As Integer = 0 To DrAry.Length - 1
                    Xmlds.Tables(0).Rows.Remove(DrAry(i))
                Next

            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function
    '######################################################################
    '機能         	：キーに一致するバリューを削除（key1,key2,key3）
    'Return      Value: Boolean, True=Success, False=Failure
    '######################################################################
    Public Function delValue(strKey1 As String, strKey2 As String, strKey3 As String) As Boolean
        Try
            Dim DrAry() As DataRow
            DrAry = Xmlds.Tables(0).Select("KEY1='" & strKey1 & "' AND KEY2='" & strKey2 & "' AND KEY3='" & strKey3 & "'")
            If IsNothing(DrAry) Then
                'データなし
                Return True
            Else
                For i As Integer = 0 To DrAry.Length - 1
                    Xmlds.Tables(0).Rows.Remove(DrAry(i))
                Next

            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Deletes rows that match only the non-empty keys; an empty key puts no condition on its
    ''' column. For ("A", "", "C") the filter becomes KEY1='A' AND KEY3='C', which removes rows with
    ''' any KEY2. A key passed as Nothing makes .Length throw, and the call returns False.
    ''' </summary>
    Public Function delValue2(strKey1 As String, strKey2 As String, strKey3 As String) As Boolean
        Try
            ' Starts as Nothing. IsNullOrEmpty decides whether an AND is needed, so the first
            ' non-empty key never gets a leading AND.
            Dim SelectString As String

            'カラム１の検索文字列
            If strKey1.Length > 0 Then
                SelectString = SelectString & "KEY1='" & strKey1 & "'"
            End If
            'カラム２の検索文字列
            If strKey2.Length > 0 Then
                If Not String.IsNullOrEmpty(SelectString) Then SelectString = SelectString & " AND "
                SelectString = SelectString & "KEY2='" & strKey2 & "'"
            End If
            'カラム３の検索文字列
            If strKey3.Length > 0 Then
                If Not String.IsNullOrEmpty(SelectString) Then SelectString = SelectString & " AND "
                SelectString = SelectString & "KEY3='" & strKey3 & "'"
            End If

            Dim DrAry() As DataRow
            ' With all three keys empty, no condition is built, and Select receives no filter
            ' text.
            DrAry = Xmlds.Tables(0).Select(SelectString)
            If IsNothing(DrAry) Then
                'データなし
                Return True
            Else
                For i As Integer = 0 To DrAry.Length - 1
                    Xmlds.Tables(0).Rows.Remove(DrAry(i))
                Next

            End If

        Catch ex As Exception
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

        Return True

    End Function

End Class
