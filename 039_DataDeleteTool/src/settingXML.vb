' Reads an XML settings file into a DataSet and turns its ChainInfo and DBInfo rows into table and
' column names, then builds SQL text from those names to list and delete stored data. The expected
' call order is New with a folder, then initReadSetFile, then GetChainInfo for the chosen chain
' code, then GetDataIDInfo for a data type name taken from ChainDataIDList. When the PAC_USE,
' SPS_USE or INV_USE flags are set, GetDeletePackageInfo, GetDeleteShipPackageStyleInfo or
' GetDeleteInvoiceInfo can follow. Each lookup only stores values in private fields, and the SQL
' builders read those fields later, so a builder called before its lookup works from the initial
' empty names. Chain codes, user codes and indexes from callers pass through EscapeSQL, while
' table and column names are inserted exactly as read from the file.
Option Strict Off
Option Explicit On 
Imports System.IO

''' <summary>
''' One instance holds the loaded settings and the results of the latest lookups, so every builder
''' reflects whichever chain and data type were looked up last.
''' </summary>
Public Class settingXML
    'XML関連
    Private Const SettingXMLFile As String = "DataDeleteTool.xml"    'XMLファイル名
    ''' <summary>
    ''' Set once by the constructor; initReadSetFile reads the file from this path.
    ''' </summary>
    Private SettingXMLPath As String = String.Empty
    ''' <summary>
    ''' After initReadSetFile this holds one DataTable per repeated element in the file, and every
    ''' Get...Info lookup queries it, so it must be filled before any lookup runs.
    ''' </summary>
    Private dsXML As New DataSet

    ' マスタ関連
    Private strMasterFile As String = String.Empty      'マスタファイル名
    ''' <summary>
    ''' These master fields are copied from the first matching ChainInfo row by GetChainInfo and
    ''' read by getUserCodeListSQL and the Master properties; when a lookup finds no row they keep
    ''' their earlier values.
    ''' </summary>
    Private strMasterTable As String = String.Empty     '利用会社マスタのテーブル名
    Private strMasterChainCodeCol As String = String.Empty
    Private strMasterUserCodeCol As String = String.Empty
    Private strMasterUserNameCol As String = String.Empty
    ''' <summary>
    ''' Besides being exposed, this value is part of the DBInfo filter in GetDataIDInfo, so table
    ''' settings for a data type are chosen per chain's BMS version.
    ''' </summary>
    Private strBMSVer As String = String.Empty
    ''' <summary>
    ''' Holds the display names from the DATA_TYPE_ constants, not the short IDs; getDataID converts
    ''' a chosen name back to an ID.
    ''' </summary>
    Private aryChainDataIDList As New ArrayList

    ''' <summary>
    ''' The three flags are set only by a successful GetChainInfo and are not cleared when a later
    ''' lookup finds no row.
    ''' </summary>
    Private flagUsePac As Boolean = False   '出荷梱包情報利用フラグ
    Private flagUseSps As Boolean = False   '出荷荷姿情報利用フラグ
    Private flagUseInv As Boolean = False   '請求元情報利用フラグ

    ''' <summary>
    ''' Names of the ChainInfo table and its columns; each ChainInfo row describes one chain and is
    ''' found by its CHAIN_CODE value.
    ''' </summary>
    Private Const cTABLE_CHAIN_INFO As String = "ChainInfo"    'チェーン情報テーブル
    Private Const cCHAIN_CODE As String = "CHAIN_CODE"    'チェーンコード
    Private Const cOPL_USE As String = "OPL_USE"    '発注予定情報利用フラグ
    Private Const cORD_USE As String = "ORD_USE"    '受注情報利用フラグ
    Private Const cSHO_USE As String = "SHO_USE"    '集計表受注情報利用フラグ
    Private Const cREC_USE As String = "REC_USE"    '受領情報利用フラグ
    Private Const cRCC_USE As String = "RCC_USE"    '受領訂正情報利用フラグ
    Private Const cRTN_USE As String = "RTN_USE"    '返品情報利用フラグ
    Private Const cSHR_USE As String = "SHR_USE"    '集計表受領情報利用フラグ
    Private Const cPAY_USE As String = "PAY_USE"    '支払情報利用フラグ
    Private Const cINV_USE As String = "INV_USE"    '請求元情報利用フラグ
    Private Const cPTB_USE As String = "PTB_USE"    '値札情報利用フラグ
    Private Const cPAC_USE As String = "PAC_USE"    '出荷梱包情報利用フラグ
    Private Const cSPS_USE As String = "SPS_USE"    '出荷荷姿情報利用フラグ
    Private Const cMASTER_FILE As String = "MASTER_FILE"    '利用会社マスタファイル名
    Private Const cUSER_TABLE As String = "USER_TABLE"  '利用会社マスタのテーブル名
    Private Const cCHAIN_COL As String = "CHAIN_COL"    '利用会社マスタのチェーンコード列名
    Private Const cUSER_CODE_COL As String = "USER_CODE_COL" '利用会社マスタの運営会社コード列名
    Private Const cUSER_NAME_COL As String = "USER_NAME_COL" '利用会社マスタの運営会社名列名
    Private Const cBMS_VER As String = "BMS_VER"        'BMS規約バージョン

    'DB（データテーブル）関連
    Private strDBFile As String = String.Empty          'DBファイル名
    ''' <summary>
    ''' These data-type fields are overwritten by each successful GetDataIDInfo and feed the list,
    ''' index and delete builders for table 1 and table 2.
    ''' </summary>
    Private strDBTable1 As String = String.Empty        'テーブル1名
    Private strDBTable2 As String = String.Empty        'テーブル2名
    Private strDBTableChainCodeCol As String = String.Empty 'チェーンコード列名
    Private strDBTableUserCodeCol As String = String.Empty 'コード開発会社コード列名
    Private strDBTable2ChainCodeCol As String = String.Empty 'テーブル2のチェーンコード列名
    Private strDBTable2UserCodeCol As String = String.Empty 'テーブル2のコード開発会社コード列名
    Private strDBAddDateCol As String = String.Empty    '登録日時列名
    Private strDBCreateDateCol As String = String.Empty '作成日時列名
    ''' <summary>
    ''' Index columns identify the rows to remove; the delete builders match a single index value
    ''' against them.
    ''' </summary>
    Private strDBTable1Index As String = String.Empty   'テーブル1の削除で使用する連番列
    Private strDBTable2Index As String = String.Empty   'テーブル2の削除で使用する連番列

    ''' <summary>
    ''' DBInfo rows are found by DATA_ID plus BMS_VER for the regular data types, and by DATA_ID
    ''' alone for the SPS, PAC and INV rows.
    ''' </summary>
    Private Const cTABLE_DB_INFO As String = "DBInfo"   'データベース情報テーブル
    Private Const cDATA_ID As String = "DATA_ID"        'データテーブルＩＤ
    Private Const cDB_FILE As String = "DB_FILE"        'DBファイル名列名
    Private Const cDB_TABLE1 As String = "DB_TABLE1"    'テーブル１名列名
    Private Const cDB_TABLE2 As String = "DB_TABLE2"    'テーブル２名列名
    Private Const cTABLE1_CHAINCODE_COL As String = "TABLE1_CHAINCODE_COL" 'テーブル１のチェーンコード列名
    Private Const cTABLE1_USERCODE_COL As String = "TABLE1_USERCODE_COL" 'テーブル１のコード開発会社コード列名
    Private Const cTABLE2_CHAINCODE_COL As String = "TABLE2_CHAINCODE_COL" 'テーブル２のチェーンコード列名
    Private Const cTABLE2_USERCODE_COL As String = "TABLE2_USERCODE_COL" 'テーブル２のコード開発会社コード列名
    Private Const cADD_DATE_COL As String = "ADD_DATE_COL" '登録日時列名
    Private Const cCREATE_DATE_COL As String = "CREATE_DATE_COL" '作成日時列名
    Private Const cDB_TABLE1_INDEX As String = "DB_TABLE1_INDEX" 'テーブル1の削除で使用する連番列
    Private Const cDB_TABLE2_INDEX As String = "DB_TABLE2_INDEX" 'テーブル2の削除で使用する連番列

    ''' <summary>
    ''' Public display names shown to users; these exact strings are what GetChainInfo puts into
    ''' ChainDataIDList and what getDataID accepts.
    ''' </summary>
    Public Const DATA_TYPE_ORD As String = "受注"
    Public Const DATA_TYPE_REC As String = "受領"
    Public Const DATA_TYPE_RCC As String = "受領訂正"
    Public Const DATA_TYPE_PAY As String = "支払"
    Public Const DATA_TYPE_SHO As String = "集計表受注"
    Public Const DATA_TYPE_RTN As String = "返品"
    Public Const DATA_TYPE_SHR As String = "集計表受領"
    Public Const DATA_TYPE_PTB As String = "値札"
    Public Const DATA_TYPE_OPL As String = "発注予定"
    ''' <summary>
    ''' Short IDs that match the DATA_ID column of DBInfo rows; REC and RCC also switch on the
    ''' AL_ACCEPT_TYPE filters in the builders.
    ''' </summary>
    Private Const DATA_ORD As String = "ORD"
    Private Const DATA_REC As String = "REC"
    Private Const DATA_RCC As String = "RCC"
    Private Const DATA_PAY As String = "PAY"
    Private Const DATA_SHO As String = "SHO"
    Private Const DATA_RTN As String = "RTN"
    Private Const DATA_SHR As String = "SHR"
    Private Const DATA_PTB As String = "PTB"
    Private Const DATA_OPL As String = "OPL"

    '出荷荷姿テーブル関連
    Private SPSTableName As String = String.Empty
    ''' <summary>
    ''' Filled only by GetDeleteShipPackageStyleInfo and read only by GetDeleteShipPackageStyleSQL.
    ''' </summary>
    Private SPSChainCodeCol As String = String.Empty
    Private SPSUserCodeCol As String = String.Empty
    Private SPSIndexCol As String = String.Empty

    '出荷梱包テーブル関連
    Private PACTableName1 As String = String.Empty
    ''' <summary>
    ''' Filled only by GetDeletePackageInfo and read by getDeletePackManageNoSQL and the two
    ''' GetDeletePackInfoTable builders.
    ''' </summary>
    Private PACTableName2 As String = String.Empty
    Private PACTable1ChainCodeCol As String = String.Empty
    Private PACTable1UserCodeCol As String = String.Empty
    Private PACTable2ChainCodeCol As String = String.Empty
    Private PACTable2UserCodeCol As String = String.Empty
    ''' <summary>
    ''' Taken from the ADD_DATE_COL column of the PAC row and used as the selected column in
    ''' getDeletePackManageNoSQL.
    ''' </summary>
    Private PACTable1PackManageNoCol As String = String.Empty
    Private PACTable1Index As String = String.Empty
    Private PACTable2Index As String = String.Empty

    ''' <summary>
    ''' Set by GetDeleteInvoiceInfo from the DB_FILE column of the INV row; unlike the other
    ''' settings it is a public field rather than a read-only property.
    ''' </summary>
    Public INVDBName As String = String.Empty
    Private INVTableName As String = String.Empty
    Private INVTableChainCodeCol As String = String.Empty
    Private INVTableUserCodeCol As String = String.Empty
    Private INVTableDelIndexCol As String = String.Empty

    ''' <summary>
    ''' Only builds the settings path by joining the folder with the fixed file name; the file is
    ''' not touched until initReadSetFile.
    ''' </summary>
    Public Sub New(ByVal paraConfPath As String)
        Try
            SettingXMLPath = Path.Combine(paraConfPath, SettingXMLFile)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole settings file into dsXML; a missing or unreadable file makes ReadXml throw,
    ''' and that error is rewrapped with a fixed header line.
    ''' </summary>
    Public Sub initReadSetFile()
        Try
            dsXML.ReadXml(SettingXMLPath)
            ' A file that parses but yields no tables is rejected here; because this throw sits
            ' inside the same Try, the handler below catches it, so the final message is the
            ' header line followed by this inner message.
            If (dsXML.Tables.Count = 0) Then
                Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                    "設定ファイルが破損している可能性があります。")
            End If


        Catch ex As Exception
            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the master fields, the data-type list and the PAC, SPS and INV flags from the
    ''' ChainInfo row for one chain code, and returns True on success. When no row matches, it shows
    ''' a message box and returns the Boolean default False. A missing ChainInfo table or a missing
    ''' column raises an error that is rewrapped with the settings-read header.
    ''' </summary>
    Public Function GetChainInfo(ByVal chainCode As String) As Boolean
        Try
            Dim rowData() As DataRow = Nothing

            ' A fresh list is created before the lookup, so a failed lookup leaves an empty list,
            ' and any reference taken earlier from ChainDataIDList keeps the old entries.
            aryChainDataIDList = New ArrayList
            ' The code is quoted for the DataTable filter syntax; a code such as 12'3 becomes the
            ' filter CHAIN_CODE = '12''3'.
            rowData = dsXML.Tables(cTABLE_CHAIN_INFO).Select("CHAIN_CODE = '" & EscapeSQL(chainCode) & "'")

            ' Returning False here leaves the master fields, BMS version and flags as set by any
            ' earlier lookup, so callers must check the result before building SQL.
            If rowData.Length = 0 Then
                MsgBox("対象チェーンの設定情報が見つかりませんでした。", MsgBoxStyle.Critical, "チェーン情報取得エラー")
                Exit Function
            End If

            ' Only the first matching row is used; if the file holds duplicate chain codes, any
            ' later rows are ignored.
            strMasterFile = GetStringItem(rowData(0).Item(cMASTER_FILE))
            strMasterTable = GetStringItem(rowData(0).Item(cUSER_TABLE))
            strMasterChainCodeCol = GetStringItem(rowData(0).Item(cCHAIN_COL))
            strMasterUserCodeCol = GetStringItem(rowData(0).Item(cUSER_CODE_COL))
            strMasterUserNameCol = GetStringItem(rowData(0).Item(cUSER_NAME_COL))
            strBMSVer = GetStringItem(rowData(0).Item(cBMS_VER))
            ' Types are added in a fixed order (OPL, ORD, SHO, REC, RCC, RTN, SHR, PAY, PTB), so
            ' the list order follows this code, not the order in the file; an empty or unparsable
            ' flag leaves a type out.
            Dim dataUse As Boolean = False

            '発注予定利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cOPL_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_OPL)
            End If

            '受注利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cORD_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_ORD)
            End If

            '集計表受注利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cSHO_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_SHO)
            End If

            '受領利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cREC_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_REC)
            End If

            '受領訂正利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cRCC_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_RCC)
            End If

            '返品利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cRTN_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_RTN)
            End If

            '集計表受領利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cSHR_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_SHR)
            End If

            '支払利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cPAY_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_PAY)
            End If

            '値札利用可否設定
            dataUse = GetBoolItem(rowData(0).Item(cPTB_USE))
            If dataUse Then
                aryChainDataIDList.Add(DATA_TYPE_PTB)
            End If

            '出荷梱包利用可否設定
            flagUsePac = GetBoolItem(rowData(0).Item(cPAC_USE))

            '出荷荷姿利用可否設定
            flagUseSps = GetBoolItem(rowData(0).Item(cSPS_USE))

            '請求元情報利用可否設定
            flagUseInv = GetBoolItem(rowData(0).Item(cINV_USE))

            ' Only the nine types above can enter the list; the PAC, SPS and INV settings are
            ' reported through the flag properties instead.
            Return True

        Catch ex As Exception
            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the table and column names for one data type and the BMS version from the last
    ''' GetChainInfo, so GetChainInfo must run first. It returns True on success, and on no match it
    ''' shows a message box and returns False while keeping the earlier field values.
    ''' </summary>
    Public Function GetDataIDInfo(ByVal strDataIDName As String) As Boolean
        Try
            Dim rowData() As DataRow = Nothing
            ' A name that getDataID does not recognise gives Nothing, which concatenates as empty
            ' text, so no error is raised at this step.
            Dim strDataID As String = getDataID(strDataIDName)

            ' Both DATA_ID and BMS_VER must match, so each data type can have a separate DBInfo
            ' row per BMS version.
            rowData = dsXML.Tables(cTABLE_DB_INFO).Select("DATA_ID = '" & strDataID & "' AND BMS_VER = '" & strBMSVer & "'")

            If rowData.Length = 0 Then
                MsgBox("対象データ種の設定情報が見つかりませんでした。", MsgBoxStyle.Critical, "データ種情報取得エラー")
                Exit Function
            End If

            ' Blank cells become empty strings through GetStringItem; an empty create-date column
            ' or table 2 name later makes getCreteDateListSQL or getDeleteTable2SQL return an
            ' empty string.
            strDBFile = GetStringItem(rowData(0).Item(cDB_FILE))
            strDBTable1 = GetStringItem(rowData(0).Item(cDB_TABLE1))
            strDBTable2 = GetStringItem(rowData(0).Item(cDB_TABLE2))
            strDBTableChainCodeCol = GetStringItem(rowData(0).Item(cTABLE1_CHAINCODE_COL))
            strDBTableUserCodeCol = GetStringItem(rowData(0).Item(cTABLE1_USERCODE_COL))
            strDBTable2ChainCodeCol = GetStringItem(rowData(0).Item(cTABLE2_CHAINCODE_COL))
            strDBTable2UserCodeCol = GetStringItem(rowData(0).Item(cTABLE2_USERCODE_COL))
            strDBAddDateCol = GetStringItem(rowData(0).Item(cADD_DATE_COL))
            strDBCreateDateCol = GetStringItem(rowData(0).Item(cCREATE_DATE_COL))
            strDBTable1Index = GetStringItem(rowData(0).Item(cDB_TABLE1_INDEX))
            strDBTable2Index = GetStringItem(rowData(0).Item(cDB_TABLE2_INDEX))

            Return True

        Catch ex As Exception

            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the fixed SPS row from DBInfo without any BMS version filter and keeps only table 1
    ''' settings; on no match it shows a message box and returns False.
    ''' </summary>
    Public Function GetDeleteShipPackageStyleInfo() As Boolean
        Try
            Dim rowData() As DataRow = Nothing
            Dim strDataID As String = String.Empty

            rowData = dsXML.Tables(cTABLE_DB_INFO).Select("DATA_ID = 'SPS'")

            If rowData.Length = 0 Then
                MsgBox("出荷荷姿テーブルの設定情報が見つかりませんでした。", MsgBoxStyle.Critical, "出荷荷姿情報取得エラー")
                Exit Function
            End If

            SPSTableName = GetStringItem(rowData(0).Item(cDB_TABLE1))
            SPSChainCodeCol = GetStringItem(rowData(0).Item(cTABLE1_CHAINCODE_COL))
            SPSUserCodeCol = GetStringItem(rowData(0).Item(cTABLE1_USERCODE_COL))
            SPSIndexCol = GetStringItem(rowData(0).Item(cDB_TABLE1_INDEX))

            Return True

        Catch ex As Exception
            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reads the fixed PAC row from DBInfo for both of its tables, also without a BMS version
    ''' filter; on no match it shows a message box and returns False.
    ''' </summary>
    Public Function GetDeletePackageInfo() As Boolean
        Try
            Dim rowData() As DataRow = Nothing
            Dim strDataID As String = String.Empty

            rowData = dsXML.Tables(cTABLE_DB_INFO).Select("DATA_ID = 'PAC'")

            If rowData.Length = 0 Then
                MsgBox("出荷梱包テーブルの設定情報が見つかりませんでした。", MsgBoxStyle.Critical, "出荷梱包情報取得エラー")
                Exit Function
            End If

            PACTableName1 = GetStringItem(rowData(0).Item(cDB_TABLE1))
            PACTableName2 = GetStringItem(rowData(0).Item(cDB_TABLE2))
            PACTable1ChainCodeCol = GetStringItem(rowData(0).Item(cTABLE1_CHAINCODE_COL))
            PACTable1UserCodeCol = GetStringItem(rowData(0).Item(cTABLE1_USERCODE_COL))
            PACTable2ChainCodeCol = GetStringItem(rowData(0).Item(cTABLE2_CHAINCODE_COL))
            PACTable2UserCodeCol = GetStringItem(rowData(0).Item(cTABLE2_USERCODE_COL))
            ' The pack management number column is taken from the ADD_DATE_COL cell of the PAC
            ' row, so that cell holds a column name for PAC rather than a date column.
            PACTable1PackManageNoCol = GetStringItem(rowData(0).Item(cADD_DATE_COL))
            PACTable1Index = GetStringItem(rowData(0).Item(cDB_TABLE1_INDEX))
            PACTable2Index = GetStringItem(rowData(0).Item(cDB_TABLE2_INDEX))

            Return True

        Catch ex As Exception
            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reads the fixed INV row from DBInfo, including its DB_FILE value for the public INVDBName
    ''' field; on no match it shows a message box and returns False.
    ''' </summary>
    Public Function GetDeleteInvoiceInfo() As Boolean
        Try
            Dim rowData() As DataRow = Nothing
            Dim strDataID As String = String.Empty

            rowData = dsXML.Tables(cTABLE_DB_INFO).Select("DATA_ID = 'INV'")

            If rowData.Length = 0 Then
                MsgBox("請求元テーブルの設定情報が見つかりませんでした。", MsgBoxStyle.Critical, "請求情報取得エラー")
                Exit Function
            End If

            INVDBName = GetStringItem(rowData(0).Item(cDB_FILE))
            INVTableName = GetStringItem(rowData(0).Item(cDB_TABLE1))
            INVTableChainCodeCol = GetStringItem(rowData(0).Item(cTABLE1_CHAINCODE_COL))
            INVTableUserCodeCol = GetStringItem(rowData(0).Item(cTABLE1_USERCODE_COL))
            INVTableDelIndexCol = GetStringItem(rowData(0).Item(cDB_TABLE1_INDEX))

            Return True

        Catch ex As Exception
            Throw New Exception("設定ファイルの読み込みに失敗しました。" & vbCrLf & _
                                ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' 開発会社リスト用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <remarks></remarks>
    Public Function getUserCodeListSQL(ByVal strChainCode As String) As String
        ' Builds a query for the distinct user codes and names of one chain from the master table
        ' named by GetChainInfo. For example, with code column UC, name column UN, table M, chain
        ' column CC and chain 01, the result is SELECT DISTINCT UC, UN FROM M WHERE CC = '01'
        ' ORDER BY UC.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "SELECT DISTINCT "
            strSQL &= strMasterUserCodeCol & ", "
            strSQL &= strMasterUserNameCol & " "
            strSQL &= "FROM " & strMasterTable & " "
            strSQL &= "WHERE " & strMasterChainCodeCol
            strSQL &= " = '" & EscapeSQL(strChainCode) & "' "
            strSQL &= "ORDER BY " & strMasterUserCodeCol

            Return strSQL

        Catch ex As Exception
            Throw New Exception("利用会社リスト取得時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 登録日時リスト用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strDataIDName">選択データ種名</param>
    ''' <remarks></remarks>
    Public Function getAddDateListSQL(ByVal strChainCode As String, _
                                      ByVal strUserCode As String, _
                                      ByVal strDataIDName As String _
                                      ) As String
        ' Builds a query for the distinct registration times in table 1 for one chain and user,
        ' using the columns loaded by GetDataIDInfo.
        Try
            Dim strSQL As String = String.Empty
            Dim strDataID As String = getDataID(strDataIDName)

            strSQL = "SELECT DISTINCT"
            ' This pattern is evaluated by the database's format function, where mm is the month
            ' and nn is minutes, unlike the .NET pattern used for the # literals further down.
            strSQL &= " format(" & strDBAddDateCol & ",'yyyy/mm/dd hh:nn:ss') AS ADD_DATE"
            strSQL &= " FROM " & strDBTable1
            strSQL &= " WHERE " & strDBTableChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & strDBTableUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"

            ' Receipt and receipt-correction rows are told apart by AL_ACCEPT_TYPE 0 and 1; other
            ' data types get no such condition.
            If strDataID = DATA_REC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 0"
            ElseIf strDataID = DATA_RCC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 1"
            End If

            Return strSQL

        Catch ex As Exception
            Throw New Exception("登録日時リスト取得時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 作成日時リスト用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strDataIDName">選択データ種名</param>
    ''' <param name="strAddDate">選択登録日時</param>
    ''' <remarks></remarks>
    Public Function getCreteDateListSQL(ByVal strChainCode As String, _
                                     ByVal strUserCode As String, _
                                     ByVal strDataIDName As String, _
                                     ByVal strAddDate As String _
                                     ) As String
        ' Builds a query for the distinct creation times under one registration time. It returns
        ' an empty string when the data type has no create-date column, so callers can skip this
        ' step.
        Try
            Dim strSQL As String = String.Empty
            Dim strDataID As String = getDataID(strDataIDName)

            If strDBCreateDateCol.Equals(String.Empty) Then
                Return String.Empty
            End If

            strSQL = "SELECT DISTINCT"
            strSQL &= " format(" & strDBCreateDateCol & ",'yyyy/mm/dd hh:nn:ss') AS CREATE_DATE"
            ' For ORD the origin column is also selected, so DISTINCT works on creation time and
            ' origin together, and one creation time can appear once per origin.
            If strDataID = DATA_ORD Then
                strSQL &= " ,OL_MAKING_ORIGIN"
            End If

            strSQL &= " FROM " & strDBTable1
            strSQL &= " WHERE " & strDBTableChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & strDBTableUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            ' The text registration time is parsed by GetDateItem and rewritten as a #-delimited
            ' date literal; unparsable text becomes Date.MinValue, which then appears in the
            ' literal.
            strSQL &= " AND " & strDBAddDateCol & " = #" & Format(GetDateItem(strAddDate), "yyyy/MM/dd HH:mm:ss") & "#"
            If strDataID = DATA_REC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 0"
            ElseIf strDataID = DATA_RCC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 1"
            End If

            Return strSQL

        Catch ex As Exception
            Throw New Exception("作成日時リスト取得時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 削除インデックスリスト用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strDataIDName">選択データ種名</param>
    ''' <param name="strAddDate">選択登録日時</param>
    ''' <param name="strCreateDate">選択作成日時</param>
    ''' <remarks></remarks>
    Public Function getDeleteIndexSQL(ByVal strChainCode As String, _
                                     ByVal strUserCode As String, _
                                     ByVal strDataIDName As String, _
                                     ByVal strAddDate As String, _
                                     ByVal strCreateDate As String _
                                     ) As String
        ' Builds a query for the table 1 index values of the rows to delete, filtered by chain,
        ' user, registration time, optional creation time and the REC or RCC accept type.
        Try
            Dim strSQL As String = String.Empty
            Dim strDataID As String = getDataID(strDataIDName)

            strSQL = "SELECT "
            ' The fixed alias DATA_INDEX is also used by getDeletePackManageNoSQL, so both results
            ' can be read by the same column name.
            strSQL &= strDBTable1Index & " AS DATA_INDEX"
            strSQL &= " FROM " & strDBTable1
            strSQL &= " WHERE " & strDBTableChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & strDBTableUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & strDBAddDateCol & " = #" & Format(GetDateItem(strAddDate), "yyyy/MM/dd HH:mm:ss") & "#"
            ' The creation time filter is added only when one is given, and it is compared as
            ' quoted text rather than as a # date literal like the registration time.
            If Not strCreateDate.Equals(String.Empty) Then
                strSQL &= " AND " & strDBCreateDateCol & " = '" & EscapeSQL(strCreateDate) & "'"
            End If
            If strDataID = DATA_REC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 0"
            ElseIf strDataID = DATA_RCC Then
                strSQL &= " AND AL_ACCEPT_TYPE = 1"
            End If

            Return strSQL

        Catch ex As Exception
            Throw New Exception("削除インデックス取得用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' テーブル１用データ削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function getDeleteTable1SQL(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal strIndex As String _
                                       ) As String
        ' Builds the delete for one table 1 row, identified by chain, user and index; the index is
        ' compared as a quoted text literal.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "DELETE FROM " & strDBTable1
            strSQL &= " WHERE " & strDBTableChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & strDBTableUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & strDBTable1Index & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("テーブル１削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' テーブル２用データ削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function getDeleteTable2SQL(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal strIndex As String _
                                       ) As String
        ' Builds the matching delete for table 2, using the table 2 column names but the same
        ' index value as table 1.
        Try
            Dim strSQL As String = String.Empty

            ' Data types without a second table get an empty string instead of SQL, which callers
            ' can use to skip this delete.
            If strDBTable2.Equals(String.Empty) Then
                Return String.Empty
            End If

            strSQL = "DELETE FROM " & strDBTable2
            strSQL &= " WHERE " & strDBTable2ChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & strDBTable2UserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & strDBTable2Index & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("テーブル２削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 出荷荷姿情報削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function GetDeleteShipPackageStyleSQL(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal strIndex As String _
                                       ) As String
        ' Builds the delete for one SPS row using the names loaded by
        ' GetDeleteShipPackageStyleInfo, which must have run successfully beforehand.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "DELETE FROM " & SPSTableName
            strSQL &= " WHERE " & SPSChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & SPSUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & SPSIndexCol & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("出荷荷姿情報削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 出荷梱包情報削除用梱包管理番号取得用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function getDeletePackManageNoSQL(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal strIndex As String _
                                       ) As String
        ' Builds a query that reads the pack management number column of the PAC table 1 row with
        ' the given index, returned under the alias DATA_INDEX.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "SELECT "
            strSQL &= PACTable1PackManageNoCol & " AS DATA_INDEX"
            strSQL &= " FROM " & PACTableName1
            strSQL &= " WHERE " & PACTable1ChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & PACTable1UserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & PACTable1Index & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("梱包情報削除梱包管理番号取得用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 出荷梱包情報（テーブル１）削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function GetDeletePackInfoTable1SQL(ByVal strChainCode As String, _
                                   ByVal strUserCode As String, _
                                   ByVal strIndex As String _
                                   ) As String
        ' Builds the delete for one PAC table 1 row by chain, user and table 1 index column.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "DELETE FROM " & PACTableName1
            strSQL &= " WHERE " & PACTable1ChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & PACTable1UserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & PACTable1Index & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("出荷梱包情報（テーブル１）削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' 出荷梱包情報（テーブル２）削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strPackManageNo">選択梱包管理番号</param>
    ''' <remarks></remarks>
    Public Function GetDeletePackInfoTable2SQL(ByVal strChainCode As String, _
                            ByVal strUserCode As String, _
                            ByVal strPackManageNo As String _
                            ) As String
        ' Builds the delete for PAC table 2 rows; the given pack management number is matched
        ' against the table 2 index column, not against a table 1 index.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "DELETE FROM " & PACTableName2
            strSQL &= " WHERE " & PACTable2ChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & PACTable2UserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & PACTable2Index & " = '" & EscapeSQL(strPackManageNo) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("出荷梱包情報（テーブル２）削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' 請求元情報削除用SQL文字列を取得します。
    ''' </summary>
    ''' <param name="strChainCode">選択チェーンコード</param>
    ''' <param name="strUserCode">選択開発会社コード</param>
    ''' <param name="strIndex">選択インデックス</param>
    ''' <remarks></remarks>
    Public Function GetDeleteInvoiceInfoTableSQL(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal strIndex As String _
                                       ) As String
        ' Builds the delete for one INV row by chain, user and the index column loaded by
        ' GetDeleteInvoiceInfo.
        Try
            Dim strSQL As String = String.Empty

            strSQL = "DELETE FROM " & INVTableName
            strSQL &= " WHERE " & INVTableChainCodeCol & " = '" & EscapeSQL(strChainCode) & "'"
            strSQL &= " AND " & INVTableUserCodeCol & " = '" & EscapeSQL(strUserCode) & "'"
            strSQL &= " AND " & INVTableDelIndexCol & " = '" & EscapeSQL(strIndex) & "'"

            Return strSQL

        Catch ex As Exception
            Throw New Exception("請求元情報削除用SQL作成時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' データＩＤを取得します。
    ''' </summary>
    ''' <param name="strDataName">データ種名</param>
    ''' <remarks></remarks>
    Public Function getDataID(ByVal strDataName As String) As String
        ' Maps a display name to its short ID; for example 受領訂正 gives RCC. There is no Case Else,
        ' so any other name, including the SPS, PAC and INV types, falls through and returns
        ' Nothing.
        Try
            Select Case strDataName
                Case DATA_TYPE_OPL
                    Return DATA_OPL

                Case DATA_TYPE_ORD
                    Return DATA_ORD

                Case DATA_TYPE_SHO
                    Return DATA_SHO

                Case DATA_TYPE_REC
                    Return DATA_REC

                Case DATA_TYPE_RCC
                    Return DATA_RCC

                Case DATA_TYPE_RTN
                    Return DATA_RTN

                Case DATA_TYPE_SHR
                    Return DATA_SHR

                Case DATA_TYPE_PAY
                    Return DATA_PAY

                Case DATA_TYPE_PTB
                    Return DATA_PTB
            End Select

        Catch ex As Exception
            Throw New Exception("データ種ＩＤ取得時例外エラー" & vbCrLf & _
                     ex.Message)

        End Try
    End Function

    Public ReadOnly Property MasterFile() As String
        Get
            Return strMasterFile
        End Get
    End Property

    Public ReadOnly Property MasterTable() As String
        Get
            Return strMasterTable
        End Get
    End Property

    Public ReadOnly Property MasterChainCodeCol() As String
        Get
            Return strMasterChainCodeCol
        End Get
    End Property

    Public ReadOnly Property MasterUserCodeCol() As String
        Get
            Return strMasterUserCodeCol
        End Get
    End Property

    Public ReadOnly Property MasterUserNameCol() As String
        Get
            Return strMasterUserNameCol
        End Get
    End Property

    Public ReadOnly Property ChainBMSVersion() As String
        Get
            Return strBMSVer
        End Get
    End Property

    ''' <summary>
    ''' Returns the list object itself, so callers see the entries from the last GetChainInfo and
    ''' any changes they make go into this instance's list.
    ''' </summary>
    Public ReadOnly Property ChainDataIDList() As ArrayList
        Get
            Return aryChainDataIDList
        End Get
    End Property

    ''' <summary>
    ''' Only the DB file of the regular data types is exposed here; the INV database name is exposed
    ''' through the INVDBName field instead.
    ''' </summary>
    Public ReadOnly Property DBFile() As String
        Get
            Return strDBFile
        End Get
    End Property

    ''' <summary>
    ''' Reflects the last successful GetChainInfo and tells callers whether GetDeletePackageInfo and
    ''' the PAC delete builders apply to this chain.
    ''' </summary>
    Public ReadOnly Property PAC_USE() As Boolean
        Get
            Return flagUsePac
        End Get
    End Property

    Public ReadOnly Property SPS_USE() As Boolean
        Get
            Return flagUseSps
        End Get
    End Property

    Public ReadOnly Property INV_USE() As Boolean
        Get
            Return flagUseInv
        End Get
    End Property

    ''' <summary>
    ''' Converts a DataRow cell to text: DBNull, which a row gives for a column it lacks a value
    ''' for, becomes an empty string, and any error during conversion also yields an empty string
    ''' instead of propagating.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            End If

            Return obj.ToString

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reads a flag cell as Boolean; only text that Boolean.TryParse accepts counts, so true or
    ''' False parse as expected, but 1 or yes give False, as do DBNull and any error.
    ''' </summary>
    Private Function GetBoolItem(ByVal obj As Object) As Boolean
        Try
            Dim bVal As Boolean = False

            If IsDBNull(obj) Then
                Return False
            End If

            ' With Option Strict Off the Object cell is converted to String at run time to fit
            ' TryParse.
            If Boolean.TryParse(obj, bVal) Then
                Return bVal
            End If

            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses a value as a date and returns Nothing, which for Date is Date.MinValue, when the
    ''' value is DBNull, cannot be parsed or raises an error; parsing follows the current culture.
    ''' </summary>
    Private Function GetDateItem(ByVal obj As Object) As Date
        Try
            Dim dateVal As Date = Nothing

            If IsDBNull(obj) Then
                Return Nothing
            End If

            If Date.TryParse(obj, dateVal) Then
                Return dateVal
            End If

            Return Nothing

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープします。
    ''' </summary>
    ''' <param name="strValue">対象文字列</param>
    ''' <remarks></remarks>
    Private Function EscapeSQL(ByVal strValue As String) As String
        ' Doubles each single quote so the value can sit inside a quoted literal; for example AB'C
        ' becomes AB''C.
        Return Replace(strValue, "'", "''")
    End Function

End Class
