''' <summary>
''' NEOのコントロールを行うクラス
''' </summary>
Public Class clsNeoSetInfo
    ''' <summary>プロキシの使い方（ProxyMode の値）: 0 IE の設定、1 プロキシサーバ指定、9 なし</summary>
    Public Enum PROXY
        ''' <summary>
        ''' The enum's values are Integers, while ProxyMode below is a String, so the two are not
        ''' interchangeable without conversion.
        ''' </summary>
        DEFAULT_PROXY = 0
        USE_PROXY = 1
        NONE_PROXY = 9
    End Enum
    ''' <summary>
    ''' These defaults are relative paths that clsNeoSetInterface joins with InstallFolder.
    ''' </summary>
    Public NeoProgramFileName As String = "NeoJxClient.exe" ''プログラムファイル名
    Public NeoCommInfoDir As String = "Settings\JX" ''通信情報ファイル格納フォルダ
    Public NeoFlowInfoDir As String = "Settings\Afp" ''フロー情報ファイル格納フォルダ
    ''' <summary>
    ''' Lies inside NeoCommInfoDir. Listings of NeoCommInfoDir search only the top level for *.xml,
    ''' so per-user files kept here are not counted among the active definitions.
    ''' </summary>
    Public NeoCommInfoWorkDir As String = "Settings\JX\Work" ''通信情報ファイルWork格納フォルダ
    ''' <summary>
    ''' Root of every relative path above. An empty or Nothing value makes checkNeoInstall return
    ''' 202.
    ''' </summary>
    Public InstallFolder As String
    Public NeoVersion As String
    Public DataFileFolder As String
    ''' <summary>
    ''' Prefix for file names. With SystemName "SYS" and User "U01", the communication file is
    ''' SYS_U01.xml, and flow files are looked up with the pattern SYS_*.
    ''' </summary>
    Public SystemName As String

    ''通信制御情報（通信設定）
    Public NeoUser As String                               ''情報管理名
    ''' <summary>
    ''' Joined with SystemName into NeoUser by clsNeoSetInterface before communication settings are
    ''' written or looked up.
    ''' </summary>
    Public User As String
    Public HostURL As String                           ''ホストURL
    Public UserURI As String
    Public UserSpecification As String
    Public SelfURI As String
    Public SelfSpecification As String
    Public HttpBasicUsed As Boolean
    Public httpBasicUser As String
    Public httpBasicPass As String
    Public ProxyMode As String
    Public ProxyServer As String
    Public ProxyUser As String
    Public ProxyPass As String
    Public SSLCertUsed As Boolean
    Public SSLCertFilePath As String
    Public SSLCertPass As String

    ''通信制御情報（送信情報）
    Private SendDefineTable As New Hashtable           ''送信時の情報データ
    ''' <summary>
    ''' 送信情報定義
    ''' </summary>
    Public Structure SEND_DEFINE
        ''' <summary>
        ''' Key under which the definition is stored in SendDefineTable. A Nothing value cannot be
        ''' stored because Hashtable rejects null keys.
        ''' </summary>
        Public SendDataID As String             ''送信データID
        Public FormatType As String                       ''振り分け条件
        Public DocumentType As String                     ''文書種別
        Public DataFileName As String
        Public CompressType As String                     ''圧縮方式
        Public BMSversion As String
    End Structure
    ''' <summary>
    ''' Copies the keys into a new list, so callers can change the list without affecting the table.
    ''' Hashtable gives no defined order, and an empty table yields an empty list.
    ''' </summary>
    Public Function getSendDataIDAll() As ArrayList
        Try
            Dim dataIDList As New ArrayList

            ' Recreates the table if it has been set to Nothing. The same guard opens every
            ' accessor in this class.
            If IsNothing(SendDefineTable) Then SendDefineTable = New Hashtable
            For Each elem As Object In SendDefineTable.Keys
                dataIDList.Add(elem)
            Next

            Return dataIDList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' An unknown ID returns a SEND_DEFINE whose fields are all Nothing, which looks the same as a
    ''' stored empty entry. A Nothing dataID makes Contains throw ArgumentNullException.
    ''' </summary>
    Public Function getSendDefine(ByVal dataID As String) As SEND_DEFINE
        Try
            If IsNothing(SendDefineTable) Then SendDefineTable = New Hashtable
            If SendDefineTable.Contains(dataID) Then
                ' The stored structure is boxed, so unboxing returns a copy. Changing its fields
                ' has no effect until it is passed to setSendDefine again.
                Return DirectCast(SendDefineTable(dataID), SEND_DEFINE)
            Else
                Return New SEND_DEFINE
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts or replaces by SendDataID, so saving a definition whose ID already exists overwrites
    ''' the earlier one rather than adding a duplicate.
    ''' </summary>
    Public Sub setSendDefine(ByVal SendDefine As SEND_DEFINE)
        Try
            If IsNothing(SendDefineTable) Then SendDefineTable = New Hashtable
            If SendDefineTable.Contains(SendDefine.SendDataID) Then
                SendDefineTable(SendDefine.SendDataID) = SendDefine
            Else
                SendDefineTable.Add(SendDefine.SendDataID, SendDefine)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''通信制御情報（受信情報）
    Private ReceiveDefineTable As New Hashtable        ''受信時の情報データ
    ''' <summary>
    ''' 受信情報定義
    ''' </summary>
    Public Structure RECEIVE_DEFINE
        ''' <summary>
        ''' Key in ReceiveDefineTable. The get and set methods below follow the same copy and
        ''' replace rules as the send definitions.
        ''' </summary>
        Public RecvDataID As String              ''受信データID
        Public FormatType As String                       ''振り分け条件
        Public DocumentType As String                     ''文書種別
        Public DataFileName As String
        Public BMSversion As String
    End Structure
    Public Function getReceiveDataIDAll() As ArrayList
        Try
            Dim dataIDList As New ArrayList

            If IsNothing(ReceiveDefineTable) Then ReceiveDefineTable = New Hashtable
            For Each elem As Object In ReceiveDefineTable.Keys
                dataIDList.Add(elem)
            Next

            Return dataIDList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function getReceiveDefine(ByVal dataID As String) As RECEIVE_DEFINE
        Try
            If IsNothing(ReceiveDefineTable) Then ReceiveDefineTable = New Hashtable
            If ReceiveDefineTable.Contains(dataID) Then
                Return DirectCast(ReceiveDefineTable(dataID), RECEIVE_DEFINE)
            Else
                Return New RECEIVE_DEFINE
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Replaces an entry whose RecvDataID is already present, otherwise adds it. A Nothing
    ''' RecvDataID throws from the Hashtable.
    ''' </summary>
    Public Sub setReceiveDefine(ByVal ReceiveDefine As RECEIVE_DEFINE)
        Try
            If IsNothing(ReceiveDefineTable) Then ReceiveDefineTable = New Hashtable
            If ReceiveDefineTable.Contains(ReceiveDefine.RecvDataID) Then
                ReceiveDefineTable(ReceiveDefine.RecvDataID) = ReceiveDefine
            Else
                ReceiveDefineTable.Add(ReceiveDefine.RecvDataID, ReceiveDefine)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''フロー情報
    Private FlowDefineTable As New Hashtable            ''フロー時の情報データ
    ''' <summary>
    ''' フロー情報定義
    ''' </summary>
    Public Structure FLOW_DEFINE
        ''' <summary>
        ''' Key in FlowDefineTable, and also the file name clsNeoSetInterface writes as FlowName +
        ''' ".xml" in the flow folder.
        ''' </summary>
        Public FlowName As String                  ''フロー名
        Public AnyName As String
        ''' <summary>
        ''' Passed by setNeoFlowSettingInfo to the XML writer for this flow's file.
        ''' </summary>
        Public AnyFilePath As String
    End Structure
    ''' <summary>
    ''' Keys come back in Hashtable order, so flow files are written in no fixed order.
    ''' </summary>
    Public Function getFlowNameAll() As ArrayList
        Try
            Dim nameList As New ArrayList

            If IsNothing(FlowDefineTable) Then FlowDefineTable = New Hashtable
            For Each elem As Object In FlowDefineTable.Keys
                nameList.Add(elem)
            Next

            Return nameList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function getFlowDefine(ByVal FlowName As String) As FLOW_DEFINE
        Try
            If IsNothing(FlowDefineTable) Then FlowDefineTable = New Hashtable
            If FlowDefineTable.Contains(FlowName) Then
                Return DirectCast(FlowDefineTable(FlowName), FLOW_DEFINE)
            Else
                Return New FLOW_DEFINE
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Replaces by FlowName, so two flows with the same name cannot both be kept.
    ''' </summary>
    Public Sub setFlowDefine(ByVal FlowDefine As FLOW_DEFINE)
        Try
            If IsNothing(FlowDefineTable) Then FlowDefineTable = New Hashtable
            If FlowDefineTable.Contains(FlowDefine.FlowName) Then
                FlowDefineTable(FlowDefine.FlowName) = FlowDefine
            Else
                FlowDefineTable.Add(FlowDefine.FlowName, FlowDefine)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public CopyFileFolder As String
End Class
