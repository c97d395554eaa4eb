' Loads the protocol catalogue from COMMUNICATION.xml and each user's protocol choice from
' COMM_INFO.xml, both in the directory given to the constructor. initCiDs must run first because
' it fills ProtocolKey and ProtocolNameHash, which setUserProtocol uses to check a protocol and
' look up its name. initUcDs loads the user file and sets commInfoXmlPath, which
' getUserUseProtocol and setUserProtocol both rely on. setUserProtocol updates the row whose
' USER_KEY_CODE matches the constructor's user code, or adds one, then writes the whole dataset
' back to COMM_INFO.xml.
Option Strict On
Option Explicit On
Imports System.IO
''' <summary>
'''通信処理設定用xmlを管理するクラス
'''</summary>
'''<remarks></remarks>
Public Class clsCommXml
    'Communicateio.xmlの操作用dataset
    Private ciDs As DataSet

    'Communication_userinfo.xmlの操作用dataset
    Private ucDs As DataSet

    'xmlファイル名定数定義
    Private Const COMMUNICATION_XML As String = "COMMUNICATION.xml"
    Private Const COMM_INFO_XML As String = "COMM_INFO.xml"

    'xmlファイルパス定義
    Private communicationXmlPath As String
    Private commInfoXmlPath As String

    'xml格納ディレクトリ
    Private strXmlDir As String
    'デフォルトユーザコード
    Private strUserCode As String

    'tableNAME定数定義
    Const c_PROTOCOL As String = "PROTOCOL"

    'columName定数定義
    Const c_KEY As String = "KEY"
    Const c_NAME As String = "NAME"
    Const c_INFO As String = "INFO"
    Const c_USER_KEY_CODE As String = "USER_KEY_CODE"

    'communication.xmlから取得した全てのプロトコル情報
    ''' <summary>Communication.xmlから取得したProtocolNameを格納したハッシュテーブル　KEY：Protocol value：Name</summary>
    Public ProtocolNameHash As Hashtable

    ''' <summary>Communication.xmlから取得したProtocolNoの一覧を格納</summary>
    Public ProtocolKey As ArrayList

    ''' <summary>
    '''通信設定用クラスのコンストラクタ
    '''</summary>
    '''<remarks></remarks>
    Public Sub New(ByVal paraStrXmlDir As String, ByVal paraUserCode As String)

        strXmlDir = paraStrXmlDir
        strUserCode = paraUserCode

    End Sub

    ''' <summary>
    '''communication.xmlを読み込んでプロトコル存在チェック
    '''</summary>
    '''<remarks></remarks>
    Public Function initCiDs() As Object

        Try

            ' Replaced on every call, so a repeated call starts from an empty DataSet instead of
            ' the previous contents.
            ciDs = New DataSet

            communicationXmlPath = Path.Combine(strXmlDir, COMMUNICATION_XML)
            If Not (File.Exists(communicationXmlPath)) Then
                Throw New CommunicationException("通信設定ファイルが存在しません" & vbCrLf & communicationXmlPath)
            End If

            ciDs.ReadXml(communicationXmlPath)

            getProtocolInfo()

        Catch ex As Exception
            Throw ex
        End Try

        ' Always returns Nothing, so failures show up only as exceptions.
        Return Nothing

    End Function

    ''' <summary>
    '''communication.xmlからprotocolの情報を取得し、全てのprotocol情報をハッシュテーブルに記録
    '''</summary>
    '''<remarks></remarks>
    Private Sub getProtocolInfo()

        Try
            ' An empty filter makes Select return every row of the PROTOCOL table. If the file has
            ' no PROTOCOL table, Tables returns Nothing and the resulting exception is wrapped by
            ' the Catch below.
            Dim foundRows() As DataRow = ciDs.Tables(c_PROTOCOL).Select("")

            ProtocolNameHash = New Hashtable
            ProtocolKey = New ArrayList

            For i As Integer = 0 To foundRows.Length - 1

                ' ProtocolKey keeps the rows in file order, while the hashtable maps KEY to NAME.
                ' A duplicate KEY makes Hashtable.Add throw, and that is reported as an invalid
                ' Communication.xml.
                ProtocolKey.Add(foundRows(i).Item(c_KEY))
                ProtocolNameHash.Add(foundRows(i).Item(c_KEY), foundRows(i).Item(c_NAME))

            Next

        Catch ex As Exception
            Throw New Exception("Communication.xmlが正しくありません" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub


    ''' <summary>
    '''comm_user_info.xmlを読み込む
    '''</summary>
    '''<remarks></remarks>
    Public Function initUcDs() As Boolean

        Try

            ucDs = New DataSet

            ' The path is stored here and reused when saving, so initUcDs has to run before
            ' setUserProtocol.
            commInfoXmlPath = Path.Combine(strXmlDir, COMM_INFO_XML)
            If Not (File.Exists(commInfoXmlPath)) Then
                ' A missing file is not an error. False leaves ucDs as an empty DataSet with no
                ' PROTOCOL table, and the first save replaces it.
                Return False
            End If

            ucDs.ReadXml(commInfoXmlPath)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    '''指定ユーザーが使用すべきプロトコルを取得
    '''</summary>
    '''<remarks></remarks>
    Public Function getUserUseProtocol() As String

        Try

            ' Single quotes in the user code are doubled for the Select filter, so a code AB'C
            ' becomes USER_KEY_CODE='AB''C' and matches literally. When several rows match, the
            ' first row's KEY is returned.
            Dim strProtocol As String
            'Micomdbの全ユーザーに該当するプロコトルがある場合
            'UserCodeを通信設定の登録時に指紋用に区別した場合変更する必要がある
            Dim foundRow() As DataRow = ucDs.Tables(c_PROTOCOL).Select("USER_KEY_CODE='" & Replace(strUserCode, "'", "''") & "' ")

            If IsNothing(foundRow) Then
                Return ""
            End If

            ' No matching row gives an empty string, which setUserProtocol reads as "no saved
            ' choice for this user".
            If foundRow.Length = 0 Then
                Return ""
            Else
                strProtocol = CStr(foundRow(0).Item(c_KEY))

                Return strProtocol
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    '''プロトコルの設定、登録
    '''</summary>
    '''<remarks></remarks>
    Public Function setUserProtocol(ByVal strProtocol As String) As Boolean

        Try

            Dim saveRow As DataRow

            ' Needs initCiDs first, because ProtocolKey is Nothing until getProtocolInfo builds
            ' it. An unknown protocol shows a warning box and returns False without touching the
            ' file.
            If ProtocolKey.Contains(strProtocol) = False Then
                MsgBox("該当するプロトコルは定義されていません", MsgBoxStyle.Exclamation, "通信設定")

                Return False

            End If

            Dim strProtocolName As String = CStr(ProtocolNameHash.Item(strProtocol))

            ' The branch depends on the file on disk, not on what initUcDs returned. With no file,
            ' a new one-table DataSet replaces ucDs and receives a single new row.
            If File.Exists(commInfoXmlPath) = False Then
                'comm_info.xmlが存在しない場合 データセット作成
                Call setNewUcDs()
                saveRow = ucDs.Tables(c_PROTOCOL).NewRow
                ucDs.Tables(c_PROTOCOL).Rows.Add(saveRow)
            Else
                'comm_info.xmlが存在する場合　ユーザーに該当するデータがあれば更新　なければ新規
                If Not (getUserUseProtocol() = "") Then
                    ' The user's existing row is edited in place, so saving again adds no second
                    ' row for this user, and other users' rows are written back unchanged.
                    saveRow = ucDs.Tables(c_PROTOCOL).Select("USER_KEY_CODE='" & Replace(strUserCode, "'", "''") & "' ")(0)
                Else
                    saveRow = ucDs.Tables(c_PROTOCOL).NewRow
                    ucDs.Tables(c_PROTOCOL).Rows.Add(saveRow)
                End If
            End If

            '登録内容のセット
            saveRow(c_KEY) = strProtocol
            saveRow(c_NAME) = strProtocolName
            saveRow(c_USER_KEY_CODE) = strUserCode

            ' AcceptChanges commits the edits, then WriteXml overwrites the file with every table
            ' in ucDs.
            ucDs.AcceptChanges()

            ucDs.WriteXml(commInfoXmlPath)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    '''user_info データセット新規作成
    '''</summary>
    '''<remarks></remarks>
    Private Sub setNewUcDs()

        Try

            ' Builds the PROTOCOL table with KEY, NAME, INFO and USER_KEY_CODE. This class never
            ' assigns INFO, so new rows leave it empty.
            Dim wkDt As New DataTable

            'Set Table Name 
            wkDt.TableName = c_PROTOCOL

            wkDt.Columns.Add(c_KEY)
            wkDt.Columns.Add(c_NAME)
            wkDt.Columns.Add(c_INFO)
            wkDt.Columns.Add(c_USER_KEY_CODE)

            ucDs = New DataSet
            ucDs.Tables.Add(wkDt)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
