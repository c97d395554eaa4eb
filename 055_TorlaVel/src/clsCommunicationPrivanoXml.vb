''' <summary>
''' Acmsアクセス用設定情報"CommunicationPrivano.xml"を操作する
''' </summary>
Public Class clsCommunicationPrivanoXml
    Private strXmlFilePath As String
    ''' <summary>
    ''' Holds the whole file as loaded by initXml. The public lists and tables below stay Nothing
    ''' until initXml has run.
    ''' </summary>
    Private XmlDs As DataSet
    ''' <summary>
    ''' Data IDs in file order; every Hashtable below is keyed by these same IDs.
    ''' </summary>
    Public AryLstDataID As ArrayList
    Public HashDataName As Hashtable
    ''' <summary>
    ''' HashBmsVer maps each data ID to an ArrayList of its version values, and hashBmsMap maps it
    ''' to a nested Hashtable from version value to MAP_FILE_PATH.
    ''' </summary>
    Public HashBmsVer As Hashtable
    Public hashRelationCD As Hashtable
    Public hashSndRcv As Hashtable
    Public hashDocFormat As Hashtable
    Public hashDocType As Hashtable
    Public hashBmsMap As Hashtable


    Private Const c_CommPrivanoInfoXml As String = "CommunicationPrivano.xml"

    Private Const c_BMS_SCHEMA_INFO As String = "BMS_SCHEMA_INFO"
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_DATA_NAME As String = "DATA_NAME"
    Private Const c_VERSION As String = "VERSION"
    Private Const c_VALUE As String = "VALUE"

    'Chain定義を追加 2025.06.04
    Public ChainDefaultEndPoing As String
    ''' <summary>
    ''' The chain fields are set only when the CHAIN_INFO table, the column and a non-null value are
    ''' all present; otherwise they keep their previous value.
    ''' </summary>
    Public ChainUserURI As String
    Public ChainUserSpec As String
    Private Const c_CHAIN_INFO As String = "CHAIN_INFO"
    Private Const c_ENDPOINT_URL As String = "ENDPOINT_URL"
    Private Const c_USER_URI As String = "USER_URI"
    Private Const c_USER_Specification As String = "USER_Specification"


    Private Const c_MAP_FILE_PATH As String = "MAP_FILE_PATH"

    Private Const c_DocumentType As String = "DocumentType"
    Private Const c_DocumentFormat As String = "DocumentFormat"
    Private Const c_SND_RCV_MODE As String = "SND_RCV_MODE"
    Private Const c_DATA_RELATION_CODE As String = "DATA_RELATION_CODE"

    Public Sub New(paraXmlDir As String)
        ' Only builds the path; the file is not touched until initXml.
        strXmlFilePath = System.IO.Path.Combine(paraXmlDir, c_CommPrivanoInfoXml)
    End Sub

    Public Sub initXml()
        Try
            ' The existence check gives a readable message instead of a ReadXml failure.
            If Not IO.File.Exists(strXmlFilePath) Then
                Throw New Exception("ACMS設定情報定義ファイルがありません" & vbCrLf & strXmlFilePath)
            End If

            XmlDs = New DataSet()
            XmlDs.ReadXml(strXmlFilePath)
            ' Schema info is read before the chain definition. Any failure is shown in a message
            ' box and still rethrown, so callers see the exception as well.
            Call getBmsSchemaInfo()
            Call getBmsChainDefault() 'Chain定義を追加 2025.06.04
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
    End Sub

    Private Sub getBmsSchemaInfo()
        Try
            ' Looked up by the relation name ReadXml infers for VERSION elements nested under
            ' BMS_SCHEMA_INFO.
            Dim DtRelationInfo As DataRelation = XmlDs.Relations("BMS_SCHEMA_INFO_VERSION")
            Dim DtRowAry() As DataRow
            Dim dtRowAryVer() As DataRow

            ' Recreated on every call, so running initXml again replaces the earlier contents
            ' rather than appending to them.
            AryLstDataID = New ArrayList
            HashDataName = New Hashtable
            hashRelationCD = New Hashtable
            hashDocFormat = New Hashtable
            hashDocType = New Hashtable
            hashSndRcv = New Hashtable
            HashBmsVer = New Hashtable
            hashBmsMap = New Hashtable

            ' If the BMS_SCHEMA_INFO table is missing, the resulting error is caught and wrapped
            ' below. An empty table is rejected explicitly.
            DtRowAry = XmlDs.Tables(c_BMS_SCHEMA_INFO).Select()
            If DtRowAry.Length = 0 Then
                Throw New Exception("ACMS設定情報定義ファイルに不備があります。BMS_SchemaInfoなし")
            End If

            For Each DtRow As DataRow In DtRowAry
                ' Rows without a DATA_ID are skipped in every collection, which keeps the list and
                ' all the tables aligned. A duplicate DATA_ID makes Hashtable.Add throw.
                If Not IsDBNull(DtRow(c_DATA_ID)) Then
                    AryLstDataID.Add(DtRow(c_DATA_ID))
                    HashDataName.Add(DtRow(c_DATA_ID), DtRow(c_DATA_NAME))
                    hashRelationCD.Add(DtRow(c_DATA_ID), DtRow(c_DATA_RELATION_CODE))  'データリレーションコード
                    hashDocFormat.Add(DtRow(c_DATA_ID), DtRow(c_DocumentFormat))       'データフォーマット
                    hashDocType.Add(DtRow(c_DATA_ID), DtRow(c_DocumentType))           'データタイプ
                    hashSndRcv.Add(DtRow(c_DATA_ID), DtRow(c_SND_RCV_MODE))            '送受信モード
                    Dim AryLstVer As New ArrayList
                    Dim HashBmsPath As New Hashtable
                    ' For example, DATA_ID "X" with VERSION children "1" and "2" gives
                    ' HashBmsVer("X") = {"1","2"} and hashBmsMap("X") = {"1"→path1, "2"→path2}. A
                    ' repeated version value under one ID throws.
                    dtRowAryVer = DtRow.GetChildRows(DtRelationInfo)
                    For Each DtRowVer As DataRow In dtRowAryVer
                        AryLstVer.Add(DtRowVer(c_VALUE))
                        HashBmsPath.Add(DtRowVer(c_VALUE), DtRowVer(c_MAP_FILE_PATH)) 'HASHをマップに置き換える 2021.10.26
                    Next
                    HashBmsVer.Add(DtRow(c_DATA_ID), AryLstVer)
                    hashBmsMap.Add(DtRow(c_DATA_ID), HashBmsPath)
                End If
            Next

        Catch ex As Exception
            ' Every error is reported as a definition-file problem, with the original exception
            ' kept as the inner exception.
            Throw New Exception("ACMS設定情報定義ファイルに不備があります" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ACMS接続時のチェイン定義を取得する  2025.06.04 Chain定義を追加 
    ''' 本来なら定義されるユーザー毎に定義が必要だが、現時点ではデフォルトの定義を保有する
    ''' </summary>
    Private Sub getBmsChainDefault()
        Try
            Dim colDtRow() As DataRow
            ' CHAIN_INFO is optional: a missing table or a table with no rows leaves the chain
            ' fields unset without raising an error.
            If XmlDs.Tables.Contains(c_CHAIN_INFO) Then
                colDtRow = XmlDs.Tables(c_CHAIN_INFO).Select()
                If colDtRow.Length = 0 Then
                    'チェイン定義が存在しない場合は、チェイン接続はラベル上使用不可にする＞ラベル上は使用不可
                Else
                    ' Only the first row is used. Each column is checked for existence and DBNull
                    ' separately, so a partial definition fills just the fields it has.
                    If XmlDs.Tables(c_CHAIN_INFO).Columns.Contains(c_ENDPOINT_URL) Then
                        If Not IsDBNull(colDtRow(0)(c_ENDPOINT_URL)) Then
                            Me.ChainDefaultEndPoing = CStr(colDtRow(0)(c_ENDPOINT_URL))
                        End If
                    End If
                    If XmlDs.Tables(c_CHAIN_INFO).Columns.Contains(c_USER_URI) Then
                        If Not IsDBNull(colDtRow(0)(c_USER_URI)) Then
                            Me.ChainUserURI = CStr(colDtRow(0)(c_USER_URI))
                        End If
                    End If
                    If XmlDs.Tables(c_CHAIN_INFO).Columns.Contains(c_USER_Specification) Then
                        If Not IsDBNull(colDtRow(0)(c_USER_Specification)) Then
                            Me.ChainUserSpec = CStr(colDtRow(0)(c_USER_Specification))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Wrapped the same way as the schema errors.
            Throw New Exception("ACMS設定情報定義ファイルに不備があります" & vbCrLf & ex.Message, ex)
        End Try

    End Sub

End Class
