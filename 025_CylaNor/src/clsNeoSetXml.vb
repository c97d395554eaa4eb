' Writes two XML setting files from the values held in a clsNeoSetInfo object, and reads the same
' files back into that object. One is a Config file with version, connection, proxy, SSL and
' per-data-ID send/receive entries; the other is an ApplicationFlow file with a fixed list of
' application units. The object given to the constructor is the only shared state. The write path
' reads from it through setVersion, setUserTypeNode and makeFileTypeElement, and the read path
' writes into it through xmlNode2NeoInfo. Every node is made by getNewElementNode or
' getNewTextElementNode and then appended to its parent. Each Friend method returns 0 and passes
' any exception on to its caller.
Imports System.Xml
Imports System.IO
Imports System.Text

Friend Class clsNeoSetXml

#Region "Configレベル Define string"
    ''' <summary>共通設定ネームノードに持つ定数文字</summary>
    Private NeoInfo As clsNeoSetInfo
    ''' <summary>
    ''' Element names for the Config file. The same constant is used when the tag is written in
    ''' setUserTypeNode or makeFileTypeElement and when it is looked up in AnalysisCommXml. Renaming
    ''' a value therefore changes both sides at once, and files saved under the old name would then
    ''' read back as if the element were absent.
    ''' </summary>
    Private Const xml_Sequence As String = "Sequence"                                       ''Seq
    ''' <summary>
    ''' The reader does not use this constant. AnalysisCommXml selects with the literal paths
    ''' "Config/UserType/JXClientType", "Config/FileType/JXCFileTypeSend" and
    ''' "Config/FileType/JXCFileTypeReceive", so xml_Config, xml_UserType, xml_JXClientType,
    ''' xml_FileType and the two JXCFileType names must stay in step with those strings.
    ''' </summary>
    Private Const xml_Config As String = "Config"                                           ''Config
    Private Const xml_Version As String = "Version"                                         ''Ver
    Private Const xml_UserType As String = "UserType"                                       '' UserType
    ''' <summary>
    ''' The tag name is spelled as it stands, and files already written depend on it. It is written
    ''' with the fixed value "JXC" and is not read back.
    ''' </summary>
    Private Const xml_Protcol As String = "Protcol"                                         ''  Protcol
    Private Const xml_User As String = "User"                                               ''  User
    Private Const xml_JXClientType As String = "JXClientType"                               ''User/JXClientType
    Private Const xml_HostURL As String = "HostURL"                                         '' HostURL
    Private Const xml_UserURI As String = "UserURI"                                         '' UserURI
    Private Const xml_UserSpecification As String = "UserSpecification"                     '' UserSpecification
    Private Const xml_SelfURI As String = "SelfURI"                                         '' SelfURI
    Private Const xml_SelfSpecification As String = "SelfSpecification"                     '' SelfSpecification
    ''' <summary>
    ''' The four retry elements get fixed values (30, 3, 30, 3) in setUserTypeNode rather than
    ''' values from NeoInfo, and AnalysisCommXml never reads them. Edits made to them in the file
    ''' are therefore lost the next time settingCommXml runs.
    ''' </summary>
    Private Const xml_NoFileRetryInterval As String = "NoFileRetryInterval"                 '' NoFileRetryInterval
    Private Const xml_NoFileRetryCount As String = "NoFileRetryCount"                       '' NoFileRetryCount
    Private Const xml_ErrorRetryInterval As String = "ErrorRetryInterval"                   '' ErrorRetryInterval
    Private Const xml_ErrorRetryCount As String = "ErrorRetryCount"                         '' ErrorRetryCount
    Private Const xml_HttpBasicCertificationType As String = "HttpBasicCertificationType"   ''User/HttpBasicCertificationType
    Private Const xml_IsHttpBasicCertification As String = "IsHttpBasicCertification"       '' IsHttpBasicCertification
    Private Const xml_HttpUser As String = "HttpUser"                                       '' HttpUser
    Private Const xml_HttpPassword As String = "HttpPassword"                               '' HttpPassword
    Private Const xml_ProxyType As String = "ProxyType"                                     ''User/ProxyType
    Private Const xml_ProxyMode As String = "ProxyMode"                                     '' ProxyMode
    Private Const xml_ProxyServer As String = "ProxyServer"                                 '' ProxyServer
    Private Const xml_ProxyUser As String = "ProxyUser"                                     '' ProxyUser
    Private Const xml_ProxyPassword As String = "ProxyPassword"                             '' ProxyPassword
    Private Const xml_SSLCertificationType As String = "SSLCertificationType"               ''User/SSLCertificationType
    Private Const xml_IsSSLCertification As String = "IsSSLCertification"                   '' IsSSLCertification
    Private Const xml_SSLCertificationFileName As String = "SSLCertificationFileName"       '' SSLCertificationFileName
    Private Const xml_SSLCertificationPassword As String = "SSLCertificationPassword"       '' SSLCertificationPassword
    Private Const xml_IsCheckCertificateRevocationList As String = "IsCheckCertificateRevocationList"   '' IsCheckCertificateRevocationList
    Private Const xml_IsCompareCommonName As String = "IsCompareCommonName"                 '' IsCompareCommonName
    ''' <summary>
    ''' Under JXCFileTypeSend and JXCFileTypeReceive, Comment carries the entry's BMSversion, and
    ''' AnalysisCommXml reads it back into the same field. Under UserType and JXCFileTypeBoxReceive
    ''' it is always written empty.
    ''' </summary>
    Private Const xml_Comment As String = "Comment"                                         ''Comment
    '' JXC関連
    'UserType/JXClientType/SSLCertificationType
    'UserType/JXClientType/httpBasicCertification
    'FileType/JXCFileTypeSend,Receive

#Region "Element module Sendファイル転送"
    Private Const xml_FileType As String = "FileType"                                       ''  FileType
    Private Const xml_JXCFileTypeSend As String = "JXCFileTypeSend"                         ''    JXCFileType
    ''' <summary>
    ''' Written through this constant, but AnalysisCommXml reads the data ID with the literal
    ''' "File", so the two must keep the same value.
    ''' </summary>
    Private Const xml_File As String = "File"                                               ''      File
    Private Const xml_SendOrReceive As String = "SendOrReceive"                             ''      SendOrReceive
    Private Const xml_FormatType As String = "FormatType"                                   ''      FormatType
    Private Const xml_DocumentType As String = "DocumentType"                               ''      DocumentType
    Private Const xml_DataFileName As String = "DataFileName"                               ''      DataFileName
    Private Const xml_CompressType As String = "CompressType"                               ''      CompressType
    Private Const xml_IsRetryConnectionError As String = "IsRetryConnectionError"           ''      IsRetryConnectionError
    Private Const xml_IsDeleteSendFile As String = "IsDeleteSendFile"                       ''      IsDeleteSendFile
    Private Const xml_BackupType As String = "BackupType"                                   ''      BackupType
    Private Const xml_IsDataBackup As String = "IsDataBackup"                               ''        IsDataBackup
#End Region

#Region "Element module ReveveFile受信ファイル転送"
    Private Const xml_JXCFileTypeReceive As String = "JXCFileTypeReceive"                   ''    JXCFileType
    Private Const xml_ReceiveCount As String = "ReceiveCount"                               ''      ReceiveCount
    Private Const xml_ReceiveInformationFileName As String = "ReceiveInformationFileName"   ''      ReceiveInformationFileName
    Private Const xml_IsConnectionErrorRetry As String = "IsConnectionErrorRetry"           ''      IsConnectionErrorRetry
    Private Const xml_IsDeleteDuplicated As String = "IsDeleteDuplicated"                   ''      IsDeleteDuplicated
    Private Const xml_IsPreprocessing As String = "IsPreprocessing"                         ''      IsPreprocessing
    Private Const xml_MakeReceiveFileMode As String = "MakeReceiveFileMode"                 ''      MakeReceiveFileMode
    Private Const xml_NoReceiveFileType As String = "NoReceiveFileType"                     ''      NoReceiveFileType
    Private Const xml_IsRetry As String = "IsRetry"                                         ''        IsRetry
    Private Const xml_IsNoReceiveFile As String = "IsNoReceiveFile"                         ''        IsNoReceiveFile
    Private Const xml_IsMakeZeroByteFile As String = "IsMakeZeroByteFile"                   ''        IsMakeZeroByteFile
#End Region

    '' BoxReceive集信BOXファイル転送
    Private Const xml_JXCFileTypeBoxReceive As String = "JXCFileTypeBoxReceive"             ''  JXCFileType JXCFileTypeBoxReceive
    Private Const xml_DeleteDuplicatedType As String = "DeleteDuplicatedType"               ''      DeleteDuplicatedType
    Private Const xml_IsAppliedDeleteDuplicated As String = "IsAppliedDeleteDuplicated"     ''        IsAppliedDeleteDuplicated
    Private Const xml_MakeReceiveFileType As String = "MakeReceiveFileType"                 ''      MakeReceiveFileType
    Private Const xml_IsAppliedAllReceiveFile As String = "IsAppliedAllReceiveFile"         ''        IsAppliedAllReceiveFile
#End Region

#Region "FlowFileレベル Define string"
    ''フロー関連
    'Sequence/Applications
    'Sequence/Applications/ApplicationUnit
    'Sequence/Applications/ApplicationUnit/FaultAction
    'Sequence/Applications/ApplicationUnit/SkipAction
    Private Const xmlF_ApplicationFlow As String = "ApplicationFlow"                        '' フロー
    ''' <summary>
    ''' Flow-file element names. xmlF_Version duplicates xml_Version; setVersion writes the version
    ''' for both files using xml_Version.
    ''' </summary>
    Private Const xmlF_Version As String = "Version"                                        '' Ver
    Private Const xmlF_Sequence As String = "Sequence"                                      ''Sequence
    Private Const xmlF_InputDataFileName As String = "InputDataFileName"                    ''  InputDataFileName
    Private Const xmlF_OutputDataFileName As String = "OutputDataFileName"                  ''  OutputDataFileName
    ''' <summary>
    ''' AnalysisFlowXml finds units with the literal path
    ''' "ApplicationFlow/Sequence/Applications/ApplicationUnit", so these three names and
    ''' xmlF_ApplicationFlow must match it.
    ''' </summary>
    Private Const xmlF_Applications As String = "Applications"                              ''  Applications
    Private Const xmlF_ApplicationUnit As String = "ApplicationUnit"                        ''    ApplicationUnit
    Private Const xmlF_IsActive As String = "IsActive"                                      ''      IsActive
    Private Const xmlF_ApplicationType As String = "ApplicationType"                        ''      ApplicationType
    Private Const xmlF_Name As String = "Name"                                              ''      Name
    Private Const xmlF_ProgramPath As String = "ProgramPath"                                ''      ProgramPath
    Private Const xmlF_ProgramArguments As String = "ProgramArguments"                      ''      ProgramArguments
    Private Const xmlF_IndexOfInput As String = "IndexOfInput"                              ''      IndexOfInput
    Private Const xmlF_IndexOfOutput As String = "IndexOfOutput"                            ''      IndexOfOutput
    Private Const xmlF_FaultAction As String = "FaultAction"                                ''      FaultAction
    Private Const xmlF_SettingPath As String = "SettingPath"                                ''        SettingPath
    Private Const xmlF_Parameters As String = "Parameters"                                  ''        Parameters
    Private Const xmlF_IsProcessContinuedWhenNoDataTransferred As String = "IsProcessContinuedWhenNoDataTransferred"    ''            IsProcessContinuedWhenNoDataTransferred
    Private Const xmlF_IsProcessContinuedWhenAnyDataTransferred As String = "IsProcessContinuedWhenAnyDataTransferred"  ''            IsProcessContinuedWhenAnyDataTransferred
    Private Const xmlF_SkipAction As String = "SkipAction"                                  ''      SkipAction
    Private Const xmlF_User As String = "User"                                              ''        User
    Private Const xmlF_File As String = "File"                                              ''        File
#Region "ApplicationType種類"
    ''' <summary>
    ''' Values for the xsi:type attribute on each ApplicationUnit. AnalysisFlowXml reads the unit's
    ''' first attribute and compares its uppercased value with the literal "ANY", so changing
    ''' xmlType_Any alone would make written Any units invisible to the reader.
    ''' </summary>
    Private Const xmlType_UserProgram As String = "UserProgram"         ''ユーザアプリ
    Private Const xmlType_jxc As String = "Jxc"         ''JXCアプリ
    Private Const xmlType_Merge As String = "Merge"      ''マージ・アプリ
    Private Const xmlType_Any As String = "Any"
#End Region
#End Region

#Region "constructor"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>情報格納用クラスのコンストラクタ引数</remarks>
    Friend Sub New(ByRef paraNeoInfo As clsNeoSetInfo)
        ' Keeps the reference to the settings object. Every write method reads from it and every
        ' read method stores into it, so it must not be Nothing before any Friend method is
        ' called.
        Me.NeoInfo = paraNeoInfo
    End Sub
#End Region

#Region "設定共通xml出力メソッド"
    ''' <summary>
    ''' 設定共通xml出力用メソッド
    ''' </summary>
    ''' <param name="filePath">書き込み対象ファイルパス</param>
    ''' <returns>0:成功 1:失敗</returns>
    ''' <remarks></remarks>
    Friend Function settingCommXml(ByVal filePath As String) As Integer
        Try
            '' インスタンス作成
            Dim MyDocument As XmlDocument = New XmlDocument
            ' Builds the Config tree in this order: XML declaration, then the Config element
            ' holding Version, UserType and, only when there are data IDs, FileType. The result is
            ' saved to filePath, overwriting any existing file.
            Dim root As XmlElement

            '' <?xml version="1.0" encoding="UTF-8"?>
            MyDocument.AppendChild(MyDocument.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            '' <Config>
            root = Me.getNewElementNode(MyDocument, xml_Config, "")

            ' <Version></Version> Configバージョン
            root.AppendChild(Me.setVersion(MyDocument))
            ' <UserType>
            '    <JXClientType></JXClientType>
            '</UserType>
            root.AppendChild(Me.setUserTypeNode(MyDocument))
            ' <FileType>
            Me.makeFileTypeElement(MyDocument, root)

            ' Config is attached to the document only after all its children are built. The
            ' declaration is already the first child, so Config becomes the single document
            ' element after it.
            MyDocument.AppendChild(root)
            ' 保存
            MyDocument.Save(filePath)

            ' 0 is the only value returned; a bad path or denied write shows up as the exception
            ' thrown by Save.
            Return 0
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "設定フローxml出力メソッド"
    ''' <summary>
    ''' 設定フローxml出力用メソッド
    ''' </summary>
    ''' <param name="filePath">書き込み対象ファイルパス</param>
    ''' <param name="strAnyDefFile">Anyプログラム定義パス</param>
    ''' <returns>0:成功 1:失敗</returns>
    ''' <remarks></remarks>
    Friend Function settingFlowXml(ByVal filePath As String, ByVal strAnyDefFile As String) As Integer
        Try
            Dim MyDocument As XmlDocument = New XmlDocument
            Dim root As XmlElement
            Dim Sequence As XmlNode
            Dim Apps As XmlNode
            Dim AppUnit As XmlNode
            Dim FlowName As String
            Dim FlowPath As String

            ' GetFileName drops the directory, then every ".xml" substring is removed, matching
            ' case. For example, "C:\flows\Daily.xml" gives "Daily", but "Daily.XML" stays
            ' "Daily.XML". AnalysisFlowXml derives the flow name the same way, so both sides agree
            ' on it.
            FlowName = System.IO.Path.GetFileName(filePath).Replace(".xml", "")

            ' <ApplicationFlow></ApplicationFlow>
            MyDocument.AppendChild(MyDocument.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            root = Me.getNewElementNode(MyDocument, xmlF_ApplicationFlow, "")
            ' The namespace declarations are added as plain attributes on the root. The xsi:type
            ' attributes that the set* helpers create with the same namespace URI then use this
            ' declared xsi prefix.
            root.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            root.SetAttribute("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")

            ' バージョン
            root.AppendChild(Me.setVersion(MyDocument))

            ' <Sequence>
            '    <InputDataFileName>****</InputDataFileName>
            '    <OutputDataFileName>****</OutputDataFileName>
            '    <Applications>　****<Applications>
            '</Sequence>
            Sequence = Me.getNewElementNode(MyDocument, xmlF_Sequence)
            ' Both file names are written empty. getNewTextElementNode adds no text node for "",
            ' so they serialize as empty elements.
            Sequence.AppendChild(Me.getNewTextElementNode(MyDocument, xmlF_InputDataFileName, ""))
            Sequence.AppendChild(Me.getNewTextElementNode(MyDocument, xmlF_OutputDataFileName, ""))
            '   アプリケーション
            Apps = Me.getNewElementNode(MyDocument, xmlF_Applications)
            ' Six units are written in fixed order: user program, active Any unit, JXC unit,
            ' inactive Any unit, merge unit, and a second user program. Each call builds a new
            ' node, so the repeated setUserProgram gives two independent units. Only the
            ' setAnyUsed unit has IsActive true, and it is the one AnalysisFlowXml turns into a
            ' FLOW_DEFINE.
            Apps.AppendChild(Me.setUserProgram(MyDocument))
            Apps.AppendChild(Me.setAnyUsed(MyDocument, strAnyDefFile, FlowName))
            Apps.AppendChild(Me.setJXC(MyDocument))
            Apps.AppendChild(Me.setAnyNotUsed(MyDocument))
            Apps.AppendChild(Me.setMerge(MyDocument))
            Apps.AppendChild(Me.setUserProgram(MyDocument))
            '   </Applications>
            '</Sequence>
            Sequence.AppendChild(Apps)
            ' Sequence is filled before it is appended, and root gets its namespace attributes,
            ' Version and Sequence before it becomes the document element.
            root.AppendChild(Sequence)

            MyDocument.AppendChild(root)
            ' Save overwrites filePath. As in settingCommXml, failures surface as exceptions
            ' rather than as a return value.
            MyDocument.Save(filePath)

            Return 0
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "設定共通xml出力用私用メソッド"
    ''---------------------------------------------""
    ''コンフィグカスタマイズ用メソッド
    ''---------------------------------------------""
    ''バージョン要素返却メソッド
    Private Function setVersion(ByRef xmlDoc As XmlDocument) As XmlNode
        Try
            ' Used for both the Config and the flow file. If NeoVersion is "" or Nothing, the
            ' element is written without text and reads back as "".
            Return Me.getNewTextElementNode(xmlDoc, xml_Version, Me.NeoInfo.NeoVersion)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''UserType要素返却メソッド
    ''   <UserType>
    ''      <JXClientType></JXClientType>
    ''      <Comment></Comment>
    ''   </UserType> 
    Private Function setUserTypeNode(ByRef xmlDoc As XmlDocument) As XmlNode
        ' Builds UserType with Protcol, User, JXClientType and Comment as children. JXClientType
        ' holds the endpoint values, the fixed retry values and three sub-blocks (HTTP basic auth,
        ' proxy, SSL). AnalysisCommXml finds these by element name, not by position. The User
        ' element takes NeoInfo.NeoUser, which AnalysisCommXml never reads back.
        Try
            ' <UserType>
            Dim ClassNode As XmlNode = Me.getNewElementNode(xmlDoc, xml_UserType)
            ' <protcol>JXC or Http</protcol>
            ClassNode.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_Protcol, "JXC"))
            '<User></User>
            ClassNode.AppendChild(Me.getNewTextElementNode(xmlDoc, "User", Me.NeoInfo.NeoUser))
            'JXClientType
            Dim JXClientType As XmlNode = Me.getNewElementNode(xmlDoc, xml_JXClientType)
            '<HostURL></HostURL>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_HostURL, Me.NeoInfo.HostURL))
            '<UserURI></UserURI>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_UserURI, Me.NeoInfo.UserURI))
            '<UserSpecification></UserSpecification>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_UserSpecification, Me.NeoInfo.UserSpecification))
            '<SelfURI></SelfURI>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SelfURI, Me.NeoInfo.SelfURI))
            '<SelfSpecification></SelfSpecification>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SelfSpecification, Me.NeoInfo.SelfSpecification))
            '<NoFileRetryInterval></NoFileRetryInterval>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_NoFileRetryInterval, 30))
            '<NoFileRetryCount></NoFileRetryCount>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_NoFileRetryCount, 3))
            '<ErrorRetryInterval></ErrorRetryInterval>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ErrorRetryInterval, 30))
            '<ErrorRetryCount></ErrorRetryCount>
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ErrorRetryCount, 3))
            '' <JXClientType>
            '<HttpBasicCertificationType>
            Dim HttpBasicCertificationType As XmlNode = Me.getNewElementNode(xmlDoc, xml_HttpBasicCertificationType)
            '<IsHttpBasicCertification></IsHttpBasicCertification>
            If Me.NeoInfo.HttpBasicUsed = True Then
                ' Booleans are written as lowercase "true" and "false". AnalysisCommXml compares
                ' them case-insensitively with "TRUE", so any other text, including an empty
                ' element, reads back as False.
                HttpBasicCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsHttpBasicCertification, "true"))
            Else
                HttpBasicCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsHttpBasicCertification, "false"))
            End If
            ''HttpUser
            HttpBasicCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_HttpUser, Me.NeoInfo.httpBasicUser))
            ''HttpPassword
            HttpBasicCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_HttpPassword, Me.NeoInfo.httpBasicPass))
            ''<JXClientType>
            JXClientType.AppendChild(HttpBasicCertificationType)
            ' Clearing the local only drops this variable. The node is already part of
            ' JXClientType and stays in the tree.
            HttpBasicCertificationType = Nothing
            ''プロキシータイプ
            Dim ProxyType As XmlNode = Me.getNewElementNode(xmlDoc, xml_ProxyType)
            ' Maps the enum to text that AnalysisCommXml maps back: NONE_PROXY gives "None",
            ' USE_PROXY gives "ProxySetting", and every other value gives "DefaultProxy". A value
            ' outside the two named cases therefore reads back as DEFAULT_PROXY.
            Select Case Me.NeoInfo.ProxyMode
                Case clsNeoSetInfo.PROXY.NONE_PROXY  'プロキシなし
                    ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyMode, "None"))
                Case clsNeoSetInfo.PROXY.USE_PROXY 'プロキシサーバあり
                    ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyMode, "ProxySetting"))
                Case Else   ''デフォルトプロキシサーバ利用
                    ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyMode, "DefaultProxy"))
            End Select
            ''Proxyserver
            ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyServer, Me.NeoInfo.ProxyServer))
            ''ProxyUser
            ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyUser, Me.NeoInfo.ProxyUser))
            ''ProxyPass
            ProxyType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ProxyPassword, Me.NeoInfo.ProxyPass))
            ''<JXClientType>
            JXClientType.AppendChild(ProxyType)
            ProxyType = Nothing
            ''SSLCertificationタイプ
            Dim SSLCertificationType As XmlNode = Me.getNewElementNode(xmlDoc, xml_SSLCertificationType)
            ''IsSSLCertification
            If Me.NeoInfo.SSLCertUsed = True Then
                ' Same "true"/"false" convention as the basic-auth flag above.
                SSLCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsSSLCertification, "true"))
            Else
                SSLCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsSSLCertification, "false"))
            End If
            ''SSLCertificationFileName
            SSLCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SSLCertificationFileName, Me.NeoInfo.SSLCertFilePath))
            ''SSLCertificationPassword
            SSLCertificationType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SSLCertificationPassword, Me.NeoInfo.SSLCertPass))
            ''<JXClientType>
            JXClientType.AppendChild(SSLCertificationType)
            ' The two certificate checks appended next are always "false" and are not read back by
            ' AnalysisCommXml.
            SSLCertificationType = Nothing
            ''IsCheckCertificateRevocationList
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsCheckCertificateRevocationList, "false"))
            ''IsCompareCommonName
            JXClientType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsCompareCommonName, "false"))
            '' </UserType>
            ClassNode.AppendChild(JXClientType)
            JXClientType = Nothing
            ''<Comment></Comment>
            ClassNode.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_Comment, ""))

            ' Returned unattached; settingCommXml appends it under Config right after Version.
            Return ClassNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''File及び各転送要素返却メソッド
    ''      <FileType>
    ''          <JXCFileTypeSend>
    ''              <File>データID</File>
    ''              <SendOrReceive>Send</SendOrReceive>
    ''              <FormatType></FormatType>
    ''              <DocumentType></DocumentType>
    ''              <DataFileName></DataFileName>
    ''              <CompressType></CompressType>
    ''              <IsRetryConnectionError>false</IsRetryConnectionError>
    ''              <IsDeleteSendFile>true</IsDeleteSendFile>
    ''              <BackupType>
    ''                  <IsDataBackup>false</IsDataBackup>
    ''              </BackupType>
    ''              <Comment>********* BMS Ver.*.*.*.* *********</Comment>
    ''          </JXCFileTypeSend>
    ''          <JXCFileTypeReceive>
    ''              <File>データID</File>
    ''              <SendOrReceive>Receive</SendOrReceive>
    ''              <FormatType></FormatType>
    ''              <DocumentType></DocumentType>
    ''              <DataFileName></DataFileName>
    ''              <ReceiveCount>0</ReceiveCount>
    ''              <ReceiveInformationFileName></ReceiveInformationFileName>
    ''              <IsConnectionErrorRetry>false</IsConnectionErrorRetry>
    ''              <IsDeleteDuplicated>true</IsDeleteDuplicated>
    ''              <IsPreprocessing>false</IsPreprocessing>
    ''              <MakeReceiveFileMode>SequentialNumberGiving</MakeReceiveFileMode>
    ''              <BackupType>
    ''                  <IsDataBackup>false</IsDataBackup>
    ''              </BackupType>
    ''              <NoReceiveFileType>
    ''                  <IsRetry>false</IsRetry>
    ''                  <IsNoReceiveFile>true</IsNoReceiveFile>
    ''                  <IsMakeZeroByteFile>false</IsMakeZeroByteFile>
    ''              </NoReceiveFileType>
    ''              <Comment>********* BMS Ver.*.*.*.* *********</Comment>
    ''          </JXCFileTypeReceive>
    ''          <JXCFileTypeBoxReceive>
    ''              <File>BoxReceive</File>
    ''              <SendOrReceive>BoxReceive</SendOrReceive>
    ''              <ReceiveCount>0</ReceiveCount>
    ''              <ReceiveInformationFileName></ReceiveInformationFileName>
    ''              <IsConnectionErrorRetry>false</IsConnectionErrorRetry>
    ''              <DeleteDuplicatedType>
    ''                  <IsAppliedDeleteDuplicated>false</IsAppliedDeleteDuplicated>
    ''              </DeleteDuplicatedType>
    ''              <IsPreprocessing>false</IsPreprocessing>
    ''              <MakeReceiveFileType>
    ''                  <IsAppliedAllReceiveFile>false</IsAppliedAllReceiveFile>
    ''              </MakeReceiveFileType>
    ''              <NoReceiveFileType>
    ''                  <IsRetry>false</IsRetry>
    ''                  <IsNoReceiveFile>true</IsNoReceiveFile>
    ''                  <IsMakeZeroByteFile>false</IsMakeZeroByteFile>
    ''              </NoReceiveFileType>
    ''              <Comment></Comment>
    ''          </JXCFileTypeBoxReceive>
    ''    </FileType>
    Private Sub makeFileTypeElement(ByRef xmlDoc As System.Xml.XmlDocument, ByRef RootElement As System.Xml.XmlNode)
        ' Appends the FileType section to RootElement in place. It holds one JXCFileTypeSend per
        ' send data ID, then one JXCFileTypeReceive per receive data ID, then a single
        ' JXCFileTypeBoxReceive. Each entry takes its format, document type, file name and BMS
        ' version from the matching NeoInfo definition. The other flags are written as fixed
        ' defaults.
        Try
            Dim FileType As XmlNode
            Dim JXCFileType As XmlNode
            Dim File As XmlNode
            Dim BackupType As XmlNode
            Dim ReceiveNoFileType As XmlNode
            Dim DeleteDuplicatedType As XmlNode
            Dim MakeReceiveFileType As XmlNode
            ' The ArrayList created here is replaced by the list from getSendDataIDAll before it
            ' is used.
            Dim DataIDAll As New System.Collections.ArrayList
            Dim SendDefine As clsNeoSetInfo.SEND_DEFINE
            Dim RecevDefine As clsNeoSetInfo.RECEIVE_DEFINE
            ' Becomes True as soon as either the send or the receive list is non-empty. FileType
            ' is attached only in that case.
            Dim isOutput As Boolean = False
            Dim strDataId As String
            ' <FileType>
            FileType = Me.getNewElementNode(xmlDoc, xml_FileType)

            ''---------------------------------------------""
            ''  SendファイルJXCFileTypeタグ
            ''---------------------------------------------""
            '   <JXCFileTypeSend>
            DataIDAll = Me.NeoInfo.getSendDataIDAll
            If DataIDAll.Count <> 0 Then
                For Each strDataId In DataIDAll
                    ' The definition is looked up by the ID from the list, so its FormatType,
                    ' DocumentType, DataFileName, CompressType and BMSversion land in this entry.
                    ' The File element carries the ID itself.
                    SendDefine = Me.NeoInfo.getSendDefine(strDataId)
                    JXCFileType = Me.getNewElementNode(xmlDoc, xml_JXCFileTypeSend)
                    '       <File></File>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_File, strDataId))
                    '       <SendOrReceive>Send</SendOrReceive>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SendOrReceive, "Send"))
                    '       <FormatType></FormatType>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_FormatType, SendDefine.FormatType))
                    '       <DocumentType></DocumentType>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_DocumentType, SendDefine.DocumentType))
                    '       <DataFileName></DataFileName>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_DataFileName, SendDefine.DataFileName))
                    '       <CompressType></CompressType>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_CompressType, SendDefine.CompressType))
                    '       <IsRetryConnectionError></IsRetryConnectionError>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsRetryConnectionError, "false"))
                    '       <IsDeleteSendFile></IsDeleteSendFile>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsDeleteSendFile, "true"))
                    '       <BackupType>
                    '           <IsDataBackup></IsDataBackup>
                    BackupType = Me.getNewElementNode(xmlDoc, xml_BackupType)
                    ' Every send entry gets IsRetryConnectionError false, IsDeleteSendFile true
                    ' and IsDataBackup false, whatever the definition holds. AnalysisCommXml does
                    ' not read these three back.
                    BackupType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsDataBackup, "false"))
                    JXCFileType.AppendChild(BackupType)
                    '       <Comment></Comment>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_Comment, SendDefine.BMSversion))
                    '   </JXCFileTypeSend>
                    FileType.AppendChild(JXCFileType)
                    JXCFileType = Nothing
                    BackupType = Nothing
                Next
                ' Set after the loop, which only runs when the list is non-empty, so an empty send
                ' list leaves isOutput unchanged.
                isOutput = True
            End If
            DataIDAll = Me.NeoInfo.getReceiveDataIDAll()
            ' Receive entries, and the single BoxReceive entry after them, exist only when at
            ' least one receive ID is present. For example, two send IDs and no receive IDs give
            ' two JXCFileTypeSend elements and no BoxReceive. One receive ID gives one
            ' JXCFileTypeReceive followed by one JXCFileTypeBoxReceive.
            If DataIDAll.Count <> 0 Then
                For Each RecevDataId As String In DataIDAll
                    ' Integer arguments such as ReceiveCount 0 below are converted to the string
                    ' "0". Because that is not empty, the element is written as
                    ' <ReceiveCount>0</ReceiveCount> rather than left empty.
                    RecevDefine = Me.NeoInfo.getReceiveDefine(RecevDataId)
                    ''---------------------------------------------""
                    ''  ReceiveRecvタグ
                    ''---------------------------------------------""
                    '   <JXCFileTypeReceive>
                    JXCFileType = Me.getNewElementNode(xmlDoc, xml_JXCFileTypeReceive)
                    '       <File></File>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_File, RecevDataId))
                    '       <SendOrReceive>Receive</SendOrReceive>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SendOrReceive, "Receive"))
                    '       <FormatType></FormatType>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_FormatType, RecevDefine.FormatType))
                    '       <DocumentType></DocumentType>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_DocumentType, RecevDefine.DocumentType))
                    '       <DataFileName></DataFileName>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_DataFileName, RecevDefine.DataFileName))
                    '       <ReceiveCount>0</ReceiveCount>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ReceiveCount, 0))
                    '       <ReceiveInformationFileName></ReceiveInformationFileName>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ReceiveInformationFileName, ""))
                    '       <IsConnectionErrorRetry></IsConnectionErrorRetry>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsConnectionErrorRetry, "false"))
                    '       <IsDeleteDuplicated></IsDeleteDuplicated>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsDeleteDuplicated, "true"))
                    '       <IsPreprocessing>false</IsPreprocessing>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsPreprocessing, "false"))
                    '       <MakeReceiveFileMode>SequentialNumberGiving</MakeReceiveFileMode>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_MakeReceiveFileMode, "SequentialNumberGiving"))
                    '       <BackupType>
                    '           <IsDataBackup></IsDataBackup>
                    BackupType = Me.getNewElementNode(xmlDoc, xml_BackupType)
                    ' Receive entries use fixed defaults: IsConnectionErrorRetry false,
                    ' IsDeleteDuplicated true, IsPreprocessing false, SequentialNumberGiving and
                    ' no backup. A NoReceiveFileType block is added with IsNoReceiveFile true.
                    ' Only File, FormatType, DocumentType, DataFileName and Comment are read back.
                    BackupType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsDataBackup, "false"))
                    JXCFileType.AppendChild(BackupType)
                    BackupType = Nothing
                    '       <NoReceiveFileType>
                    '           <IsRetry>false</IsRetry>
                    '           <IsNoReceiveFile>true</IsNoReceiveFile>
                    '           <IsMakeZeroByteFile>false</IsMakeZeroByteFile>
                    '       </NoReceiveFileType>
                    ReceiveNoFileType = Me.getNewElementNode(xmlDoc, xml_NoReceiveFileType)
                    ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsRetry, "false"))
                    ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsNoReceiveFile, "true"))
                    ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsMakeZeroByteFile, "false"))
                    JXCFileType.AppendChild(ReceiveNoFileType)
                    ReceiveNoFileType = Nothing
                    '       <Comment></Comment>
                    JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_Comment, RecevDefine.BMSversion))
                    '   </JXCFileTypeReceive>
                    FileType.AppendChild(JXCFileType)
                    JXCFileType = Nothing
                    ' BackupType was already cleared above; the node is attached, so clearing the
                    ' local has no effect on the tree.
                    BackupType = Nothing
                Next

                ''---------------------------------------------""
                ''  BoxReceiveRecvタグ
                ''---------------------------------------------""
                '   <JXCFileTypeBoxReceive>
                JXCFileType = Me.getNewElementNode(xmlDoc, xml_JXCFileTypeBoxReceive)
                '       <File></File>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_File, "BoxReceive"))
                '       <SendOrReceive>BoxReceive</SendOrReceive>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_SendOrReceive, "BoxReceive"))
                '       <ReceiveCount>0</ReceiveCount>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ReceiveCount, 0))
                '       <ReceiveInformationFileName></ReceiveInformationFileName>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_ReceiveInformationFileName, ""))
                '       <IsConnectionErrorRetry></IsConnectionErrorRetry>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsConnectionErrorRetry, "false"))
                '       <DeleteDuplicatedType>
                '           <IsAppliedDeleteDuplicated>false</IsAppliedDeleteDuplicated>
                '       </DeleteDuplicatedType>
                DeleteDuplicatedType = Me.getNewElementNode(xmlDoc, xml_DeleteDuplicatedType)
                ' The BoxReceive entry has a different shape from the per-ID receive entries. It
                ' has no FormatType, DocumentType or DataFileName, and duplicate deletion is
                ' nested in DeleteDuplicatedType instead of IsDeleteDuplicated. AnalysisCommXml
                ' does not read this entry at all.
                DeleteDuplicatedType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsAppliedDeleteDuplicated, "false"))
                JXCFileType.AppendChild(DeleteDuplicatedType)
                DeleteDuplicatedType = Nothing
                '       <IsPreprocessing>false</IsPreprocessing>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsPreprocessing, "false"))
                '       <MakeReceiveFileType>
                '           <IsAppliedAllReceiveFile>false</IsAppliedAllReceiveFile>
                '       </MakeReceiveFileType>
                MakeReceiveFileType = Me.getNewElementNode(xmlDoc, xml_MakeReceiveFileType)
                MakeReceiveFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsAppliedAllReceiveFile, "false"))
                JXCFileType.AppendChild(MakeReceiveFileType)
                MakeReceiveFileType = Nothing
                BackupType = Nothing
                '       <NoReceiveFileType>
                '           <IsRetry>false</IsRetry>
                '           <IsNoReceiveFile>true</IsNoReceiveFile>
                '           <IsMakeZeroByteFile>false</IsMakeZeroByteFile>
                '       </NoReceiveFileType>
                ReceiveNoFileType = Me.getNewElementNode(xmlDoc, xml_NoReceiveFileType)
                ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsRetry, "false"))
                ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsNoReceiveFile, "true"))
                ReceiveNoFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_IsMakeZeroByteFile, "false"))
                JXCFileType.AppendChild(ReceiveNoFileType)
                ReceiveNoFileType = Nothing
                '       <Comment></Comment>
                JXCFileType.AppendChild(Me.getNewTextElementNode(xmlDoc, xml_Comment, ""))
                '   </JXCFileTypeBoxReceive>
                FileType.AppendChild(JXCFileType)
                JXCFileType = Nothing
                BackupType = Nothing
                ' Setting this again is harmless if the send list already set it; either list
                ' being non-empty is enough.
                isOutput = True
            End If

            ' With no send and no receive IDs the Config file has no FileType element at all.
            ' AnalysisCommXml then finds empty node lists and adds no definitions.
            If isOutput = True Then
                RootElement.AppendChild(FileType)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "フローxml出力用私用メソッド"

#Region "ApplicationType種類"
    ''' <summary>
    ''' Anyアプリを利用した場合
    ''' </summary>
    ''' <param name="xmlDoc">取得対象のxmlドキュメント</param>
    ''' <param name="strAnyDefFile">Anyプログラム定義パス</param>
    ''' <param name="FlowName">flow名</param>
    ''' <returns></returns>
    ''' <remarks>フローの全体制御を行う</remarks>
    Private Function setAnyUsed(ByRef xmlDoc As XmlDocument, ByVal strAnyDefFile As String, ByVal FlowName As String) As XmlNode
        ' Builds the one active Any unit. Its xsi:type is Any, IsActive is true, Name is the flow
        ' name and SettingPath is the Any definition path. This is the unit AnalysisFlowXml reads
        ' back into a FLOW_DEFINE, as FlowName, AnyName and AnyFilePath.
        Dim AppU As XmlElement
        Dim User As XmlElement
        Try
            ''    <ApplicationUnit>
            AppU = Me.getNewElementNode(xmlDoc, xmlF_ApplicationUnit)

            ''タイプ属性
            Dim appTypeAttr As XmlAttribute = xmlDoc.CreateAttribute("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance")
            ' xsi:type is created with the XML Schema instance namespace URI, so it serializes
            ' with the xsi prefix declared on the root in settingFlowXml. As the only attribute,
            ' it is also Attributes(0), which AnalysisFlowXml inspects.
            appTypeAttr.Value = xmlType_Any
            AppU.Attributes.Append(appTypeAttr)

            '       <IsActive>true</IsActive>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "true"))
            '       <ApplicationType>Anyアプリ</ApplicationType>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ApplicationType, "Anyアプリ"))
            '       <Name>SampleAnyFlow</Name>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Name, FlowName))
            '       <SettingPath>Any設定XML</SettingPath>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_SettingPath, strAnyDefFile))
            '       <Parameters>Anyプログラムの引数</Parameters>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Parameters, ""))
            '       <IsProcessContinuedWhenNoDataTransferred>false</IsProcessContinuedWhenNoDataTransferred>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsProcessContinuedWhenNoDataTransferred, "false"))
            '       <IsProcessContinuedWhenAnyDataTransferred>false</IsProcessContinuedWhenAnyDataTransferred>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsProcessContinuedWhenAnyDataTransferred, "false"))
            '       <FaultAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath></ProgramPath>
            '           <ProgramArguments></ProgramArguments>
            '       </FaultAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_FaultAction)
            ' FaultAction and SkipAction have the same three children, all inactive and empty. The
            ' User variable is reused for each block after the previous one has been appended.
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '       <SkipAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath></ProgramPath>
            '           <ProgramArguments></ProgramArguments>
            '       </SkipAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_SkipAction)
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '   </ApplicationUnit>
            Return AppU
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Anyアプリを利用しない場合
    ''' </summary>
    ''' <param name="xmlDoc">取得対象のxmlドキュメント</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setAnyNotUsed(ByRef xmlDoc As XmlDocument) As XmlNode
        ' Same layout as setAnyUsed but inactive, with empty Name and SettingPath. AnalysisFlowXml
        ' checks IsActive, so this unit never produces a FLOW_DEFINE.
        Dim AppU As XmlElement
        Dim User As XmlElement
        Try
            ' <ApplicationUnit >
            AppU = Me.getNewElementNode(xmlDoc, xmlF_ApplicationUnit)
            ''タイプ属性
            Dim appTypeAttr As XmlAttribute = xmlDoc.CreateAttribute("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance")
            ' It carries the Any type, so AnalysisFlowXml's type check matches it too, and the
            ' IsActive test is what skips it.
            appTypeAttr.Value = xmlType_Any
            AppU.Attributes.Append(appTypeAttr)

            '       <IsActive>false</IsActive>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            '       <ApplicationType>Anyアプリ</ApplicationType>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ApplicationType, "Anyアプリ"))
            '       <Name></Name>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Name, ""))
            '       <SettingPath></SettingPath>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_SettingPath, ""))
            '       <Parameters></Parameters>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Parameters, ""))
            '       <IsProcessContinuedWhenNoDataTransferred>false</IsProcessContinuedWhenNoDataTransferred>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsProcessContinuedWhenNoDataTransferred, "false"))
            '       <IsProcessContinuedWhenAnyDataTransferred>false</IsProcessContinuedWhenAnyDataTransferred>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsProcessContinuedWhenAnyDataTransferred, "false"))
            '       <FaultAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath></ProgramPath>
            '           <ProgramArguments></ProgramArguments>
            '       </FaultAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_FaultAction)
            ' The disabled fault and skip actions are written with the same shape as in the active
            ' Any unit.
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '       <SkipAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath></ProgramPath>
            '           <ProgramArguments></ProgramArguments>
            '       </SkipAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_SkipAction)
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '   </ApplicationUnit>
            Return AppU
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "流れ制御関連"
    ''' <summary>
    ''' applicationTypeがUserProgramの場合のノード作成メソッド
    ''' </summary>
    ''' <param name="xmlDoc">取得対象のxmlドキュメント</param>
    ''' <returns></returns>
    ''' <remarks>フローの全体制御を行う</remarks>
    Private Function setUserProgram(ByRef xmlDoc As XmlDocument) As XmlNode
        ' Builds an inactive user-program unit with empty Name and ProgramPath and both indexes at
        ' 0. It has a FaultAction block but no SkipAction. settingFlowXml calls it twice to place
        ' a unit before and after the Any/JXC/Merge units.
        Dim AppU As XmlElement
        Dim User As XmlNode
        Try
            ''    <ApplicationUnit >
            AppU = Me.getNewElementNode(xmlDoc, xmlF_ApplicationUnit)
            ''タイプ属性
            Dim appTypeAttr As XmlAttribute = xmlDoc.CreateAttribute("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance")
            ' UserProgram does not match the "ANY" test in AnalysisFlowXml, so these units are
            ' never read back.
            appTypeAttr.Value = xmlType_UserProgram
            AppU.Attributes.Append(appTypeAttr)

            '       <IsActive>false</IsActive>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            '       <ApplicationType>ユーザアプリ</ApplicationType>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ApplicationType, "ユーザアプリ"))
            '       <Name>UserSample</Name>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Name, ""))
            '       <ProgramPath>起動するプログラムのパス</ProgramPath>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            '       <IndexOfInput>0</IndexOfInput>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IndexOfInput, 0))
            '       <IndexOfOutput>0</IndexOfOutput>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IndexOfOutput, 0))
            '       <FaultAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath>障害時に呼び出すユーザーアプリのパス</ProgramPath>
            '           <ProgramArguments>引数以降にString型でわたす</ProgramArguments>
            '       </FaultAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_FaultAction)
            ' The index values 0 above are passed as integers and become "0", so those elements
            ' get text; the empty strings here give empty elements.
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '   </ApplicationUnit>
            Return AppU
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' applicationTypeがJxcの場合のノード作成メソッド
    ''' </summary>
    ''' <param name="xmlDoc">取得対象のxmlドキュメント</param>
    ''' <returns></returns>
    ''' <remarks>フローの全体制御を行う</remarks>
    Private Function setJXC(ByRef xmlDoc As XmlDocument) As XmlNode
        ' Builds an inactive JXC unit with empty Name, User and File, plus a disabled FaultAction.
        ' Its xsi:type is Jxc, so AnalysisFlowXml ignores it.
        Dim AppU As XmlElement
        Dim User As XmlElement
        Try
            '    <ApplicationUnit >
            AppU = Me.getNewElementNode(xmlDoc, xmlF_ApplicationUnit)
            ''タイプ属性
            Dim appTypeAttr As XmlAttribute = xmlDoc.CreateAttribute("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance")
            appTypeAttr.Value = xmlType_jxc
            AppU.Attributes.Append(appTypeAttr)

            '       <IsActive>false</IsActive>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            '       <ApplicationType>JXCアプリ</ApplicationType>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ApplicationType, "JXCアプリ"))
            '       <Name></Name>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Name, ""))
            '       <User></User>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_User, ""))
            '       <File></File>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_File, ""))


            '       <FaultAction>
            '           <IsActive>false</IsActive>
            '           <ProgramPath></ProgramPath>
            '           <ProgramArguments></ProgramArguments>
            '       </FaultAction>
            User = Me.getNewElementNode(xmlDoc, xmlF_FaultAction)
            ' Same FaultAction shape as in the other unit builders; there is no SkipAction here.
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramPath, ""))
            User.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ProgramArguments, ""))
            AppU.AppendChild(User)
            '   </ApplicationUnit>
            Return AppU
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' applicationTypeがMergeの場合のノード作成メソッド
    ''' </summary>
    ''' <param name="xmlDoc">取得対象のxmlドキュメント</param>
    ''' <returns></returns>
    ''' <remarks>フローの全体制御を行う</remarks>
    Private Function setMerge(ByRef xmlDoc As XmlDocument) As XmlNode
        ' The merge unit is the smallest one: an xsi:type of Merge, IsActive false, its type label
        ' and an empty Name, with no action blocks.
        Try
            '    <ApplicationUnit >
            Dim AppU As XmlElement = Me.getNewElementNode(xmlDoc, xmlF_ApplicationUnit)
            ''タイプ属性
            Dim appTypeAttr As XmlAttribute = xmlDoc.CreateAttribute("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance")
            ' Its type is Merge, so AnalysisFlowXml never reads this unit.
            appTypeAttr.Value = xmlType_Merge
            AppU.Attributes.Append(appTypeAttr)
            '       <IsActive>false</IsActive>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_IsActive, "false"))
            '       <ApplicationType>マージ・アプリ</ApplicationType>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_ApplicationType, "マージ・アプリ"))
            '       <Name></Name>
            AppU.AppendChild(Me.getNewTextElementNode(xmlDoc, xmlF_Name, ""))
            '   </ApplicationUnit>
            Return AppU
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#End Region

#Region "xmlからの情報取得メソッド"
    ''' <summary>フローXmlの情報を取得</summary>
    ''' <param name="filePath">読み込み対象ファイルパス</param>
    ''' <returns>0:成功 1:失敗</returns>
    Friend Function AnalysisFlowXml(ByVal filePath As String) As Integer
        ' Reads a flow file and registers one FLOW_DEFINE per ApplicationUnit whose first
        ' attribute is Any (any case) and whose IsActive text is "true" (any case). On a file
        ' written by settingFlowXml this is only the setAnyUsed unit. Other units and all other
        ' elements are ignored.
        Try
            Dim myDcc As New System.Xml.XmlDocument
            Dim applicationUnit As XmlNode
            Dim ApplicationUnits As XmlNodeList
            Dim IsActive As String
            Dim Name As String
            Dim settingPath As String
            Dim FlowDef As clsNeoSetInfo.FLOW_DEFINE

            'xmlの全情報を読み出し
            myDcc.XmlResolver = Nothing
            ' With XmlResolver set to Nothing just before this, Load does not fetch external
            ' resources such as a referenced DTD. Malformed XML or a missing file throws from
            ' here.
            myDcc.Load(filePath)
            ' The path is evaluated from the document node, so it matches only when
            ' ApplicationFlow is the root element. Any other root gives an empty list and the
            ' method returns 0 having registered nothing.
            ApplicationUnits = myDcc.SelectNodes("ApplicationFlow/Sequence/Applications/ApplicationUnit")

            For Each applicationUnit In ApplicationUnits
                ' Reads the attribute by position, not by name. With the files written here, the
                ' only attribute on a unit is xsi:type, so index 0 is that type value.
                If applicationUnit.Attributes(0).Value.ToUpper = "ANY" Then
                    '<IsActive>
                    Me.xmlNode2NeoInfo(applicationUnit, xmlF_IsActive, IsActive)
                    ' xmlNode2NeoInfo leaves its target untouched when the element is absent, so
                    ' IsActive, Name and settingPath only change when the unit has those elements.
                    If IsActive.ToUpper = "TRUE" Then
                        Me.xmlNode2NeoInfo(applicationUnit, xmlF_Name, Name)
                        Me.xmlNode2NeoInfo(applicationUnit, xmlF_SettingPath, settingPath)

                        FlowDef = New clsNeoSetInfo.FLOW_DEFINE
                        ' Uses the same file-name-minus-".xml" rule as settingFlowXml, so the
                        ' FlowName stored here equals the Name written into the active Any unit.
                        FlowDef.FlowName = System.IO.Path.GetFileName(filePath).Replace(".xml", "")
                        FlowDef.AnyName = Name
                        FlowDef.AnyFilePath = settingPath
                        ' A new FLOW_DEFINE is created for each match and handed over, so values
                        ' from one matching unit do not leak into the next through the definition
                        ' object.
                        Me.NeoInfo.setFlowDefine(FlowDef)
                    End If

                End If

            Next
            ' Returns 0 whether or not any unit matched; a caller cannot tell from the result
            ' whether a definition was registered.
            Return 0

        Catch ex As Exception
            Throw ex

        End Try

    End Function
    ''' <summary>共通設定Xmlの情報を取得</summary>
    ''' <param name="filePath">読み込み対象ファイルパス</param>
    ''' <returns>0:成功 1:失敗</returns>
    Friend Function AnalysisCommXml(ByVal filePath As String) As Integer
        ' Reads a Config file back into NeoInfo in three parts. First come the endpoint values,
        ' then the HTTP basic auth, proxy and SSL blocks, and, unless the user code is one of two
        ' listed values, the send and receive definitions. The retry values, Protcol, User,
        ' certificate checks and BoxReceive entry are not read.
        Try
            Dim myDcc As New System.Xml.XmlDocument

            'xmlの全情報を読み出し
            myDcc.XmlResolver = Nothing
            ' As in AnalysisFlowXml, external resources are not resolved. If the file has no
            ' Config/UserType/JXClientType, JxCclient below is Nothing and the first
            ' xmlNode2NeoInfo call throws NullReferenceException, which propagates.
            myDcc.Load(filePath)

            'JXCClient<JXClientType>直下のパスを取得
            Dim JxCclient As XmlNode = myDcc.SelectSingleNode("Config/UserType/JXClientType")
            'JxCclient直下の要素取得
            Me.xmlNode2NeoInfo(JxCclient, xml_HostURL, Me.NeoInfo.HostURL)
            ' Passing a property ByRef makes VB copy its value in and assign the result back after
            ' the call. A missing element therefore reassigns the property its own current value,
            ' and a present one overwrites it with the element's text ("" if empty).
            Me.xmlNode2NeoInfo(JxCclient, xml_UserURI, Me.NeoInfo.UserURI)
            Me.xmlNode2NeoInfo(JxCclient, xml_UserSpecification, Me.NeoInfo.UserSpecification)
            Me.xmlNode2NeoInfo(JxCclient, xml_SelfURI, Me.NeoInfo.SelfURI)
            Me.xmlNode2NeoInfo(JxCclient, xml_SelfSpecification, Me.NeoInfo.SelfSpecification)
            '<JXClientType>直下の<HttpBasicCertificationType>内の<IsHttpBasicCertification>の値を取得
            Dim HttpBasicCert As XmlNode = JxCclient.SelectSingleNode(xml_HttpBasicCertificationType)
            ' The local starts as Nothing and stays Nothing only when IsHttpBasicCertification is
            ' missing. A missing HttpBasicCertificationType block makes HttpBasicCert Nothing, and
            ' the call below then throws.
            Dim IsUsedBasicCert As String
            Me.xmlNode2NeoInfo(HttpBasicCert, xml_IsHttpBasicCertification, IsUsedBasicCert)

            ''以下BasicCert取得処理
            If IsNothing(IsUsedBasicCert) = True Then
                ' A missing flag means basic auth is off, the same result as any value other than
                ' "true".
                Me.NeoInfo.HttpBasicUsed = False
            Else
                ' Case-insensitive, so "true", "True" and "TRUE" all give True, and "", "yes" or
                ' "1" give False.
                Select Case (IsUsedBasicCert.ToUpper)
                    Case "TRUE"
                        Me.NeoInfo.HttpBasicUsed = True
                    Case Else
                        Me.NeoInfo.HttpBasicUsed = False
                End Select
            End If
            'BasicCertの設定を取得
            Me.xmlNode2NeoInfo(HttpBasicCert, xml_HttpUser, Me.NeoInfo.httpBasicUser)
            ' The user and password are read even when the flag is off, keeping them in NeoInfo
            ' for a later write.
            Me.xmlNode2NeoInfo(HttpBasicCert, xml_HttpPassword, Me.NeoInfo.httpBasicPass)
            '後処理
            HttpBasicCert = Nothing
            'JXClientType直下の<ProxyType>内の<ProxyMode>の値を取得
            Dim ProxyType As XmlNode = JxCclient.SelectSingleNode(xml_ProxyType)
            Dim ProxyMode As String
            ' ProxyMode stays Nothing when the element is missing. That case is mapped to
            ' DEFAULT_PROXY just below, which mirrors the writer's default.
            Me.xmlNode2NeoInfo(ProxyType, xml_ProxyMode, ProxyMode)

            ''以下ProxyMode取得処理
            If IsNothing(ProxyMode) = True Then
                '変換出来ない場合は Defaultモードをセット
                Me.NeoInfo.ProxyMode = clsNeoSetInfo.PROXY.DEFAULT_PROXY
            Else
                ' There is no Case Else. An unrecognized non-empty mode, such as "Manual" or an
                ' empty element, leaves NeoInfo.ProxyMode at whatever value it held before this
                ' call.
                Select Case ProxyMode.ToUpper
                    Case "DEFAULTPROXY"
                        Me.NeoInfo.ProxyMode = clsNeoSetInfo.PROXY.DEFAULT_PROXY
                    Case "PROXYSETTING"
                        Me.NeoInfo.ProxyMode = clsNeoSetInfo.PROXY.USE_PROXY
                    Case "NONE"
                        Me.NeoInfo.ProxyMode = clsNeoSetInfo.PROXY.NONE_PROXY
                End Select
            End If
            'Proxy設定詳細値
            Me.xmlNode2NeoInfo(ProxyType, xml_ProxyServer, Me.NeoInfo.ProxyServer)
            ' Server, user and password are taken regardless of the mode just read, matching how
            ' the writer always emits them.
            Me.xmlNode2NeoInfo(ProxyType, xml_ProxyUser, Me.NeoInfo.ProxyUser)
            Me.xmlNode2NeoInfo(ProxyType, xml_ProxyPassword, Me.NeoInfo.ProxyPass)
            '後処理
            ProxyType = Nothing
            'JXClientType直下の<SSLCertificationType>内の<IsSSLCertification>の値を取得
            Dim SSLCertType As XmlNode = JxCclient.SelectSingleNode(xml_SSLCertificationType)
            Dim IsUsedSSL As String
            ' Same pattern as the basic-auth flag. A missing element gives False, and a missing
            ' SSLCertificationType block throws inside this call.
            Me.xmlNode2NeoInfo(SSLCertType, xml_IsSSLCertification, IsUsedSSL)
            ''以下SSL有効無効の判定処理
            If IsNothing(IsUsedSSL) = True Then
                Me.NeoInfo.SSLCertUsed = False
            Else
                ' Only the text "true" in any case enables SSL certification; every other value
                ' disables it.
                Select Case IsUsedSSL.ToUpper
                    Case "TRUE"
                        Me.NeoInfo.SSLCertUsed = True
                    Case Else
                        Me.NeoInfo.SSLCertUsed = False
                End Select
            End If
            ''SSL設定の取得
            Me.xmlNode2NeoInfo(SSLCertType, xml_SSLCertificationFileName, Me.NeoInfo.SSLCertFilePath)
            ' The certificate file path and password are read even when SSL is off, so they
            ' survive a read/write cycle.
            Me.xmlNode2NeoInfo(SSLCertType, xml_SSLCertificationPassword, Me.NeoInfo.SSLCertPass)
            '後処理
            SSLCertType = Nothing
            'xml下処理
            JxCclient = Nothing

            ''一般ユーザなら以下の処理は割愛
            Select Case Mid(Me.NeoInfo.User, 1, 13)
                ' Only the first 13 characters of NeoInfo.User are compared. When they equal
                ' either listed code, the method returns before the FileType section, leaving the
                ' send and receive definitions untouched. For example, a User of
                ' "0000000000002ABC" gives "0000000000002" and returns here. This method never
                ' reads User from the file, so NeoInfo.User must be set beforehand.
                Case "0000000000001", "0000000000002"
                    Return 0
            End Select

            '' 以下参照権限ユーザのみで実行 
            ''<FileType>処理
            Dim sendList As XmlNodeList = myDcc.SelectNodes("Config/FileType/JXCFileTypeSend")
            ' Both lists are taken by literal path. JXCFileTypeBoxReceive entries are not
            ' selected, so they have no counterpart in NeoInfo.
            Dim RecevList As XmlNodeList = myDcc.SelectNodes("Config/FileType/JXCFileTypeReceive")
            Dim xmlSend As XmlNode
            Dim xmlRecev As XmlNode

            ' An empty list skips the loop; nothing is removed from NeoInfo's existing send
            ' definitions here.
            If sendList.Count <> 0 Then
                For Each xmlSend In sendList
                    ' A fresh definition per entry keeps a missing child element from inheriting
                    ' the previous entry's value. Any missing child leaves that field at the value
                    ' New gives it.
                    Dim SendDefine As New clsNeoSetInfo.SEND_DEFINE
                    ' The data ID comes from the File element, which makeFileTypeElement fills
                    ' with the ID used to look up the definition, so IDs round-trip unchanged.
                    Me.xmlNode2NeoInfo(xmlSend, "File", SendDefine.SendDataID)
                    Me.xmlNode2NeoInfo(xmlSend, xml_FormatType, SendDefine.FormatType)
                    Me.xmlNode2NeoInfo(xmlSend, xml_DocumentType, SendDefine.DocumentType)
                    Me.xmlNode2NeoInfo(xmlSend, xml_DataFileName, SendDefine.DataFileName)
                    Me.xmlNode2NeoInfo(xmlSend, xml_CompressType, SendDefine.CompressType)
                    Me.xmlNode2NeoInfo(xmlSend, xml_Comment, SendDefine.BMSversion)
                    ' Each entry is handed to setSendDefine in file order; how duplicate IDs are
                    ' handled is left to NeoInfo.
                    Me.NeoInfo.setSendDefine(SendDefine)
                    xmlSend = Nothing
                Next
            End If
            sendList = Nothing
            If RecevList.Count <> 0 Then
                For Each xmlRecev In RecevList
                    Dim RecevDefine As New clsNeoSetInfo.RECEIVE_DEFINE
                    ' Receive entries are read like send entries, minus CompressType, which
                    ' receive entries do not carry. The fixed flags written by makeFileTypeElement
                    ' are ignored.
                    Me.xmlNode2NeoInfo(xmlRecev, "File", RecevDefine.RecvDataID)
                    Me.xmlNode2NeoInfo(xmlRecev, xml_FormatType, RecevDefine.FormatType)
                    Me.xmlNode2NeoInfo(xmlRecev, xml_DocumentType, RecevDefine.DocumentType)
                    Me.xmlNode2NeoInfo(xmlRecev, xml_DataFileName, RecevDefine.DataFileName)
                    Me.xmlNode2NeoInfo(xmlRecev, xml_Comment, RecevDefine.BMSversion)
                    Me.NeoInfo.setReceiveDefine(RecevDefine)
                Next
            End If
            myDcc = Nothing
            ' Reached only for users whose code is not one of the two listed above; both exits
            ' return 0.
            Return 0
        Catch ex As System.Exception
            Throw ex

        End Try

    End Function
#End Region

#Region "xml情報取得処理"

#Region "XMLNode単体から情報を取得するメソッド"
    ''' <summary>
    ''' 指定したxmlNodeから指定した階層の値を取得する
    ''' </summary>
    ''' <param name="Xnode">取得対象のxmlNode</param>
    ''' <param name="strXpath">Xnodeから取得したい要素のパス</param>
    ''' <param name="setObj">取得した値を格納</param>
    ''' <returns>0:成功 1:失敗</returns>
    Private Function xmlNode2NeoInfo(ByVal Xnode As XmlNode, ByVal strXpath As String, ByRef setObj As Object) As Integer
        ' Shared lookup for all reads. It finds the child named by strXpath and copies its text
        ' into setObj, and it leaves setObj untouched when there is no such child. Callers rely on
        ' that to keep default or earlier values and to detect missing elements as Nothing.
        Try
            Dim newNode As XmlNode
            ' A bare name such as "HostURL" selects the first child element with that name; a path
            ' with slashes would walk deeper. Xnode must not be Nothing, or this line throws
            ' NullReferenceException.
            newNode = Xnode.SelectSingleNode(strXpath)
            If IsNothing(newNode) Then
            Else
                ' InnerText gives the concatenated text of the element. For the leaf elements
                ' written by this class, that is its value, or "" for an empty element.
                setObj = newNode.InnerText
            End If
            ' Always 0. A missing element is not reported, so callers that need to know check
            ' whether their target is still Nothing.
            Return 0
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#End Region

#Region "生成関連"
    ''------------------------------------------------------------""
    ''Node生成関連
    ''------------------------------------------------------------""
#Region "ベースの新規Node生成"
    ''' <summary>
    ''' 新規Node生成(Element)
    ''' </summary>
    ''' <param name="xmlDoc">対象xml ドキュメント</param>
    ''' <param name="strName">Node(タグ)名</param>
    ''' <param name="NameSpc">ネームスペース ※ない場合は空文字を登録せよ</param>
    ''' <returns>生成したNodeを返却</returns>
    Private Function getNewElementNode(ByRef xmlDoc As XmlDocument, ByVal strName As String, Optional ByVal NameSpc As String = "") As XmlNode
        Try
            ' With an empty namespace argument the element is in no namespace. It belongs to
            ' xmlDoc, so it can be appended to that document's nodes, and it appears in the output
            ' only after it is appended.
            Return xmlDoc.CreateNode(XmlNodeType.Element, strName, NameSpc)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>Text新規Node生成</summary>
    '''<param name="xmlDoc">対象 xml ドキュメント</param> 
    '''<param name="strName">Node(タグ)名</param> 
    ''' <remarks>ドキュメントにNodeを追加する場合は、追加するオブジェクトのメソッドを呼ぶ
    ''' element要素が必要ならgetNewElementNodeを使用してAppendすること</remarks>
    Private Function getNewTextNode(ByRef xmlDoc As XmlDocument, ByVal strName As String) As XmlNode
        Try
            ' Only the node type matters for the content. The text is assigned afterwards through
            ' Value by getNewTextNodeWithValue.
            Return xmlDoc.CreateNode(XmlNodeType.Text, strName, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>値付Text新規Node生成</summary>
    '''<param name="xmlDoc">対象 xml ドキュメント</param> 
    '''<param name="strName">Node(タグ)名</param> 
    '''<param name="strValue">値</param> 
    Private Function getNewTextNodeWithValue(ByRef xmlDoc As XmlDocument, ByVal strName As String, ByVal strValue As String) As XmlNode
        Try
            Dim xndResult As XmlNode
            xndResult = Me.getNewTextNode(xmlDoc, strName)
            ' The value is stored as raw text; characters such as "<" or "&" are escaped when the
            ' document is saved, so passwords and paths with those characters survive a round
            ' trip.
            xndResult.Value = strValue
            Return xndResult
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>値付Text+Element要素新規Node生成</summary>
    '''<param name="xmlDoc">対象 xml ドキュメント</param> 
    '''<param name="strName">追加するタグ(Element)名</param> 
    '''<param name="strValue">値</param> 
    Private Function getNewTextElementNode(ByRef xmlDoc As XmlDocument, ByVal strName As String, ByVal strValue As String) As XmlNode
        Try
            Dim xndResult As XmlNode
            xndResult = Me.getNewElementNode(xmlDoc, strName)
            ' VB string comparison treats Nothing as equal to "", so both give an element with no
            ' text child, saved as an empty element such as <Name />. Numbers passed by callers
            ' arrive converted: 30 becomes "30", and 0 becomes "0", which is not empty, so it gets
            ' a text node.
            If strValue <> String.Empty Then
                xndResult.AppendChild(Me.getNewTextNodeWithValue(xmlDoc, strName, strValue))
            End If
            ' The element is returned unattached; the caller decides where it goes in the tree.
            Return xndResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#End Region

End Class
