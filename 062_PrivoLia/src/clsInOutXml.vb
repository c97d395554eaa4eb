' Loads FILE_INOUT.xml from a given directory into a DataSet and answers lookups on its
' IN_OUT_DEFINE table. Rows are matched on DATA_ID, PROC_TYPE and IN_OUT and sorted by PROC_NO.
' initReadXml must succeed before any lookup, because every query reads the Xmlds field it fills.
' The row finders return DataRow objects, the column getters convert them, and the by-key file
' getters chain both steps. Every failure is rethrown as IT2InOutException, carrying the fixed
' message prefix plus the source, and the original message.
Option Strict Off
Imports System.IO
Imports PrivoLia.IT2InOutException

Public Class clsInOutXml

    ''' <summary>
    ''' Stays Nothing until initReadXml runs; until then every Select call fails and surfaces as
    ''' IT2InOutException.
    ''' </summary>
    Private Xmlds As DataSet

    '/*nodeタグ*/
    Private Const c_IN_OUT_DEFINE As String = "IN_OUT_DEFINE"
    '/*Column*/
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_DATA_NAME As String = "DATA_NAME"
    Private Const c_PROC_TYPE As String = "PROC_TYPE"
    Private Const c_IN_OUT As String = "IN_OUT"
    Private Const c_DATA_DEF_FILE As String = "DATA_DEF_FILE"
    Private Const c_DATA_USR_FILE As String = "DATA_USR_FILE"
    Private Const c_DATA_USR_FIX_FILE As String = "DATA_USR_FIX_FILE"
    Private Const c_PROC_NO As String = "PROC_NO"
    Private Const FILE_INOUT As String = "FILE_INOUT.xml"

    Private Const ExceptionMessage As String = "入出力定義ファイル処理"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' An absent file returns False and leaves any earlier DataSet in place. A file that exists but
    ''' cannot be parsed raises IT2InOutException, and by then Xmlds has already been replaced by
    ''' the new DataSet.
    ''' </summary>
    Public Function initReadXml(ByVal strFileDir As String) As Boolean
        Try
            strFileDir = System.IO.Path.Combine(strFileDir, FILE_INOUT)

            If File.Exists(strFileDir) = False Then
                '//ファイルなしのエラー
                Return False
            End If
            Xmlds = New DataSet()
            Xmlds.ReadXml(strFileDir)
            Return True

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Function

    Public Sub getInOutDefineDr(ByRef Dr As DataRow, ByVal strDataID As String, ByVal ProcType As Integer, ByVal InOutType As Integer)
        '/*strDataID   データID
        'ProcType    処理区分
        'InOutType    入出力区分
        '*/
        Dim DrAry() As DataRow
        Try
            ' Each value is written as a quoted literal: ID A01, ProcType 1 and InOutType 2 give
            ' DATA_ID='A01' AND PROC_TYPE='1' AND IN_OUT='2'. Sorting by PROC_NO makes element 0
            ' the lowest-ordered match, and that row is returned when several match.
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select("DATA_ID='" & strDataID & "' AND PROC_TYPE='" & ProcType & "' AND IN_OUT='" & InOutType & "' ", c_PROC_NO)
            If IsNothing(DrAry) Then
                Dr = Nothing
            Else
                ' Select yields an empty array when nothing matches, so an unknown key gives the
                ' caller Nothing rather than an exception.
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

    Public Sub getInOutDefineDrAry(ByRef DrAry() As DataRow, ByVal strDataID As String, ByVal ProcType As Integer)
        Try
            ' Uses the same filter without IN_OUT, so rows for every direction of one ID and
            ' process type come back in PROC_NO order. An unmatched key yields an empty array.
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select("DATA_ID='" & strDataID & "' AND PROC_TYPE='" & ProcType & "' ", c_PROC_NO)

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try

    End Sub

    Public Function getFileInOutDataIdList() As ArrayList
        Dim DrAry() As DataRow

        Try
            Dim strDataArry As New ArrayList
            ' Takes every row whose process type is not 0 and whose PROC_NO is not 99; the online
            ' list takes the opposite PROC_TYPE case.
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select("PROC_TYPE<>'0' And PROC_NO<>'99'", c_PROC_NO)
            If IsNothing(DrAry) Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            Else
                ' This exception is caught by the method's own Catch and rewrapped, so the caller
                ' gets the same text under a prefix extended with the source.
                If DrAry.Length = 0 Then
                    Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
                End If
            End If
            ' ArrayList.Contains compares by value, so an ID found on several rows is kept once,
            ' at the place of its lowest-PROC_NO row. For example, rows A(1), B(2), A(3) give A,
            ' B.
            For Each Dr As DataRow In DrAry
                If strDataArry.Contains(Dr(c_DATA_ID)) = False Then
                    strDataArry.Add(Dr(c_DATA_ID))
                End If
            Next
            Return strDataArry

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getOnlineInOutDataIdList() As ArrayList
        Dim DrAry() As DataRow

        Try
            Dim strDataArry As New ArrayList
            DrAry = Xmlds.Tables(c_IN_OUT_DEFINE).Select("PROC_TYPE='0' ", c_PROC_NO)
            If IsNothing(DrAry) Then
                Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
            Else
                If DrAry.Length = 0 Then
                    Throw New IT2InOutException(ExceptionMessage, "入出力定義ファイルが正しくありません[処理区分１以上なし]")
                End If
            End If
            For Each Dr As DataRow In DrAry
                If strDataArry.Contains(Dr(c_DATA_ID)) = False Then
                    strDataArry.Add(Dr(c_DATA_ID))
                End If
            Next
            Return strDataArry

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getFileDataName(ByVal strDataId As String) As String
        Dim DrAry() As DataRow

        Try
            ' Fixes process type 1 and ignores IN_OUT, taking the name from the first row by
            ' PROC_NO. An unknown ID returns an empty string instead of throwing.
            Call getInOutDefineDrAry(DrAry, strDataId, 1)
            If DrAry.Length > 0 Then
                Return getDataName(DrAry(0))
            Else
                Return ""
            End If

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Dr.Item fails on a Nothing row or a missing column, and CStr fails on a DBNull cell; each
    ''' failure comes back as IT2InOutException.
    ''' </summary>
    Public Function getDataID(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_DATA_ID))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getDataName(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_DATA_NAME))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' CInt converts the stored value, so text "1" gives 1 and non-numeric text raises an
    ''' exception.
    ''' </summary>
    Public Function getProcType(ByRef Dr As DataRow) As Integer
        Try
            Return CInt(Dr.Item(c_PROC_TYPE))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getInOut(ByRef Dr As DataRow) As Integer
        Try
            Return CInt(Dr.Item(c_IN_OUT))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getDataDefFile(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_DATA_DEF_FILE))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getDefineFile(ByVal strDataID As String, ByVal ProcType As Integer, ByVal InOutType As Integer) As String
        '/*strDataID   データID
        'ProcType    処理区分
        'InOutType    入出力区分  */
        Dim Dr As DataRow

        Try
            ' When no row matches, Dr is Nothing and getDataDefFile throws. The error is wrapped
            ' there and again here, so an unknown key never yields an empty path; the user-file
            ' getters behave the same way.
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataDefFile(Dr)

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getDataUsrFile(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_DATA_USR_FILE))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getUserFile(ByVal strDataID As String, ByVal ProcType As Integer, ByVal InOutType As Integer) As String
        Dim Dr As DataRow

        Try
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataUsrFile(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getDataUsrFixFile(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_DATA_USR_FIX_FILE))

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getUserFixFile(ByVal strDataID As String, ByVal ProcType As Integer, ByVal InOutType As Integer) As String
        Dim Dr As DataRow

        Try
            Call getInOutDefineDr(Dr, strDataID, ProcType, InOutType)
            Return getDataUsrFixFile(Dr)

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getProcNo(ByRef Dr As DataRow) As String
        Try
            Return CStr(Dr.Item(c_PROC_NO))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

End Class
