' Keeps per-user communication settings in an XML file in the XML directory, creating that file on
' first use by copying the chain default file; it also reads and writes proxy settings in a
' separate environment file, whose path each proxy method takes. initXml loads the user file into
' XmlDoc and finds the user's JXClientInfo entry by user code. When no entry exists, initXml takes
' a management number from a registry counter. After that, setNewUser clones the Default entry for
' the user, setInfo fills it in, settingSave writes it back and setUpdateRegistSetNo advances the
' counter. makeJXclientInfo splits the user's four sections into separate files in the work
' directory, named from the server and party numbers. The instance getters read the loaded XmlDoc,
' so initXml must run first; the proxy methods load their file on every call, and setProxy also
' saves it.
Imports System.IO
Imports System.Xml
Imports WeldeVio

Public Class clsJXClientSettingXml

    ''' <summary>
    ''' Directory that holds both the chain default file and the per-user settings file; the
    ''' constructor combines it with the two file names.
    ''' </summary>
    Dim strXmldir As String
    ''' <summary>
    ''' User code that every instance XPath matches against the UserCode child of each JXClientInfo
    ''' entry; setNewUser also writes it into the entry it creates.
    ''' </summary>
    Dim strUserCode As String
    ''' <summary>
    ''' Work directory into which makeJXclientInfo writes the four section files; the makeWkFilePath
    ''' methods resolve it to a full path.
    ''' </summary>
    Dim strWkdir As String

    ''' <summary>
    ''' Server management number, either read from JXClientSerVerNo or assigned by initXml. It names
    ''' the Server and ServerOperation work files and is the base that setUpdateRegistSetNo
    ''' increments.
    ''' </summary>
    Dim strJXCServerNo As String ''JXC管理番号
    ''' <summary>
    ''' Party management number, either read from JXClientPartyNo or, for a new user, given the same
    ''' value as the server number. It names the Party and PartyOperation work files.
    ''' </summary>
    Dim strJXCUserNo As String ''JXC管理番号
    ''' <summary>
    ''' Full path of the chain default file. It is only read, as the source that initXml copies when
    ''' the user file does not exist.
    ''' </summary>
    Dim strJXCSettingFile As String ''JXC設定ファイル
    ''' <summary>
    ''' Full path of the per-user file, which initXml loads and settingSave overwrites.
    ''' </summary>
    Dim strJXCSettingUserFile As String ''JXC設定ファイル

    Const c_JXClinetSettingFileName As String = "CommunicationJXClient.Xml"    ''ファイル名
    Const c_JXClinetSettingUserFileName As String = "COMM_INFO_JXCLIENT.xml"    ''ファイル名

    ''' <summary>
    ''' Prefixes of the four work file names. The management number and ".xml" are appended to each,
    ''' so "Server" with "401" gives "Server401.xml".
    ''' </summary>
    Const c_JXClinetServerFileName As String = "Server"
    Const c_JXClinetPartyFileName As String = "Party"
    Const c_JXClientServerOperationFileName As String = "ServerOperation"
    Const c_JXClientPartyOperationFileName As String = "PartyOperation"

    Dim strJXClientServerOperationFile As String
    Dim strJXClientPartyOperationFile As String

    ''' <summary>
    ''' Result of initXml; it is True only when the loaded file already held an entry for this user
    ''' code.
    ''' </summary>
    Dim UserSettingFlg As Boolean = False
    Dim initFlg As String
    ''' <summary>
    ''' Per-user document that initXml loads. setNewUser, setInfo, settingSave, makeJXclientInfo and
    ''' the instance getters all share it, and it is Nothing until initXml has run.
    ''' </summary>
    Dim XmlDoc As System.Xml.XmlDocument
    ''' <summary>
    ''' Registry helper created in the constructor and used only by the registry counter methods.
    ''' </summary>
    Dim cmfReg As ClsRegistryCtl

    '//////SET/////////////
    ''レジストリ情報
    Const c_REG_ARGJXC As String = "SOFTWARE\EVRIFEN\ARGJXC"
    ''' <summary>
    ''' Registry value that holds the next management number to hand out. initXml seeds it with
    ''' "401" when it reads empty, and setUpdateRegistSetNo writes the next number with at least
    ''' three digits.
    ''' </summary>
    Const c_REG_SET_COUNT As String = "SET_COUNT"


    ''XML情報
    Const c_Root_JXClient_setting As String = "JXClient_Setting"
    ''' <summary>
    ''' Element names in the user file. Each JXClientInfo under the root JXClient_Setting holds a
    ''' UserCode, an install path, the server and party numbers and four sections, and each section
    ''' carries a "no" attribute.
    ''' </summary>
    Const c_JXClientInfo As String = "JXClientInfo"
    Const c_UserCode As String = "UserCode"
    Const c_JXClientInstallPath As String = "JXClientInstallPath"
    Const c_JXClientSerVerNo As String = "JXClientSerVerNo"
    Const c_JXClientPartyNo As String = "JXClientPartyNo"

    Const c_ServerInfo As String = "ServerInfo"
    Const c_ServerOperationInfo As String = "ServerOperationInfo"
    Const c_PartyInfo As String = "PartyInfo"
    Const c_PartyOperationInfo As String = "PartyOperationInfo"
    Const c_No As String = "no"

    Const c_BasicSetting As String = "BasicSetting"
    Const c_ServerMessageUri As String = "ServerMessageUri"
    Const c_MyMessageUri As String = "MyMessageUri"
    Const c_MyCompanyCode As String = "MyCompanyCode"
    Const c_ServerCertFlg As String = "ServerCertFlg"
    Const c_ClientCertFlg As String = "ClientCertFlg"
    Const c_ClientCertNo As String = "ClientCertNo"
    Const c_BasicCertFlg As String = "BasicCertFlg"
    Const c_BasicCertUserId As String = "BasicCertUserId"
    Const c_BasicCertPassword As String = "BasicCertPassword"
    Const c_EndPointUri As String = "EndPointUri"
    Const c_ServerNo As String = "ServerNo"

    Const c_PartyCompanyCode As String = "PartyCompanyCode"
    ''' <summary>
    ''' User code of the template entry that setNewUser deep-copies for a new user.
    ''' </summary>
    Const c_ChainDefault As String = "Default"
    Const c_EnvironmentInfo As String = "EnvironmentInfo"
    Const c_CommunicationSetting As String = "CommunicationSetting"
    Const c_ProxyServerInfo As String = "ProxyServerInfo"
    Const c_ProxyServerFlg As String = "ProxyServerFlg"
    Const c_ProxyServerAddress As String = "ProxyServerAddress"
    Const c_ProxyServerPort As String = "ProxyServerPort"
    Const c_ProxyServerCertFlg As String = "ProxyServerCertFlg"
    Const c_ProxyServerUserId As String = "ProxyServerUserId"
    Const c_ProxyServerPassword As String = "ProxyServerPassword"


    ''' <summary>
    ''' Stores the directories and the user code and builds the two settings file paths. No file is
    ''' read or written until initXml runs.
    ''' </summary>
    Public Sub New(ByVal paraXmldir As String, ByVal paraUserCode As String, ByVal paraWkDir As String)
        strXmldir = paraXmldir
        strUserCode = paraUserCode
        strWkdir = paraWkDir
        strJXCSettingFile = Path.Combine(strXmldir, c_JXClinetSettingFileName)

        strJXCSettingUserFile = Path.Combine(strXmldir, c_JXClinetSettingUserFileName)
        cmfReg = New ClsRegistryCtl()

    End Sub
    ''' <summary>
    ''' Returns the server management number, not the party number, so it is Nothing until initXml
    ''' has found or assigned one.
    ''' </summary>
    Public ReadOnly Property USER_MANAGE_NO()
        Get
            Return strJXCServerNo
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on each read from the current number. Before initXml the number is Nothing and
    ''' concatenates as empty, which gives a name such as "Server.xml".
    ''' </summary>
    Public ReadOnly Property JXC_SERVER_INFO_FILE_WORK_PATH()
        Get
            Return makeWkFilePathServer(strJXCServerNo)
        End Get
    End Property
    Public ReadOnly Property JXC_PARTY_INFO_FILE_WORK_PATH()
        Get
            Return makeWkFilePathParty(strJXCUserNo)
        End Get
    End Property
    Public ReadOnly Property JXC_SERVER_OPERATION_INFO_FILE_WORK_PATH()
        Get
            Return makeWkFilePathServerOperation(strJXCServerNo)
        End Get
    End Property
    Public ReadOnly Property JXC_PARTY_OPERATION_INFO_FILE_WORK_PATH()
        Get
            Return makeWkFilePathPartyOperation(strJXCUserNo)
        End Get
    End Property


    ''' <summary>
    ''' Loads the environment file, overwrites the six ProxyServerInfo children in a fixed order,
    ''' and saves the file over the same path only after all six were found, so a missing element
    ''' throws and leaves the file unchanged. Both flags are written as lowercase "true" or "false",
    ''' which the boolean getters compare without regard to case.
    ''' </summary>
    Public Function setProxy(ByVal strEnvFilePath As String, ByVal proxyUsedFlg As Boolean, ByVal strServer As String, ByVal strPort As String, _
                             ByVal CertFlg As Boolean, ByVal strProxyUser As String, ByVal strProxyPass As String) As Boolean
        Try

            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strEnvFilePath)
            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerFlg"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerInfo)")
            End If
            ' Assigning InnerXml parses the value as markup, so the flag, address and port must
            ' not hold an unescaped "<" or "&". The user id and password below go through
            ' InnerText, which escapes them.
            selectNode.InnerXml = proxyUsedFlg.ToString().ToLower
            xmlPath = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerAddress"

            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerAddress)")
            End If
            selectNode.InnerXml = strServer
            xmlPath = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerPort"
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerPort)")
            End If
            selectNode.InnerXml = strPort
            xmlPath = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerCertFlg"

            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerCertFlg)")
            End If
            selectNode.InnerXml = CertFlg.ToString.ToLower
            xmlPath = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerUserId"

            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerUserId)")
            End If
            selectNode.InnerText = strProxyUser
            xmlPath = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerPassword"

            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerPassword)")
            End If
            selectNode.InnerText = strProxyPass
            Coparety_XmlDocument.Save(strEnvFilePath)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Reads ProxyServerFlg from the given file. Only text equal to "true", ignoring case, yields
    ''' True, so an empty or any other value yields False; a missing element throws instead.
    ''' </summary>
    Public Function getProxyUsed(ByVal strFilePath As String) As Boolean
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)
            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerFlg"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerInfo)")
            End If

            If selectNode.InnerXml.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns InnerXml, so escaped characters come back escaped, for example "&amp;amp;". The
    ''' other string getters behave the same way, except getProxyUser, getProxyPass, getBasicUser and getBasicPass, which return the text.
    ''' </summary>
    Public Function getProxySrever(ByVal strFilePath As String) As String
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)

            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerAddress"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerAddress)")
            End If
            Dim XmlText As String = selectNode.InnerXml

            Return XmlText

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns the port exactly as stored, without checking that it is numeric.
    ''' </summary>
    Public Function getProxyPort(ByVal strFilePath As String) As String
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)

            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerPort"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerPort)")
            End If
            Dim XmlText As String = selectNode.InnerXml

            Return XmlText

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the same rule as getProxyUsed to ProxyServerCertFlg: "TRUE", "True" or "true" give
    ''' True, and everything else gives False.
    ''' </summary>
    Public Function getProxyCert(ByVal strFilePath As String) As Boolean
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)
            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerCertFlg"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerCertFlg)")
            End If

            If selectNode.InnerXml.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the unescaped text, which matches setProxy, since setProxy stores this value through
    ''' InnerText.
    ''' </summary>
    Public Function getProxyUser(ByVal strFilePath As String) As String
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)

            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerUserId"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerUserId)")
            End If
            Dim XmlText As String = selectNode.InnerText

            Return XmlText

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Read with InnerText for the same reason as the user id, so characters that setProxy escaped
    ''' come back as typed.
    ''' </summary>
    Public Function getProxyPass(ByVal strFilePath As String) As String
        Try
            Dim Coparety_XmlDocument As New System.Xml.XmlDocument()
            Coparety_XmlDocument.Load(strFilePath)

            Dim xmlPath As String = "/EnvironmentInfo/CommunicationSetting/ProxyServerInfo/ProxyServerPassword"

            Dim selectNode As System.Xml.XmlNode
            selectNode = Coparety_XmlDocument.SelectSingleNode(xmlPath)
            If IsNothing(selectNode) Then
                Throw New Exception("プロキシ設定情報取得に失敗しました。(ProxyServerPassword)")
            End If
            Dim XmlText As String = selectNode.InnerText

            Return XmlText

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads the user file and looks up this user's entry. It returns True with both numbers read
    ''' from the entry, or False with both numbers set to a new number from the registry. It does
    ''' not create the entry or advance the counter, so setNewUser and setUpdateRegistSetNo must
    ''' follow for a new user.
    ''' </summary>
    Public Function initXml() As Boolean
        Try
            ' File.Copy is reached only when the user file is absent, so an existing user file is
            ' never replaced by the default one. With neither file present, the method throws
            ' before anything is loaded.
            If Not File.Exists(strJXCSettingUserFile) Then
                If File.Exists(strJXCSettingFile) Then
                    File.Copy(strJXCSettingFile, strJXCSettingUserFile)
                Else
                    Throw New Exception("チェーンデフォルト設定ファイル（CommunicationJXClient.Xml）がありません")
                End If
                UserSettingFlg = False
            End If
            XmlDoc = New XmlDocument
            XmlDoc.Load(strJXCSettingUserFile)
            Dim xmlPath As String
            Dim nn As XmlNode

            ' Selects the entry whose UserCode child equals the user code. The code is placed
            ' between single quotes as it is, and when several entries match, the first one in
            ' document order is used.
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']"
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If Not IsNothing(nn) Then
                ' An existing entry must contain both the JXClientSerVerNo and the JXClientPartyNo
                ' children, because InnerText is read from each without a check.
                strJXCServerNo = nn.SelectSingleNode(c_JXClientSerVerNo).InnerText
                strJXCUserNo = nn.SelectSingleNode(c_JXClientPartyNo).InnerText
                UserSettingFlg = True
            Else

                '初回を考えて作る
                Dim newNo As String = getNewUserNo()
                ' An empty registry value counts as no counter yet. For example, an empty read
                ' writes "401", the next read returns "401", and both numbers become "401".
                If newNo = String.Empty Then
                    setRegistSetNo("401")
                    ''一日にこのソフトを立ち上げることはないのでOKとする。
                    newNo = getNewUserNo()

                    If newNo = String.Empty Then
                        Throw New Exception("管理番号の取得ができませんでした")
                    End If
                End If
                ' CType throws for registry text that is not numeric. Values up to 500 pass, so
                ' "500" is accepted and "501" throws before either number is changed.
                If CType(newNo, Integer) > 500 Then '超えたら処理をやらない
                    Throw New Exception("管理番号の取得番号が限界値５００を超えているため、処理が行えません")
                Else
                    strJXCServerNo = newNo
                    strJXCUserNo = newNo
                End If

                UserSettingFlg = False
            End If
            ' False covers both a new user and a freshly copied default file. makeJXclientInfo
            ' treats False as a missing entry.
            Return UserSettingFlg
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Calls initXml itself, which reloads XmlDoc from disk and drops any unsaved changes, and it
    ''' throws unless the user's entry already exists in the saved file. Each of the four sections
    ''' then becomes the root of its own document in the work directory, Server sections under the
    ''' server number and Party sections under the party number. Files saved before a later section
    ''' turns out to be missing stay on disk.
    ''' </summary>
    Public Sub makeJXclientInfo()
        Try

            If Not initXml() Then
                Throw New Exception("ユーザの設定情報がありませんでした。Setting登録が失敗しています")
            Else
                Dim xmlPath As String
                Dim nn As XmlNode
                xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/ " + c_ServerInfo
                nn = XmlDoc.SelectSingleNode(xmlPath)
                If IsNothing(nn) Then
                    Throw New Exception("ユーザの設定情報がありませんでした(ServerInfo)。Setting登録が失敗しています")
                End If
                Dim xmlDocumentServer As New System.Xml.XmlDocument()
                ' A node from XmlDoc cannot be appended to another document directly, so
                ' ImportNode with deep set to True first copies the section with all its
                ' descendants into the new document.
                xmlDocumentServer.AppendChild(xmlDocumentServer.ImportNode(nn, True))
                xmlDocumentServer.Save(makeWkFilePathServer(strJXCServerNo))

                nn = Nothing
                xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/ " + c_ServerOperationInfo
                nn = XmlDoc.SelectSingleNode(xmlPath)
                If IsNothing(nn) Then
                    Throw New Exception("ユーザの設定情報がありませんでした(ServerInfoOperation)。Setting登録が失敗しています")
                End If
                Dim xmlDocumentServerOperation As New System.Xml.XmlDocument()
                xmlDocumentServerOperation.AppendChild(xmlDocumentServerOperation.ImportNode(nn, True))
                xmlDocumentServerOperation.Save(makeWkFilePathServerOperation(strJXCServerNo))

                nn = Nothing
                xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/ " + c_PartyInfo
                Dim nn2 As XmlNode
                nn2 = XmlDoc.SelectSingleNode(xmlPath)
                If IsNothing(nn2) Then
                    Throw New Exception("ユーザの設定情報がありませんでした(PartyInfo)。Setting登録が失敗しています")
                End If
                Dim xmlDocumentParty As New System.Xml.XmlDocument()
                xmlDocumentParty.AppendChild(xmlDocumentParty.ImportNode(nn2, True))
                xmlDocumentParty.Save(makeWkFilePathParty(strJXCUserNo))

                nn2 = Nothing
                xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/ " + c_PartyOperationInfo
                nn2 = XmlDoc.SelectSingleNode(xmlPath)
                If IsNothing(nn2) Then
                    Throw New Exception("ユーザの設定情報がありませんでした(PartyOperationInfo)。Setting登録が失敗しています")
                End If
                Dim xmlDocumentPartyOperation As New System.Xml.XmlDocument()
                xmlDocumentPartyOperation.AppendChild(xmlDocumentPartyOperation.ImportNode(nn2, True))
                xmlDocumentPartyOperation.Save(makeWkFilePathPartyOperation(strJXCUserNo))

                nn2 = Nothing

            End If

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
    ''' <summary>
    ''' Returns the file name only, with no directory. The parameter is untyped and joined with
    ''' &amp;, so the number "401" gives "Server401.xml" and Nothing gives "Server.xml".
    ''' </summary>
    Public Function makeFileNameServer(ByVal paraJXCserverNo) As String
        Dim wkFilename As String = c_JXClinetServerFileName & paraJXCserverNo & ".xml"
        Return wkFilename
    End Function
    Public Function makeFileNameServerOperation(ByVal paraJXCserverNo) As String
        Dim wkFilename As String = c_JXClientServerOperationFileName & paraJXCserverNo & ".xml"
        Return wkFilename
    End Function
    Public Function makeFileNameParty(ByVal paraJXCpartyNo) As String
        Dim wkFilename As String = c_JXClinetPartyFileName & paraJXCpartyNo & ".xml"
        Return wkFilename
    End Function
    Public Function makeFileNamePartyOperation(ByVal paraJXCpartyNo) As String
        Dim wkFilename As String = c_JXClientPartyOperationFileName & paraJXCpartyNo & ".xml"
        Return wkFilename
    End Function
    ''' <summary>
    ''' Joins the work directory with the file name and resolves the result with GetFullPath, so a
    ''' relative work directory is taken against the process's current directory.
    ''' </summary>
    Public Function makeWkFilePathServer(ByVal paraJXCserverNo) As String
        Dim wkfilePath As String = Path.GetFullPath(Path.Combine(strWkdir, makeFileNameServer(paraJXCserverNo)))
        Return wkfilePath
    End Function
    Public Function makeWkFilePathServerOperation(ByVal paraJXCserverNo) As String
        Dim wkfilePath As String = Path.GetFullPath(Path.Combine(strWkdir, makeFileNameServerOperation(paraJXCserverNo)))
        Return wkfilePath
    End Function
    Public Function makeWkFilePathParty(ByVal paraJXCpartyNo) As String
        Dim wkfilePath As String = Path.GetFullPath(Path.Combine(strWkdir, makeFileNameParty(paraJXCpartyNo)))
        Return wkfilePath
    End Function
    Public Function makeWkFilePathPartyOperation(ByVal paraJXCpartyNo) As String
        Dim wkfilePath As String = Path.GetFullPath(Path.Combine(strWkdir, makeFileNamePartyOperation(paraJXCpartyNo)))
        Return wkfilePath
    End Function

    ''' <summary>
    ''' Requires initXml to have run for a user without an entry, so that both numbers are set. It
    ''' deep-copies the Default entry, stamps it with the user code and numbers, and appends it as
    ''' the last child of the root. Nothing reaches disk until settingSave. Calling it twice appends
    ''' two entries with the same user code, and the XPath lookups then use the first one.
    ''' </summary>
    Public Sub setNewUser()
        Try
            Dim nnsub As New System.Xml.XmlDocument()
            Dim nnBOp As XmlNode
            Dim nn As XmlNode
            Dim xmlPath As String
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + c_ChainDefault + "']"
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。")
            End If
            ' ImportNode into the same document returns a detached deep copy, so the edits below
            ' change only the copy and leave the Default entry as it was.
            nnBOp = XmlDoc.ImportNode(nn, True)
            xmlPath = c_UserCode
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(UserCode)")
            End If
            nn.InnerXml = strUserCode
            xmlPath = c_JXClientSerVerNo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(JXClientSerVerNo)")
            End If
            nn.InnerXml = strJXCServerNo
            xmlPath = c_ServerInfo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(ServerInfo)")
            End If
            ' The section must carry a "no" attribute; without one, GetNamedItem returns Nothing
            ' and this assignment throws.
            CType(nn.Attributes.GetNamedItem(c_No), System.Xml.XmlAttribute).Value = strJXCServerNo

            xmlPath = c_ServerOperationInfo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(ServerOperationInfo)")
            End If
            CType(nn.Attributes.GetNamedItem(c_No), System.Xml.XmlAttribute).Value = strJXCServerNo

            xmlPath = c_JXClientPartyNo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(JXClientPartyNo)")
            End If
            nn.InnerXml = strJXCUserNo
            xmlPath = c_PartyInfo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(PartyInfo)")
            End If
            CType(nn.Attributes.GetNamedItem(c_No), System.Xml.XmlAttribute).Value = strJXCUserNo
            ' Besides the attribute, the ServerNo child of the party BasicSetting also receives
            ' the party number. setInfo later writes the server number there, which for a new user
            ' is the same value.
            xmlPath = "PartyInfo/BasicSetting/ServerNo"
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(PartyInfo)")
            End If
            nn.InnerXml = strJXCUserNo

            xmlPath = c_PartyOperationInfo
            nn = nnBOp.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("チェーンデフォルトの設定情報がありませんでした。(PartyOperationInfo)")
            End If
            CType(nn.Attributes.GetNamedItem(c_No), System.Xml.XmlAttribute).Value = strJXCUserNo

            ''基本のルート
            nn = XmlDoc.SelectSingleNode(c_Root_JXClient_setting)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ設定情報が正しくありませんでした。(JXClient_Setting)")
            End If
            ' The relative path from the document node selects the root element, so the new entry
            ' is appended after all existing entries.
            nn.AppendChild(nnBOp)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes the user's settings into XmlDoc only; settingSave persists them. The entry must
    ''' already exist, so initXml, and for a new user setNewUser, must run first. strServerSpec goes
    ''' to PartyCompanyCode under PartyInfo, MySpec goes to MyCompanyCode under ServerInfo, and
    ''' every BasicSetting child written here must be present.
    ''' </summary>
    Public Sub setInfo(ByVal strInstallPath As String, ByVal strEndPoint As String, ByVal strServerURI As String, ByVal strServerSpec As String, _
                       ByVal MyURI As String, ByVal MySpec As String, _
                       ByVal blnBasicUsed As Boolean, ByVal strBasicUser As String, ByVal strBasicPass As String, _
                       ByVal blnClientCertFlg As Boolean, ByVal intClientCertNo As Integer)

        Try

            Dim xmlPath As String
            Dim nn As XmlNode
            Dim blnServerCert As Boolean = False

            '''''''' <JXClientInstallPath></JXClientInstallPath> '''''''''''''''''''''''''''
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_JXClientInstallPath
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ情報の編集処理にて、ユーザの設定情報がありませんでした。")
            End If
            nn.InnerXml = strInstallPath
            '''''''' <BasicSetting></BasicSetting> '''''''''''''''''''''''''''
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting
            Dim nnBasicSetting As XmlNode = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nnBasicSetting) Then
                Throw New Exception("ユーザ情報の編集処理にて、ユーザの設定情報がありませんでした。")
            End If

            ' An endpoint starting with "https://", in any case, sets ServerCertFlg. The scheme
            ' given back by getEndPointUrl depends on this test, because the stored EndPointUri
            ' no longer holds a scheme.
            If strEndPoint.ToUpper.StartsWith("HTTPS://") Then
                blnServerCert = True
            Else
                blnServerCert = False
            End If
            xmlPath = c_ServerCertFlg
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = blnServerCert.ToString.ToLower
            xmlPath = c_EndPointUri
            Dim selectSingleNode As System.Xml.XmlNode = nnBasicSetting.SelectSingleNode(xmlPath)
            Dim pos As Integer = If(strEndPoint.IndexOf("//") >= 0, strEndPoint.IndexOf("//") + 2, 0)
            Dim XMLText As String = strEndPoint.Substring(pos)
            selectSingleNode.InnerXml = XMLText

            xmlPath = c_ServerMessageUri
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = strServerURI
            xmlPath = c_MyMessageUri
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = MyURI
            xmlPath = c_MyCompanyCode
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = MySpec

            xmlPath = c_BasicCertFlg
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = blnBasicUsed.ToString.ToLower
            xmlPath = c_BasicCertUserId
            ' The user id and password go through InnerText, so markup characters are escaped. The
            ' other values go through InnerXml and must already be valid XML text.
            nnBasicSetting.SelectSingleNode(xmlPath).InnerText = strBasicUser
            xmlPath = c_BasicCertPassword
            nnBasicSetting.SelectSingleNode(xmlPath).InnerText = strBasicPass

            xmlPath = c_ClientCertFlg
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = blnClientCertFlg.ToString.ToLower
            xmlPath = c_ClientCertNo
            ' The certificate number is stored as plain decimal text; for example, 3 becomes "3".
            nnBasicSetting.SelectSingleNode(xmlPath).InnerXml = intClientCertNo.ToString


            '''''''' <BasicSetting></BasicSetting> '''''''''''''''''''''''''''
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_PartyInfo + "/" + c_BasicSetting
            Dim nnBasicSetting2 As XmlNode = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nnBasicSetting2) Then
                Throw New Exception("ユーザ情報の編集処理にて、ユーザの設定情報がありませんでした。")
            End If
            xmlPath = c_ServerNo
            ' The ServerNo of the party BasicSetting receives the server number, which links the
            ' party section to the server section of the same entry.
            nnBasicSetting2.SelectSingleNode(xmlPath).InnerXml = strJXCServerNo
            xmlPath = c_PartyCompanyCode
            nnBasicSetting2.SelectSingleNode(xmlPath).InnerXml = strServerSpec


        Catch ex As Exception
            ' Shows the message and stack trace in a dialog before rethrowing, so the dialog
            ' appears even when the caller handles the exception.
            MsgBox(ex.Message + ex.StackTrace)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Overwrites the user file with the whole of XmlDoc, including any entry that setNewUser
    ''' added. XmlDoc must have been loaded by initXml first.
    ''' </summary>
    Public Sub settingSave()
        Try
            XmlDoc.Save(strJXCSettingUserFile)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Reads from the in-memory XmlDoc, so it reflects setInfo changes that have not been saved
    ''' yet; the same holds for every instance getter below.
    ''' </summary>
    Public Function getJXClinetInstallPath() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_JXClientInstallPath
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(JXClientInstallPath)")
            End If
            getJXClinetInstallPath = nn.InnerXml

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the endpoint from two stored parts: the scheme comes from ServerCertFlg and the
    ''' rest comes from EndPointUri.
    ''' </summary>
    Public Function getEndPointUrl() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            Dim Url As String
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_ServerCertFlg
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(ServerCertFlg)")
            End If
            If nn.InnerXml.ToUpper = "TRUE" Then

                Url = "https://"
            Else
                Url = "http://"
            End If
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_EndPointUri
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(EndPointUrl)")
            End If
            Url = Url + nn.InnerXml
            nn = Nothing
            getEndPointUrl = Url
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns MyMessageUri as InnerXml, so escaped characters stay escaped.
    ''' </summary>
    Public Function getMyURI() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_MyMessageUri
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(MyMessageUri)")
            End If

            getMyURI = nn.InnerXml

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function getMySpec() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_MyCompanyCode
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(MyCompanyCode)")
            End If

            getMySpec = nn.InnerXml

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function getServerURI() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_ServerMessageUri
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませ" & _
                                    "んでした。(ServerMessageUri)")
            End If

            getServerURI = nn.InnerXml

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads PartyCompanyCode under PartyInfo, which is where setInfo stores its strServerSpec
    ''' argument.
    ''' </summary>
    Public Function getServerSpec() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_PartyInfo + "/" + c_BasicSetting + "/" + c_PartyCompanyCode
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませ" & _
                                    "んでした。(PartyCompanyCode)")
            End If

            getServerSpec = nn.InnerXml

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Applies the same comparison as the proxy flags: only "true", ignoring case, gives True.
    ''' </summary>
    Public Function getBasicUsed() As Boolean
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_BasicCertFlg
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(BasicCertFlg)")
            End If

            If nn.InnerXml.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Read with InnerText, to match setInfo, which stores this value through InnerText.
    ''' </summary>
    Public Function getBasicUser() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_BasicCertUserId
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(BasicCertUserId)")
            End If
            getBasicUser = nn.InnerText

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Read with InnerText like the user id, so the password comes back as it was passed to
    ''' setInfo.
    ''' </summary>
    Public Function getBasicPass() As String
        Try
            Dim xmlPath As String
            Dim nn As XmlNode
            xmlPath = "/JXClient_Setting/JXClientInfo[UserCode='" + strUserCode + "']/" + c_ServerInfo + "/" + c_BasicSetting + "/" + c_BasicCertPassword
            nn = XmlDoc.SelectSingleNode(xmlPath)
            If IsNothing(nn) Then
                Throw New Exception("ユーザ定義ファイルより情報が取得できませんでした。(BasicCertPassword)")
            End If

            getBasicPass = nn.InnerText

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '' REGISTRY '''''''''''''''''''''''''
    Private Function getRegistSetNo() As String
        Try
            ' Returns the counter read through ClsRegistryCtl. initXml treats an empty result as
            ' no counter yet.
            Return cmfReg.getRegistryValue(c_REG_ARGJXC, c_REG_SET_COUNT)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Private Function setRegistSetNo(ByVal strSetNo As String) As Boolean
        Try
            ' Writes the value as given; the caller is responsible for formatting, such as the
            ' three-digit padding in setUpdateRegistSetNo.
            Return cmfReg.setRegistryValue(c_REG_ARGJXC, c_REG_SET_COUNT, strSetNo)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Sets the counter to the current server number plus one, based on this user's number rather
    ''' than on the stored counter. For example, "401" becomes 402 and is written as "402", and
    ''' Format with "000" pads smaller numbers, so 7 becomes "007". strJXCServerNo must be numeric,
    ''' so initXml must run first or CType throws.
    ''' </summary>
    Public Function setUpdateRegistSetNo() As Boolean

        Try
            Dim intSetNo As Integer
            intSetNo = CType(strJXCServerNo, Integer)
            intSetNo = intSetNo + 1
            Return setRegistSetNo(Format(intSetNo, "000"))

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the stored counter unchanged. Reading it does not reserve the number, so two callers
    ''' that read before either update receive the same value.
    ''' </summary>
    Public Function getNewUserNo() As String
        Try
            getNewUserNo = getRegistSetNo()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
