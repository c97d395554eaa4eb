' Reads XML configuration files into DataSets, writes them back, and applies their rows to Windows
' Forms controls and forms. The constructor derives a conf folder from the running assembly's
' location and loads quateren.xml and VERUP.xml. After that, the GetConfFile overloads read files
' under p_strXMLPath\p_strChainID, and the PutConfFile overloads save them through WriteConfXML.
' System and subsystem files replace a whole DataSet, while each function or module file becomes
' one table, named by its ID, inside a shared DataSet. GetConfInfo builds DataTable.Select filters
' over the Kubun/Key1/Key2/Key3 columns, and the Set… methods match rows by screen (Key1) and
' control name (Key2) and assign Value to the property named in the row, often through late
' binding, which Option Strict Off allows.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Xml
Imports ITYP


Public Class ClsITZ09E
    '---------------------------------------------
    '変数宣言
    Public p_dsiTeranConf As New DataSet   '実行環境設定
    ''' <summary>
    ''' Replaced as a whole by GetConfFile(); GetServerCnt and PutConfFile() read only its first
    ''' table, so GetConfFile() must run before either of them.
    ''' </summary>
    Public p_dsSysConf As New DataSet   'CH環境設定
    ''' <summary>
    ''' Replaced as a whole by GetConfFile(strSubSysID), and PutConfFile(strSubSysID) writes back
    ''' its first table.
    ''' </summary>
    Public p_dsSubConf As New DataSet   '子システムCH情報
    ''' <summary>
    ''' Accumulates one table per function ID; reloading the same ID replaces only that table and
    ''' leaves the others in place.
    ''' </summary>
    Public p_dsFuncConf As New DataSet   '機能CH情報
    ''' <summary>
    ''' Accumulates one table per module ID, in the same way as p_dsFuncConf.
    ''' </summary>
    Public p_dsModConf As New DataSet   '機能CH情報
    ''' <summary>
    ''' Filled once, in the constructor, from VERUP.xml.
    ''' </summary>
    Public p_dsVerConf As New DataSet 'バージョン情報

    ''' <summary>
    ''' Ends with a separator ("...\conf\", or the "/" form), so a chain ID or file name can be
    ''' appended directly.
    ''' </summary>
    Public p_strXMLPath As String   'CH環境ファイルパス
    ''' <summary>
    ''' Names the subfolder under p_strXMLPath that every GetConfFile and PutConfFile overload reads
    ''' or writes, so it must be set before those calls.
    ''' </summary>
    Public p_strChainID As String   'チェインNO.
    ''' <summary>
    ''' Scratch DataSet shared by the function/module loads and by WriteConfXML; WriteConfXML
    ''' empties its tables before each write, so no call can rely on its earlier contents.
    ''' </summary>
    Dim dsTemp As New DataSet
    ''' <summary>
    ''' Scratch table holding the latest copied or renamed table; it is reassigned by each load and
    ''' each write.
    ''' </summary>
    Dim tblTemp As New DataTable

    ''' <summary>
    ''' Not assigned anywhere in this class; the caller must set it before any path is built through
    ''' Combine or any error is logged through WriteLog.
    ''' </summary>
    Friend ITZ99Z As ClsITZ99Z '共通関数クラス

    '''<summary>クラスコンストラクタ</summary>
    '''<remarks>(create:2003/12/16)</remarks>
    Public Sub New(ByRef blnStatus As Boolean, Optional ByVal blnDebug As Boolean = True)

        Dim strTemp As String
        ' "/" is turned into "\" so the single splitting loop below handles both Windows and "/"
        ' paths.
        Dim strPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location.Replace("/", "\")
        strTemp = ""
        Dim strXML As String

        Dim intPos As Integer
        Dim i As Integer

        Dim inicount As Integer = 2
        If blnDebug = True Then
            inicount = 3
        End If

        ' Each pass drops the last "\"-separated segment of strPath, so the first pass removes the
        ' file name and each later pass removes one folder. Example: "C:\a\b\c\x.dll" gives
        ' "C:\a\b\c", then "C:\a\b", and then "C:\a" on the third pass, which runs only when
        ' blnDebug is True (the default). A "/" path (Mono on Linux) is split the same way and
        ' the result is given back with "/" from the root.
        For i = 1 To inicount
            ' Each pass rebuilds the path from every segment except the last one; strTemp starts
            ' empty so no leading separator is added.
            strTemp = ""
            While InStr(strPath, "\") <> 0
                intPos = InStr(strPath, "\")
                If strTemp <> "" Then
                    strTemp = strTemp & "\"
                End If
                strTemp = strTemp & Mid(strPath, 1, intPos - 1)
                strPath = Mid(strPath, intPos + 1)
            End While
            ' The shortened path feeds the next pass. A path with no "\" leaves strTemp empty,
            ' which makes p_strXMLPath "\conf\".
            strPath = strTemp
        Next
        '設定ファイルパス取得
        p_strXMLPath = strTemp & "\conf\"
        If IO.Path.DirectorySeparatorChar = "/"c Then p_strXMLPath = "/" & p_strXMLPath.Replace("\", "/")

        '矛盾チェック定義パスをセット
        strXML = p_strXMLPath & "quateren.xml"
        ' quateren.xml must load first. On failure the constructor stops without reading VERUP.xml
        ' and leaves blnStatus False.
        If ReadConfXML(strXML, p_dsiTeranConf) = False Then
            '失敗時メッセージ表示
            blnStatus = False
            ' blnStatus is ByRef, so the caller sees False here after the user closes the modal
            ' message box.
            VB.MsgBox("設定ファイルが読み込めません", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'バージョンセット
        strXML = p_strXMLPath & "VERUP.xml"
        ' Version data is loaded only after quateren.xml has loaded.
        If ReadConfXML(strXML, p_dsVerConf) = False Then
            '失敗時メッセージ表示
            blnStatus = False
            VB.MsgBox("設定ファイルが読み込めません", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Reached only when both startup files loaded.
        blnStatus = True
    End Sub

    ' サーバーカウント: CH環境設定(sysconf)の SERVERCNT の値、無ければ 0
    Public Function GetServerCnt() As Integer
        ' GetConfInfo fills drRow with every row whose Kubun is SERVERCNT; only the first row is
        ' used.
        Dim drRow As DataRow() = Nothing
        If GetConfInfo("SERVERCNT", p_dsSysConf.Tables(0), drRow) = False Then Return 0
        ' Val reads the leading number, so "12abc" gives 12 and non-numeric text gives 0, and CInt
        ' rounds the Double it returns.
        Return CInt(Val(drRow(0)("VALUE")))
    End Function

    '''<summary>CH共通環境定義読込メソッド</summary>
    '''<remarks>(create:)</remarks>
    Public Function GetConfFile() As Boolean
        ' ReadXml adds rows to whatever a DataSet already holds, so a fresh DataSet keeps the
        ' earlier load from merging into this one.
        p_dsSysConf.Dispose()
        p_dsSysConf = New DataSet

        Dim strXML As String
        ' Builds p_strXMLPath, then the chain folder, then sysconf.xml.
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID)
        strXML = ITZ99Z.Combine(strXML, "sysconf.xml")
        ' On a failed read, ReadConfXML has already shown and logged the error.
        If ReadConfXML(strXML, p_dsSysConf) = False Then Return False

        Return True
    End Function

    '''<summary>CH共通環境定義読込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<remarks>(create:)</remarks>
    Public Function GetConfFile(ByVal strSubSysID As String) As Boolean
        ' The DataSet is recreated for the same reason as in GetConfFile(): ReadXml would
        ' otherwise merge into the earlier contents.
        p_dsSubConf.Dispose()
        p_dsSubConf = New DataSet

        Dim strXML As String
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID)
        ' The file is named by the subsystem ID, e.g. chain folder\S01.xml for "S01".
        strXML = ITZ99Z.Combine(strXML, strSubSysID & ".xml")
        If ReadConfXML(strXML, p_dsSubConf) = False Then Return False

        Return True
    End Function

    '''<summary>CH共通環境定義読込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<param name="strFuncID">機能ID</param>
    '''<remarks>(create:)</remarks>
    Public Function GetConfFile(ByVal strSubSysID As String, ByVal strFuncID As String) As Boolean
        ' A fresh DataSet per load keeps tables from earlier reads or writes out of Tables(0).
        If IsNothing(dsTemp) = False Then dsTemp.Dispose()
        dsTemp = New DataSet
        tblTemp.Dispose()
        tblTemp = New DataTable

        Dim strXML As String
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID)
        ' The file is named by strFuncID; strSubSysID does not take part in the path.
        strXML = ITZ99Z.Combine(strXML, strFuncID & ".xml")
        If ReadConfXML(strXML, dsTemp) = False Then Return False

        ' Only the first table of the file is kept, copied so that it can join another DataSet; a
        ' DataTable can belong to only one DataSet at a time.
        tblTemp = dsTemp.Tables(0).Copy
        ' Renaming to the function ID lets many function files sit side by side in p_dsFuncConf
        ' and lets PutConfFile find the table by that ID.
        tblTemp.TableName = strFuncID

        Try
            ' Remove throws when no table has that name, as on the first load; the empty Catch
            ' turns this into "replace if present".
            p_dsFuncConf.Tables.Remove(tblTemp.TableName)
        Catch ex As Exception
        End Try
        p_dsFuncConf.Tables.Add(tblTemp)

        Return True
    End Function

    '''<summary>CH共通環境定義読込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<param name="strFuncID">機能ID</param>
    '''<remarks>(create:)</remarks>
    Public Function GetConfFile(ByVal strSubSysID As String, ByVal strFuncID As String, ByVal strModID As String) As Boolean
        If IsNothing(dsTemp) = False Then dsTemp.Dispose()
        dsTemp = New DataSet
        tblTemp.Dispose()
        tblTemp = New DataTable

        Dim strXML As String
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID)
        strXML = ITZ99Z.Combine(strXML, strModID & ".xml")
        ' The file is named by strModID alone.
        If ReadConfXML(strXML, dsTemp) = False Then Return False

        tblTemp = dsTemp.Tables(0).Copy
        ' The table is keyed by the module ID in p_dsModConf, the same scheme as the function
        ' tables.
        tblTemp.TableName = strModID
        Try
            p_dsModConf.Tables.Remove(tblTemp.TableName)
        Catch ex As Exception
        End Try
        p_dsModConf.Tables.Add(tblTemp)

        Return True
    End Function

    ''' <summary>単体CH環境定義読込処理</summary>
    ''' <param name="para_DS">格納するデータテーブル</param>
    ''' <remarks>(create:2003/12/22)</remarks>
    Private Function ReadConfXML(ByVal strFileName As String, ByRef para_DS As DataSet) As Boolean
        ' para_DS is ByRef, so a DataSet created here is handed back to the caller's variable.
        If IsNothing(para_DS) = True Then
            para_DS = New DataSet
        End If

        '各環境定義データセット読込
        Try
            ' ReadXml infers the schema from the file. A missing or malformed file lands in the
            ' Catch, which shows the message, logs the file name through ITZ99Z and returns False.
            para_DS.ReadXml(strFileName)
        Catch ex As System.Exception
            VB.MsgBox(ex.Message)
            ITZ99Z.WriteLog("ClsITZ09E", "ReadConfXML", "ファイル名=" & strFileName, ex.Message)
            Return False
        End Try

        Return True
    End Function

    '''<summary>CH共通環境定義書込メソッド</summary>
    '''<remarks>(create:)</remarks>
    Public Function PutConfFile() As Boolean
        Dim strXML As String
        ' Writes the first table of p_dsSysConf to chain folder\sysconf.xml. On failure the user
        ' sees WriteConfXML's exception message and then this generic one.
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID & "\sysconf.xml")
        If WriteConfXML(strXML, p_dsSysConf.Tables(0)) = False Then
            VB.MsgBox("設定ファイルが保存できません", MsgBoxStyle.Critical)
            Return False
        End If

        Return True
    End Function

    '''<summary>CH共通環境定義書込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<remarks>(create:)</remarks>
    Public Function PutConfFile(ByVal strSubSysID As String) As Boolean
        Dim strXML As String
        ' The target file is named by the subsystem ID, matching the file GetConfFile(strSubSysID)
        ' reads.
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID & "\" & strSubSysID & ".xml")
        If WriteConfXML(strXML, p_dsSubConf.Tables(0)) = False Then
            VB.MsgBox("設定ファイルが保存できません", MsgBoxStyle.Critical)
            Return False
        End If

        Return True
    End Function

    '''<summary>CH共通環境定義書込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<param name="strFuncID">機能ID</param>
    '''<remarks>(create:)</remarks>
    Public Function PutConfFile(ByVal strSubSysID As String, ByVal strFuncID As String) As Boolean
        Dim strXML As String
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID & "\" & strFuncID & ".xml")
        ' Looks up the table by function ID, so GetConfFile(sub, func) must have loaded that same
        ' ID first.
        If WriteConfXML(strXML, p_dsFuncConf.Tables(strFuncID)) = False Then
            VB.MsgBox("設定ファイルが保存できません", MsgBoxStyle.Critical)
            Return False
        End If

        Return True
    End Function

    '''<summary>CH共通環境定義書込メソッド</summary>
    '''<param name="strSubSysID">業務ID</param>
    '''<param name="strFuncID">機能ID</param>
    '''<remarks>(create:)</remarks>
    Public Function PutConfFile(ByVal strSubSysID As String, ByVal strFuncID As String, ByVal strModID As String) As Boolean
        Dim strXML As String
        strXML = ITZ99Z.Combine(p_strXMLPath, p_strChainID & "\" & strModID & ".xml")
        ' Looks up the table by module ID, so the module must have been loaded under that ID.
        If WriteConfXML(strXML, p_dsModConf.Tables(strModID)) = False Then
            VB.MsgBox("設定ファイルが保存できません", MsgBoxStyle.Critical)
            Return False
        End If

        Return True
    End Function

    '''<summary>単体CH環境定義書込処理</summary>
    '''<param name="strFileName">ファイル名称</param>
    '''<param name="para_DT">格納するデータテーブル名</param>
    '''<remarks>(create:2003/12/22)</remarks>
    Public Function WriteConfXML(ByVal strFileName As String, ByVal para_DT As DataTable) As Boolean
        ' Works on a copy so that renaming it and adding it to dsTemp leave the caller's table and
        ' its DataSet untouched.
        tblTemp = para_DT.Copy
        ' Makes sure the table name ends with "Conf", checked case-insensitively. Example: "F001"
        ' becomes "F001Conf", while "SysConf" stays "SysConf".
        If UCase(VB.Right(tblTemp.TableName, 4)) = "CONF" Then
            tblTemp.TableName = para_DT.TableName
        Else
            tblTemp.TableName = para_DT.TableName & "Conf"
        End If

        Dim i As Integer
        ' Empties dsTemp from the last index down so removals do not shift the tables still to be
        ' visited; this also drops tables left by a function or module read.
        For i = dsTemp.Tables.Count - 1 To 0 Step -1
            dsTemp.Tables.Remove(dsTemp.Tables(i).TableName)
        Next

        '各環境定義データセット書込
        Try
            dsTemp.Tables.Add(tblTemp)
            ' The DataSet name becomes the XML root element, e.g. table "F001Conf" gives root
            ' "F001Configuration".
            dsTemp.DataSetName = dsTemp.Tables(0).TableName & "iguration"
            dsTemp.WriteXml(strFileName)
            ' Leaves dsTemp empty after a successful write. If WriteXml throws, the table stays in
            ' dsTemp until the next call's clearing loop removes it.
            dsTemp.Tables.Remove(dsTemp.Tables(0).TableName)
        Catch ex As System.Exception
            VB.MsgBox(ex.Message)
            ITZ99Z.WriteLog("ClsITZ09E", "WriteConfXML", "ファイル名=" & strFileName, ex.Message)
            Return False
        End Try

        Return True
    End Function


    '''<summary>CH共通環境定義破棄メソッド</summary>
    '''<param name="strSubSysID">子システムID</param>
    '''<remarks>(create:)</remarks>
    Public Function DropConfData(ByVal strSubSysID As String) As Boolean
        Try
            ' Tables here keep the names read from the file, so something is removed only when
            ' such a table carries this name. A missing name throws and is ignored, so the result
            ' is always True.
            p_dsSubConf.Tables.Remove(strSubSysID)
        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>CH共通環境定義破棄メソッド</summary>
    ''' <param name="strSubSysID">子システムID</param>
    ''' <param name="strFuncID">機能ＩＤ</param>
    ''' <remarks>(create:)</remarks>
    Public Function DropConfData(ByVal strSubSysID As String, ByVal strFuncID As String) As Boolean
        Try
            ' Removes the function table stored under strFuncID; an absent ID is ignored.
            p_dsFuncConf.Tables.Remove(strFuncID)
        Catch ex As Exception
        End Try

        Return True
    End Function

    '''<summary>CH共通環境定義破棄メソッド</summary>
    '''<param name="strSubSysID">子システムID</param>
    '''<param name="strFuncID">機能ＩＤ</param>
    '''<remarks>(create:)</remarks>
    Public Function DropConfData(ByVal strSubSysID As String, ByVal strFuncID As String, ByVal strModID As String) As Boolean
        Try
            ' Removes the module table stored under strModID; an absent ID is ignored.
            p_dsModConf.Tables.Remove(strModID)
        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>コントロール環境情報メソッド（単体コントロール用）</summary>
    ''' <param name="strScreenId">ClsIDインスタンス</param>
    ''' <param name="ctlId">コントロールパラメータ</param>
    ''' <param name="dtConf">設定ファイルデータテーブル</param>
    ''' <remarks>(create:)</remarks>
    Public Function SetCtlProp(ByVal strScreenId As String, ByVal ctlId As System.Windows.Forms.Control, _
                               ByVal dtConf As DataTable) As Boolean
        Dim strWhere As String
        Dim i As Integer
        Dim drPara As DataRow()
        Dim strType As String

        'センテンス生成
        '区分
        strWhere = "Key1 = '" & strScreenId & "' and "
        'ID
        strWhere = strWhere & "Key2 = '" & ctlId.Name & "'"

        'レコード取得
        drPara = dtConf.Select(strWhere)
        ' Object-typed alias for late-bound access to properties that the Control type does not
        ' expose; Option Strict Off lets these names resolve at run time.
        Dim objPara As Object
        ' Select returns an empty array when nothing matches; its upper bound is then -1, so the
        ' loop body never runs.
        For i = drPara.GetLowerBound(0) To drPara.GetUpperBound(0)
            ' Each row has its own Try, so a bad value or a missing property skips only that row
            ' and the later rows are still applied.
            Try
                'プロパティ解析
                strType = UCase(VB.Format(drPara(i)("Key3"), ""))

                'プロパティ別にセット
                Select Case strType

                    '使用可否
                    Case "ENABLED"
                        ' Value is converted implicitly. "True"/"False" work; other text throws
                        ' and the row is skipped.
                        ctlId.Enabled = drPara(i)("Value")

                        'テキスト
                    Case "TEXT"
                        ' A DBNull Value clears the text instead of failing the assignment.
                        If IsDBNull(drPara(i)("Value")) = True Then
                            ctlId.Text = ""
                        Else
                            ctlId.Text = drPara(i)("Value")
                        End If

                        '表示可否
                    Case "VISIBLE"
                        ctlId.Visible = drPara(i)("Value")

                        'チェックボックス
                    Case "CHECKED"
                        objPara = ctlId
                        ' Resolved by name at run time; a control without such a property raises
                        ' an exception that the Catch swallows.
                        objPara.CHECKED = CBool(drPara(i)("VALUE"))

                        '数値内小数点以下有効桁
                    Case "DECIMALPLACE"
                        objPara = ctlId
                        objPara.decimalplace = CInt(drPara(i)("VALUE"))

                        'ﾌｫｰﾏｯﾄ
                    Case "FORMATTEXT"
                        objPara = ctlId
                        objPara.FORMATTEXT = drPara(i)("VALUE")

                        'IMEMODE
                    Case "IMEMODE"
                        ' Value is taken as the integer of the ImeMode enumeration.
                        ctlId.ImeMode = CInt(drPara(i)("VALUE"))

                        '入力可能長
                    Case "MAXLENGTH"
                        objPara = ctlId
                        objPara.MAXLENGTH = drPara(i)("VALUE")

                End Select
            Catch ex As Exception
            End Try
        Next

        ' The result is True even when rows were skipped or none matched.
        Return True
    End Function

    ''' <summary>コントロール環境情報メソッド (図形オブジェクト用)</summary>
    ''' <param name="clsPara">ClsIDインスタンス</param>
    ''' <param name="ctlPara">コントロールパラメータ</param>
    ''' <param name="strCtlName">コントロール名</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <remarks>(create:)</remarks>
    Public Function SetCtlProp(ByVal clsPara As String, ByVal ctlPara As VB.Collection, _
                               ByVal strCtlName As String, ByVal dtPara As DataTable) As Boolean
        Dim strWhere As String
        Dim i As Integer
        Dim drPara As DataRow()
        Dim strType As String
        Dim ctlTemp As System.Windows.Forms.Control
        Dim varPara As Object

        'センテンス生成
        '区分
        strWhere = ""
        '区分
        strWhere = "Key1 = '" & clsPara & "' and "
        'ID
        strWhere = strWhere & "Key2 = '" & strCtlName & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)

        ' Every matching row is applied to every item of the collection, so all items get the same
        ' settings.
        For i = drPara.GetLowerBound(0) To drPara.GetUpperBound(0)
            ' The Try sits inside both loops, so one failing row/item pair skips only that pair.
            For Each varPara In ctlPara
                Try
                    'プロパティ解析
                    strType = UCase(VB.Format(drPara(i)("Key3"), ""))

                    'プロパティ別にセット
                    Select Case strType

                        '使用可否
                        Case "ENABLED"
                            ' The cast to Control fails for items that are not controls; that pair
                            ' is then skipped.
                            ctlTemp = varPara
                            ctlTemp.Enabled = drPara(i)("Value")

                            'テキスト
                        Case "TEXT"
                            ctlTemp = varPara
                            If IsDBNull(drPara(i)("Value")) = True Then
                                ctlTemp.Text = ""
                            Else
                                ctlTemp.Text = drPara(i)("Value")
                            End If

                            '表示可否
                        Case "VISIBLE"
                            ctlTemp = varPara
                            ctlTemp.Visible = drPara(i)("Value")

                            'チェックボックス
                        Case "CHECKED"
                            ' Applied late-bound directly on the collection item, with no cast to
                            ' Control.
                            varPara.CHECKED = CBool(drPara(i)("VALUE"))

                            '数値内小数点以下有効桁
                        Case "DECIMALPLACE"
                            varPara.decimalplace = CInt(drPara(i)("VALUE"))

                            'ﾌｫｰﾏｯﾄ
                        Case "FORMATTEXT"
                            varPara.FORMATTEXT = drPara(i)("VALUE")

                            'IMEMODE
                        Case "IMEMODE"
                            ' Unlike the single-control overload, this assigns Value without CInt
                            ' and relies on implicit conversion.
                            varPara.ImeMode = drPara(i)("VALUE")

                            '入力可能長
                        Case "MAXLENGTH"
                            varPara.MAXLENGTH = drPara(i)("VALUE")

                    End Select
                Catch ex As Exception
                End Try
            Next
        Next

        Return True
    End Function

    ''' <summary>フォーム環境情報セットメソッド（フォーム用）</summary>
    ''' <param name="strScreenId">ClsIDインスタンス</param>
    ''' <param name="frmId">フォームパラメータ</param>
    ''' <param name="dtConf">設定ファイルデータテーブル</param>
    ''' <remarks>(create:)</remarks>
    Public Function SetFrmProp(ByVal strScreenId As String, ByVal frmId As Object, _
                               ByVal dtConf As DataTable) As Boolean
        Dim strWhere As String
        Dim i As Integer
        Dim drPara As DataRow()
        Dim strType As String

        'センテンス生成
        strWhere = "KUBUN = 'FORM'"

        'レコード取得
        drPara = dtConf.Select(strWhere)
        ' There is no Try here, so a non-Form frmId or an unconvertible Enabled value throws to
        ' the caller.
        For i = drPara.GetLowerBound(0) To drPara.GetUpperBound(0)

            'プロパティ解析
            strType = UCase(VB.Format(drPara(i)("Key2"), ""))

            'プロパティ別にセット
            Select Case strType
                Case "ENABLED"
                    CType(frmId, System.Windows.Forms.Form).Enabled = drPara(i)("Value")
                Case "TEXT"
                    ' strWhere is reused as the caption buffer.
                    strWhere = ""
                    If IsDBNull(drPara(i)("Value")) = False Then
                        strWhere = strWhere + drPara(i)("Value")
                    End If
                    ' Appends "(chain) vendor" from ITZ99Z. Example: Value "Menu", chain "A" and
                    ' vendor "B" give "Menu(A) B". If ITZ99Z throws, the caption keeps what was
                    ' built so far, e.g. "Menu(".
                    Try
                        strWhere = strWhere & "("
                        strWhere = strWhere & ITZ99Z.p_strChainNM
                        strWhere = strWhere & ") "
                        strWhere = strWhere & ITZ99Z.p_strVenderNM
                    Catch ex As Exception    '2012/06/08 障害報告No.0515 追加（番号②）
                    End Try

                    CType(frmId, System.Windows.Forms.Form).Text = strWhere
            End Select
        Next
        ' Returns True whenever no exception escaped.
        SetFrmProp = True
    End Function

    ''' <summary>環境情報選択構文生成メソッド(種類による選択)</summary>
    ''' <param name="strKubun">設定種類</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <param name="drPara">環境設定データ行</param>
    ''' <remarks>(create:)</remarks>
    Public Function GetConfInfo(ByVal strKubun As String, ByVal dtPara As DataTable, ByRef drPara As DataRow()) As Boolean
        Dim strWhere As String

        '検索文字列生成
        strWhere = "Kubun = '" & strKubun & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)
        If drPara.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>環境情報選択構文生成メソッド(種類, Key1による選択)</summary>
    ''' <param name="strKubun">設定種類</param>
    ''' <param name="strKey1">キー１</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <param name="drPara">環境設定データ行</param>
    ''' <remarks>(create:)</remarks>
    Public Function GetConfInfo(ByVal strKubun As String, ByVal strKey1 As String, _
                                ByVal dtPara As DataTable, ByRef drPara As DataRow()) As Boolean
        Dim strWhere As String

        '検索文字列生成
        '区分
        strWhere = ""
        ' All conditions are joined with "and", so a row must match every key given.
        strWhere = strWhere & "Kubun = '" & strKubun & "' and "

        'Key1
        strWhere = strWhere & "Key1 = '" & strKey1 & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)
        If drPara.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>環境情報選択構文生成メソッド(種類, Key1, Key2による選択)</summary>
    ''' <param name="strConfigKind">設定種類</param>
    ''' <param name="strScreen">キー１</param>
    ''' <param name="strEntryID">キー２</param>
    ''' <param name="dtConf">設定ファイルデータテーブル</param>
    ''' <param name="drAry">環境設定データ行</param>
    ''' <remarks>(create:)</remarks>
    Public Function GetConfInfo(ByVal strConfigKind As String, ByVal strScreen As String, _
                                ByVal strEntryID As String, ByVal dtConf As DataTable, _
                                ByRef drAry As DataRow()) As Boolean
        Dim strWhere As String

        '検索文字列生成
        '区分
        strWhere = ""
        ' Key1 is the screen and Key2 the entry ID; both must match along with the kind.
        strWhere = strWhere & "Kubun = '" & strConfigKind & "' and "
        'Key1
        strWhere = strWhere & "Key1 = '" & strScreen & "' and "

        'Key2
        strWhere = strWhere & "Key2 = '" & strEntryID & "'"

        'レコード取得
        drAry = dtConf.Select(strWhere)
        If drAry.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>環境情報選択構文生成メソッド(Kubun, Key1, Key2, Key3による選択)</summary>
    ''' <param name="strKubun">設定種類</param>
    ''' <param name="strKey1">キー１</param>
    ''' <param name="strKey2">キー２</param>
    ''' <param name="strKey3">キー３</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <param name="drPara">環境設定データ行</param>
    ''' <remarks>(create:)</remarks>
    Public Function GetConfInfo(ByVal strKubun As String, ByVal strKey1 As String, _
                                ByVal strKey2 As String, ByVal strKey3 As String, _
                                ByVal dtPara As DataTable, ByRef drPara As DataRow()) As Boolean
        Dim strWhere As String

        '検索文字列生成
        '区分
        strWhere = ""
        ' The four-key filter narrows the rows to one property setting of one entry.
        strWhere = strWhere & "Kubun = '" & strKubun & "' and "

        'Key1
        strWhere = strWhere & "Key1 = '" & strKey1 & "' and "

        'Key2
        strWhere = strWhere & "Key2 = '" & strKey2 & "' and "

        'Key3
        strWhere = strWhere & "Key3 = '" & strKey3 & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)
        If drPara.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns the first matching row's VALUE as a Boolean through implicit conversion. No match or
    ''' DBNull gives False, while unconvertible text throws to the caller.
    ''' </summary>
    Public Function GetConfInfoEnable(ByVal strKubun As String, _
                                      ByVal strKey1 As String, _
                                      ByVal strKey2 As String, _
                                      ByVal strKey3 As String, _
                                      ByVal dtPara As DataTable) As Boolean

        Dim drPara As DataRow()

        ' drPara starts unassigned; GetConfInfo fills it through ByRef before it is read.
        If GetConfInfo(strKubun, strKey1, strKey2, strKey3, dtPara, drPara) = False Then Return False
        If IsDBNull(drPara(0)("VALUE")) = True Then Return False
        Return drPara(0)("VALUE")

    End Function

    ''' <summary>コントロール環境情報メソッド（単体コントロール用）</summary>
    ''' <param name="strClsName">ClsIDインスタンス</param>
    ''' <param name="txtPara">コントロールパラメータ</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <remarks>(create:)</remarks>
    Public Sub SetCtlITY011txt(ByVal strClsName As String, ByRef txtPara As ClsITY011, ByRef dtPara As DataTable)
        Dim strWhere As String
        Dim i As Integer
        Dim drPara As DataRow()
        Dim strType As String

        'センテンス生成
        '区分
        strWhere = "Key1 = '" & strClsName & "' and "
        'ID
        strWhere = strWhere & "Key2 = '" & txtPara.Name & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)
        ' The rows are matched by Key1 = strClsName and Key2 = the control's Name, and Key3 names
        ' the property to set.
        For i = drPara.GetLowerBound(0) To drPara.GetUpperBound(0)

            'プロパティ解析
            strType = UCase(VB.Format(drPara(i)("Key3"), ""))

            'プロパティ別にセット
            Select Case strType

                '使用可否
                Case "ENABLED"
                    Try
                        ' ENABLED is applied as ReadOnly = Not value and TabStop = value, so
                        ' "False" leaves the control enabled but read-only and skipped by Tab.
                        ' ReadOnly may already be set if the TabStop assignment throws.
                        txtPara.ReadOnly = Not CBool(drPara(i)("Value"))
                        txtPara.TabStop = drPara(i)("Value")
                    Catch
                        ' Fallback when the first pair fails. An exception raised inside this
                        ' Catch is not handled here and reaches the caller.
                        txtPara.Enabled = drPara(i)("Value")
                    End Try

                    'テキスト
                Case "TEXT"
                    Try
                        If IsDBNull(drPara(i)("Value")) = True Then
                            txtPara.Text = ""
                        Else
                            txtPara.Text = drPara(i)("Value")
                        End If
                    Catch
                    End Try
                    '表示可否
                Case "VISIBLE"
                    Try
                        txtPara.Visible = drPara(i)("Value")
                    Catch
                    End Try
                    '入力必須可否
                Case "MUSTINPUT"
                    Try
                        ' Stores the must-input flag as a Boolean in Tag.
                        txtPara.Tag = CBool(drPara(i)("Value"))
                    Catch
                    End Try
                    '文字選択可否
                Case "HIGHLIGHTTEXT"
                    Try
                        txtPara.HighlightText = drPara(i)("Value")
                    Catch
                    End Try
                    '入力可能長
                Case "MAXLENGTH"
                    Try
                        txtPara.MaxLength = drPara(i)("Value")
                    Catch
                    End Try
                    '半角文字のみ
                Case "HANKAKUONLY"
                    Try
                        txtPara.HankakuOnly = drPara(i)("Value")
                    Catch
                    End Try
                    '全角文字のみ
                Case "ZENKAKUONLY"
                    Try
                        txtPara.ZenkakuOnly = drPara(i)("Value")
                    Catch
                    End Try
                    '小文字使用可否
                Case "ALLOWLOWER"
                    Try
                        txtPara.AllowLower = drPara(i)("Value")
                    Catch
                    End Try
                    '大文字使用可否
                Case "ALLOWUPPER"
                    Try
                        txtPara.AllowUpper = drPara(i)("Value")
                    Catch
                    End Try
                    '数字使用可否
                Case "ALLOWNUMBER"
                    Try
                        txtPara.AllowNumber = drPara(i)("Value")
                    Catch
                    End Try
                    '大文字小文字区別
                Case "CHARACTERCASING"
                    Try
                        ' Select Case compares Value against "UPPER" and "LOWER" with the default
                        ' binary (case-sensitive) compare; any other value leaves CharacterCasing
                        ' unchanged.
                        Select Case drPara(i)("Value")
                            Case "UPPER"
                                CType(txtPara, System.Windows.Forms.TextBox).CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                            Case "LOWER"
                                CType(txtPara, System.Windows.Forms.TextBox).CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
                        End Select
                    Catch
                    End Try
            End Select
        Next
    End Sub

    ''' <summary>コントロール環境情報メソッド（数字コントロール用）</summary>
    ''' <param name="strClsName">ClsIDインスタンス</param>
    ''' <param name="numPara">コントロールパラメータ</param>
    ''' <param name="dtPara">設定ファイルデータテーブル</param>
    ''' <remarks>(create:)</remarks>
    Public Sub SetCtlITY012txt(ByVal strClsName As String, ByRef numPara As ClsITY012, ByRef dtPara As DataTable)
        Dim strWhere As String
        Dim i As Integer
        Dim drPara As DataRow()
        Dim strType As String

        'センテンス生成
        '区分
        strWhere = "Key1 = '" & strClsName & "' and "
        'ID
        strWhere = strWhere & "Key2 = '" & numPara.Name & "'"

        'レコード取得
        drPara = dtPara.Select(strWhere)
        ' Same Key1/Key2 matching as SetCtlITY011txt, using numPara.Name.
        For i = drPara.GetLowerBound(0) To drPara.GetUpperBound(0)

            'プロパティ解析
            strType = UCase(VB.Format(drPara(i)("Key3"), ""))

            'プロパティ別にセット
            Select Case strType

                '使用可否
                Case "ENABLED"
                    Try
                        ' Same ENABLED mapping as the text variant: ReadOnly and TabStop first,
                        ' with Enabled only as the fallback.
                        numPara.ReadOnly = Not CBool(drPara(i)("Value"))
                        numPara.TabStop = drPara(i)("Value")
                    Catch
                        numPara.Enabled = drPara(i)("Value")
                    End Try
                    'テキスト
                Case "TEXT"
                    Try
                        If IsDBNull(drPara(i)("Value")) = True Then
                            numPara.Text = ""
                        Else
                            numPara.Text = drPara(i)("Value")
                        End If
                    Catch
                    End Try
                    '表示可否
                Case "VISIBLE"
                    Try
                        numPara.Visible = drPara(i)("Value")
                    Catch
                    End Try
                    '入力必須可否
                Case "MUSTINPUT"
                    Try
                        numPara.Tag = CBool(drPara(i)("Value"))
                    Catch
                    End Try
                    '文字選択可否
                Case "HIGHLIGHTTEXT"
                    Try
                        numPara.HighlightText = drPara(i)("Value")
                    Catch
                    End Try
                    '小数点以下桁数
                Case "DECIMALPLACE"
                    Try
                        ' CInt rounds a fractional Value, e.g. "2.6" gives 3 decimal places.
                        numPara.DecimalPlace = CInt(drPara(i)("Value"))
                    Catch
                    End Try
                    'ﾌｫｰﾏｯﾄ
                Case "FORMATTEXT"
                    Try
                        numPara.FormatText = drPara(i)("Value")
                    Catch
                    End Try
                    '最大値
                Case "MAXVALUE"
                    Try
                        ' MaxValue and MinValue are assigned by implicit conversion of Value; text
                        ' that does not convert is silently skipped.
                        numPara.MaxValue = drPara(i)("Value")
                    Catch
                    End Try
                    '最小値
                Case "MINVALUE"
                    Try
                        numPara.MinValue = drPara(i)("Value")
                    Catch
                    End Try
                    '初期設定値
                Case "VALUETEXT"
                    Try
                        ' Applies the initial value last among the listed properties only when its
                        ' row comes last in the Select result; the row order follows the table,
                        ' not this list.
                        numPara.ValueText = drPara(i)("Value")
                    Catch
                    End Try
            End Select
        Next
    End Sub

End Class
