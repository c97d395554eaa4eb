' Loads FILE_INOUT.xml from a given directory into a DataSet and answers queries against its
' IN_OUT_DEFINE table. Rows are found by DATA_ID, PROC_TYPE and IN_OUT and ordered by PROC_NO;
' single columns are read from those rows, and distinct data IDs can be listed per processing
' type. initReadXml must succeed before any other call, because every lookup reads the shared
' Xmlds field. The key-based getters (getDefineFile, getUserFile, getUserFixFile) chain
' getInOutDefineDr to a column accessor. Every method catches any exception and rethrows it as
' IT2InOutException, with ExceptionMessage as the prefix of its first argument.
Imports System.IO
Imports System.Xml
Imports IT2logger
Imports WeldeVio
#Region "クラス「clsInOutXmlクラス」"
Public Class clsInOutXml
    ''' <summary>
    ''' Stays Nothing until initReadXml loads a file; a query made before that fails when it indexes
    ''' Tables, and the Catch wraps that failure.
    ''' </summary>
    Private Xmlds As DataSet

    ''' <summary>
    ''' Table and column names used in the Select filters and row reads; they must match the element
    ''' names in FILE_INOUT.xml.
    ''' </summary>
    Private Const c_IN_OUT_DEFINE As String = "IN_OUT_DEFINE"
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_DATA_NAME As String = "DATA_NAME"
    Private Const c_PROC_TYPE As String = "PROC_TYPE"
    Private Const c_IN_OUT As String = "IN_OUT"
    Private Const c_DATA_DEF_FILE As String = "DATA_DEF_FILE"
    Private Const c_DATA_USR_FILE As String = "DATA_USR_FILE"
    Private Const c_DATA_USR_FIX_FILE As String = "DATA_USR_FIX_FILE"
    Private Const c_PROC_NO As String = "PROC_NO"


    ''' <summary>
    ''' Joined to the directory passed to initReadXml, so the file name itself is fixed.
    ''' </summary>
    Private Const FILE_INOUT As String = "FILE_INOUT.xml"

    ''' <summary>
    ''' Prefix for the first argument of every IT2InOutException raised here; the Catch blocks
    ''' append ex.Source to it.
    ''' </summary>
    Private Const ExceptionMessage As String = "入出力定義ファイル処理"

    '************************************************************************
    '* 機能      : コンストラクタ
    '* 戻り値    : 
    '************************************************************************
    Public Sub New()

    End Sub
    '************************************************************************
    '* 機能      : Xmlファイル読み込み
    '* 戻り値    : True:正常終了、False異常終了
    '************************************************************************
    Public Function initReadXml(ByVal strFileDir As String) As Boolean

        ' A directory "conf" becomes "conf\FILE_INOUT.xml" on Windows. A missing file gives False
        ' and leaves any earlier DataSet in place, while malformed XML raises an exception.
        Try
           
            'Xmlファイル読み込み()
            strFileDir = System.IO.Path.Combine(strFileDir, FILE_INOUT)

            If Not File.Exists(strFileDir) Then
                Return False
            End If

            ' A fresh DataSet is used so rows from an earlier load are not merged with this one.
            Xmlds = New DataSet
            Xmlds.ReadXml(strFileDir)
            Return True

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '2015/04/17 PrivoLia.dll 入出力定義ファイルエラー対応　メンバーを追加　Start
#Region "単項目並列処理 メンバを追加する"
    '************************************************************************
    '* 機能      : 入出力定義ファイルデータ行の取得
    '* 戻り値    : データ行
    '************************************************************************
    Public Sub getInOutDefineDr( _
        ByRef Dr As DataRow, _
        ByVal strDataID As String, _
        ByVal ProcType As Integer, _
        ByVal InOutType As Integer _
        )

        ' The filter compares all three columns as quoted text; the Integer arguments become their
        ' decimal text. For example, ("A01", 1, 2) gives DATA_ID='A01' AND PROC_TYPE='1' AND
        ' IN_OUT='2'. Sorting by PROC_NO makes element 0 the row with the lowest PROC_NO under the
        ' column's type; if the column is text, "10" sorts before "9".
        Dim DrAry As DataRow()
        Try
            'DataRowの配列にセットする
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select( _
                            c_DATA_ID & "='" & strDataID & "' AND " _
                            & c_PROC_TYPE & "='" & ProcType & "' AND " _
                            & c_IN_OUT & "='" & InOutType & "' ", c_PROC_NO)

            ' No match leaves Dr as Nothing. getDefineFile, getUserFile and getUserFixFile pass
            ' that Nothing to an accessor, where indexing it throws, so an unknown key reaches
            ' their callers as an exception rather than an empty string.
            If IsNothing(DrAry) Then
                Dr = Nothing
            Else
                If DrAry.Length = 0 Then
                    Dr = Nothing
                Else
                    Dr = DrAry(0)
                End If
            End If

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    '************************************************************************
    '* 機能      : 入出力定義ファイルデータ行配列の取得
    '* 戻り値    : データ行
    '************************************************************************
    Public Sub getInOutDefineDrAry( _
        ByRef DrAry As DataRow(), _
        ByVal strDataID As String, _
        ByVal ProcType As Integer _
        )

        ' Same filter as getInOutDefineDr without IN_OUT, so rows for both directions are returned
        ' in PROC_NO order. When nothing matches, Select yields an empty array rather than
        ' Nothing.
        Try
            'DataRowの配列にセットする
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select( _
                            c_DATA_ID & "='" & strDataID & "' AND " _
                            & c_PROC_TYPE & "='" & ProcType & "' ", c_PROC_NO)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region
    '2015/04/17 PrivoLia.dll 入出力定義ファイルエラー対応　メンバーを追加　End

#Region "ファイル形式 メンバを追加する"
    '************************************************************************
    '* 機能      : 自社ファイルデータＩＤ一覧を返す
    '* 戻り値    : 
    '************************************************************************
    Public Function getFileInOutDataIdList() As ArrayList

        ' Takes rows whose PROC_TYPE is not '0' and whose PROC_NO is not '99', and keeps each
        ' DATA_ID once, in order of first appearance. For example, rows (A, PROC_NO 1), (B, 2),
        ' (A, 3) give [A, B].
        Dim ProcTypeDrAry As DataRow()
        Dim DataIDList As New ArrayList
        Dim Dr As DataRow
        Try
            'DataRowの配列にセットする
            ProcTypeDrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select(c_PROC_TYPE & "<>'0' And " & c_PROC_NO & "<>'99'", c_PROC_NO)
            ' The exception thrown when no row qualifies is caught by this method's own Catch and
            ' wrapped again, so the caller sees ExceptionMessage plus a source as the first
            ' argument and the bracketed text as the message.
            If IsNothing(ProcTypeDrAry) Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            ElseIf ProcTypeDrAry.Length = 0 Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            End If

            For Each Dr In ProcTypeDrAry
                ' Contains compares the boxed column values by Equals, so duplicates are detected
                ' by value, not by reference.
                If Not DataIDList.Contains(Dr(c_DATA_ID)) Then
                    DataIDList.Add(Dr(c_DATA_ID))
                End If
            Next

            Return DataIDList

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    '2015/04/14 PrivoLia.dll 入出力定義ファイルエラー対応　オンラインデータIDリスト取得追加　Start
    '************************************************************************
    '* 機能      : オンラインデータＩＤ一覧を返す
    '* 戻り値    : 
    '************************************************************************
    Public Function getOnlineInOutDataIdList() As ArrayList

        ' Counterpart of getFileInOutDataIdList that takes only rows with PROC_TYPE '0', with no
        ' PROC_NO exclusion; it keeps the same de-duplication, ordering and empty-result
        ' exception.
        Dim ProcTypeDrAry As DataRow()
        Dim DataIDList As New ArrayList
        Dim Dr As DataRow
        Try
            'DataRowの配列にセットする
            ProcTypeDrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select(c_PROC_TYPE & "='0' ", c_PROC_NO)
            If IsNothing(ProcTypeDrAry) Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            ElseIf ProcTypeDrAry.Length = 0 Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            End If

            For Each Dr In ProcTypeDrAry
                If Not DataIDList.Contains(Dr(c_DATA_ID)) Then
                    DataIDList.Add(Dr(c_DATA_ID))
                End If
            Next

            Return DataIDList

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    '2015/04/14 PrivoLia.dll 入出力定義ファイルエラー対応　オンラインデータIDリスト取得追加　End


    '************************************************************************
    '* 機能      : ファイルデータ名称取得
    '* 戻り値    : データ名称
    '************************************************************************
    Public Function getFileDataName(ByVal strDataId As String) As String
        ' Looks up PROC_TYPE 1 for the ID in either direction and returns the DATA_NAME of the
        ' lowest-PROC_NO row. An ID listed only under another non-zero PROC_TYPE by
        ' getFileInOutDataIdList yields "" here.
        Dim DrAry As DataRow()

        Try
            'DataRowの配列にセットする
            Call getInOutDefineDrAry(DrAry, strDataId, 1)
            ' DrAry is filled through the ByRef argument of getInOutDefineDrAry.
            If DrAry.Length > 0 Then
                Return getDataName(DrAry(0))
            End If
            Return ""
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function

#End Region
    '************************************************************************
    '* 機能      : データID取得
    '* 戻り値    : データＩＤ
    '************************************************************************
    Public Function getDataID( _
        ByRef Dr As DataRow _
        ) As String
        Try
            ' The column value is converted implicitly to String; a missing column, a DBNull value
            ' or a Nothing row raises an exception that the Catch wraps. The other single-column
            ' accessors below behave the same way.
            Return Dr(c_DATA_ID)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : データ名称取得
    '* 戻り値    : データ名称
    '************************************************************************
    Public Function getDataName( _
        ByRef Dr As DataRow _
        ) As String
        Try
            Return Dr(c_DATA_NAME)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : 処理区分取得
    '* 戻り値    : 処理区分
    '************************************************************************
    Public Function getProcType( _
        ByRef Dr As DataRow _
        ) As Integer
        Try
            ' Text such as "1" converts to 1; non-numeric text fails the conversion and is
            ' wrapped.
            Return Dr(c_PROC_TYPE)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : 入出力区分取得
    '* 戻り値    : 入出力区分
    '************************************************************************
    Public Function getInOut( _
        ByRef Dr As DataRow _
        ) As Integer
        Try
            Return Dr(c_IN_OUT)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : 定義ファイル取得
    '* 戻り値    : 定義ファイル
    '************************************************************************
    Public Function getDataDefFile( _
        ByRef Dr As DataRow _
        ) As String
        Try
            Return Dr(c_DATA_DEF_FILE)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : 定義ファイル取得
    '* 戻り値    : 定義ファイル
    '************************************************************************
    Public Function getDefineFile(ByVal strDataID As String, _
                                  ByVal ProcType As Integer, _
                                  ByVal InOutType As Integer _
                                  ) As String
        ' When no row matches, getDataDefFile fails on the Nothing row and wraps the error, and
        ' this Catch wraps it a second time.
        Dim Dr As DataRow

        Try
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataDefFile(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : ユーザーロジックファイル取得
    '* 戻り値    : ユーザーロジックファイル
    '************************************************************************
    Public Function getDataUsrFile( _
        ByRef Dr As DataRow _
        ) As String
        Try
            Return Dr(c_DATA_USR_FILE)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : ユーザーロジックファイル取得
    '* 戻り値    : ユーザーロジックファイル
    '************************************************************************
    Public Function getUserFile(ByVal strDataID As String, _
                                ByVal ProcType As Integer, _
                                ByVal InOutType As Integer _
                                ) As String
        Dim Dr As DataRow

        Try
            ' Same lookup-then-read chain as getDefineFile, reading DATA_USR_FILE instead.
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataUsrFile(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : ユーザーロジック修正ファイル取得
    '* 戻り値    : ユーザーロジック修正ファイル
    '************************************************************************
    Public Function getDataUsrFixFile( _
        ByRef Dr As DataRow _
        ) As String
        Try
            Return Dr(c_DATA_USR_FIX_FILE)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : ユーザーロジック修正ファイル取得
    '* 戻り値    : ユーザーロジック修正ファイル
    '************************************************************************
    Public Function getUserFixFile(ByVal strDataID As String, _
                                   ByVal ProcType As Integer, _
                                   ByVal InOutType As Integer _
                                   ) As String
        Dim Dr As DataRow

        Try
            ' Same lookup-then-read chain as getDefineFile, reading DATA_USR_FIX_FILE instead.
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataUsrFixFile(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
    '************************************************************************
    '* 機能      : 処理番号取得
    '* 戻り値    : 処理番号
    '************************************************************************
    Public Function getProcNo( _
        ByRef Dr As DataRow _
        ) As String
        Try
            ' Returned as String, unlike getProcType and getInOut, which convert to Integer.
            Return Dr(c_PROC_NO)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function
End Class
#End Region 'クラス「clsInOutXml」
