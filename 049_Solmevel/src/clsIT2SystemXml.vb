''' <summary>
''' Loads an XML document into a DataSet and exposes single values from the first row of its
''' BASIC_INFO_OEM table as strings. initReadXml must run first, and each call replaces the data
''' loaded before it. Every getter then reads a column of that same row, named by one of the
''' constants. No getter throws: if the data was never loaded, or the table, row or column is
''' absent, the failure is caught and an empty string is returned, so callers cannot tell a blank
''' value from a missing one.
''' </summary>
Public Class clsIT2SystemXml

#Region " 変数定義"
    ''' <summary>
    ''' Only initReadXml fills this. Until it does, the field is Nothing, so every getter falls into
    ''' its Catch and returns an empty string.
    ''' </summary>
    Private Ds As DataSet
    ''' <summary>
    ''' Name of the DataTable that every getter reads; the other constants are column names within
    ''' its first row.
    ''' </summary>
    Private Const c_BASIC_INFO As String = "BASIC_INFO_OEM"
    Private Const c_VERSION As String = "VERSION"
    Private Const c_APP_NAME As String = "APP_NAME"
    Private Const c_COPY_RIGHT As String = "COPY_RIGHT"
    Private Const c_SUPPORT_URL As String = "SUPPORT_URL"
    Private Const c_VERSION_UP_URL As String = "VERSION_UP_URL"
    Private Const c_INFO_URL As String = "INFO_URL"
    Private Const c_LBL_CHAIN As String = "LBL_CHAIN"
    Private Const c_LBL_USER As String = "LBL_USER"
#End Region

#Region " メソッド定義"

    '****************************************************************
    '* 機能：リソースを読み込みクラス内でセットする
    '* 引数：なし
    '* 機能説明：ファイルをクラス内にセットする
    '* 備考：
    '****************************************************************
    Public Sub initReadXml(ByVal strXml)
        Try
            ' A new DataSet is made on each call so that tables from an earlier load do not mix
            ' with the new ones.
            Ds = New DataSet
            ' strXml is untyped, so ReadXml receives whatever the caller passes, such as a file
            ' path. A read failure goes back to the caller, unlike the getters, which swallow
            ' their errors.
            Ds.ReadXml(strXml)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '****************************************************************
    '* 機能：バージョン情報を取得
    '* 引数：なし
    '* 機能説明：バージョン情報をセットする
    '* 備考：
    '****************************************************************
    Public Function getVersion() As String
        Try
            ' Only row 0 is read, so extra rows are ignored. An empty table raises an exception,
            ' which the Catch turns into an empty string.
            Return Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '****************************************************************
    '* 機能：アプリケーション名を取得
    '* 引数：なし
    '* 機能説明：アプリケーション名をセットする
    '* 備考：
    '****************************************************************
    Public Function getAppName() As String
        Try
            Return Ds.Tables(c_BASIC_INFO).Rows(0)(c_APP_NAME)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '****************************************************************
    '* 機能：著作権情報を取得
    '* 引数：なし
    '* 機能説明：著作権情報をセットする
    '* 備考：
    '****************************************************************
    Public Function getCopyRight() As String
        Try
            Return Ds.Tables(c_BASIC_INFO).Rows(0)(c_COPY_RIGHT)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '****************************************************************
    '* 機能：サポートURLを取得
    '* 引数：なし
    '* 機能説明：サポートURLをセットする
    '* 備考：
    '****************************************************************
    Public Function getSupportUrl() As String
        Try
            Dim strSuportUrl As String = ""
            ' This column is optional. If it is absent, or its cell holds DBNull, the result is an
            ' empty string, so only a present non-null value is returned.
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_SUPPORT_URL) = True Then
                If IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_SUPPORT_URL)) = False Then
                    strSuportUrl = Ds.Tables(c_BASIC_INFO).Rows(0)(c_SUPPORT_URL)
                End If
            End If
            Return strSuportUrl
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '////////////////////////////////// V4.7 //////////////////////////////////
    '****************************************************************
    '* 機能：Verup URLを取得
    '* 引数：なし
    '* 機能説明：Verup URLをセットする
    '* 備考：
    '****************************************************************
    Public Function getVerupUrl() As String

        Try
            Dim strVerupUrl As String = ""
            ' Uses the same optional-column checks as getSupportUrl: a missing column or a DBNull
            ' cell gives an empty string.
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_VERSION_UP_URL) = True Then
                If IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION_UP_URL)) = False Then
                    strVerupUrl = Ds.Tables(c_BASIC_INFO).Rows(0)(c_VERSION_UP_URL)
                End If
            End If
            Return strVerupUrl
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '****************************************************************
    '* 機能：Info URLを取得
    '* 引数：なし
    '* 機能説明：Info URLをセットする
    '* 備考：
    '****************************************************************
    Public Function getInfoUrl() As String
        Try
            Dim strInfoUrl As String = ""
            ' This optional column is handled the same way as the other URL getters.
            If Ds.Tables(c_BASIC_INFO).Columns.Contains(c_INFO_URL) = True Then
                If IsDBNull(Ds.Tables(c_BASIC_INFO).Rows(0)(c_INFO_URL)) = False Then
                    strInfoUrl = Ds.Tables(c_BASIC_INFO).Rows(0)(c_INFO_URL)
                End If
            End If
            Return strInfoUrl
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Unlike the URL getters, this one checks neither the column nor DBNull. Any such problem
    ''' raises an exception and ends in the Catch's empty string.
    ''' </summary>
    Public Function getLableUser() As String
        Try
            Return Ds.Tables(c_BASIC_INFO).Rows(0)(c_LBL_USER)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Read the same way as getLableUser, but from the LBL_CHAIN column.
    ''' </summary>
    Public Function getLableChain() As String
        Try
            Return Ds.Tables(c_BASIC_INFO).Rows(0)(c_LBL_CHAIN)
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

End Class
