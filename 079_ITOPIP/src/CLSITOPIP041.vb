' Prints or previews one of two lists built from ITTNHH delivery headers left-joined with ITTNHM
' detail lines: a line-by-line NOU list or a KOGUTI list grouped per delivery date, vendor and
' shop. The sent and unsent radio buttons reload the send-date, delivery-date and shop combo boxes
' through LP_SetCboBox. A print or preview click validates the input and resolves the report and
' schema paths from system configuration. It then builds the dataset with LPblnCreateDS_NOU or
' LPblnCreateDS_KOGUTI and hands it to ClsITZ014. When the report is printed, LPblnUpdNHH stamps
' an issue-date column using filter values captured in fields during the click.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z

Partial Public Class CLSITOPIP041

    ''' <summary>
    ''' ITZ99Z supplies configuration, message boxes, logging, history and the session chain and
    ''' vendor codes used in every query, while ITO99Z supplies the database access used for the
    ''' list queries, combo loading and the update.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z

    ''' <summary>
    ''' Path of the report for whichever list radio is checked. It is set in the click handler and
    ''' passed to PrepareReport.
    ''' </summary>
    Dim strReportPath As String
    Dim strReportPath_NOU As String
    Dim strReportPath_KOGUTI As String

    ''' <summary>
    ''' Configuration IDs for the two reports. Each is also passed to PrepareReport together with
    ''' its dataset, and strReportID_NOU is the key for the schema lookup for both lists.
    ''' </summary>
    Dim strReportID_NOU As String = "RptITOPIP041"
    Dim strReportID_KOGUTI As String = "RptITOPIP042"

    Dim strSchemaPath As String
    Dim strNow As String
    ''' <summary>
    ''' strSND_DT, strNOU_DT and strMSE are captured from the combos on each print or preview click
    ''' and reused by LPblnUpdNHH. strNOU_DT holds the delivery date with its slashes removed.
    ''' </summary>
    Dim strSND_DT As String
    Dim strNOU_DT As String
    Dim strMSE As String
    ''' <summary>
    ''' strSYA_NM is filled from the chain name on load and copied into every NOU row. strTRI_TEL is
    ''' filled by LP_GetTRINM and copied into every KOGUTI row.
    ''' </summary>
    Dim strSYA_NM As String
    Dim strTRI_TEL As String

    ''' <summary>
    ''' These two values serve three roles: the target passed to LP_SetCboBox, the mode passed to
    ''' LPblnUpdNHH (0 stamps NHH_NHL_DT, 1 stamps NHH_KGL_DT), and c_intMISO as the extra
    ''' constructor argument for the KOGUTI report.
    ''' </summary>
    Private Const c_intSOSUMI As Integer = 0
    Private Const c_intMISO As Integer = 1

    '-----<帳票データテーブル生成>-----
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Each dataset is replaced by its builder on every run. The public drTemp field is hidden by
    ''' local variables of the same name inside both builders.
    ''' </summary>
    Public dsTemp_KOGUTI As New DataSet
    Public drTemp As DataRow

    '**************************************************
    '*Name     :Sub New
    '*Purpose  :コンストラクタ
    '*         :
    '**************************************************
    Public Sub New()

        MyBase.New()

        ' Creates fresh helper instances, unlike the overload below, which shares the caller's
        ' objects.
        ITZ99Z = New ITZP.ClsITZ99Z
        ITO99Z = New ITOP.ClsITO99Z

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化作業を追加します。

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        MyBase.New()

        ' The passed instances are stored as they are, so p_strChainCD, p_strVenderCD and the
        ' other session values read throughout the form come from the caller's objects.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    '**************************************************
    '*Name　　:Sub Form_Load
    '*Purpose　:フォームロード
    '*         :
    '**************************************************
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' Form and control properties are applied only when the configuration file loads.
        ' Otherwise the controls keep their designer settings, and the rest of the load still
        ' runs.
        If ITZ99Z.p_ITZ09E.GetConfFile(CStr("ITOPIP"), CStr("ITOPIP041")) Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("CLSITOPIP041", Me, .p_dsFuncConf.Tables("ITOPIP041"))
                'フォーム項目プロパティ設定処理
                .SetCtlProp(Me.Name, rboNou_List, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, rboKo_List, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, cboSnd_DT, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, rbo_Miso, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, lbl_Send_DT, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, lbl_MSE, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, lbl_NOU_DT, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, cboSnd_DT, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, cboNou_DT, .p_dsFuncConf.Tables("ITOPIP041"))
                .SetCtlProp(Me.Name, cboMSE, .p_dsFuncConf.Tables("ITOPIP041"))
            End With
        End If
        ''初期処理
        LP_SetDisplayStatus()
        ' The vendor phone number is read once here, before any list can be built, because
        ' LPblnCreateDS_KOGUTI copies it into each grouped row.
        LP_GetTRINM()

        strSYA_NM = ITZ99Z.p_strChainNM

        Me.Refresh()

        '操作履歴書込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


    End Sub

    '**************************************************
    '*Name     :Sub Form_Closed
    '*Purpose  :終了処理
    '*         :
    '**************************************************
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        'フォーム項目プロパティ削除処理
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", "ITOPIP041")

        '操作履歴書込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '**************************************************
    '*ProcName :Sub LP_SetDisplayStatus
    '*Purpose  :初期画面表示処理
    '*         :
    '*Updated  :
    '**************************************************
    Private Sub LP_SetDisplayStatus()

        ' Hides the Home and Save buttons. The click handler calls this again after every print or
        ' preview run, so they stay hidden.
        tbbHome.Visible = False
        tbbHome.ToolTipText = ""

        tbbSave.Visible = False
        tbbSave.ToolTipText = ""


    End Sub

    '**************************************************
    '*ProcName :Sub ctlToolBar_Clicked
    '*Purpose  :ツールバークリック処理
    '**************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim objSubRep As Object

        Dim drSub() As DataRow
        Dim strDetail_path As String = ""

        ' One handler serves both toolbars, routed by control name. Any other sender leaves
        ' immediately, without touching the form's enabled state.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"

                '終了処理 
                Close()
                Exit Sub

            Case "ctlToolBar"

                ' Button index 2 prints and index 3 previews, as decided further down. Every other
                ' index ends the Select with nothing done.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 2, 3

                        'ＮＯＵ日が未入力の場合
                        If Trim(cboNou_DT.Text) = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(90, "納品日は必須選択項目です。", Me.Text)
                            GoTo Have_Error
                        End If

                        '送信日が未入力の場合
                        If rbo_SOSUMI.Checked = True Then
                            If Trim(cboSnd_DT.Text) = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(90, "送信日を選択して下さい。", Me.Text)
                                GoTo Have_Error
                            End If
                        End If

                        'レポートパス取得
                        strReportPath_NOU = String.Empty
                        strReportPath_KOGUTI = String.Empty

                        ' GetConfInfo returning True is taken to mean drSub has at least one row,
                        ' because drSub(0) is read without a length check. A NULL VALUE leaves the
                        ' path empty.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID_NOU, "REPORT", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) Then

                            If Not IsDBNull(drSub(0)("VALUE")) Then
                                strDetail_path = CType(drSub(0)("VALUE"), String)
                                strReportPath_NOU = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDetail_path)
                            End If
                        End If
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID_KOGUTI, "REPORT", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) Then

                            If Not IsDBNull(drSub(0)("VALUE")) Then
                                strDetail_path = CType(drSub(0)("VALUE"), String)
                                strReportPath_KOGUTI = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDetail_path)
                            End If
                        End If

                        ' strReportPath is resolved for the checked list by repeating the lookup
                        ' made above for that report ID.
                        If rboNou_List.Checked = True Then
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID_NOU, "REPORT", _
                                                            ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) Then
                                If Not IsDBNull(drSub(0)("VALUE")) Then
                                    strDetail_path = CType(drSub(0)("VALUE"), String)
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDetail_path)
                                End If
                            End If
                        ElseIf rboKo_List.Checked = True Then
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID_KOGUTI, "REPORT", _
                                                            ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) Then
                                If Not IsDBNull(drSub(0)("VALUE")) Then
                                    strDetail_path = CType(drSub(0)("VALUE"), String)
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDetail_path)
                                End If
                            End If
                        End If

                        'スキーマパス取得
                        strSchemaPath = String.Empty
                        ' The schema entry is read under the NOU report ID for both lists, so both
                        ' datasets are shaped by the same schema file.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID_NOU, "SCHEMA", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) Then
                            If Not IsDBNull(drSub(0)("VALUE")) Then
                                strDetail_path = CType(drSub(0)("VALUE"), String)
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strDetail_path)
                            End If
                        End If

                        ''パラメータ設定()
                        strSND_DT = cboSnd_DT.Text

                        If Trim(cboNou_DT.Text) <> String.Empty Then
                            ' The three slash-separated parts are joined, so yyyy/MM/dd text
                            ' becomes yyyyMMdd. At least three parts are required, and the items
                            ' loaded with the 0000/00/00 format have exactly three.
                            Dim DT_Nou_DT() As String = cboNou_DT.Text.Split("/")
                            strNOU_DT = DT_Nou_DT(0) & DT_Nou_DT(1) & DT_Nou_DT(2)
                        End If

                        strMSE = Trim(cboMSE.Text)


                        'レポートパス取得エラー
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            GoTo Have_Error
                        End If

                        'スキーマパス取得エラー
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            GoTo Have_Error
                        End If


                        ' The dataset is rebuilt on every click, so changed combo values always
                        ' take effect. A schema read failure, a failed reader or zero rows returns
                        ' False and skips the report.
                        If rboNou_List.Checked = True Then

                            '-----<データセットの生成・取得>-----
                            'パラメータ変わる時データは再作成する
                            If Not LPblnCreateDS_NOU() Then
                                GoTo Have_Error
                            End If

                        End If

                        If rboKo_List.Checked = True Then

                            '-----<データセットの生成・取得>-----
                            'パラメータ変わる時データは再作成する
                            If Not LPblnCreateDS_KOGUTI() Then
                                GoTo Have_Error
                            End If

                        End If


                        ' The form stays disabled while the report runs. Every path after this
                        ' point reaches the shared labels that re-enable it.
                        Me.Enabled = False

                        If rboNou_List.Checked = True Then
                            objSubRep = New ITZP.ClsITZ014(ITZ99Z)

                            ''メニュー帳票準備
                            If Not objSubRep.PrepareReport(strReportPath, strReportID_NOU, dsTemp) Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                GoTo Finished
                            End If

                        Else

                            ' The KOGUTI report is constructed with c_intMISO as a second
                            ' argument, while the NOU report uses the one-argument constructor.
                            objSubRep = New ITZP.ClsITZ014(ITZ99Z, c_intMISO)

                            ''メニュー帳票準備
                            If Not objSubRep.PrepareReport(strReportPath, strReportID_KOGUTI, dsTemp_KOGUTI) Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                GoTo Finished
                            End If

                        End If

                        ''プレビュー
                        If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                            objSubRep.ShowDialog()
                        Else
                            objSubRep.PrintReport()
                        End If

                        ' The issue date is stamped only when p_ITZ014_IsPrinted is set after the
                        ' preview or print. A failed update shows a message but does not stop the
                        ' cleanup.
                        If ITZ99Z.p_ITZ014_IsPrinted Then
                            If rboNou_List.Checked = True Then
                                If Not LPblnUpdNHH(c_intSOSUMI) Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "リスト発行日時の更新に失敗しました。", Me.Text)
                                End If
                            Else
                                If Not LPblnUpdNHH(c_intMISO) Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "リスト発行日時の更新に失敗しました。", Me.Text)
                                End If
                            End If
                        End If

                        ' After a completed run the report is disposed and the reference is
                        ' cleared, so the Dispose below runs only when PrepareReport failed.
                        objSubRep.Dispose()
                        objSubRep = Nothing

                End Select
            Case Else
                Exit Sub
        End Select

' Both labels mark the same point, and the successful path also falls through to here.
Finished:
Have_Error:

        Me.Enabled = True

        ''後始末
        If Not IsNothing(objSubRep) Then
            objSubRep.Dispose()
        End If

        ' Resets the toolbar after every print or preview attempt, including failed ones.
        LP_SetDisplayStatus()
    End Sub


    '**************************************************
    '*Name   :Function LPblnCreateDS_NOU
    '*Purpose:帳票データセット生成関数-----<ＮＯＵリスト>-----
    '*
    '**************************************************
    Public Function LPblnCreateDS_NOU() As Boolean

        ' Builds the NOU dataset with one row for each joined header and detail line, filtered by
        ' the current combo values. It returns True only when at least one row was added.
        Dim strSQL As String = ""
        Dim drTemp As DataRow
        Dim intRecCNT As Integer = 0

        '----------------------------
        'データセット生成・作成
        '----------------------------
        'データセット初期化
        dsTemp = Nothing
        ' A new DataSet is created on every call. Its tables and columns come from the schema
        ' file, and a read failure is logged with the schema path before False is returned.
        dsTemp = New DataSet
        Try
            '空データセット作成
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_Sai", "スキーマパス=" & strSchemaPath, ex.Message)
            Return False
        End Try


        'SELECT
        strSQL = "SELECT ITTNHH.* , ITTNHM.* " & vbCrLf
        ' Header and detail rows are matched on six keys. The WHERE test on NHM_KPN_FLG drops
        ' headers that have no matching detail, because a NULL column fails the comparison.
        strSQL &= " FROM ITTNHH LEFT JOIN ITTNHM ON" & vbCrLf
        strSQL &= " (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD)" & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' CDate requires delivery-date text that can be parsed. The date is inserted unquoted as
        ' an eight-digit number, the same form the update uses later.
        strSQL &= " AND ITTNHH.NHH_NOU_DT = " & Format(CDate(cboNou_DT.Text), "yyyyMMdd") & vbCrLf
        strSQL &= " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTNHM.NHM_KPN_FLG = '0'" & vbCrLf

        ' The shop filter is added only when a shop is entered. Otherwise all shops for the date
        ' are listed.
        If Trim(cboMSE.Text) <> String.Empty Then
            strSQL &= " AND ITTNHH.NHH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
        End If

        ' In sent mode the send timestamp must match the chosen text exactly, which works because
        ' LP_SetCboBox builds the combo items with the same FORMAT pattern. In unsent mode only
        ' headers with no send timestamp are included.
        If rbo_SOSUMI.Checked = True Then
            strSQL &= " AND FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Replace(cboSnd_DT.Text, "'", "''") & "'" & vbCrLf
        Else
            strSQL &= " AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        End If

        ' This ordering keeps detail lines in slip and line order within each date, shop and group
        ' code, and the report relies on that row order.
        strSQL &= " ORDER BY ITTNHH.NHH_NOU_DT,ITTNHH.NHH_MSE_CD,ITTNHH.NHH_BUN_CD,ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO "

        With ITO99Z.p_ITZ09D

            ' A failed OpenReader leaves the function without setting a result, so it returns the
            ' default False.
            If Not .OpenReader(.p_oleRdr, strSQL) Then Exit Function

            Do While (.p_oleRdr.Read)

                ''明細データをデータセットに書込（２回目以降）
                drTemp = dsTemp.Tables(0).NewRow()

                ' NULL dates become empty strings, and other dates are passed through
                ' EditDateSrash before they are stored.
                If IsDBNull(.p_oleRdr.Item("NHH_NOU_DT")) Then
                    drTemp.Item("RIP001_NOU_DT") = ""
                Else
                    drTemp.Item("RIP001_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NHH_NOU_DT"))
                End If

                If IsDBNull(.p_oleRdr.Item("NHM_HAT_DT")) Then
                    drTemp.Item("RIP001_HAT_DT") = ""
                Else
                    drTemp.Item("RIP001_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NHM_HAT_DT"))
                End If

                drTemp.Item("RIP001_MSE_CD") = .GetString(.p_oleRdr, "NHH_MSE_CD")
                drTemp.Item("RIP001_TRI_CD") = .GetString(.p_oleRdr, "NHH_TRI_CD")
                ' The chain name is the same for every row and is copied from the value captured
                ' on load.
                drTemp.Item("RIP001_SYA_NM") = strSYA_NM
                drTemp.Item("RIP001_DEN_KBN") = .GetString(.p_oleRdr, "NHM_DEN_KBN")
                drTemp.Item("RIP001_MSE_NM") = .GetString(.p_oleRdr, "NHH_MSE_NM")
                drTemp.Item("RIP001_TRI_NM") = .GetString(.p_oleRdr, "NHH_TRI_NM")

                drTemp.Item("RIP001_DEN_NO") = .GetString(.p_oleRdr, "NHM_DEN_NO")
                drTemp.Item("RIP001_GYO_NO") = .GetString(.p_oleRdr, "NHM_GYO_NO")
                drTemp.Item("RIP001_BUN_CD") = .GetString(.p_oleRdr, "NHH_BUN_CD")

                drTemp.Item("RIP001_SHO_NM") = .GetString(.p_oleRdr, "NHM_SHO_NM")
                drTemp.Item("RIP001_JAN_CD") = .GetString(.p_oleRdr, "NHM_JAN_CD")
                ' Quantity and amount columns are read through GetDouble, while code and name
                ' columns are read through GetString.
                drTemp.Item("RIP001_IRISU") = .GetDouble(.p_oleRdr, "NHM_IRISU")
                drTemp.Item("RIP001_HAT_SU") = .GetDouble(.p_oleRdr, "NHM_SU")
                drTemp.Item("RIP001_SHK_SU") = .GetDouble(.p_oleRdr, "NHM_SYU_SU")
                drTemp.Item("RIP001_GEN_TAN") = .GetDouble(.p_oleRdr, "NHM_GEN_TAN")
                drTemp.Item("RIP001_BAI_TAN") = .GetDouble(.p_oleRdr, "NHM_BAI_TAN")
                drTemp.Item("RIP001_GEN_KEI") = .GetDouble(.p_oleRdr, "NHM_GEN_KEI")
                drTemp.Item("RIP001_BAI_KEI") = .GetDouble(.p_oleRdr, "NHM_BAI_KEI")

                drTemp.Item("RIP001_KPN_KBN") = .GetString(.p_oleRdr, "NHM_KPN_RYU")

                drTemp.Item("RIP001_TYOKU_KBN") = .GetString(.p_oleRdr, "NHM_FIL_CHR1")

                intRecCNT = intRecCNT + 1

                dsTemp.Tables(0).Rows.Add(drTemp)

            Loop

            .p_oleRdr.Close()
            .p_oleRdr = Nothing


            ' With zero rows the user sees message 10 and False is returned, so the caller skips
            ' report preparation.
            If intRecCNT = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False

            Else
                Return True
            End If

        End With

    End Function

    '**************************************************
    '*Name   :Function LPblnCreateDS_KOGUTI
    '*Purpose:帳票データセット生成関数-----<個口リスト>-----
    '*
    '**************************************************
    Public Function LPblnCreateDS_KOGUTI() As Boolean

        ' Builds the KOGUTI dataset with one row for each run of detail lines sharing a delivery
        ' date, vendor and shop. Each row holds the summed quantities and the slip count.
        Dim strSQL As String = ""
        Dim drTemp As DataRow
        Dim strKEKEY As String = String.Empty
        Dim strKEKEY_OLD As String = String.Empty
        Dim intRecCNT As Integer = 0
        Dim intKENUM As Integer = 0
        Dim strDEN_NO As String = String.Empty
        Dim strDEN_NO_OLD As String = String.Empty

        '----------------------------
        'データセット生成・作成
        '----------------------------
        'データセット初期化
        dsTemp_KOGUTI = Nothing
        ' Created from the same schema file as the NOU dataset, because strSchemaPath comes from
        ' the NOU schema entry.
        dsTemp_KOGUTI = New DataSet
        Try
            '空データセット作成
            dsTemp_KOGUTI.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_Sai", "スキーマパス=" & strSchemaPath, ex.Message)
            Return False
        End Try

        'SELECT
        strSQL = " SELECT ITTNHH.* , ITTNHM.* " & vbCrLf
        strSQL &= " FROM ITTNHH LEFT JOIN ITTNHM ON" & vbCrLf
        strSQL &= " (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD)" & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) " & vbCrLf
        strSQL &= " AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTNHH.NHH_NOU_DT = " & Format(CDate(cboNou_DT.Text), "yyyyMMdd") & vbCrLf
        strSQL &= " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTNHM.NHM_KPN_FLG = '0'" & vbCrLf

        If Trim(cboMSE.Text) <> String.Empty Then
            strSQL &= " AND ITTNHH.NHH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
        End If

        If rbo_SOSUMI.Checked = True Then
            strSQL &= " AND FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Replace(cboSnd_DT.Text, "'", "''") & "'" & vbCrLf
        Else
            strSQL &= " AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        End If

        strSQL &= " ORDER BY ITTNHH.NHH_NOU_DT,ITTNHH.NHH_MSE_CD,ITTNHH.NHH_BUN_CD,ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO "

        With ITO99Z.p_ITZ09D

            If Not .OpenReader(.p_oleRdr, strSQL) Then Exit Function

            Do While (.p_oleRdr.Read)

                ''１行目(データセット作成))
                strKEKEY_OLD = strKEKEY
                ' The group key joins the delivery date, vendor and shop. Equal keys arrive
                ' together because the query fixes the vendor and orders first by delivery date
                ' and then by shop.
                strKEKEY = .GetString(.p_oleRdr, "NHH_NOU_DT") & .GetString(.p_oleRdr, "NHH_TRI_CD") & .GetString(.p_oleRdr, "NHH_MSE_CD")

                ' Shops A, A, B produce two rows: when the first B line arrives, the finished A
                ' row is added and a new row is started. The last group is added after the loop.
                If strKEKEY <> strKEKEY_OLD Then

                    ' On the first line there is no finished row to add yet, so nothing is added.
                    If intRecCNT > 0 Then
                        dsTemp_KOGUTI.Tables(0).Rows.Add(drTemp)
                    End If
                    ''明細データをデータセットに書込（２回目以降）
                    drTemp = dsTemp_KOGUTI.Tables(0).NewRow()

                    If IsDBNull(.p_oleRdr.Item("NHH_NOU_DT")) Then
                        drTemp.Item("RIP001_NOU_DT") = ""
                    Else
                        ' The delivery date is converted by GetWareki against the
                        ' sub-configuration table, unlike the slash formatting used in the NOU
                        ' list.
                        drTemp.Item("RIP001_NOU_DT") = GetWareki(.GetString(.p_oleRdr, "NHH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0))
                    End If
                    drTemp.Item("RIP001_MSE_CD") = .GetString(.p_oleRdr, "NHH_MSE_CD")
                    drTemp.Item("RIP001_TRI_CD") = .GetString(.p_oleRdr, "NHH_TRI_CD")
                    drTemp.Item("RIP001_TEL_NM") = strTRI_TEL
                    drTemp.Item("RIP001_MSE_NM") = .GetString(.p_oleRdr, "NHH_MSE_NM")
                    drTemp.Item("RIP001_TRI_NM") = .GetString(.p_oleRdr, "NHH_TRI_NM")

                    ' The totals are zeroed for each new group so that the += lines below
                    ' accumulate per shop.
                    drTemp.Item("RIP001_SUM_NOUSU") = 0
                    drTemp.Item("RIP001_SUM_TOKUSU") = 0
                    drTemp.Item("RIP001_YOBI_NUM1") = 0
                    strDEN_NO = String.Empty


                End If

                ' Overwritten on every line, so the finished row keeps the slip class of its last
                ' line.
                drTemp.Item("RIP001_DEN_KBN") = .GetString(.p_oleRdr, "NHM_DEN_KBN")

                ' Every line's quantity is added. For example, lines with 3 and 5 give
                ' RIP001_SUM_NOUSU = 8.
                drTemp.Item("RIP001_SUM_NOUSU") += .GetDouble(.p_oleRdr, "NHM_SYU_SU")


                ''納品部数
                strDEN_NO_OLD = strDEN_NO
                strDEN_NO = .GetString(.p_oleRdr, "NHM_DEN_NO")

                ' Counts slip-number changes in sorted order. For slips 101, 101, 102 in one
                ' group, YOBI_NUM1 becomes 2. strDEN_NO is reset when a group changes.
                If strDEN_NO_OLD <> strDEN_NO Then
                    intKENUM = intKENUM + 1
                    drTemp.Item("RIP001_YOBI_NUM1") += 1
                End If

                ' Tests the class of the current line, which was assigned just above. With lines
                ' of 3 in class 10 and 5 in class 20, SUM_TOKUSU becomes 5 while SUM_NOUSU becomes
                ' 8.
                If drTemp.Item("RIP001_DEN_KBN") = "20" Then
                    drTemp.Item("RIP001_SUM_TOKUSU") += .GetDouble(.p_oleRdr, "NHM_SYU_SU")
                End If


                intRecCNT = intRecCNT + 1

            Loop

            '最後の一行データセット追加
            If intRecCNT > 0 Then
                ' Adds the final group, which has no following key change to trigger its addition.
                dsTemp_KOGUTI.Tables(0).Rows.Add(drTemp)
            End If


            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ''実はなし
            If intRecCNT = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False

            Else
                Return True
            End If

        End With


    End Function

    ''' <summary>
    ''' Refills the three combo boxes for sent (c_intSOSUMI) or unsent (c_intMISO) records of the
    ''' session chain and vendor. Each later list is loaded only when the earlier one returned
    ''' items.
    ''' </summary>
    Private Sub LP_SetCboBox(ByVal Target As Integer)
        Dim strSQL As String
        Dim arrData1() As Object
        Dim arrData2() As Object
        Dim arrData3() As Object

        ' Clearing all three discards any earlier selection, so the user picks again after each
        ' mode switch.
        cboSnd_DT.Items.Clear()
        cboNou_DT.Items.Clear()
        cboMSE.Items.Clear()

        Select Case Target

            Case c_intSOSUMI

                If cboSnd_DT.Enabled = False Then
                    cboSnd_DT.Enabled = True
                End If

                ' The timestamp text uses the same FORMAT pattern as the list query's send-date
                ' filter, which is why an item chosen here matches exactly.
                strSQL = " SELECT DISTINCT format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss')" & vbCrLf
                strSQL &= " FROM ITTNHH " & vbCrLf
                strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
                strSQL &= " ORDER BY format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') DESC"
                ITO99Z.p_ITZ09G.GetCboString(arrData1, 0, strSQL, True)
                If arrData1.GetLength(0) <> 0 Then
                    cboSnd_DT.Items.AddRange(arrData1.Clone)

                    ' The delivery dates and shops are not narrowed by the chosen send date. They
                    ' cover every sent, undeleted header of the chain and vendor.
                    strSQL = " SELECT DISTINCT format(ITTNHH.NHH_NOU_DT,'0000/00/00')" & vbCrLf
                    strSQL &= " FROM ITTNHH " & vbCrLf
                    strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
                    strSQL &= " ORDER BY format(ITTNHH.NHH_NOU_DT,'0000/00/00') DESC"
                    ITO99Z.p_ITZ09G.GetCboString(arrData2, 0, strSQL, True)
                    If arrData2.GetLength(0) <> 0 Then
                        cboNou_DT.Items.AddRange(arrData2.Clone)

                        strSQL = " SELECT DISTINCT NHH_MSE_CD " & vbCrLf
                        strSQL &= " FROM ITTNHH " & vbCrLf
                        strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                        strSQL &= "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                        strSQL &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                        strSQL &= "  AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
                        strSQL &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
                        ITO99Z.p_ITZ09G.GetCboString(arrData3, 0, strSQL, True)
                        If arrData3.GetLength(0) <> 0 Then
                            cboMSE.Items.AddRange(arrData3.Clone)
                        End If
                    End If
                End If

            Case c_intMISO

                ' Unsent mode disables the send-date box and lists only headers whose send
                ' timestamp is NULL.
                If cboSnd_DT.Enabled = True Then
                    cboSnd_DT.Enabled = False
                End If

                strSQL = " SELECT DISTINCT format(ITTNHH.NHH_NOU_DT,'0000/00/00')" & vbCrLf
                strSQL &= " FROM ITTNHH " & vbCrLf
                strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
                strSQL &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
                strSQL &= " ORDER BY format(ITTNHH.NHH_NOU_DT,'0000/00/00') DESC"
                ITO99Z.p_ITZ09G.GetCboString(arrData2, 0, strSQL, True)
                If arrData2.GetLength(0) <> 0 Then
                    cboNou_DT.Items.AddRange(arrData2.Clone)
                    strSQL = " SELECT DISTINCT NHH_MSE_CD " & vbCrLf
                    strSQL &= " FROM ITTNHH " & vbCrLf
                    strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
                    strSQL &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
                    ITO99Z.p_ITZ09G.GetCboString(arrData3, 0, strSQL, True)
                    If arrData3.GetLength(0) <> 0 Then
                        cboMSE.Items.AddRange(arrData3.Clone)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. Each call reads rbo_SOSUMI.Checked at the moment it runs, so the
    ''' combos always reflect the state that holds after the last call.
    ''' </summary>
    Private Sub OutPutTarget_chenged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbo_SOSUMI.CheckedChanged, rbo_Miso.CheckedChanged

        If rbo_SOSUMI.Checked = True Then
            LP_SetCboBox(c_intSOSUMI)
        Else
            LP_SetCboBox(c_intMISO)
        End If

    End Sub

    ''' <summary>
    ''' Reads the vendor's phone number into strTRI_TEL. If several rows match, the last one read
    ''' wins, and if none match the field keeps its previous value.
    ''' </summary>
    Private Sub LP_GetTRINM()
        Dim strSQL As String

        strSQL = "SELECT TRI_TEL, TRI_TRI_KANA " & vbCrLf
        strSQL &= " FROM ITMTRI " & vbCrLf
        strSQL &= " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND TRI_DEL_F = 0 " & vbCrLf

        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) Then

                Do While (.p_oleRdr.Read)

                    strTRI_TEL = .GetString(.p_oleRdr, "TRI_TEL")

                Loop
                .p_oleRdr.Close()
            End If

        End With

    End Sub
    ''' <summary>
    ''' Stamps the issue-date column chosen by mode with the current time. The WHERE clause is built
    ''' from the values captured at click time: chain, vendor, delivery date, and the shop and send
    ''' date when their combos are filled.
    ''' </summary>
    Private Function LPblnUpdNHH(ByVal mode As Integer) As Boolean

        '*　現在時刻の取得
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now(), "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        Dim strSQL As String
        strSQL = "UPDATE ITTNHH SET "

        ''NHH_NHL_DT 納品明細リスト発行日 
        ''NHH_KGL_DT   個口リスト発行日 
        Select Case mode
            Case 2
                strSQL = strSQL & " NHH_NHL_DT = '" & strNow & "'" & vbCrLf
                strSQL = strSQL & " NHH_KGL_DT = '" & strNow & "'" & vbCrLf
            Case 1
                strSQL = strSQL & " NHH_KGL_DT = '" & strNow & "'" & vbCrLf
            Case 0
                strSQL = strSQL & " NHH_NHL_DT = '" & strNow & "'" & vbCrLf
        End Select

        strSQL = strSQL & " WHERE NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' strNOU_DT is inserted unquoted, matching the numeric form used in the list queries.
        strSQL = strSQL & " AND NHH_NOU_DT = " & strNOU_DT & vbCrLf
        strSQL = strSQL & " AND NHH_DEL_F = 0 " & vbCrLf

        If cboMSE.Text <> String.Empty Then
            strSQL = strSQL & " AND NHH_MSE_CD = '" & Replace(strMSE, "'", "''") & "'" & vbCrLf
        End If
        If cboSnd_DT.Text <> String.Empty Then
            strSQL = strSQL & " AND FORMAT(NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Replace(strSND_DT, "'", "''") & "'" & vbCrLf
        End If

        ' The result of Execute is returned directly, so the caller decides whether to show a
        ' message.
        If ITO99Z.p_ITZ09D.Execute(strSQL) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds a WHENKAN row whose Key1 and Key2 range encloses strDate and returns strDate minus
    ''' that row's VALUE as text. When no row matches, strDate is returned unchanged.
    ''' </summary>
    Public Function GetWareki(ByVal strDate As String, ByVal dtPara As DataTable) As String
        Dim index As Integer
        Dim strKEY As String
        Dim row() As DataRow

        ' Key1 is compared with strDate as an unquoted literal, while Key2 is compared with it as
        ' a quoted string.
        strKEY = "Kubun = 'WHENKAN' and "
        strKEY = strKEY & "Key1 <= " & strDate & " and "
        strKEY = strKEY & "Key2 >= '" & strDate & "'"
        row = dtPara.Select(strKEY)
        ' Nothing compared with an Integer is 0, so this branch is taken when no row matched.
        If row.Length = Nothing Then
            GetWareki = strDate
        Else
            ' index is never assigned, so it stays 0 and the first matching row is used. Both
            ' strDate and VALUE must convert to Long.
            GetWareki = CStr(CLng(strDate) - CLng(row(index).Item("VALUE")))
        End If

    End Function

End Class
