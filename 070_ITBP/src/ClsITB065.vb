' Reads the protocol catalogue COMMUNICATION.xml and the per-user COMM_INFO.xml from the folder
' given to the constructor, and records which protocol a user code has chosen. initCiDs loads the
' catalogue and fills ProtocolKey and ProtocolNameHash from its PROTOCOL table; setUserProtocol
' validates against these, so initCiDs must run first. initUcDs sets commInfoXmlPath and loads the
' user file if present; getUserUseProtocol and setUserProtocol rely on that path and dataset, so
' it must also precede them. setUserProtocol updates or adds the row for the user code and
' rewrites the whole user file.
Option Strict On
Option Explicit On

''' <summary>
''' 通信設定ファイル(XML)とユーザ設定ファイル(XML)を扱うクラス。
''' </summary>
''' <remarks></remarks>
Public Class ClsITB065

#Region "メンバー宣言"
    ' XMLファイルを扱うためのデータセット。
    Private ciDs As DataSet
    ''' <summary>
    ''' Holds COMM_INFO.xml; it may be replaced by setNewUcDs when that file does not exist yet.
    ''' </summary>
    Private ucDs As DataSet

    ' 通信設定ファイル名
    Private Const COMMUNICATION_XML As String = "COMMUNICATION.xml"

    ' ユーザが設定するXMLファイル名
    Private Const COMM_INFO_XML As String = "COMM_INFO.xml"

    ' 通信設定ファイルのフルパス
    Private communicationXmlPath As String

    ' ユーザ通信ファイルのフルパス
    Private commInfoXmlPath As String

    ' XML格納ディレクトリのパス
    Private strXmlDir As String

    'ユーザー名
    Private strUserCode As String

    ' タグ関連
    Private Const c_PROTOCOL As String = "PROTOCOL"
    ''' <summary>
    ''' These names serve as the table name and column names in both XML files.
    ''' </summary>
    Private Const c_KEY As String = "KEY"
    Private Const c_NAME As String = "NAME"
    Private Const c_INFO As String = "INFO"
    Private Const c_USER_KEY_CODE As String = "USER_KEY_CODE"

    ''' <summary>
    ''' プロトコルのコード(key)とプロトコル名を対応付けるコレクション。
    ''' </summary>
    ''' <remarks></remarks>
    Public ProtocolNameHash As Hashtable
    ''' <summary>
    ''' プロトコルのコード(key)リストです。
    ''' </summary>
    ''' <remarks></remarks>
    Public ProtocolKey As ArrayList

#End Region

    ''' <summary>
    ''' 新しい通信設定をXMLの格納場所を定め、インスタンスを返します。
    ''' </summary>
    ''' <param name="paraStrXmlDir">XML入ったフォルダへのパス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraStrXmlDir As String, ByVal paraUserCode As String)

        ' File paths are built later by combining this folder with the fixed file names.
        strXmlDir = paraStrXmlDir

        ' Rows in the user file are matched to this code through the USER_KEY_CODE column.
        strUserCode = paraUserCode
    End Sub

    ''' <summary>
    ''' xmlデータセットの初期設定を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function initCiDs() As Object

        ' A missing catalogue file raises ClsITB068 with the full path; a file that is present but
        ' malformed fails inside getProtocolInfo.
        Try
            ' データセットをインスタンス化する。
            ciDs = New DataSet

            ' xmlファイルのパスを設定する。
            communicationXmlPath = IO.Path.Combine(strXmlDir, COMMUNICATION_XML)

            ' xmlファイルの存在をチェックする。
            If IO.File.Exists(communicationXmlPath) = False Then

                ' Thrown inside the Try, so the Catch below rethrows it to the caller.
                Throw New ClsITB068("通信設定ファイルが存在しません" & vbCrLf & communicationXmlPath)

            Else
                ' データセットにxmlスキーマを読み込む。
                ciDs.ReadXml(communicationXmlPath)

                ' プロトコル情報を取得する。
                getProtocolInfo()
            End If

        Catch ex As Exception

            '例外を上位に通知する 2025/3/18
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' 通信設定ファイル(xml)が保持するプロトコル情報を連想配列に格納します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getProtocolInfo()

        ' An empty filter returns every row. If the PROTOCOL table is absent, Tables returns
        ' Nothing and the failure is caught and wrapped below.
        Try
            ' xmlファイルからプロトコル情報を取得する。
            Dim drs As DataRow() = ciDs.Tables(c_PROTOCOL).Select("")

            ' プロトコルの名前とコードを保持するハッシュテーブルの初期化
            ProtocolNameHash = New Hashtable

            ' Both collections are rebuilt from scratch, so calling initCiDs again drops the keys
            ' that were loaded earlier.
            ProtocolKey = New ArrayList

            ' プロパティー(PROTCOLとNAME)を格納する。
            For i = 0 To drs.Length - 1

                ' ProtocolKey keeps the file's row order; Hashtable gives no order.
                ProtocolKey.Add(drs(i).Item(c_KEY))
                ' A duplicate KEY makes Hashtable.Add throw, which surfaces as the
                ' "Communication.xml is not valid" exception carrying the original message and
                ' stack trace.
                ProtocolNameHash.Add(drs(i).Item(c_KEY), drs(i).Item(c_NAME))

            Next

        Catch ex As Exception

            ' 通信設定ファイル(xml)の例外処理
            Throw New Exception("Communication.xmlが正しくありません" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' ユーザ通信設定ファイルのデータセットを初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function initUcDs() As Boolean

        Try
            ' ユーザ通信設定データセットを初期化する。
            ucDs = New DataSet

            ' ユーザ通信設定ファイルのフルパスを設定する。
            commInfoXmlPath = IO.Path.Combine(strXmlDir, COMM_INFO_XML)

            ' Without the file, ucDs stays a DataSet with no tables; setUserProtocol handles this
            ' case by building the table itself.
            If IO.File.Exists(commInfoXmlPath) = False Then

                '' 初期化
                Return False
            Else

                ' ユーザ通信設定ファイルの存在チェック
                ucDs.ReadXml(commInfoXmlPath)

                ' ReadXml builds the tables and columns from whatever the file contains.
                Return True

            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' ユーザが使用するプロトコルを取得します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getUserUseProtocol() As String

        Try
            ' ユーザが使用するプロトコルのDataRowを取得する。

            Dim drs As DataRow() = ucDs.Tables(c_PROTOCOL).Select("USER_KEY_CODE='" & Replace(strUserCode, "'", "''") & "' ")
            ' Single quotes in the user code are doubled before filtering, so a code such as A'B
            ' becomes 'A''B' in the expression.
            If IsNothing(drs) Then
                Return ""
            Else
                If drs.Length = 0 Then
                    Return ""
                Else
                    ' If several rows share the user code, the KEY of the first match is returned.
                    Return CType(drs(0).Item(c_KEY), String)
                End If

            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' ユーザが使用するプロトコルをxmlに設定します。
    ''' </summary>
    ''' <param name="strProtocol">プロトコル種別コード</param>
    ''' <remarks></remarks>
    Public Function setUserProtocol(ByVal strProtocol As String) As Boolean

        ' Returns True after writing the file, or False for an unknown protocol code.
        Try
            ' プロトコル情報の存在をチェック
            If (ProtocolKey.Contains(strProtocol) = True) Then

                ' コード(key)に対応したプロトコル名称を取得する
                Dim strProtocolName As String = CType(ProtocolNameHash.Item(strProtocol), String)

                ' データセットにユーザのプロトコル設定をセットする。
                Dim drProtocol As DataRow

                ' The choice depends on whether the file exists on disk, not on what ucDs
                ' currently holds.
                If IO.File.Exists(commInfoXmlPath) = False Then
                    ' 初回の場合、作成する。
                    setNewUcDs()

                    ' A new row is added before its values are set; Rows.Add accepts it because
                    ' every column is untyped and allows nulls.
                    drProtocol = ucDs.Tables(c_PROTOCOL).NewRow
                    ucDs.Tables(c_PROTOCOL).Rows.Add(drProtocol)
                Else

                    ' 既にユーザ設定がある場合、追記する。

                    If getUserUseProtocol() <> "" Then

                        ' 既にプロトコル設定がある場合、更新する。
                        drProtocol = ucDs.Tables(c_PROTOCOL).Select("USER_KEY_CODE='" & Replace(strUserCode, "'", "''") & "' ")(0)

                    Else

                        ' 初回ユーザ設定の場合、属性を作成する行を生成する。
                        drProtocol = ucDs.Tables(c_PROTOCOL).NewRow
                        ' A file without a row for this user gets a new row appended, leaving
                        ' other users' rows untouched.
                        ucDs.Tables(c_PROTOCOL).Rows.Add(drProtocol)

                    End If

                End If

                ' プロトコル登録を行う。
                drProtocol.Item(c_KEY) = strProtocol
                ' The name comes from the catalogue loaded by initCiDs, not from the caller.
                drProtocol.Item(c_NAME) = strProtocolName
                drProtocol.Item(c_USER_KEY_CODE) = strUserCode

                ' Commits the row edits so the dataset is saved in an unchanged state.
                ucDs.AcceptChanges()

                ' ユーザの通信設定をXMLに書き込む
                ucDs.WriteXml(commInfoXmlPath)

                ' WriteXml replaces the whole file with every user's rows.
                Return True
            Else

                ' An unknown code only shows a message box; the file is not changed.
                MsgBox("該当するプロトコルは定義されていません", MsgBoxStyle.Exclamation, "通信設定")

                ' プロトコル情報が見つからなかった場合
                Return False

            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' ユーザ定義ファイルが無い場合の新奇設定データセットです。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setNewUcDs()

        Try
            ' Columns.Add with only a name creates String columns, matching the text values set in
            ' setUserProtocol.
            Dim dtProtocol As New DataTable

            ' dt 情報系の設定
            dtProtocol.TableName = c_PROTOCOL

            ' 列の作成
            dtProtocol.Columns.Add(c_KEY)
            dtProtocol.Columns.Add(c_NAME)
            dtProtocol.Columns.Add(c_INFO)
            dtProtocol.Columns.Add(c_USER_KEY_CODE)


            ' データセットにデータテーブルを登録
            ucDs = New DataSet
            ' Replacing ucDs discards any previously loaded data, which is empty in this case
            ' because the file is missing.
            ucDs.Tables.Add(dtProtocol)

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

End Class
