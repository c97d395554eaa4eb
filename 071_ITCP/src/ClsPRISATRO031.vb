' Lets the user pick a processing date-time from the ITTDNH slip headers of the current chain and
' vendor. It loads the matching header and detail rows into a DataSet shaped by a schema file,
' then prints or previews them through ClsITZ014. On load the form applies its PRISATRO03
' configuration, hides the Home and Save buttons and fills the date combo; opening and closing are
' each written to the operation history. A toolbar click checks the date, resolves the report and
' schema paths from the system configuration, then calls LPblnCreateDS_V2 for chain mode 1 or
' LPblnCreateDS otherwise. Both loaders need strSchemaPath set first and leave their result in
' dsTemp, which the report step reads.
Imports System.ComponentModel
Imports ITZP
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ013
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F

Public Class ClsPRISATRO031

    Inherits ClsITZ013

#Region "Initialize Component"

    ''' <summary>
    ''' Creates fresh ITZ99Z and PRISATRO099 objects, so the chain code, vendor code, configuration
    ''' and reader used below all come from these new instances.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ClsITZ99Z
        PRISATRO099 = New ClsPRISATRO099

    End Sub

    ''' <summary>
    ''' Keeps the caller's ITZ99Z and PRISATRO099, so the session codes, configuration sets and
    ''' shared data reader used below are the ones the caller already holds.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099, _
                   ByVal paraMODE As Integer)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

#End Region

#Region "ClassLevel Declaration"

    ''' <summary>
    ''' Shared source of session codes, configuration access, the database reader, logging and
    ''' message boxes for every method in this form.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z                         'マスター情報クラス
    Private PRISATRO099 As ClsPRISATRO099                         'マスター情報クラス
    ''' <summary>
    ''' Full report file path, built from p_strReportPath plus the configured file name, both in the
    ''' toolbar handler and in PrintReport; String.Empty means no path was found.
    ''' </summary>
    Private strReportPath As String
    ''' <summary>
    ''' Key used for both the REPORT and the SCHEMA lookup in the system configuration, and passed
    ''' to PrepareReport as the report ID.
    ''' </summary>
    Private strReportID As String = "RPTITC032"
    ''' <summary>
    ''' Replaced by a new DataSet on every load; its first table, defined by the schema file,
    ''' receives one row per query row and is what the report receives.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow
    ''' <summary>
    ''' Full schema file path; it must be set before LPblnCreateDS or LPblnCreateDS_V2 runs, because
    ''' both read it before anything else.
    ''' </summary>
    Private strSchemaPath As String


#End Region

#Region "Overrided Method"
    ''' <summary>
    ''' OnLoad
    ''' </summary>
    ''' <paramm name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Form and label properties are applied only when the PRISATRO03 configuration loads. Otherwise
        ' the designer values stay, including the placeholder label text.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO03") = True Then
            'Form情報取得
            With ITZ99Z.p_ITZ09E
                ' Both calls read the PRISATRO03 table that GetConfFile has just loaded, so they
                ' must stay inside this If.
                .SetFrmProp("ClsPRISATRO031", Me, .p_dsFuncConf.Tables("PRISATRO03"))
                'Form部品情報取得
                .SetCtlProp(Me.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables("PRISATRO03"))
            End With
        End If

        ' The buttons are hidden first, then LP_InitForm runs the date query, so the combo is
        ' already filled when the form is refreshed.
        Call LP_SetDisplayStatus()
        Call LP_InitForm()
        Me.Refresh()

        ' Records the form start with the session's chain and vendor; OnClosed writes the matching
        ' end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
    ''' <summary>
    ''' OnClosing
    ''' </summary>
    ''' <paramm name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub

    ''' <summary>
    ''' OnClosed
    ''' </summary>
    ''' <paramm name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        Dim strFormName As String                           'フォーム名

        ' Releases both configuration sets for PRISATRO03, the general one and the one for this form.
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO03")
        ' Both sets are dropped on every close, whether or not GetConfFile succeeded during
        ' OnLoad.
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO03", "CLSITC031")

        ' The title may carry a suffix in parentheses; only the text before the first '(' is
        ' logged, e.g. 'ABC(XYZ)' gives 'ABC'. Without a '(' the control name is logged instead.
        If Me.Text.IndexOf("(") > -1 Then
            strFormName = Me.Text.Split("("c)(0)
        Else
            strFormName = Me.Name
        End If
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, strFormName, strFormName & "終了")

    End Sub
#End Region

#Region "Local Function/Sub"

    ''' <summary>
    ''' 画面の初期状態設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_SetDisplayStatus()

        ' Called on load and again at the end of each ctlToolBar click, so these two buttons are
        ' hidden again after every report action.
        tbbHome.Visible = False                                      'ホームボタン
        tbbHome.ToolTipText = ""
        tbbSave.Visible = False                                     '保存ボタン
        tbbSave.ToolTipText = ""
    End Sub

    ''' <summary>
    ''' フォームの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_InitForm()

        'コンボボックスの設定
        Call LPblnSetcboDate()

    End Sub

    ''' <summary>
    ''' ボタン イベント処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
        Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim objForm As Object
        Dim drTemp() As DataRow                             'コンフィグデータ取得用
        Dim strReportName As String = ""
        Dim strToolName As String                           'ボタン名

        ' Both toolbars route here, and the sender's control name tells them apart, so renaming
        ' either control in the designer changes this dispatch.
        strToolName = CType(sender, Control).Name

        Select Case strToolName
            ' Exit Sub skips the re-enable and status reset at the end, since the form is closing.
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                ' Buttons are identified by position: 2 prints at once, 3 opens a preview. Any
                ' other index falls through to the re-enable and status reset below without doing
                ' anything else.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2, 3

                        ' Exit Select leaves only this inner Select, so control still reaches
                        ' Me.Enabled = True and LP_SetDisplayStatus after each early exit.
                        If LPblnDataCheck() = False Then
                            Exit Select
                        End If

                        'レポートパス取得
                        Me.strReportPath = String.Empty
                        ' GetConfInfo fills the local drTemp array, which hides the public field
                        ' of the same name; a DBNull VALUE leaves the path empty, and that is
                        ' reported below.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", Me.strReportID, "REPORT", _
                                                  ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) = True Then
                            'レポートパスを取得
                            If IsDBNull(drTemp(0).Item("VALUE")) = False Then
                                strReportName = CStr(drTemp(0).Item("VALUE"))
                                Me.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strReportName)
                            End If
                        End If
                        'スキーマパス取得
                        Me.strSchemaPath = String.Empty
                        ' strReportName is reused here for the schema file name, which is joined
                        ' with p_strSchemaPath rather than with the report base path.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", Me.strReportID, "SCHEMA", _
                                                  ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) = True Then
                            'スキーマパスを取得
                            If IsDBNull(drTemp(0).Item("VALUE")) = False Then
                                strReportName = CStr(drTemp(0).Item("VALUE"))
                                Me.strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strReportName)
                            End If
                        End If

                        ' The report path is checked first, so when both paths are missing only
                        ' message 3 is shown.
                        If Me.strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            Exit Select
                        ElseIf Me.strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Select
                        End If

                        Dim blnCreate As Boolean
                        ' Chain mode 1 uses the loader that fills the extra header fields; every
                        ' other mode uses LPblnCreateDS, which itself branches on modes 6 and 11.
                        Select Case ITZ99Z.p_intChainMod
                            Case 1
                                blnCreate = LPblnCreateDS_V2()
                            Case Else
                                blnCreate = LPblnCreateDS()
                        End Select
                        ' A False result ends the click here; the loaders show message 4 for a
                        ' schema that cannot be read and message 10 for zero rows.
                        If blnCreate = False Then
                            Exit Select
                        End If

                        ' The form stays disabled while the report object is prepared and shown,
                        ' and is re-enabled after the outer Select.
                        Me.Enabled = False
                        objForm = New ClsITZ014(ITZ99Z)
                        If CType(objForm, ClsITZ014).PrepareReport(Me.strReportPath, Me.strReportID, Me.dsTemp) = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                        Else
                            ' Index 3 shows the report modally; index 2 sends it to PrintReport
                            ' without a preview.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                CType(objForm, ClsITZ014).ShowDialog()
                            Else
                                CType(objForm, ClsITZ014).PrintReport()
                            End If
                            CType(objForm, ClsITZ014).Dispose()
                            objForm = Nothing
                        End If
                End Select
            Case Else
                Exit Sub
        End Select

        Me.Enabled = True

        ' objForm is still set here only when PrepareReport failed, because the success path has
        ' already disposed it and set it to Nothing.
        If IsNothing(objForm) = False Then
            CType(objForm, ClsITZ014).Dispose()
        End If

        Call LP_SetDisplayStatus()                               '画面の初期状態設定
    End Sub


    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LPblnCreateDS() As Boolean

        Dim strSQL As String
        Dim drTemp As DataRow
        Dim intCnt As Integer = 0

        'データセット初期化
        Me.dsTemp = Nothing
        ' A new DataSet on each call discards rows from any earlier run, since rows are only ever
        ' added below.
        Me.dsTemp = New DataSet

        Try
            ' The schema supplies the table and its RC032_ columns; assigning a column the schema
            ' lacks makes the DataRow indexer throw.
            Me.dsTemp.ReadXmlSchema(Me.strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", "スキーマパス=" & Me.strSchemaPath, ex.Message)
            Return False
        End Try

        ' The combo text must parse as a date. LPblnDataCheck rejects only blank text, so any
        ' other text that cannot be parsed makes CDate throw here.
        Dim strSelectDate As Date = CDate(Me.cboSyoriDate.Text)

        ' Header ITTDNH is left-joined to detail ITTDNM on seven keys, so a header with no details
        ' still yields one row with null detail columns. Each single quote in the chain and vendor
        ' codes is doubled before embedding, e.g. O'K becomes O''K. Only undeleted headers whose
        ' formatted DNH_SHS_DT matches the selected date are returned, ordered by store, slip
        ' number and line number.
        strSQL = "SELECT " _
               & " ITTDNH.DNH_SHK_DT, " & vbCrLf _
               & " ITTDNH.DNH_SHS_DT, " & vbCrLf _
               & " ITTDNH.DNH_TNH_DT, " & vbCrLf _
               & " ITTDNH.DNH_HAT_DT, " & vbCrLf _
               & " ITTDNH.DNH_SYA_CD, " & vbCrLf _
               & " ITTDNH.DNH_GRP_CD, " & vbCrLf _
               & " ITTDNH.DNH_MSE_CD, " & vbCrLf _
               & " ITTDNH.DNH_TRI_CD, " & vbCrLf _
               & " ITTDNH.DNH_SYA_NM, " & vbCrLf _
               & " ITTDNH.DNH_GRP_NM, " & vbCrLf _
               & " ITTDNH.DNH_MSE_NM, " & vbCrLf _
               & " ITTDNH.DNH_DEN_KBN, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM1, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM2, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM3, " & vbCrLf _
               & " ITTDNH.DNH_DEN_NO, " & vbCrLf _
               & " ITTDNM.DNM_GYO_NO, " & vbCrLf _
               & " ITTDNM.DNM_JAN_CD, " & vbCrLf _
               & " ITTDNM.DNM_SHO_CD, " & vbCrLf _
               & " ITTDNM.DNM_HSH_CD, " & vbCrLf _
               & " ITTDNM.DNM_SHO_NM, " & vbCrLf _
               & " ITTDNM.DNM_SHO_KKK, " & vbCrLf _
               & " ITTDNM.DNM_SHO_IRO, " & vbCrLf _
               & " ITTDNM.DNM_SHO_SIZ, " & vbCrLf _
               & " ITTDNM.DNM_IRISU, " & vbCrLf _
               & " ITTDNM.DNM_HTN_SU, " & vbCrLf _
               & " ITTDNM.DNM_TANI, " & vbCrLf _
               & " ITTDNM.DNM_SU, " & vbCrLf _
               & " ITTDNM.DNM_GEN_TAN, " & vbCrLf _
               & " ITTDNM.DNM_GEN_GAK, " & vbCrLf _
               & " ITTDNM.DNM_BAI_TAN, " & vbCrLf _
               & " ITTDNM.DNM_BAI_GAK " & vbCrLf _
               & " ,ITTDNM.DNM_OPT_TAN " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_NUM1 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_NUM2 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_NUM3 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_NUM4 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_NUM5 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_CHR1 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_CHR2 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_CHR3 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_CHR4 " & vbCrLf _
               & " ,ITTDNM.DNM_FIL_CHR5 " & vbCrLf _
               & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf _
               & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf _
               & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf _
               & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf _
               & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf _
               & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf _
               & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf _
               & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/MM/dd HH:MM:SS') = " _
               & "Format(CDATE('" & CStr(strSelectDate) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf _
               & " And ITTDNH.DNH_DEL_F = 0 " & vbCrLf _
               & " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf _
               & ""

        With ITZ99Z.p_ITZ09D
            ' OpenReader leaves the open reader in the shared p_oleRdr, which is closed and
            ' cleared on both branches below before any other query can use it.
            If .OpenReader(.p_oleRdr, strSQL) = True Then

                'データを取得
                While .p_oleRdr.Read = True
                    ' NewRow takes its column layout from the schema table; the row is added to
                    ' the table only after every field has been set.
                    drTemp = dsTemp.Tables(0).NewRow

                    drTemp("RC032_DATA_KBN") = 0
                    drTemp("RC032_SHK_DT") = .GetDate(.p_oleRdr, "DNH_SHK_DT")
                    drTemp("RC032_SHS_DT") = .GetDate(.p_oleRdr, "DNH_SHS_DT")
                    ' DNH_TNH_DT becomes RC032_NOU_DT: null and 0 both give an empty string, and
                    ' any other value is passed to EditDateSrash as its digit text. DNH_HAT_DT is
                    ' handled the same way just below.
                    If IsDBNull(.p_oleRdr("DNH_TNH_DT")) Then
                        drTemp("RC032_NOU_DT") = ""
                    ElseIf .p_oleRdr("DNH_TNH_DT") = 0 Then
                        drTemp("RC032_NOU_DT") = ""
                    Else
                        drTemp("RC032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("DNH_TNH_DT")))
                    End If
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) Then
                        drTemp("RC032_HAT_DT") = ""
                    ElseIf .p_oleRdr("DNH_HAT_DT") = 0 Then
                        drTemp("RC032_HAT_DT") = ""
                    Else
                        drTemp("RC032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("DNH_HAT_DT")))
                    End If
                    drTemp("RC032_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                    drTemp("RC032_GRP_CD") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                    drTemp("RC032_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                    drTemp("RC032_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                    drTemp("RC032_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")
                    drTemp("RC032_GRP_NM") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                    drTemp("RC032_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                    drTemp("RC032_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                    drTemp("RC032_GRP_NM") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                    ' The three name parts are joined with single spaces, e.g. 'A', 'B', 'C' give
                    ' 'A B C'; chain mode 6 later overwrites this with the first part only.
                    drTemp("RC032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1") & " " & _
                                             .GetString(.p_oleRdr, "DNH_TRI_NM2") & " " & _
                                             .GetString(.p_oleRdr, "DNH_TRI_NM3")
                    drTemp("RC032_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                    ' Chain mode 11 reads the line number through GetString and every other mode
                    ' through GetInt, so the value placed in the column differs by mode.
                    Select Case ITZ99Z.p_intChainMod
                        Case 11
                            drTemp("RC032_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                        Case Else
                            drTemp("RC032_GYO_NO") = .GetInt(.p_oleRdr, "DNM_GYO_NO")
                    End Select

                    drTemp("RC032_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                    drTemp("RC032_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                    drTemp("RC032_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                    drTemp("RC032_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                    drTemp("RC032_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                    drTemp("RC032_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                    drTemp("RC032_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                    drTemp("RC032_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                    drTemp("RC032_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                    drTemp("RC032_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                    drTemp("RC032_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                    drTemp("RC032_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                    drTemp("RC032_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                    ' For chain mode 6 the selling price and amount come from DNM_OPT_TAN and
                    ' DNM_FIL_NUM1, the trading-partner name is overwritten with DNH_TRI_NM1 and
                    ' RC032_TRI_NM2 takes DNH_TRI_NM3. These assignments must stay
                    ' after the general ones above, or the general values would win.
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            drTemp("RC032_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_OPT_TAN")
                            drTemp("RC032_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM1")
                            drTemp("RC032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                            drTemp("RC032_TRI_NM2") = .GetString(.p_oleRdr, "DNH_TRI_NM3")
                        Case Else
                            drTemp("RC032_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")
                            drTemp("RC032_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")
                    End Select
                    ' For every chain mode, RC032_OPT_TAN is taken from DNM_FIL_NUM2, not from
                    ' DNM_OPT_TAN.
                    drTemp("RC032_OPT_TAN") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM2")
                    ' intCnt counts the added rows so that an empty result can be reported after
                    ' the reader is closed.
                    intCnt += 1
                    dsTemp.Tables(0).Rows.Add(drTemp)
                End While

                'リーダークローズ
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' No rows for the chosen date shows message 10 and returns False, so no report is
                ' opened.
                If intCnt = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

                Return True

            Else
                ' When OpenReader fails, Close is attempted inside an empty Catch, because the
                ' reader may not exist. The function then reaches End Function without a Return,
                ' which yields False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If
        End With

    End Function

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LPblnCreateDS_V2() As Boolean

        Dim strSQL As String
        Dim drTemp As DataRow
        Dim intCnt As Integer = 0

        'データセット初期化
        Me.dsTemp = Nothing
        ' A new DataSet on each call discards the previous rows, as in LPblnCreateDS.
        Me.dsTemp = New DataSet

        Try
            ' This schema must also define RC032_TRI_NM2, RC032_URI_KBN, RC032_BIN,
            ' RC032_SHO_KIKAKU, RC032_DAT_KBN and RC032_HAT_KBN, which are filled below.
            Me.dsTemp.ReadXmlSchema(Me.strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", "スキーマパス=" & Me.strSchemaPath, ex.Message)
            Return False
        End Try

        Dim strSelectDate As Date = CDate(Me.cboSyoriDate.Text)

        ' Uses the same join, filter and order as LPblnCreateDS, but also selects DNH_FIL_NUM1,
        ' DNH_URI_KBN, DNH_BIN, DNH_DAT_KBN and DNM_FIL_CHR1, and none of the DNM_OPT_TAN or
        ' DNM_FIL_NUM columns.
        strSQL = "SELECT " _
               & " ITTDNH.DNH_SHK_DT, " & vbCrLf _
               & " ITTDNH.DNH_SHS_DT, " & vbCrLf _
               & " ITTDNH.DNH_TNH_DT, " & vbCrLf _
               & " ITTDNH.DNH_HAT_DT, " & vbCrLf _
               & " ITTDNH.DNH_SYA_CD, " & vbCrLf _
               & " ITTDNH.DNH_GRP_CD, " & vbCrLf _
               & " ITTDNH.DNH_MSE_CD, " & vbCrLf _
               & " ITTDNH.DNH_TRI_CD, " & vbCrLf _
               & " ITTDNH.DNH_SYA_NM, " & vbCrLf _
               & " ITTDNH.DNH_GRP_NM, " & vbCrLf _
               & " ITTDNH.DNH_MSE_NM, " & vbCrLf _
               & " ITTDNH.DNH_DEN_KBN, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM1, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM2, " & vbCrLf _
               & " ITTDNH.DNH_TRI_NM3, " & vbCrLf _
               & " ITTDNH.DNH_DEN_NO, " & vbCrLf _
               & " ITTDNH.DNH_FIL_NUM1, " & vbCrLf _
               & " ITTDNH.DNH_URI_KBN, " & vbCrLf _
               & " ITTDNH.DNH_BIN, " & vbCrLf _
               & " ITTDNH.DNH_DAT_KBN, " & vbCrLf _
               & " ITTDNM.DNM_GYO_NO, " & vbCrLf _
               & " ITTDNM.DNM_JAN_CD, " & vbCrLf _
               & " ITTDNM.DNM_SHO_CD, " & vbCrLf _
               & " ITTDNM.DNM_FIL_CHR1, " & vbCrLf _
               & " ITTDNM.DNM_HSH_CD, " & vbCrLf _
               & " ITTDNM.DNM_SHO_NM, " & vbCrLf _
               & " ITTDNM.DNM_SHO_KKK, " & vbCrLf _
               & " ITTDNM.DNM_SHO_IRO, " & vbCrLf _
               & " ITTDNM.DNM_SHO_SIZ, " & vbCrLf _
               & " ITTDNM.DNM_IRISU, " & vbCrLf _
               & " ITTDNM.DNM_HTN_SU, " & vbCrLf _
               & " ITTDNM.DNM_TANI, " & vbCrLf _
               & " ITTDNM.DNM_SU, " & vbCrLf _
               & " ITTDNM.DNM_GEN_TAN, " & vbCrLf _
               & " ITTDNM.DNM_GEN_GAK, " & vbCrLf _
               & " ITTDNM.DNM_BAI_TAN, " & vbCrLf _
               & " ITTDNM.DNM_BAI_GAK " & vbCrLf _
               & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf _
               & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf _
               & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf _
               & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf _
               & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf _
               & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf _
               & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf _
               & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/MM/dd HH:MM:SS') = " _
               & "Format(CDATE('" & CStr(strSelectDate) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf _
               & " And ITTDNH.DNH_DEL_F = 0 " & vbCrLf _
               & " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf _
               & ""

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then

                'データを取得
                While .p_oleRdr.Read = True
                    drTemp = dsTemp.Tables(0).NewRow

                    drTemp("RC032_DATA_KBN") = 0
                    drTemp("RC032_SHK_DT") = .GetDate(.p_oleRdr, "DNH_SHK_DT")
                    drTemp("RC032_SHS_DT") = .GetDate(.p_oleRdr, "DNH_SHS_DT")
                    If IsDBNull(.p_oleRdr("DNH_TNH_DT")) Then
                        drTemp("RC032_NOU_DT") = ""
                    ElseIf .p_oleRdr("DNH_TNH_DT") = 0 Then
                        drTemp("RC032_NOU_DT") = ""
                    Else
                        drTemp("RC032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("DNH_TNH_DT")))
                    End If
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) Then
                        drTemp("RC032_HAT_DT") = ""
                    ElseIf .p_oleRdr("DNH_HAT_DT") = 0 Then
                        drTemp("RC032_HAT_DT") = ""
                    Else
                        drTemp("RC032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("DNH_HAT_DT")))
                    End If
                    drTemp("RC032_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                    drTemp("RC032_GRP_CD") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                    drTemp("RC032_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                    drTemp("RC032_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                    ' The company name comes from the session's p_strChainNM, not from DNH_SYA_NM.
                    drTemp("RC032_SYA_NM") = ITZ99Z.p_strChainNM
                    drTemp("RC032_GRP_NM") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                    drTemp("RC032_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                    drTemp("RC032_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                    drTemp("RC032_GRP_NM") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                    ' Only the first name part goes to RC032_TRI_NM; the third part goes to
                    ' RC032_TRI_NM2 below, and the second part is not read.
                    drTemp("RC032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                    drTemp("RC032_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                    ' The line number is always read as an integer here, since this loader has no
                    ' branch for chain mode 11.
                    drTemp("RC032_GYO_NO") = .GetInt(.p_oleRdr, "DNM_GYO_NO")
                    drTemp("RC032_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                    drTemp("RC032_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                    drTemp("RC032_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                    drTemp("RC032_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                    drTemp("RC032_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                    drTemp("RC032_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                    drTemp("RC032_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                    drTemp("RC032_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                    drTemp("RC032_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                    drTemp("RC032_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                    drTemp("RC032_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                    drTemp("RC032_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                    drTemp("RC032_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                    drTemp("RC032_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")
                    drTemp("RC032_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")
                    drTemp("RC032_TRI_NM2") = .GetString(.p_oleRdr, "DNH_TRI_NM3")
                    drTemp("RC032_URI_KBN") = .GetString(.p_oleRdr, "DNH_URI_KBN")
                    drTemp("RC032_BIN") = .GetString(.p_oleRdr, "DNH_BIN")
                    drTemp("RC032_SHO_KIKAKU") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")
                    drTemp("RC032_DAT_KBN") = .GetString(.p_oleRdr, "DNH_DAT_KBN")
                    ' DNH_FIL_NUM1 is read through GetString into RC032_HAT_KBN.
                    drTemp("RC032_HAT_KBN") = .GetString(.p_oleRdr, "DNH_FIL_NUM1")

                    intCnt += 1
                    dsTemp.Tables(0).Rows.Add(drTemp)
                End While

                'リーダークローズ
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                If intCnt = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

                Return True

            Else
                ' As in LPblnCreateDS, the reader is closed inside an empty Catch, and reaching
                ' End Function without a Return yields False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If
        End With

    End Function

    ''' <summary>
    ''' レポート出力
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PrintReport() As Boolean

        Dim drTemp() As DataRow                                     'コンフィグデータ取得用

        ' Returns True without printing when dsTemp is Nothing. Otherwise it prints whatever the
        ' last load left in dsTemp, with no date check and no reload.
        If IsNothing(Me.dsTemp) = True Then
            Return True
        End If

        'レポートパス取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", _
                                       ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) = True Then
            'レポートパスを取得
            Me.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CStr(drTemp(0).Item("Value")))

            ' Here a failed configuration lookup shows message 4 and returns False, and the VALUE
            ' column is read without a DBNull check.
            Dim objPRISATRO014 As New ClsITZ014(ITZ99Z)
            ' When PrepareReport fails, the report object is disposed before the message appears,
            ' so it is disposed on both paths.
            If objPRISATRO014.PrepareReport(Me.strReportPath, Me.strReportID, Me.dsTemp) = False Then
                objPRISATRO014.Dispose()
                ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                Return False
            End If
            ' Prints straight away; this method has no preview branch.
            objPRISATRO014.PrintReport()
            objPRISATRO014.Dispose()
        Else
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' チェック処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnDataCheck() As Boolean

        ' Controls that fail a check are gathered here; SetCtlError receives the collection even
        ' when it is empty, after ReleaseCtlError has cleared the earlier mark.
        Dim objCollect As New Collection

        'エラー情報のクリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyoriDate)

        '処理日のチェック
        If Trim(Me.cboSyoriDate.Text) = String.Empty Then
            ' The message is the label's current text plus a fixed request, so it follows any
            ' label text applied from configuration in OnLoad.
            Me.cboSyoriDate.Tag = Me.lblSyoriDate.Text & "を指定して下さい"
            objCollect.Add(Me.cboSyoriDate)
        End If

        'エラー情報のセット
        ITZ99Z.p_ITZ09C.SetCtlError(objCollect)

        ' Only a blank date fails; text made only of spaces also counts as blank because of Trim.
        If objCollect.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' 処理日の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPblnSetcboDate()

        Dim strSQL As String

        ' Selects each distinct DNH_SHS_DT of the session's chain and vendor as formatted text,
        ' leaving out deleted headers and values that are null or 0. There is no ORDER BY, so the
        ' combo shows the values in the order the database returns them.
        strSQL = " SELECT DISTINCT " + ControlChars.CrLf
        strSQL += " FORMAT(DNH_SHS_DT,'YYYY/MM/DD HH:MM:SS') " + ControlChars.CrLf
        strSQL += " FROM ITTDNH " + ControlChars.CrLf

        strSQL += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " + ControlChars.CrLf
        strSQL += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " + ControlChars.CrLf
        strSQL += " AND ITTDNH.DNH_SHS_DT <> 0 " + ControlChars.CrLf

        'Combo設定
        Dim Items() As Object
        ' GetCboString fills Items from strSQL; the resulting strings later become the combo text
        ' that CDate parses in the loaders.
        ITZ99Z.p_ITZ09G.GetCboString(Items, 0, strSQL, True)

        ' When no dates are found the combo is left untouched, so any earlier items stay, and
        ' LPblnDataCheck blocks the report while the text is blank.
        If Items.GetLength(0) = 0 Then
            Exit Sub
        End If

        Me.cboSyoriDate.Items.Clear()
        ' Clear runs only when there are new dates, so the list is always replaced as a whole and
        ' never merged with older entries.
        Me.cboSyoriDate.Items.AddRange(CType(Items.Clone, Object()))

    End Sub

#End Region

End Class
