' Builds a PRIVANOLiteData import document from the settings in PrivanoImpInfo, reads connection
' settings back out of a loaded export document, and rewrites a one-line CSV of user settings. The
' constructor creates ImpXmlDoc and an unattached root element. makeImpXmlforQUATEREN then
' assembles that root from the set*Node builders, which get their names from the make*Name
' helpers, and returns the finished document. On the export side, getExpXmlDoc must run first;
' until then checkUserNoRec, getPrivanoAllRecInfo and getPrivanoRecInfo return False, Nothing or
' an empty structure. The readers recover the user number and data ID from fixed character offsets
' in names built by the make*Name helpers, so the builders and parsers must keep the same layout.
Imports XmlClass = System.Xml

''' <summary>
''' Generated definition names follow a fixed layout: "IT", a three-letter kind, the user number,
''' "_", then the data ID. The parsers read the user number at offset 5 and the data ID at offset 9,
''' so user numbers and data IDs are expected to be three characters long.
''' </summary>
Public Class clsPrivanoImpExpXmlCtl

    ''' <summary>
    ''' Holds one user's connection settings and that user's list of data items.
    ''' makeImpXmlforQUATEREN reads it from PrivanoImpInfo. getPrivanoAllRecInfo and
    ''' getPrivanoRecInfo fill it from an export document.
    ''' </summary>
    Structure PRIVANO_REC_INFO
        Dim UserNo As String
        Dim URL As String
        Dim UserURI As String
        Dim UserSpec As String
        Dim SelfURI As String
        Dim SelfSpec As String
        Dim httpUser As String
        Dim httpPass As String
        Dim ProxyURL As String
        ''' <summary>
        ''' Written as the proxyServer element through CStr, so 1 becomes "1". makeUserInfoCSV
        ''' receives the same kind of flag as ProxyInfo and treats 0 as "no proxy".
        ''' </summary>
        Dim ProxyUsed As Integer
        Dim ProxyUser As String
        Dim ProxyPass As String
        Dim CommProgramPath As String

        ''' <summary>
        ''' makeImpXmlforQUATEREN loops over this array with For Each, so it must be an array, even
        ''' an empty one, before that call. getPrivanoRecInfo fills it starting at index 1 and
        ''' leaves index 0 empty.
        ''' </summary>
        Dim FILE_INFO() As PRIVANO_DATA_INFO
    End Structure

    ''' <summary>
    ''' Describes one data item. makeImpXmlforQUATEREN reads DataID, SndRcv, SchemaVer,
    ''' DocumentFormat, DocumentType and AnyMapPath from it.
    ''' </summary>
    Structure PRIVANO_DATA_INFO
        Dim DataID As String
        ''' <summary>
        ''' A value of 1 selects the send flow and send mode; any other value, 0 included, is
        ''' treated as receive.
        ''' </summary>
        Dim SndRcv As Integer
        Dim DataName As String
        ''' <summary>
        ''' The exact string "0.0" means no format conversion. Any other value must parse as a
        ''' decimal, for example "1.2", because makeLiteAplName passes it to CDec.
        ''' </summary>
        Dim SchemaVer As String
        Dim outFilePath As String
        Dim DocumentFormat As String
        Dim DocumentType As String
        Dim compress As String
        ''' <summary>
        ''' Becomes the mappingFileName of the LiteAPInfo task. It is used only when SchemaVer is
        ''' not "0.0".
        ''' </summary>
        Dim AnyMapPath As String
        Dim ReturnCodeDataID As String
    End Structure

    ''' <summary>
    ''' Used twice: as the value of the xmlns:xsi declaration on the root, and as the namespace of
    ''' the noNamespaceSchemaLocation attribute. Sharing the value makes that attribute serialize
    ''' with the declared xsi prefix.
    ''' </summary>
    Private Const Root_xmlns As String = "http://www.w3.org/2001/XMLSchema-instance"
    ''' <summary>
    ''' Template for the schema location. setNewImpXmlDoc copies it into RootXsi with the port
    ''' substituted, and the constant itself is never written.
    ''' </summary>
    Private Const c_Root_Xsi As String = "http://localhost:8080/acmslite/PRIVANOLiteDataSchema.xsd"

    Private RootXsi As String
    Private Const Root_PRIVANOLiteData As String = "PRIVANOLiteData"

    ''' <summary>
    ''' In the L-prefixed constants the digit gives the element's depth below the PRIVANOLiteData
    ''' root; BusinessData, for example, is depth 1. Nested Flowbox elements go deeper than their L5
    ''' prefix suggests.
    ''' </summary>
    Private Const L1_BusinessData As String = "BusinessData"
    Private Const L2_BusinessSection As String = "BusinessSection"

    Private Const L3B_BusinessInfo As String = "BusinessInfo"
    Private Const L4BI_businessID As String = "businessID"
    Private Const L4BI_businessName As String = "businessName"
    Private Const L4BI_businessStartCondition As String = "businessStartCondition"
    Private Const L4BI_businessInput As String = "businessInput"

    Private Const L3B_BusinessFlow As String = "BusinessFlow"
    Private Const L4BF_FlowBox As String = "Flowbox"
    Private Const L5BF_DefinitionName As String = "DefinitionName"
    Private Const L5BF_DefinitionType As String = "DefinitionType"
    Private Const L5BF_OutputFilePath As String = "OutputFilePath"
    Private Const L5BF_ReasonType As String = "ReasonType"
    Private Const L5BF_takeoverCondition As String = "takeoverCondition"
    Private Const L5BF_tailTaskName As String = "tailTaskName"
    Private Const L5BF_Flowbox As String = "Flowbox"

    Private Const L2_DefinitionSection As String = "DefinitionSection"

    Private Const L3D_BusinessTask As String = "BusinessTask"

    Private Const L4DB_ComInfo As String = "ComInfo"
    Private Const L5DBC_protocolID As String = "protocolID"

    Private Const L5DBC_ComUserCommon As String = "ComUserCommon"
    Private Const L6DBCU_userID As String = "userID"
    Private Const L6DBCU_retryInterval As String = "retryInterval"
    Private Const L6DBCU_retryCount As String = "retryCount"

    Private Const L5DBC_ComFileCommon As String = "ComFileCommon"
    Private Const L6DBCF_DefinitnioName As String = "DefinitionName"
    Private Const L6DBCF_sndRcvMode As String = "sndRcvMode"

    Private Const L5DBC_ComJXClient As String = "ComJXClient"

    Private Const L6DBCJX_ComJXClientUser As String = "ComJXClientUser"
    Private Const L7DBCJXU_uriCallInfo As String = "uriCallInfo"
    Private Const L7DBCJXU_httpUser As String = "httpUser"
    Private Const L7DBCJXU_httpPassword As String = "httpPassword"
    Private Const L7DBCJXU_proxyCallInfo As String = "proxyCallInfo"
    Private Const L7DBCJXU_proxyServer As String = "proxyServer"
    Private Const L7DBCJXU_proxyUser As String = "proxyUser"
    Private Const L7DBCJXU_proxyPassword As String = "proxyPassword"
    Private Const L7DBCJXU_userURI As String = "userURI"
    Private Const L7DBCJXU_userSpecification As String = "userSpecification"
    Private Const L7DBCJXU_selfURI As String = "selfURI"
    Private Const L7DBCJXU_selfSpecification As String = "selfSpecification"

    Private Const L6DBCJX_ComJXClientFile As String = "ComJXClientFile"
    Private Const L7DBCJXF_documentFormat As String = "documentFormat"
    Private Const L7DBCJXF_documentType As String = "documentType"
    Private Const L7DBCJXF_compressionType As String = "compressionType"

    Private Const L4DB_LiteAPInfo As String = "LiteAPInfo"
    Private Const L5DBL_DefinitionName As String = "DefinitionName"
    Private Const L5DBL_Taskbox As String = "Taskbox"

    Private Const L6DBLT_taskType As String = "taskType"
    Private Const L6DBLT_TaskFormatConversion As String = "TaskFormatConversion"
    Private Const L7DBLTT_mappingFileName As String = "mappingFileName"
    Private Const L7DBLTT_commandParam As String = "commandParam"
    Private Const L6DBLT_takeoverCondition As String = "takeoverCondition"
    Private Const L6DBLT_tailTaskName As String = "tailTaskName"
    Private Const L6DBLT_Taskbox As String = "Taskbox"

    Private Const L4DB_UserAPInfo As String = "UserAPInfo"
    Private Const L5DBU_definitionName As String = "DefinitionName"
    Private Const L5DBU_commandLine As String = "commandLine"
    Private Const L5DBU_commandParam As String = "commandParam"
    Private Const L5DBU_userAplType As String = "userAplType"
    Private Const L5DBU_userAplOutput As String = "userAplOutput"

    Private Const Xp As String = "/"

    ''' <summary>
    ''' Written as the protocolID of every ComInfo element.
    ''' </summary>
    Private Const ME_PROTOCOL_ID As String = "JXC"

    ''' <summary>
    ''' ME_SND and ME_RCV serve two purposes: they are the sndRcvMode value in ComFileCommon and the
    ''' DefinitionType of communication boxes in the business flows.
    ''' </summary>
    Private Const ME_SND As String = "送信"
    Private Const ME_RCV As String = "受信"
    Private Const ME_TakeoverCondition As String = "0"
    Private Const ME_TASK_TYPE As String = "フォーマット変換"
    ''' <summary>
    ''' These two values become the DefinitionType of conversion and user-application flow boxes.
    ''' </summary>
    Private Const ME_LITEAPL As String = "Liteアプリ"
    Private Const ME_USERAPL As String = "ユーザーアプリ"
    ''' <summary>
    ''' These two values are the ReasonType of a flow box. They select whether a box runs after its
    ''' parent succeeded or after it failed.
    ''' </summary>
    Private Const ME_PROC_OK As String = "正常"
    Private Const ME_PROC_NG As String = "異常"
    Private Const ME_USER_APL_TYPE As String = "1"
    Private Const ME_USER_APL_PARAM3 As String = "%data_file%"

    Private Const ME_NAME_IT As String = "IT"

    Private Const ME_NAME_USR As String = "USR"
    Private Const ME_NAME_COM As String = "Com"
    Private Const ME_NAME_GYM As String = "Gym"
    Private Const ME_NAME_ANY As String = "Any"

    Private Const ME_NAME_OK As String = "Uok"
    Private Const ME_NAME_NG As String = "Ung"
    Private Const ME_NAME_ANY_NG As String = "Ang"
    Private Const ME_NAME_ As String = "_"
    Private Const ME_BusinessName As String = "quateRen_Business_"
    Private Const ME_businessStartCondition As String = "0"
    Private Const ME_businessInput As String = "c:\Tmp"

    Private Const BMS_DOCUMENT_FORMAT As String = "SecondGenEDI"

    ''' <summary>
    ''' Only setNewImpXmlDoc reads this, at construction. The one-argument constructor replaces the
    ''' default before that happens.
    ''' </summary>
    Public strPrivanoLitePort As String = "8080"
    ''' <summary>
    ''' The root element is attached to this document only at the end of makeImpXmlforQUATEREN.
    ''' </summary>
    Public ImpXmlDoc As XmlClass.XmlDocument
    ''' <summary>
    ''' Built by setNewImpXmlDoc with its namespace and version attributes. makeImpXmlforQUATEREN
    ''' appends every BusinessData block to it before attaching it to ImpXmlDoc.
    ''' </summary>
    Dim PrivanoRootElement As XmlClass.XmlNode
    Public ExpXmlDoc As XmlClass.XmlDocument

    ''' <summary>
    ''' This is the input to makeImpXmlforQUATEREN and must be filled before that call.
    ''' </summary>
    Public PrivanoImpInfo As PRIVANO_REC_INFO
    Public PrivanoExpInfo() As PRIVANO_REC_INFO

    ''' <summary>
    ''' Keeps the default port and prepares ImpXmlDoc and the root element for
    ''' makeImpXmlforQUATEREN.
    ''' </summary>
    Public Sub New()

        setNewImpXmlDoc()
    End Sub

    Public Sub New(ByVal paraPrivanoLitePortNo As String)
        ' In VB a Nothing string compares equal to String.Empty, so both Nothing and "" keep the
        ' default "8080".
        If paraPrivanoLitePortNo <> String.Empty Then
            strPrivanoLitePort = paraPrivanoLitePortNo
        End If

        setNewImpXmlDoc()
    End Sub


    Private Sub setNewImpXmlDoc()
        Try
            ' Every "8080" in the schema URL is replaced with the configured port. This step runs
            ' only at construction, so changing strPrivanoLitePort later does not update RootXsi.
            RootXsi = c_Root_Xsi.Replace("8080", strPrivanoLitePort)

            ImpXmlDoc = New XmlClass.XmlDocument
            ' The declaration is the document's first child. The root element is appended later,
            ' after it.
            Dim xmlDcl As XmlClass.XmlDeclaration = ImpXmlDoc.CreateXmlDeclaration("1.0", "UTF-8", "")
            ImpXmlDoc.AppendChild(xmlDcl)
            PrivanoRootElement = ImpXmlDoc.CreateNode(XmlClass.XmlNodeType.Element, Root_PRIVANOLiteData, "")
            ' Creating the attribute in the reserved xmlns namespace makes it a namespace
            ' declaration, xmlns:xsi, rather than an ordinary attribute.
            Dim xVal As XmlClass.XmlAttribute = ImpXmlDoc.CreateAttribute("xmlns", "xsi", "http://www.w3.org/2000/xmlns/")
            xVal.Value = Root_xmlns
            PrivanoRootElement.Attributes.Append(xVal)
            xVal = ImpXmlDoc.CreateAttribute("Version")
            xVal.Value = "1.0"
            PrivanoRootElement.Attributes.Append(xVal)
            ' Placing this attribute in the Root_xmlns namespace makes it serialize as
            ' xsi:noNamespaceSchemaLocation, bound by the declaration above.
            xVal = ImpXmlDoc.CreateAttribute("xsi", "noNamespaceSchemaLocation", Root_xmlns)
            xVal.Value = RootXsi
            PrivanoRootElement.Attributes.Append(xVal)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub getExpXmlDoc(ByVal strFilePath As String)
        Try
            ExpXmlDoc = New XmlClass.XmlDocument
            ' With no resolver, Load does not fetch external resources, such as DTDs, that the
            ' file refers to.
            ExpXmlDoc.XmlResolver = Nothing
            ' The new document is assigned before Load runs. If Load throws, ExpXmlDoc is left as
            ' an empty document rather than Nothing, and the readers then find no nodes.
            ExpXmlDoc.Load(strFilePath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Every node is created from ImpXmlDoc so it can be inserted into that document. The empty
    ''' namespace URI keeps elements in no namespace, as noNamespaceSchemaLocation expects.
    ''' </summary>
    Private Function getNewElementNode(ByVal strName As String) As XmlClass.XmlNode
        Try
            Return ImpXmlDoc.CreateNode(XmlClass.XmlNodeType.Element, strName, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getNewTextNode(ByVal strName As String) As XmlClass.XmlNode
        Try
            ' For a text node the name argument does not become part of the node.
            ' getNewTextNodeWithValue sets the content afterward.
            Return ImpXmlDoc.CreateNode(XmlClass.XmlNodeType.Text, strName, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getNewTextNodeWithValue(ByVal strName As String, ByVal strValue As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewTextNode(strName)
            retNode.Value = strValue
            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Produces an element that holds its value as a single text child. Both the export readers and
    ''' checkUserNoRec read that child through FirstChild.Value.
    ''' </summary>
    Private Function getNewTextElementNode(ByVal strName As String, ByVal strValue As String) As XmlClass.XmlNode
        Try
            Dim retElementNode As XmlClass.XmlNode = getNewElementNode(strName)


            ' An empty value, or Nothing, which VB compares as equal to empty, gives an element
            ' with no children. It serializes as an empty element, which is why the readers check
            ' HasChildNodes.
            If strValue = String.Empty Then
            Else
                retElementNode.AppendChild(getNewTextNodeWithValue(strName, strValue))
            End If

            Return retElementNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' With UserNo "123" and DataID "045", businessID becomes "ITGym123_045" and businessName is
    ''' ME_BusinessName followed by "045". The start condition and input folder are fixed constants.
    ''' </summary>
    Private Function setBusinessInfoNode(ByVal strUserNo As String, ByVal strDataID As String) As XmlClass.XmlElement
        Try
            Dim retElement As XmlClass.XmlNode = getNewElementNode(L3B_BusinessInfo)
            Dim BusiID As XmlClass.XmlNode = getNewTextElementNode(L4BI_businessID, makeBusinessName(strUserNo, strDataID))
            Dim BusiName As XmlClass.XmlNode = getNewTextElementNode(L4BI_businessName, ME_BusinessName & strDataID)
            Dim BusiStartCond As XmlClass.XmlNode = getNewTextElementNode(L4BI_businessStartCondition, ME_businessStartCondition)
            Dim BusiInput As XmlClass.XmlNode = getNewTextElementNode(L4BI_businessInput, ME_businessInput)

            retElement.AppendChild(BusiID)
            retElement.AppendChild(BusiName)
            retElement.AppendChild(BusiStartCond)
            retElement.AppendChild(BusiInput)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds one Flowbox element with six value children in a fixed order; an empty argument
    ''' yields an empty element. Callers append nested Flowbox elements after these six, so a child
    ''' box appears inside the box it follows. The DefinitionName element uses
    ''' L6DBCF_DefinitnioName, which has the same text as L5BF_DefinitionName.
    ''' </summary>
    Private Function setBusinessFlowBoxNode(ByVal strName As String, _
                                            ByVal strType As String, _
                                            ByVal strOutPath As String, _
                                            ByVal strReasonType As String, _
                                            ByVal strTakeover As String, _
                                            ByVal strTailTaskame As String) As XmlClass.XmlElement
        Try
            Dim retElement As XmlClass.XmlNode = getNewElementNode(L4BF_FlowBox)
            Dim DefinitionName As XmlClass.XmlNode = getNewTextElementNode(L6DBCF_DefinitnioName, strName)
            Dim DefinitionType As XmlClass.XmlNode = getNewTextElementNode(L5BF_DefinitionType, strType)
            Dim OutputFilePath As XmlClass.XmlNode = getNewTextElementNode(L5BF_OutputFilePath, strOutPath)
            Dim ReasonType As XmlClass.XmlNode = getNewTextElementNode(L5BF_ReasonType, strReasonType)
            Dim takeoverCondition As XmlClass.XmlNode = getNewTextElementNode(L5BF_takeoverCondition, strTakeover)
            Dim tailTaskName As XmlClass.XmlNode = getNewTextElementNode(L5BF_tailTaskName, strTailTaskame)

            retElement.AppendChild(DefinitionName)
            retElement.AppendChild(DefinitionType)
            retElement.AppendChild(OutputFilePath)
            retElement.AppendChild(ReasonType)
            retElement.AppendChild(takeoverCondition)
            retElement.AppendChild(tailTaskName)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' For UserNo "123", userID is "ITUSR123_Com". Retry interval and retry count are always
    ''' written as "0".
    ''' </summary>
    Private Function setComUserCommonNode(ByVal strUserNo As String) As XmlClass.XmlElement
        Try

            Dim retElement As XmlClass.XmlNode = getNewElementNode(L5DBC_ComUserCommon)
            Dim userID As XmlClass.XmlNode = getNewTextElementNode(L6DBCU_userID, makeComUserName(strUserNo))
            Dim retryInterval As XmlClass.XmlNode = getNewTextElementNode(L6DBCU_retryInterval, "0")
            Dim retryCount As XmlClass.XmlNode = getNewTextElementNode(L6DBCU_retryCount, "0")

            retElement.AppendChild(userID)
            retElement.AppendChild(retryInterval)
            retElement.AppendChild(retryCount)

            Return CType(retElement, XmlClass.XmlElement)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' For UserNo "123" and DataID "045", DefinitionName is "ITCom123_045". The readers later parse
    ''' the user number and data ID back out of this name.
    ''' </summary>
    Private Function setComFileCommonNode(ByVal strUserNo As String, ByVal strDataID As String, ByVal intSndRcv As Integer) As XmlClass.XmlElement
        Try
            Dim retElement As XmlClass.XmlNode = getNewElementNode(L5DBC_ComFileCommon)
            Dim definitionName As XmlClass.XmlNode = getNewTextElementNode(L6DBCF_DefinitnioName, makeComFileName(strUserNo, strDataID))
            Dim sndRcvMode As XmlClass.XmlNode
            If intSndRcv = 1 Then
                sndRcvMode = getNewTextElementNode(L6DBCF_sndRcvMode, ME_SND)
            Else
                sndRcvMode = getNewTextElementNode(L6DBCF_sndRcvMode, ME_RCV)
            End If

            retElement.AppendChild(definitionName)
            retElement.AppendChild(sndRcvMode)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The child element names and their order here are the ones getPrivanoAllRecInfo and
    ''' getPrivanoRecInfo match by name when they read settings back. Empty arguments produce empty
    ''' elements.
    ''' </summary>
    Private Function setComJXClientUserNode(ByVal uriCallInfo As String, _
                                            ByVal httpUser As String, _
                                            ByVal httpPassword As String, _
                                            ByVal proxyCallInfo As String, _
                                            ByVal proxyServer As Integer, _
                                            ByVal proxyUser As String, _
                                            ByVal proxyPassword As String, _
                                            ByVal userURI As String, _
                                            ByVal userSpeci As String, _
                                            ByVal selfURI As String, _
                                            ByVal selfSpeci As String) As XmlClass.XmlNode
        Try

            Dim retElement As XmlClass.XmlNode = getNewElementNode(L6DBCJX_ComJXClientUser)
            Dim uriCallInfoNode As XmlClass.XmlNode = getNewTextElementNode(L7DBCJXU_uriCallInfo, uriCallInfo)
            ' A copy of the fresh, unattached node is appended and the original is dropped. The
            ' remaining fields repeat the same pattern.
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_httpUser, httpUser)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_httpPassword, httpPassword)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_proxyCallInfo, proxyCallInfo)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            ' The integer is always converted to text, for example 0 to "0", so this element is
            ' never empty.
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_proxyServer, CStr(proxyServer))
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_proxyUser, proxyUser)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_proxyPassword, proxyPassword)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_userURI, userURI)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_userSpecification, userSpeci)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_selfURI, selfURI)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing
            uriCallInfoNode = getNewTextElementNode(L7DBCJXU_selfSpecification, selfSpeci)
            retElement.AppendChild(uriCallInfoNode.Clone())
            uriCallInfoNode = Nothing

            Return retElement


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function setComJXClientFileNode(ByVal strDocFormat As String, _
                                            ByVal strDocType As String, _
                                            Optional ByVal strCompress As String = "") As XmlClass.XmlElement
        Try
            Dim retElement As XmlClass.XmlNode = getNewElementNode(L6DBCJX_ComJXClientFile)
            Dim documentFormat As XmlClass.XmlNode = getNewTextElementNode(L7DBCJXF_documentFormat, strDocFormat)
            Dim documentType As XmlClass.XmlNode = getNewTextElementNode(L7DBCJXF_documentType, strDocType)

            Dim compressionType As XmlClass.XmlNode
            ' With no compression value the element is written empty. makeImpXmlforQUATEREN never
            ' passes a value, so its output always has an empty compressionType.
            If strCompress = String.Empty Then
                compressionType = getNewElementNode(L7DBCJXF_compressionType)
            Else
                compressionType = getNewTextElementNode(L7DBCJXF_compressionType, strCompress)
            End If


            retElement.AppendChild(documentFormat)
            retElement.AppendChild(documentType)
            retElement.AppendChild(compressionType)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Assembles ComInfo as protocolID, ComUserCommon, ComFileCommon, then ComJXClient holding the
    ''' user and file nodes. AppendChild moves a node out of any current parent, so the passed-in
    ''' nodes end up owned by the returned ComInfo.
    ''' </summary>
    Private Function setComInfoNode(ByVal UcomNode As XmlClass.XmlNode, _
                                    ByVal FcomNode As XmlClass.XmlNode, _
                                    ByVal JXCUserNode As XmlClass.XmlNode, _
                                    ByVal JXCFileNode As XmlClass.XmlNode) As XmlClass.XmlNode
        Try

            Dim retElement As XmlClass.XmlNode = getNewElementNode(L4DB_ComInfo)
            Dim protocolID As XmlClass.XmlNode = getNewTextElementNode(L5DBC_protocolID, ME_PROTOCOL_ID)

            retElement.AppendChild(protocolID)
            retElement.AppendChild(UcomNode)
            retElement.AppendChild(FcomNode)

            Dim JXCNode As XmlClass.XmlNode = getNewElementNode(L5DBC_ComJXClient)
            JXCNode.AppendChild(JXCUserNode)
            JXCNode.AppendChild(JXCFileNode)
            retElement.AppendChild(JXCNode)

            Return retElement
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' For UserNo "123", DataID "045" and version "1.2", both DefinitionName and tailTaskName are
    ''' "ITAny123_045012". The conversion task always carries taskType ME_TASK_TYPE, the given
    ''' mapping file path, an empty commandParam and takeoverCondition "0".
    ''' </summary>
    Private Function setLiteAPInfoNode(ByVal strUserNo As String, _
                                       ByVal strDataID As String, _
                                       ByVal strScemaVersion As String, _
                                       ByVal strMapFilePath As String) As XmlClass.XmlElement
        Try

            Dim retElement As XmlClass.XmlNode = getNewElementNode(L4DB_LiteAPInfo)
            Dim definitionName As XmlClass.XmlNode = getNewTextElementNode(L6DBCF_DefinitnioName, makeLiteAplName(strUserNo, strDataID, strScemaVersion))

            Dim TaskBox As XmlClass.XmlNode = getNewElementNode(L5DBL_Taskbox)
            Dim taskType As XmlClass.XmlNode = getNewTextElementNode(L6DBLT_taskType, ME_TASK_TYPE)
            Dim TaskFormatConv As XmlClass.XmlNode = getNewElementNode(L6DBLT_TaskFormatConversion)
            Dim mapFileNmae As XmlClass.XmlNode = getNewTextElementNode(L7DBLTT_mappingFileName, strMapFilePath)
            TaskFormatConv.AppendChild(mapFileNmae)
            Dim commandParam As XmlClass.XmlNode = getNewElementNode(L7DBLTT_commandParam)
            TaskFormatConv.AppendChild(commandParam)
            Dim takeoverCondition As XmlClass.XmlNode = getNewTextElementNode(L5BF_takeoverCondition, ME_TakeoverCondition)
            Dim tailTaskName As XmlClass.XmlNode = getNewTextElementNode(L5BF_tailTaskName, makeLiteAplName(strUserNo, strDataID, strScemaVersion))
            TaskBox.AppendChild(taskType)
            TaskBox.AppendChild(TaskFormatConv)
            TaskBox.AppendChild(takeoverCondition)
            TaskBox.AppendChild(tailTaskName)

            retElement.AppendChild(definitionName)
            retElement.AppendChild(TaskBox)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The intKbn value chooses the definition name. With UserNo "123" and DataID "045", 0 gives
    ''' "ITUok123_045", 1 gives "ITUng123_045" and 2 gives "ITAng123_045". Any other value leaves
    ''' strAplType unset, so DefinitionName is written empty. userAplType is always
    ''' ME_USER_APL_TYPE.
    ''' </summary>
    Private Function setUserAPInfoNode(ByVal strUserNo As String, _
                                       ByVal strDataID As String, _
                                       ByVal strCmdLine As String, _
                                       ByVal strParam As String, _
                                       ByVal strOutPath As String, _
                                       ByVal intKbn As Integer) As XmlClass.XmlElement

        Dim strAplType As String
        Try
            Select Case intKbn
                Case 0
                    strAplType = makeUserAplName(strUserNo, strDataID, 0, 0)
                Case 1
                    strAplType = makeUserAplName(strUserNo, strDataID, 1, 0)
                Case 2
                    strAplType = makeUserAplName(strUserNo, strDataID, 1, 1)
            End Select

            Dim retElement As XmlClass.XmlNode = getNewElementNode(L4DB_UserAPInfo)
            Dim definitionName As XmlClass.XmlNode = getNewTextElementNode(L6DBCF_DefinitnioName, strAplType)
            Dim commandLine As XmlClass.XmlNode = getNewTextElementNode(L5DBU_commandLine, strCmdLine)
            Dim commandParam As XmlClass.XmlNode = getNewTextElementNode(L5DBU_commandParam, strParam)
            Dim userAplType As XmlClass.XmlNode = getNewTextElementNode(L5DBU_userAplType, ME_USER_APL_TYPE)
            Dim userAplOutput As XmlClass.XmlNode = getNewTextElementNode(L5DBU_userAplOutput, strOutPath)

            retElement.AppendChild(definitionName)
            retElement.AppendChild(commandLine)
            retElement.AppendChild(commandParam)
            retElement.AppendChild(userAplType)
            retElement.AppendChild(userAplOutput)

            Return CType(retElement, XmlClass.XmlElement)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks whether any BusinessInfo in the export document has a businessID whose characters 5
    ''' to 7 equal strUserNo. A businessID of "ITGym123_DMY", for example, matches "123".
    ''' </summary>
    Public Function checkUserNoRec(ByVal strUserNo As String) As Boolean
        Try
            Dim retBool As Boolean = False
            If IsNothing(ExpXmlDoc) Then
                Return False
            End If

            ' A relative path evaluated from the document node, so it starts at the
            ' PRIVANOLiteData root element.
            Dim nodeList As XmlClass.XmlNodeList = ExpXmlDoc.SelectNodes("PRIVANOLiteData/BusinessData/BusinessSection/BusinessInfo")
            Dim childNodeList As XmlClass.XmlNodeList

            Dim oneRecNode As XmlClass.XmlNode
            Dim oneRecChildNode As XmlClass.XmlNode

            For Each oneRecNode In nodeList
                childNodeList = oneRecNode.ChildNodes
                For Each oneRecChildNode In childNodeList
                    If oneRecChildNode.NodeType = XmlClass.XmlNodeType.Element Then
                        If oneRecChildNode.Name = L4BI_businessID Then
                            ' The user number is read from a fixed offset. A businessID shorter
                            ' than eight characters makes Substring throw, and the exception
                            ' reaches the Catch below.
                            If (checkUserNoInName(oneRecChildNode.FirstChild.Value, strUserNo)) Then
                                retBool = True
                                ' This leaves only the inner loop. The outer loop keeps running,
                                ' but retBool stays True once set.
                                Exit For
                            End If
                        End If
                    End If
                Next

            Next

            nodeList = Nothing
            childNodeList = Nothing
            Return retBool

        Catch ex As Exception
            ' The error is shown in a message box before being rethrown, so an interactive session
            ' sees it twice: once here and once from the caller's own handling.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns one entry per export ComInfo whose ComFileCommon/DefinitionName has text. Each entry
    ''' holds the user number parsed from that name plus the ComJXClientUser fields. A user with
    ''' several data items, the dummy "DMY" item included, therefore appears once per item.
    ''' FILE_INFO is not filled.
    ''' </summary>
    Public Function getPrivanoAllRecInfo() As PRIVANO_REC_INFO()
        Try

            Dim retInfo() As PRIVANO_REC_INFO
            Dim vCount As Integer = 0

            If IsNothing(ExpXmlDoc) Then
                Return Nothing
            End If

            Dim nodeList As XmlClass.XmlNodeList = ExpXmlDoc.SelectNodes("PRIVANOLiteData/BusinessData/DefinitionSection/BusinessTask/ComInfo")
            Dim childNodeList As XmlClass.XmlNodeList

            Dim oneRecNode As XmlClass.XmlNode
            Dim oneRecChildNode As XmlClass.XmlNode

            If IsNothing(nodeList) Then
                Return Nothing
            End If

            ' The upper bound is Count+1. With three ComInfo nodes the array has indices 0 to 4.
            ' Entries fill from index 0, and trailing entries stay default structures with UserNo
            ' Nothing, so callers must tell filled entries from blank ones.
            ReDim retInfo(nodeList.Count + 1)

            For Each oneRecNode In nodeList

                ' A name such as "ITCom123_045" yields UserNo "123" through getUserNoInName.
                oneRecChildNode = oneRecNode.SelectSingleNode("ComFileCommon/DefinitionName")
                If IsNothing(oneRecChildNode) Then
                    Continue For
                End If

                If oneRecChildNode.FirstChild.Value = String.Empty Then
                    Continue For
                Else
                    retInfo(vCount).UserNo = getUserNoInName(oneRecChildNode.FirstChild.Value)

                    oneRecChildNode = oneRecNode.SelectSingleNode("ComJXClient/ComJXClientUser")
                    If IsNothing(oneRecChildNode) Then
                        ' A counted ComInfo without ComJXClientUser discards everything gathered
                        ' so far and returns Nothing, not a partial array.
                        Return Nothing
                    End If

                    childNodeList = oneRecChildNode.ChildNodes

                    Dim oneCildNode As XmlClass.XmlNode
                    For Each oneCildNode In childNodeList
                        Select Case oneCildNode.Name
                            Case L7DBCJXU_uriCallInfo
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).URL = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_httpUser
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).httpUser = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_httpPassword
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).httpPass = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_proxyCallInfo
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).ProxyURL = oneCildNode.FirstChild.Value
                                End If
                            Case L7DBCJXU_proxyServer
                                ' Only a numeric value is converted; missing or non-numeric text
                                ' gives 0. The other fields stay Nothing when their element is
                                ' empty.
                                If oneCildNode.HasChildNodes AndAlso IsNumeric(oneCildNode.FirstChild.Value) Then
                                    retInfo(vCount).ProxyUsed = CInt(oneCildNode.FirstChild.Value)
                                Else
                                    retInfo(vCount).ProxyUsed = 0
                                End If

                            Case L7DBCJXU_proxyUser
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).ProxyUser = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_proxyPassword
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).ProxyPass = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_userURI
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).UserURI = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_userSpecification
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).UserSpec = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_selfURI
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).SelfURI = oneCildNode.FirstChild.Value
                                End If

                            Case L7DBCJXU_selfSpecification
                                If oneCildNode.HasChildNodes Then
                                    retInfo(vCount).SelfSpec = oneCildNode.FirstChild.Value
                                End If

                        End Select
                    Next

                    ' The counter advances only for entries that were actually filled, so skipped
                    ' ComInfo nodes leave no gaps before the blank tail.
                    vCount = vCount + 1
                End If

            Next

            If vCount = 0 Then
                Return Nothing
            End If

            Return retInfo
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Collects the data IDs of every export BusinessTask whose ComFileCommon DefinitionName
    ''' carries strUserNo at offset 5. Connection settings are taken from the last such task found.
    ''' With no match, or no ComJXClientUser in that task, an empty structure is returned.
    ''' </summary>
    Public Function getPrivanoRecInfo(ByVal strUserNo As String) As PRIVANO_REC_INFO
        Try

            Dim retInfo As PRIVANO_REC_INFO = New PRIVANO_REC_INFO
            Dim Node1 As XmlClass.XmlNode
            Dim vCount As Integer = 1
            ' Index 0 is reserved and never filled. After two matches FILE_INFO has indices 0 to
            ' 2, with data IDs at 1 and 2.
            ReDim retInfo.FILE_INFO(vCount)

            If IsNothing(ExpXmlDoc) Then
                Return CType(Nothing, PRIVANO_REC_INFO)
            End If

            Dim nodeList As XmlClass.XmlNodeList = ExpXmlDoc.SelectNodes("PRIVANOLiteData/BusinessData/DefinitionSection/BusinessTask")
            Dim childNodeList As XmlClass.XmlNodeList

            Dim oneRecNode As XmlClass.XmlNode
            Dim oneRecChildNode As XmlClass.XmlNode

            For Each oneRecNode In nodeList

                oneRecChildNode = oneRecNode.SelectSingleNode("ComInfo/ComFileCommon/DefinitionName")
                If IsNothing(oneRecChildNode) Then
                    Continue For
                End If

                If oneRecChildNode.FirstChild.Value = String.Empty Then
                    Continue For
                Else
                    If (checkUserNoInName(oneRecChildNode.FirstChild.Value, strUserNo)) Then
                        ' Each match replaces the stored copy, so the fields read below come from
                        ' the last matching task in document order.
                        Node1 = oneRecNode.Clone
                        ReDim Preserve retInfo.FILE_INFO(vCount)
                        ' For "ITCom123_045" this gives "045". The dummy task "ITCom123_DMY"
                        ' contributes "DMY" as well.
                        retInfo.FILE_INFO(vCount).DataID = getDataIDInName(oneRecChildNode.FirstChild.Value)
                        vCount = vCount + 1
                    End If
                End If
            Next

            If IsNothing(Node1) Then
                ' With no matching task the result is a default structure with every field empty,
                ' not Nothing, since PRIVANO_REC_INFO is a value type.
                Return CType(Nothing, PRIVANO_REC_INFO)
            End If

            oneRecChildNode = Node1.SelectSingleNode("ComInfo/ComJXClient/ComJXClientUser")
            If IsNothing(oneRecChildNode) Then
                Return CType(Nothing, PRIVANO_REC_INFO)
            End If

            childNodeList = oneRecChildNode.ChildNodes

            Dim oneCildNode As XmlClass.XmlNode
            For Each oneCildNode In childNodeList
                Select Case oneCildNode.Name
                    Case L7DBCJXU_uriCallInfo
                        If oneCildNode.HasChildNodes Then
                            retInfo.URL = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_httpUser
                        If oneCildNode.HasChildNodes Then
                            retInfo.httpUser = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_httpPassword
                        If oneCildNode.HasChildNodes Then
                            retInfo.httpPass = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_proxyCallInfo
                        If oneCildNode.HasChildNodes Then
                            retInfo.ProxyURL = oneCildNode.FirstChild.Value
                        End If
                    Case L7DBCJXU_proxyServer
                        ' Non-numeric or missing proxyServer text gives 0, the same rule
                        ' getPrivanoAllRecInfo uses.
                        If oneCildNode.HasChildNodes AndAlso IsNumeric(oneCildNode.FirstChild.Value) Then
                            retInfo.ProxyUsed = CInt(oneCildNode.FirstChild.Value)
                        Else
                            retInfo.ProxyUsed = 0
                        End If

                    Case L7DBCJXU_proxyUser
                        If oneCildNode.HasChildNodes Then
                            retInfo.ProxyUser = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_proxyPassword
                        If oneCildNode.HasChildNodes Then
                            retInfo.ProxyPass = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_userURI
                        If oneCildNode.HasChildNodes Then
                            retInfo.UserURI = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_userSpecification
                        If oneCildNode.HasChildNodes Then
                            retInfo.UserSpec = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_selfURI
                        If oneCildNode.HasChildNodes Then
                            retInfo.SelfURI = oneCildNode.FirstChild.Value
                        End If

                    Case L7DBCJXU_selfSpecification
                        If oneCildNode.HasChildNodes Then
                            retInfo.SelfSpec = oneCildNode.FirstChild.Value
                        End If

                End Select
            Next

            Return retInfo
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' For UserNo "123" and DataID "DMY" this returns "ITGym123_DMY". makeCommandArgs also uses it
    ''' to name the dummy business in the "load -G" argument.
    ''' </summary>
    Public Function makeBusinessName(ByVal strUserNo As String, ByVal strDataID As String) As String
        Try
            Return "ITGym" & strUserNo & ME_NAME_ & strDataID
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Prefixes "IT" with ME_NAME_OK when intKbn is 0. Otherwise it uses ME_NAME_ANY_NG when
    ''' intAnyKbn is 1 and ME_NAME_NG in any other case. Then it appends the user number, "_" and
    ''' the data ID: (0,0) gives "ITUok123_045" and (1,1) gives "ITAng123_045".
    ''' </summary>
    Private Function makeUserAplName(ByVal strUserNo As String, _
                                     ByVal strDataID As String, _
                                     ByVal intKbn As Integer, _
                                     Optional ByVal intAnyKbn As Integer = 0) As String
        Try
            Dim retStr As String = ME_NAME_IT
            If intKbn = 0 Then
                'OK
                retStr = retStr & ME_NAME_OK
            Else
                'NG
                If intAnyKbn = 1 Then
                    retStr = retStr & ME_NAME_ANY_NG
                Else
                    retStr = retStr & ME_NAME_NG
                End If
            End If

            retStr = retStr & strUserNo & ME_NAME_ & strDataID
            Return retStr

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function makeComUserName(ByVal strUserNo As String) As String
        Try
            Return "ITUSR" & strUserNo & "_Com"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function makeComFileName(ByVal strUserNo As String, ByVal strDataID As String) As String
        Try
            Return "ITCom" & strUserNo & "_" & strDataID
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function makeLiteAplName(ByVal strUserNo As String, ByVal strDataID As String, ByVal strSchemaVersion As String) As String
        Try
            ' In a culture whose decimal separator is ".", "1.2" formats as "01.2" and becomes
            ' "012", and "10.5" becomes "105". Versions from 0.0 to 99.9 give the three digits
            ' getLiteAplSchemaVersion expects. Non-numeric text makes CDec throw.
            Dim VerString As String = Format(CDec(strSchemaVersion), "00.0")
            VerString = VerString.Replace(".", "")


            ' Returns, for example, "ITAny123_045012": prefix, user number, "_", data ID, then the
            ' three version digits with no separator.
            Return "ITAny" & strUserNo & "_" & strDataID & VerString

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Function getLiteAplSchemaVersion(ByVal strName As String) As String
        Try
            ' Reads the three version digits after "ITAny", the user number and the data ID;
            ' "ITAny123_045012" gives "012". Names shorter than fifteen characters make Substring
            ' throw.
            Return strName.Substring(12, 3)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getDataIDInName(ByVal strName As String) As String
        Try
            ' Offset 9 follows the five-character prefix, three-character user number and "_".
            ' "ITCom123_045" gives "045".
            Return strName.Substring(9, 3)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function checkUserNoInName(ByVal strName As String, ByVal strUserNo As String) As Boolean
        Try
            ' The comparison is exact and case-sensitive, and an exception from a name that is too
            ' short propagates to the caller.
            If getUserNoInName(strName) = strUserNo Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function setUserNoInName(ByVal strName As String, ByVal strUserNo As String) As String
        Try
            ' Swaps the three characters at offset 5 for the new user number: "ITCom123_045" with
            ' "456" gives "ITCom456_045". A user number longer than three characters makes the
            ' name longer and shifts the data ID offset.
            Dim retStr = strName.Remove(5, 3)
            retStr = retStr.Insert(5, strUserNo)

            Return retStr
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getUserNoInName(ByVal strName As String) As String
        Try
            ' Assumes the five-character prefix and three-character user number used by every
            ' make*Name builder, so "ITCom123_045" gives "123".
            Return strName.Substring(5, 3)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a BusinessFlow whose receive box "ITCom&lt;user&gt;_DMY" contains two
    ''' user-application boxes: "ITUok&lt;user&gt;_DMY" run on success and "ITUng&lt;user&gt;_DMY"
    ''' run on failure.
    ''' </summary>
    Public Function setRecvDummyBusinessFlow(ByVal strUserNo As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewElementNode(L3B_BusinessFlow)
            Dim fBox As XmlClass.XmlNode
            Dim fBoxBase As XmlClass.XmlNode
            ' Every Flowbox DefinitionName here is produced by the same make* helpers that name
            ' the task definitions in makeImpXmlforQUATEREN. Flows and definitions stay in step only
            ' while both keep using them.
            fBoxBase = setBusinessFlowBoxNode(makeComFileName(strUserNo, "DMY"), ME_RCV, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, "DMY", 0, 0), ME_USERAPL, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBoxBase.AppendChild(fBox.Clone())
            fBox = Nothing


            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, "DMY", 1, 0), ME_USERAPL, String.Empty, ME_PROC_NG, "*", String.Empty)
            fBoxBase.AppendChild(fBox.Clone())
            fBox = Nothing

            retNode.AppendChild(fBoxBase)

            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the receive-with-conversion flow. The receive box "ITCom…" contains the conversion
    ''' box "ITAny…", and the conversion box contains "ITUok…" for success and "ITAng…" for failure.
    ''' Both inner boxes name the conversion task as their tailTaskName.
    ''' </summary>
    Public Function setRecvBusinessFlow(ByVal strUserNo As String, ByVal strDataID As String, ByVal strBmsVer As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewElementNode(L3B_BusinessFlow)
            Dim fBox As XmlClass.XmlNode
            Dim fBoxBase As XmlClass.XmlNode
            fBoxBase = setBusinessFlowBoxNode(makeComFileName(strUserNo, strDataID), ME_RCV, String.Empty, ME_PROC_OK, "*", String.Empty)
            Dim fBoxBaseNext As XmlClass.XmlNode
            fBoxBaseNext = setBusinessFlowBoxNode(makeLiteAplName(strUserNo, strDataID, strBmsVer), ME_LITEAPL, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 0, 0), ME_USERAPL, String.Empty, ME_PROC_OK, "*", makeLiteAplName(strUserNo, strDataID, strBmsVer))
            fBoxBaseNext.AppendChild(fBox.Clone())
            fBox = Nothing

            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 1, 1), ME_USERAPL, String.Empty, ME_PROC_NG, "*", makeLiteAplName(strUserNo, strDataID, strBmsVer))
            fBoxBaseNext.AppendChild(fBox.Clone())
            fBox = Nothing


            fBoxBase.AppendChild(fBoxBaseNext)

            retNode.AppendChild(fBoxBase)

            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the send-with-conversion flow. The conversion box "ITAny…" is the outer box. Inside
    ''' it is the send box "ITCom…", which holds "ITUok…" for success and "ITUng…" for failure,
    ''' followed by an "ITAng…" box that runs when the conversion itself fails.
    ''' </summary>
    Public Function setSendBusinessFlow(ByVal strUserNo As String, ByVal strDataID As String, ByVal strBmsVer As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewElementNode(L3B_BusinessFlow)
            Dim fBox As XmlClass.XmlNode
            Dim fBoxBase As XmlClass.XmlNode
            ' The conversion box runs first in a send flow, so its takeoverCondition is left empty
            ' rather than "*".
            fBoxBase = setBusinessFlowBoxNode(makeLiteAplName(strUserNo, strDataID, strBmsVer), ME_LITEAPL, String.Empty, ME_PROC_OK, String.Empty, String.Empty)
            Dim fBoxBaseNext As XmlClass.XmlNode
            fBoxBaseNext = setBusinessFlowBoxNode(makeComFileName(strUserNo, strDataID), ME_SND, String.Empty, ME_PROC_OK, "*", makeLiteAplName(strUserNo, strDataID, strBmsVer))
            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 0, 0), ME_USERAPL, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBoxBaseNext.AppendChild(fBox.Clone())
            fBox = Nothing


            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 1, 0), ME_USERAPL, String.Empty, ME_PROC_NG, "*", String.Empty)
            fBoxBaseNext.AppendChild(fBox.Clone())
            fBox = Nothing
            fBoxBase.AppendChild(fBoxBaseNext.Clone())
            fBoxBaseNext = Nothing

            fBoxBaseNext = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 1, 1), ME_USERAPL, String.Empty, ME_PROC_NG, "*", makeLiteAplName(strUserNo, strDataID, strBmsVer))
            fBoxBase.AppendChild(fBoxBaseNext.Clone())
            fBoxBaseNext = Nothing

            retNode.AppendChild(fBoxBase)

            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Receive without conversion: the receive box holds only the success application "ITUok…",
    ''' with no failure box.
    ''' </summary>
    Public Function setRecvBusinessFlowNoTrans(ByVal strUserNo As String, ByVal strDataID As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewElementNode(L3B_BusinessFlow)
            Dim fBox As XmlClass.XmlNode
            Dim fBoxBase As XmlClass.XmlNode
            fBoxBase = setBusinessFlowBoxNode(makeComFileName(strUserNo, strDataID), ME_RCV, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 0, 0), ME_USERAPL, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBoxBase.AppendChild(fBox.Clone())
            fBox = Nothing

            retNode.AppendChild(fBoxBase)

            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Send without conversion: the send box holds "ITUok…" for success and "ITUng…" for failure.
    ''' </summary>
    Public Function setSendBusinessFlowNoTrans(ByVal strUserNo As String, ByVal strDataID As String) As XmlClass.XmlNode
        Try
            Dim retNode As XmlClass.XmlNode = getNewElementNode(L3B_BusinessFlow)
            Dim fBox As XmlClass.XmlNode
            Dim fBoxBase As XmlClass.XmlNode
            fBoxBase = setBusinessFlowBoxNode(makeComFileName(strUserNo, strDataID), ME_SND, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 0, 0), ME_USERAPL, String.Empty, ME_PROC_OK, "*", String.Empty)
            fBoxBase.AppendChild(fBox.Clone())
            fBox = Nothing


            fBox = setBusinessFlowBoxNode(makeUserAplName(strUserNo, strDataID, 1, 0), ME_USERAPL, String.Empty, ME_PROC_NG, "*", String.Empty)
            fBoxBase.AppendChild(fBox.Clone())
            fBox = Nothing

            retNode.AppendChild(fBoxBase)

            Return retNode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses PrivanoImpInfo as input. It first writes a dummy "DMY" BusinessData with a receive
    ''' ComInfo task and OK and NG user-application tasks. It then writes one BusinessData per
    ''' FILE_INFO item, each with a BusinessSection holding info and flow, and a DefinitionSection
    ''' whose tasks match the names in that flow. It returns ImpXmlDoc with the root attached.
    ''' </summary>
    Public Function makeImpXmlforQUATEREN() As XmlClass.XmlDocument

        Try

            'Com User
            Dim ComUserCommon As XmlClass.XmlNode = setComUserCommonNode(PrivanoImpInfo.UserNo)
            ' Built once from the user settings. Each ComInfo built later moves this node into
            ' itself, but each BusinessTask keeps only a clone of its ComInfo.
            Dim ComJX As XmlClass.XmlNode = setComJXClientUserNode(PrivanoImpInfo.URL, PrivanoImpInfo.httpUser, PrivanoImpInfo.httpPass, PrivanoImpInfo.ProxyURL, PrivanoImpInfo.ProxyUsed, PrivanoImpInfo.ProxyUser, PrivanoImpInfo.ProxyPass, PrivanoImpInfo.UserURI, PrivanoImpInfo.UserSpec, PrivanoImpInfo.SelfURI, PrivanoImpInfo.SelfSpec)
            Dim PRIVANOBusiNode As XmlClass.XmlNode = getNewElementNode(L1_BusinessData)
            Dim BsectionNode As XmlClass.XmlNode = getNewElementNode(L2_BusinessSection)
            Dim binfoNode As XmlClass.XmlNode = setBusinessInfoNode(PrivanoImpInfo.UserNo, "DMY")
            BsectionNode.AppendChild(binfoNode)

            Dim BFlowNode As XmlClass.XmlNode = setRecvDummyBusinessFlow(PrivanoImpInfo.UserNo)
            BsectionNode.AppendChild(BFlowNode)
            PRIVANOBusiNode.AppendChild(BsectionNode)

            Dim PRIVANODefNode As XmlClass.XmlNode = getNewElementNode(L2_DefinitionSection)
            Dim BTaskNode As XmlClass.XmlNode
            Dim ComNode As XmlClass.XmlNode
            ' An intSndRcv of 0 puts the dummy communication definition in receive mode, matching
            ' the receive box of setRecvDummyBusinessFlow.
            Dim ComFileD As XmlClass.XmlNode = setComFileCommonNode(PrivanoImpInfo.UserNo, "DMY", 0)
            Dim JXCFileNode As XmlClass.XmlNode = setComJXClientFileNode(BMS_DOCUMENT_FORMAT, "dummy")
            ComNode = setComInfoNode(ComUserCommon, ComFileD, ComJX, JXCFileNode)
            BTaskNode = getNewElementNode(L3D_BusinessTask)
            ' A deep copy is inserted because the next setComInfoNode call moves ComUserCommon and
            ' ComJX out of this ComInfo. Without the clone, this task would lose those children.
            BTaskNode.AppendChild(ComNode.Clone)

            PRIVANODefNode.AppendChild(BTaskNode)


            BTaskNode = getNewElementNode(L3D_BusinessTask)

            ' With UserNo "123" the OK arguments become "OK 0000 DMY %data_file% NOCMD", and the
            ' NG task below gets "NG 5000 DMY %data_file% NOCMD".
            Dim BMS_Proc_DUMY_KBN_OK_VER As String = "000"
            Dim DUser_AP_DUMY_KBN_OK As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, "DMY", PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 0, BMS_Proc_DUMY_KBN_OK_VER, "DMY", False), String.Empty, 0)

            BTaskNode.AppendChild(DUser_AP_DUMY_KBN_OK)

            PRIVANODefNode.AppendChild(BTaskNode)


            BTaskNode = getNewElementNode(L3D_BusinessTask)

            Dim BMS_Proc_DUMY_KBN_NG_VER As String = "000"
            Dim DUser_AP_DUMY_KBN_NG As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, "DMY", PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 1, BMS_Proc_DUMY_KBN_NG_VER, "DMY", False), String.Empty, 1)

            BTaskNode.AppendChild(DUser_AP_DUMY_KBN_NG)

            PRIVANODefNode.AppendChild(BTaskNode)


            PRIVANOBusiNode.AppendChild(PRIVANODefNode)

            PrivanoRootElement.AppendChild(PRIVANOBusiNode)


            ' Each pass builds fresh BusinessData, section and task nodes. Only ComUserCommon and
            ' ComJX are shared across passes, and they reach the document only through clones.
            For Each PRIVANOData1 As PRIVANO_DATA_INFO In PrivanoImpInfo.FILE_INFO

                PRIVANOBusiNode = Nothing
                BsectionNode = Nothing
                binfoNode = Nothing
                BFlowNode = Nothing
                PRIVANODefNode = Nothing
                BTaskNode = Nothing
                ComNode = Nothing
                ComFileD = Nothing
                JXCFileNode = Nothing
                DUser_AP_DUMY_KBN_OK = Nothing
                DUser_AP_DUMY_KBN_NG = Nothing

                Dim AnyCom As XmlClass.XmlNode = Nothing

                PRIVANOBusiNode = getNewElementNode(L1_BusinessData)
                BsectionNode = getNewElementNode(L2_BusinessSection)
                binfoNode = setBusinessInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID)
                BsectionNode.AppendChild(binfoNode)

                If PRIVANOData1.SndRcv = 1 Then
                    'send
                    If PRIVANOData1.SchemaVer = "0.0" Then
                        BFlowNode = setSendBusinessFlowNoTrans(PrivanoImpInfo.UserNo, PRIVANOData1.DataID)
                    Else
                        BFlowNode = setSendBusinessFlow(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PRIVANOData1.SchemaVer)
                    End If
                Else
                    'recv
                    If PRIVANOData1.SchemaVer = "0.0" Then
                        BFlowNode = setRecvBusinessFlowNoTrans(PrivanoImpInfo.UserNo, PRIVANOData1.DataID)
                    Else
                        BFlowNode = setRecvBusinessFlow(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PRIVANOData1.SchemaVer)
                    End If
                End If
                BsectionNode.AppendChild(BFlowNode)

                PRIVANOBusiNode.AppendChild(BsectionNode)

                PRIVANODefNode = getNewElementNode(L2_DefinitionSection)

                BTaskNode = getNewElementNode(L3D_BusinessTask)
                ' Builds the same DefinitionName, such as "ITCom123_045", that the flow boxes
                ' above refer to. The sndRcvMode follows SndRcv.
                ComFileD = setComFileCommonNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PRIVANOData1.SndRcv)
                JXCFileNode = setComJXClientFileNode(PRIVANOData1.DocumentFormat, PRIVANOData1.DocumentType)
                ComNode = setComInfoNode(ComUserCommon, ComFileD, ComJX, JXCFileNode)
                BTaskNode.AppendChild(ComNode.Clone)

                PRIVANODefNode.AppendChild(BTaskNode)


                ' A LiteAPInfo conversion task is added only when the flow includes an "ITAny…"
                ' box.
                If PRIVANOData1.SchemaVer = "0.0" Then
                Else
                    BTaskNode = getNewElementNode(L3D_BusinessTask)

                    AnyCom = setLiteAPInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PRIVANOData1.SchemaVer, PRIVANOData1.AnyMapPath)
                    BTaskNode.AppendChild(AnyCom)

                    PRIVANODefNode.AppendChild(BTaskNode)
                End If

                BTaskNode = getNewElementNode(L3D_BusinessTask)

                If PRIVANOData1.SndRcv = 1 Then
                    'user
                    Dim UserAp As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 0, "200", PRIVANOData1.DataID, False), String.Empty, 0)
                    BTaskNode.AppendChild(UserAp)
                Else
                    ' For receive items NextFlg is True, so the arguments end with "load -G
                    ' ITGym<user>_DMY" in quotes, for example "OK 0100 045 %data_file% \"load -G
                    ' ITGym123_DMY\"".
                    Dim UserAp As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 0, "100", PRIVANOData1.DataID, True), String.Empty, 0)
                    BTaskNode.AppendChild(UserAp)
                End If
                PRIVANODefNode.AppendChild(BTaskNode)

                If PRIVANOData1.SndRcv = 1 Then

                    BTaskNode = getNewElementNode(L3D_BusinessTask)
                    ' This is the "ITUng…" task referenced by both send flows, with arguments such
                    ' as "NG 5020 045 %data_file% NOCMD".
                    Dim UserApNG As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 1, "020", PRIVANOData1.DataID, False), String.Empty, 1)

                    BTaskNode.AppendChild(UserApNG)
                    PRIVANODefNode.AppendChild(BTaskNode)

                    ' PRIVANODefNode now sits inside PRIVANOBusiNode as a shared node, so tasks added to
                    ' it later still appear in the output. The repeated AppendChild calls below
                    ' only move it to the end of PRIVANOBusiNode and never copy it, so each
                    ' BusinessData holds BusinessSection followed by one DefinitionSection.
                    PRIVANOBusiNode.AppendChild(PRIVANODefNode)
                End If

                If PRIVANOData1.SchemaVer = "0.0" Then
                Else
                    BTaskNode = getNewElementNode(L3D_BusinessTask)
                    ' This is the "ITAng…" task that both conversion flows reference, with
                    ' arguments such as "NG 5010 045 %data_file% NOCMD".
                    Dim UserApNG As XmlClass.XmlNode = setUserAPInfoNode(PrivanoImpInfo.UserNo, PRIVANOData1.DataID, PrivanoImpInfo.CommProgramPath, makeCommandArgs(PrivanoImpInfo.UserNo, 1, "010", PRIVANOData1.DataID, False), String.Empty, 2)
                    BTaskNode.AppendChild(UserApNG)
                    PRIVANODefNode.AppendChild(BTaskNode)

                    PRIVANOBusiNode.AppendChild(PRIVANODefNode)
                End If

                ' For a receive item with SchemaVer "0.0" this is the first time PRIVANODefNode is
                ' attached. In every other case it only moves the already attached node to the
                ' end, where it already sits.
                PRIVANOBusiNode.AppendChild(PRIVANODefNode)
                PrivanoRootElement.AppendChild(PRIVANOBusiNode)

            Next

            ' The root is attached only after all BusinessData blocks are in place, so the
            ' document gains its root element in finished form.
            ImpXmlDoc.AppendChild(PrivanoRootElement)

            Return ImpXmlDoc

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Starts with "OK 0" when intResultKbn is 0 and "NG 5" otherwise, then appends the result code
    ''' with no space, the data ID, the data-file placeholder, and either "NOCMD" or a quoted "load
    ''' -G" command for the dummy business. For example, (1,"020","045",False) gives "NG 5020 045
    ''' %data_file% NOCMD".
    ''' </summary>
    Private Function makeCommandArgs(ByVal strUserNo As String, _
                                     ByVal intResultKbn As Integer, _
                                     ByVal strResultCodeData As String, _
                                     ByVal strDataID As String, _
                                     ByVal NextFlg As Boolean) As String
        Try

            Dim retStr As String
            If intResultKbn = 0 Then
                retStr = "OK 0"
            Else
                retStr = "NG 5"
            End If

            retStr = retStr & strResultCodeData & " " & strDataID & " %data_file% "

            If NextFlg = True Then
                retStr = retStr & """load -G " & makeBusinessName(strUserNo, "DMY") & """"
            Else
                retStr = retStr & "NOCMD"
            End If

            Return retStr

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first line of strInFile and splits it on commas. Each item containing a known
    ''' key is replaced with that key and the new value, and the items are written to strOutFile.
    ''' Both files use Shift-JIS, and the output file is overwritten.
    ''' </summary>
    Public Function makeUserInfoCSV(ByVal strInFile As String, _
                                    ByVal strOutFile As String, _
                                    ByVal URL As String, _
                                    ByVal UserURI As String, _
                                    ByVal UserSpec As String, _
                                    ByVal SelfURI As String, _
                                    ByVal SelfSpec As String, _
                                    ByVal HttpUser As String, _
                                    ByVal HttpPass As String, _
                                    ByVal proxyUser As String, _
                                    ByVal proxyPass As String, _
                                    ByVal ProxyInfo As Integer, _
                                    ByVal proxyS As String) As Integer
        Dim sr As System.IO.StreamReader = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            'load CSV
            sr = New System.IO.StreamReader(strInFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
            sw = New System.IO.StreamWriter(strOutFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            Dim userLine As String
            Dim userItem As String()

            userLine = sr.ReadLine()
            ' An empty input file leaves ReadLine returning Nothing, so the method raises an
            ' exception instead of writing an empty output.
            If IsNothing(userLine) Then
                Throw New Exception("エクスポート情報が取得できませんでした")
            End If

            userItem = userLine.Split(","c)

            'replace trader info
            If ProxyInfo = 0 Then
                proxyS = ""
                proxyUser = ""
                proxyPass = ""
            End If


            For iCnt As Integer = 0 To userItem.Length - 1
                'uri call info
                If Not userItem(iCnt).IndexOf("ueb_call_info=") < 0 Then
                    userItem(iCnt) = "ueb_call_info=" & URL
                ElseIf Not userItem(iCnt).IndexOf("proxy_call_info=") < 0 Then
                    ' Empty proxy, HTTP and credential values are written as the literal "null".
                    ' URL and party-ID values are written as given, even when empty.
                    If proxyS = String.Empty Then
                        userItem(iCnt) = "proxy_call_info=null"
                    Else
                        userItem(iCnt) = "proxy_call_info=" & proxyS
                    End If
                ElseIf Not userItem(iCnt).IndexOf("ebxml_user_party_id_type=") < 0 Then
                    userItem(iCnt) = "ebxml_user_party_id_type=" & UserURI
                ElseIf Not userItem(iCnt).IndexOf("ebxml_user_party_id=") < 0 Then
                    userItem(iCnt) = "ebxml_user_party_id=" & UserSpec
                ElseIf Not userItem(iCnt).IndexOf("ebxml_self_party_id_type=") < 0 Then
                    userItem(iCnt) = "ebxml_self_party_id_type=" & SelfURI
                ElseIf Not userItem(iCnt).IndexOf("ebxml_self_party_id=") < 0 Then
                    userItem(iCnt) = "ebxml_self_party_id=" & SelfSpec
                ElseIf Not userItem(iCnt).IndexOf("http_user=") < 0 Then
                    If HttpUser = String.Empty Then
                        userItem(iCnt) = "http_user=null"
                    Else
                        userItem(iCnt) = "http_user=" & HttpUser
                    End If
                ElseIf Not userItem(iCnt).IndexOf("http_password=") < 0 Then
                    If HttpPass = String.Empty Then
                        userItem(iCnt) = "http_password=null"
                    Else
                        userItem(iCnt) = "http_password=" & HttpPass
                    End If
                ElseIf Not userItem(iCnt).IndexOf("proxy_user=") < 0 Then
                    If proxyUser = String.Empty Then
                        userItem(iCnt) = "proxy_user=null"
                    Else
                        userItem(iCnt) = "proxy_user=" & proxyUser
                    End If
                ElseIf Not userItem(iCnt).IndexOf("proxy_password=") < 0 Then
                    If proxyPass = String.Empty Then
                        userItem(iCnt) = "proxy_password=null"
                    Else
                        userItem(iCnt) = "proxy_password=" & proxyPass
                    End If
                End If

                ' Every item, the last one included, is followed by a comma and no line break.
                ' Input "ueb_call_info=a,x=1" with URL "u" produces "ueb_call_info=u,x=1,".
                sw.Write(userItem(iCnt) & ",")
            Next

            ' Closing here flushes the output before leaving the Try. The Finally block closes
            ' both streams again, which also covers the exception path.
            sw.Close()
            sr.Close()

        Catch ex As Exception
            Throw ex
        Finally
            If sw IsNot Nothing Then sw.Close()
            If sr IsNot Nothing Then sr.Close()
        End Try

    End Function

End Class
