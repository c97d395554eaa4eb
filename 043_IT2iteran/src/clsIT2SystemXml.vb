' Loads an XML source into a DataSet and reads single text values from the first row of its
' BASIC_INFO table. initReadXml must run first, because every getter reads the shared Ds field. In
' every getter, any exception becomes an empty string rather than an error, whether Ds is Nothing
' or the table, row or column is missing. The three URL getters also check that the column exists
' and is not DBNull before converting.
Option Explicit On

Public Class clsIT2SystemXml

    ''' <summary>
    ''' Stays Nothing until initReadXml runs, and each call replaces it.
    ''' </summary>
    Dim Ds As System.Data.DataSet

    Const c_BASIC_INFO As String = "BASIC_INFO"
    Const c_VERSION As String = "VERSION"
    Const c_APP_NAME As String = "APP_NAME"
    Const c_COPY_RIGHT As String = "COPY_RIGHT"
    Const c_SUPPORT_URL As String = "SUPPORT_URL"
    Const c_VERSION_UP_URL As String = "VERSION_UP_URL"
    Const c_INFO_URL As String = "INFO_URL"
    Const c_LBL_CHAIN As String = "LBL_CHAIN"
    Const c_LBL_USER As String = "LBL_USER"

    ''' <summary>
    ''' strXml is an untyped Object, so the ReadXml overload is chosen by its runtime type, and a
    ''' String is treated as a file path or URL, not as XML text.
    ''' </summary>
    Public Sub initReadXml(ByVal strXml)

        Try

            ' The fresh DataSet is assigned before reading, so a failed read leaves Ds empty or
            ' partly filled, not holding the earlier data.
            Ds = New System.Data.DataSet
            Ds.ReadXml(strXml)

        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    Public Function getVersion() As String

        Try

            ' Only row 0 is read. A DBNull value makes CStr throw, and that also ends in the
            ' empty-string Catch.
            getVersion = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION))

        Catch ex As Exception

            getVersion = ""

        End Try

    End Function


    Public Function getAppName() As String

        Try

            getAppName = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_APP_NAME))

        Catch ex As Exception

            getAppName = ""

        End Try

    End Function

    Public Function getCopyRight() As String

        Try

            getCopyRight = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_COPY_RIGHT))

        Catch ex As Exception

            getCopyRight = ""

        End Try

    End Function

    Public Function getSupportUrl() As String

        Try
            Dim rtn As String = ""
            ' AndAlso skips the row lookup when the column is absent, and a DBNull value returns
            ' an empty string without an exception.
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_SUPPORT_URL) AndAlso Not IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_SUPPORT_URL)) Then
                rtn = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_SUPPORT_URL))
            End If

            getSupportUrl = rtn
        Catch ex As Exception

            getSupportUrl = ""

        End Try

    End Function

    Public Function getVerupUrl() As String

        Try
            Dim rtn As String = ""
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_VERSION_UP_URL) AndAlso Not IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION_UP_URL)) Then
                rtn = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION_UP_URL))
            End If

            getVerupUrl = rtn
        Catch ex As Exception

            getVerupUrl = ""

        End Try

    End Function

    Public Function getInfoUrl() As String

        Try
            Dim rtn As String = ""
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_INFO_URL) AndAlso Not IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_INFO_URL)) Then
                rtn = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_INFO_URL))
            End If

            getInfoUrl = rtn
        Catch ex As Exception

            getInfoUrl = ""

        End Try

    End Function


    Public Function getLableUser() As String

        Try

            ' Unlike the URL getters, there is no column or DBNull check here, so either case
            ' falls to the Catch.
            getLableUser = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_LBL_USER))

        Catch ex As Exception

            getLableUser = ""

        End Try

    End Function


    Public Function getLableChain() As String

        Try

            getLableChain = CStr(Ds.Tables(c_BASIC_INFO).Rows(0)(c_LBL_CHAIN))

        Catch ex As Exception

            getLableChain = ""

        End Try

    End Function
End Class
