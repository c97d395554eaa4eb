''' <summary>
''' Per-user settings kept in COMM_INFO_PRIVANO.xml under the given directory, with every entry keyed
''' by the user code passed to the constructor.
''' </summary>
Public Class clsCommInfoXmlForPrivanoLite
    ''' <summary>
    ''' Kept from the constructor alongside the combined file path handed to gnXml.
    ''' </summary>
    Private strXmlDir As String
    Private strUserCode As String
    Private Const COMM_INFO_PRIVANO_XML As String = "COMM_INFO_PRIVANO.xml"
    ''' <summary>
    ''' Bound once to COMM_INFO_PRIVANO.xml inside the given directory. Every method below reaches
    ''' the file only through this helper, with strUserCode as the first key.
    ''' </summary>
    Private gnXml As WeldeVio.clsGeneralXml

    Private Const c_PROTOCOL As String = "PROTOCOL"
    Private Const c_KEY As String = "KEY"
    Private Const c_NAME As String = "NAME"
    Private Const c_INFO As String = "INFO"

    Private Const c_USER_KEY_CODE As String = "USER_KEY_CODE"
    Private Const c_USER_MNG_NO As String = "USER_MNG_NO"
    Private Const c_USER_BMS_DATAID As String = "USER_BMS_DATAID"
    Private Const c_USER_BMS_VERSION As String = "USER_BMS_VERSION"

    Public Sub New(ByVal paraStrXmlDir As String, ByVal paraUserCode As String)
        Me.strXmlDir = paraStrXmlDir
        Me.strUserCode = paraUserCode
        Me.gnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(paraStrXmlDir, COMM_INFO_PRIVANO_XML))
    End Sub

    ''' <summary>
    ''' Calls initWriteXml before any read. Returns True when a management number is already stored
    ''' for this user, and False when the lookup comes back as an empty string.
    ''' </summary>
    Public Function initXml() As Boolean
        Try
            gnXml.initWriteXml()
            Dim strNo As String = gnXml.getValue(strUserCode, c_USER_MNG_NO)
            If strNo = String.Empty Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub setUserInfo(ByVal strUserNo As String, ByVal DataIDAryLst As ArrayList, ByVal BmsVer As Hashtable)
        Try
            ' The user's existing entries are deleted first, so each call replaces the stored set
            ' instead of adding to it.
            gnXml.delValue(strUserCode)
            gnXml.setNewData(strUserCode, c_USER_MNG_NO, strUserNo)
            ' Writes one USER_BMS_DATAID entry per data ID, with the version looked up in BmsVer
            ' by that same ID. For example, IDs {"A","B"} with BmsVer {"A"→"1","B"→"2"} give two
            ' entries, A/1 and B/2.
            For i As Integer = 0 To DataIDAryLst.Count - 1
                gnXml.setNewData(strUserCode, c_USER_BMS_DATAID, CStr(DataIDAryLst(i)), CStr(BmsVer(DataIDAryLst(i))))
            Next
            ' Nothing is persisted until xmlFileMake runs. A False result becomes an exception
            ' that carries the helper's ERR_MSG.
            If Not gnXml.xmlFileMake Then
                Throw New Exception("設定情報登録に失敗しました(XML登録失敗)" & vbCrLf & gnXml.ERR_MSG)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function getUserNo() As String
        Try
            Return gnXml.getValue(strUserCode, c_USER_MNG_NO)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getBmsVer() As Hashtable
        Try
            Dim HsBms As New Hashtable
            Dim dtAry() As DataRow
            ' Builds a table from KEY3 to VALUE for each row the helper returns under this user
            ' and USER_BMS_DATAID. When no array is returned, the result is an empty Hashtable. A
            ' repeated KEY3 makes Hashtable.Add throw.
            gnXml.getDataRowAry(dtAry, strUserCode, c_USER_BMS_DATAID)
            If IsNothing(dtAry) Then Return HsBms
            For i As Integer = 0 To dtAry.Length - 1
                HsBms.Add(dtAry(i)("KEY3"), dtAry(i)("VALUE"))
            Next
            Return HsBms
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
