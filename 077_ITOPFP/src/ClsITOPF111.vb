''' <summary>
''' A form that receives a fixed-format file keyed "TSHFMT", imports it, and can print a report
''' built from the imported rows. OnLoad reads the "ITOPF11" configuration set, applies it to the
''' controls and logs a start entry; OnClosed drops that set and logs a finish entry. btnStart_Click
''' runs the chain: the download object writes a file, the import object reads it, and the report
''' dataset and print objects run only when chkProof is checked and the import reports blnPrinted.
''' sche_dateGet runs the same chain without the confirmation prompt, using a second context whose
''' connection opens at the configured OUT_DBPATH.
''' </summary>
Public Class ClsITOPF111
    Inherits ITZP.ClsITZ013

    ''' <summary>
    ''' Shared context used for configuration (p_ITZ09E), message boxes and form names (p_ITZ09C),
    ''' the history log (p_ITZ09F) and path joining.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Handed to the import and report-dataset objects; stays Nothing after the first two
    ''' constructors until sche_dateGet builds one.
    ''' </summary>
    Public ITO99Z As ITOP.ClsITO99Z

    Public ITOPF198 As ClsITOPF198

    ''' <summary>
    ''' Copied from the import object's p_STRUpdateTime before ImportData is called, then passed as
    ''' the last argument of LPstrMakeSQL.
    ''' </summary>
    Public p_STRUpdateYMD As String

    Public strSQL As String

#Region "定数定義"
    Const c_ReceiveFileNM As String = "TSHFMT"
    Const c_Format_fix As String = "FIXED"
    ''' <summary>
    ''' Both constants hold the same key pair used by GetConfFile, DropConfData and PutConfFile;
    ''' sche_dateGet passes the same text as literals.
    ''' </summary>
    Const c_ITOPF As String = "ITOPF11"
    Const c_ITOPF01 As String = "ITOPF11"
    Const c_Start As String = "開始"
    Const c_Finish As String = "終了"
    Const c_Kakunin As String = "確認"

    Const c_Msg As String = "支払データ受信処理を開始します"
#End Region

    Public strReportPath As String
    ''' <summary>
    ''' Serves as the REPORT lookup key for both the SCHEMA and REPORT settings, and as the report
    ''' ID given to PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTOPF101"
    Private strReportID2 As String = ""
    Private strReportID3 As String = ""
    Public strSchemaPath As String
    Public dsTempProof As DataSet
    Public dsTempGokei As DataSet
    Public dsTempMeisai As DataSet
    Public dsTemp As New DataSet
    Public tempDR As DataRow
    Private strMsgFLG As String
    ''' <summary>
    ''' Set only by sche_dateGet; while True, btnStart_Click skips the Yes/No confirmation.
    ''' </summary>
    Private sche_flg As Boolean = False

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The parameterless constructor builds its own context and leaves ITO99Z as Nothing.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPF198 = New ClsITOPF198()


    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITOPF198 = New ClsITOPF198()

    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPF198 = New ClsITOPF198()

    End Sub

#End Region

#Region " 独自のイベント("

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Control properties and the start history entry are applied only when GetConfFile returns
        ' True; otherwise the form keeps its designer values.
        With ITZ99Z.p_ITZ09E
            '構成情報の取得
            If .GetConfFile(c_ITOPF, c_ITOPF01) Then
                'フォーム情報の取得
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))

                '各コントロールへの値設定
                .SetCtlProp(Me.Name, Me.grpMode, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.grpReport, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoNormal, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoRereceive, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.chkProof, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.chkGokei, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.chkMeisai, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.btnStart, .p_dsFuncConf.Tables(0))

                ' The main toolbar is hidden, so closing goes through ctlToolBar_Exit.
                ctlToolBar.Visible = False

                Me.Refresh()

                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                               ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                               ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)
            End If
        End With

    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Runs even if OnLoad's configuration read failed, so a finish entry is written without a
        ' matching start entry.
        ITZ99Z.p_ITZ09E.DropConfData(c_ITOPF, c_ITOPF01)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)
    End Sub

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick

        ' The index is looked up in ctlToolBar_Exit even when ctlToolBar raised the event; a
        ' button not found there gives -1 and falls to Case Else.
        Dim ix As Integer = ctlToolBar_Exit.Buttons.IndexOf(e.Button)   'クリックされたボタンインデックス

        Select Case ix

            Case 0
                ' Saves the chkProof state before closing so the next GetConfFile restores it.
                Call LP_ConfSaveProc()
                '閉じる
                Me.Close()
            Case Else

        End Select

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim strMsg As String
        strMsg = c_Msg

        If Not sche_flg Then
            ' Answering No leaves before the cursor and Enabled state are touched, so nothing
            ' needs restoring.
            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, strMsg, c_Kakunin) = MsgBoxResult.No Then Exit Sub
        End If

        Dim objITOPF112 As ClsITOPF112

        ' The form is disabled during the run and restored at the end, or by the early exit when
        ' the report path is missing.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        objITOPF112 = New ClsITOPF112(ITZ99Z, ITOPF198)
        objITOPF112.strFileID = c_ReceiveFileNM
        ' The re-receive radio button sets p_blnSaiJyushin; the normal button has no other effect
        ' here.
        objITOPF112.p_blnSaiJyushin = rdoRereceive.Checked
        ' If BiginDownload returns False, no import or report is attempted.
        If objITOPF112.BiginDownload Then
            Dim objITOPF113 As New ClsITOPF113(ITZ99Z, ITO99Z)
            objITOPF113.p_strFileID = c_ReceiveFileNM
            objITOPF113.p_strFormat = c_Format_fix
            ' The import reads the file the download just wrote; CInt narrows lngCMHNO and throws
            ' an OverflowException above the Integer range.
            objITOPF113.p_strFilePath = objITOPF112.strOutfileName
            objITOPF113.p_intCMHNO = CInt(objITOPF112.lngCMHNO)
            p_STRUpdateYMD = objITOPF113.p_STRUpdateTime


            If objITOPF113.ImportData Then
                '受信データがある場合
                If objITOPF113.p_blnContainsData Then
                    '支払リスト印刷後の場合だけ仕入データを出力
                    If chkProof.Checked And objITOPF113.blnPrinted Then
                        Dim objITOPF142 As New ClsITOPF142(ITZ99Z, ITO99Z)

                        Dim strValue As String
                        Dim drConfs() As DataRow
                        ' Reset each run, so a missing config row or a DBNull VALUE leaves it
                        ' empty and shows message 4.
                        strSchemaPath = String.Empty
                        '仕入リストのコンフィグを取得
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drConfs) Then
                            'スキーマ名を取得
                            If Not IsDBNull(drConfs(0).Item("VALUE")) Then
                                strValue = CStr(drConfs(0).Item("VALUE"))

                                'スキーマパスを再構築
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)

                            End If
                        End If

                        If strSchemaPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                        Else
                            ' Four empty filters plus the update timestamp form the SQL; if
                            ' LPblnCreateDS returns False, nothing is printed and no message is
                            ' shown here.
                            If objITOPF142.LPblnCreateDS(objITOPF142.LPstrMakeSQL("", "", "", "", p_STRUpdateYMD), strSchemaPath) Then

                                Me.Enabled = False
                                '仕入リストのコンフィグを取得
                                strReportPath = String.Empty
                                ' Same lookup as the schema one, with the REPORT key, giving the
                                ' report file name joined to the base report path.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drConfs) Then
                                    'レポート名を取得
                                    If Not IsDBNull(drConfs(0).Item("VALUE")) Then
                                        strValue = CStr(drConfs(0).Item("VALUE"))
                                        'レポートパスを再構築
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)

                                    End If
                                End If

                                ' This exit bypasses the end of the method, so it restores the
                                ' cursor and Enabled state itself.
                                If strReportPath = String.Empty Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                    Me.Cursor = Cursors.Default
                                    Me.Enabled = True
                                    Exit Sub

                                End If
                                ' The dataset filled by LPblnCreateDS is taken from objITOPF142
                                ' and handed with the path and ID to the print object.
                                dsTemp = objITOPF142.dstemp
                                Dim objITZ014 As New ITZP.ClsITZ014(ITZ99Z)
                                objITZ014.PrepareReport(Me.strReportPath, strReportID, dsTemp)
                                If objITZ014.PrintReport Then
                                    objITOPF142 = Nothing
                                End If

                            End If

                        End If

                    End If

                End If
            End If
        End If
        ' Reached on every other path, including a failed download or import.
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes back only the chkProof state; chkGokei and chkMeisai are applied from configuration
    ''' but never saved here.
    ''' </summary>
    Private Sub LP_ConfSaveProc()
        Dim ix As Integer
        With ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)
            For ix = 0 To .Rows.Count - 1
                ' Matches rows whose KUBUN is CONTROL and Key3 is CHECKED; VALUE becomes "TRUE" or
                ' "FALSE" because CStr of a Boolean gives "True" or "False".
                If CBool(.Rows(ix).Item("KUBUN") = "CONTROL" And .Rows(ix).Item("Key3") = "CHECKED") Then
                    If .Rows(ix).Item("Key2") = "chkProof" Then
                        .Rows(ix).Item("VALUE") = CStr(chkProof.Checked).ToUpper()
                    End If
                End If
            Next
            ' Changes are accepted before PutConfFile writes the table out.
            .AcceptChanges()
            ITZ99Z.p_ITZ09E.PutConfFile(c_ITOPF, c_ITOPF01)
        End With
    End Sub
    ''' <summary>
    ''' Turns a column value into SQL literal text. DBNull gives "NULL", or with blnReplace a quoted
    ''' default for strings and the default or "0" for numbers. Example: DBNull, blnReplace True,
    ''' blnString False, default "" gives "0". Non-null strings pass through ReSNGL and are wrapped
    ''' in single quotes; numbers are used as their CStr text.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        Dim strWork As String
        Dim objWork As Object

        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    '文字列
                    strWork = "'" & txtDefault & "'"
                Else
                    '数値
                    If txtDefault = String.Empty Then
                        strWork = "0"
                    Else
                        strWork = txtDefault
                    End If
                End If
            Else
                strWork = "NULL"
            End If
        Else
            objWork = CStr(objCol)
            If blnString Then
                '文字列
                strWork = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CType(objWork, String)) & "'"
            Else
                '数値
                strWork = CStr(objWork)
            End If
        End If

        Return strWork

    End Function
    ''' <summary>
    ''' Builds one "column = value" fragment for an UPDATE. DBNull, a blank string or a number whose
    ''' Val is 0 returns "" and leaves blnUpdated unchanged. Example: numeric value 3, strColName2
    ''' "QTY", blnComma True gives vbCrLf &amp; ",QTY = 3" and sets blnUpdated True.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
            ByVal strColName As String, ByVal strColName2 As String, _
            ByRef dr As DataRow, ByVal blnString As Boolean, _
            Optional ByVal blnComma As Boolean = True) As String

        If IsDBNull(dr.Item(strColName)) Then
            Return String.Empty
        Else
            If blnString Then
                '文字項目があるか？
                If Trim(dr.Item(strColName)) <> String.Empty Then
                    '要素あり
                Else
                    '文字項目にから文字以外ならば、要素なし
                    Return String.Empty
                End If
            Else
                '数値項目にゼロ以外があるか？
                If Val(dr.Item(strColName)) <> 0 Then
                    '要素あり
                Else
                    '数字項目にゼロならば、要素なし
                    Return String.Empty
                End If
            End If

            Dim strWork As String
            strWork = vbCrLf
            If blnComma Then strWork &= ","
            strWork &= strColName2 & " = " & LPstrEditSQL(dr.Item(strColName), blnString)
            blnUpdated = True
            Return strWork
        End If

    End Function

    ''' <summary>
    ''' Unattended entry point: sets sche_flg, reloads the configuration and applies the three
    ''' checkbox settings before running btnStart_Click.
    ''' </summary>
    Public Function sche_dateGet() As String
        Me.sche_flg = True

        With ITZ99Z.p_ITZ09E
            '構成情報の取得
            .GetConfFile("ITOPF11", "ITOPF11")

            '各コントロールへの値設定
            .SetCtlProp(Me.Name, Me.chkProof, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.chkGokei, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.chkMeisai, .p_dsFuncConf.Tables(0))
        End With
        'CHAIN DB情報の取得
        Dim ret As String
        Dim strValue As String
        Dim strWHERE As String
        Dim drs() As DataRow

        ' A new context is built and its fields are assigned from ITZ99Z one by one; the chain and
        ' vendor codes must be copied before ITZ09G is built below.
        ITO99Z = New ITOP.ClsITO99Z(False)
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09A = ITZ99Z.p_ITZ09A
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09B = ITZ99Z.p_ITZ09B
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09C = ITZ99Z.p_ITZ09C
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09E = ITZ99Z.p_ITZ09E
        CType(ITO99Z, ITZP.ClsITZ99Z).blnDebug = ITZ99Z.blnDebug
        CType(ITO99Z, ITZP.ClsITZ99Z).blnITTMR = ITZ99Z.blnITTMR
        CType(ITO99Z, ITZP.ClsITZ99Z).BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        CType(ITO99Z, ITZP.ClsITZ99Z).MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        CType(ITO99Z, ITZP.ClsITZ99Z).p_intChainMod = ITZ99Z.p_intChainMod
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strChainCD = ITZ99Z.p_strChainCD
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strChainNM = ITZ99Z.p_strChainNM
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strReportPath = ITZ99Z.p_strReportPath
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strSchemaPath = ITZ99Z.p_strSchemaPath
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strSysEnv = ITZ99Z.p_strSysEnv
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strVenderCD = ITZ99Z.p_strVenderCD
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strVenderNM = ITZ99Z.p_strVenderNM
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strVerNo = ITZ99Z.p_strVerNo
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strVersion = ITZ99Z.p_strVersion
        CType(ITO99Z, ITZP.ClsITZ99Z).REPORTFLD = ITZ99Z.REPORTFLD
        CType(ITO99Z, ITZP.ClsITZ99Z).SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        ' Closes the connection the new context opened by default before p_ITZ09D is replaced.
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.p_oleCon.Close()

        Dim OUT_DBPath As String

        'CHAIN DBのパス取得
        strWHERE = "KUBUN='OUT_DBPATH'"

        'レコードの取得
        drs = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWHERE)
        If drs.Length > 0 Then
            strValue = CStr(drs(0).Item("VALUE"))
            If Trim(strValue) <> String.Empty Then
                OUT_DBPath = strValue    'CHAIN DBパス返却
            End If
        End If

        'データベースオープン
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D = Nothing
        ' The replacement connection object opens at OUT_DBPath, and ITZ09G is built on it with
        ' the copied chain and vendor codes.
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D = New ITOP.ClsITO09D(OUT_DBPath, False)
        CType(ITO99Z, ITZP.ClsITZ99Z).p_strDBPath = OUT_DBPath
        CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G = New ITOP.ClsITO09G(CType(CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D, ITOP.ClsITO09D), CType(ITO99Z, ITZP.ClsITZ99Z).p_strChainCD, CType(ITO99Z, ITZP.ClsITZ99Z).p_strVenderCD)

        Try
            ' The click handler ignores its arguments, so placeholder objects are enough.
            btnStart_Click(New Object, New EventArgs)
        Finally
            ' Closes the chain database connection opened above once the run ends, whether it
            ' returns or fails.
            CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.p_oleCon.Close()
        End Try

        Return ret

    End Function
#End Region
End Class
