' Sends the current chain and vendor's billing rows for a chosen billing month, then prints the
' reports the user ticked. The month combo is filled from ITTSKH and lists either rows with
' SKH_SKY_FLG = 2 (resend box ticked, labelled 確定済) or all other rows, and that same flag split is
' applied in every later query. On send, the button handler first checks that a month is chosen
' and that rows exist. It then loads ITTSKH left-joined to ITTSKM into dsTemp and hands that
' dataset to ClsITOPJP042. After ClsITOPJP042 runs, LPblnUpdCMH counts the records in the file
' that ClsITOPJP042 names and stores the count in ITCCMH. Each ticked report is built through
' ClsITOPJP032 and printed through ClsITOPJP031.
Option Strict Off
Option Explicit On

Imports ITYP
Imports ITBP
Imports System.ComponentModel
Imports System.Text
Imports System.Collections.ObjectModel
Partial Public Class ClsITOPJP041

       Inherits ITZP.ClsITZ013
       '↓2020/07/06-------------------
       Dim ITZ99Z As ITZP.ClsITZ99Z
       ''' <summary>
       ''' Only the three-argument constructor assigns this. LPblnSetcboDate, LP_DataCheckProc,
       ''' LP_CreateDataSet and the send handler all cast it or pass it on, so loading and sending
       ''' need that constructor.
       ''' </summary>
       Dim ITO99Z As ITOP.ClsITO99Z
       'ClsITOPJP098'
       Dim ITOPJP098 As ClsITOPJP098
       '↑----2020/07/06------------------


       ' クラスＩＤ 
       Const MyClsID As String = "ITOPJP"

       ' クラスサブＩＤ 
       Const MyClsSubID As String = "ITOPJP04"

       ' SQL文格納ワーク 
       Dim strSQLWhere As String = ""


       ' データセット 
       Public dsTemp As DataSet

       Public dsTempProof As DataSet

       Dim datSyori As String

       ''' <summary>
       ''' Copied from the ClsITOPJP042 instance after a send that succeeded. Nothing else in this
       ''' class reads it.
       ''' </summary>
       Dim datEnd As String

       ' レポート用ＩＤ 
       Dim strReportID1 As String = "RPTOPJ001"
       ''' <summary>
       ''' strReportID1 is printed when chkGoukei is ticked and strReportID2 when chkMeisai is
       ''' ticked. A single send can print both, totals first.
       ''' </summary>
       Dim strReportID2 As String = "RPTOPJ002"


#Region "初期処理" 

       '''<summary> 
       '''New 
       '''</summary> 
       '''<remarks>コンストラクタ</remarks> 
       Public Sub New()
           ' Creates its own ITZ99Z. ITO99Z and ITOPJP098 stay unset with this constructor.
           MyBase.New()

           ' この呼び出しは、Windows フォーム デザイナで必要です。 
           InitializeComponent()
           ' メインクラスのインスタンスを作成 
           ITZ99Z = New ITZP.ClsITZ99Z()

       End Sub

       '''<summary> 
       '''New 
       '''</summary> 
       '''<remarks>コンストラクタ</remarks> 
       Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
           ' Shares the caller's ITZ99Z instead of creating one. ITO99Z stays unset.
           MyBase.New()
           ' この呼び出しは、Windows フォーム デザイナで必要です。 
           InitializeComponent()
           ' メインクラスのインスタンスを作成 
           ITZ99Z = paraITZ99Z

       End Sub

       '''<summary> 
       '''New 
       '''</summary> 
       '''<remarks>コンストラクタ</remarks> 
       Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, paraITO99Z As ITOP.ClsITO99Z)
           ' The only constructor that sets ITO99Z and creates ITOPJP098.
           MyBase.New()
           ' この呼び出しは、Windows フォーム デザイナで必要です。 
           InitializeComponent()
           ' メインクラスのインスタンスを作成 
           ITZ99Z = paraITZ99Z
           ITO99Z = paraITO99Z

           ITOPJP098 = New ClsITOPJP098

       End Sub

#End Region

#Region "フォームイベント" 

       '''<summary> 
       '''フォームロード 
       '''</summary> 
       '''<remarks>フォームロード制御</remarks>

       Protected Overrides Sub OnLoad(ByVal e As EventArgs)
           ' Form properties come from the MyClsSubID table only when the config file for this
           ' class loads; otherwise the designer values stay. OnClosed drops the same config data.
           If ITZ99Z.p_ITZ09E.GetConfFile(MyClsID, MyClsSubID) Then ITZ99Z.p_ITZ09E.SetFrmProp("ClsITOPJP041", Me, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(MyClsSubID))
           ' The month list is filled before LP_InitForm empties the combo text, so the choices
           ' are present but no month is preselected.
           LPblnSetcboDate()

           ' 画面項目設定処理 
           lblName.Text = "※請求データ作成後に数量等の訂正を行った場合、" & vbCrLf & _
                                "必ず再度請求データの作成を行なってから、送信を行なって下さい。"


           LP_SetDisplayStatus()

           ' フォームの初期化 
           LP_InitForm()

           ' Formの再表示
           Me.Refresh()

           '操作履歴の登録(OP開始) 
           ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
       End Sub


       '''<summary> 
       '''クロージング 
       '''</summary> 
       '''<remarks>クロージング制御</remarks> 
       Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

       End Sub


       '''<summary> 
       '''クロージング 
       '''</summary> 
       '''<remarks>クロージング制御</remarks> 
       Protected Overrides Sub OnClosed(ByVal e As EventArgs)

           '終了処理は必ず行う 
           ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID)
           '操作履歴の登録(OP終了) 
           ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
       End Sub


       '''<summary> 
       '''ツールバーボタンイベント処理 
       '''</summary> 
       '''<param name=e> 　</param> 
       Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

           Dim intButtonPos As Integer '//クリックされたボタンの位置を格納するワーク 

           ' Only the button at index 0 closes the form. Clicks on any other button of
           ' ctlToolBar_Exit are ignored.
           intButtonPos = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
           '終了ボタンがクリックされた？ 
           If intButtonPos = 0 Then
               ' フォームを閉じる 
               Me.Close()
           End If
       End Sub

#End Region

#Region "ボタンイベント制御" 

       '------------------------------------------------------------------------------- 
       'フォームの表示制御 
       '------------------------------------------------------------------------------- 
       Private Sub LP_SetDisplayStatus()
           ' Hides ctlToolBar. The exit button is handled through ctlToolBar_Exit instead.
           ctlToolBar.Visible = False
       End Sub

#End Region

#Region "フォームの初期化" 

       '''<summary> 
       '''フォームの初期化 
       '''</summary> 
       '''<remarks></remarks> 
       Private Sub LP_InitForm() '事前処理

           ' Clears any error mark left on the combo and empties its text. The label then takes
           ' the confirmed or unconfirmed wording to match the resend box, the same wording
           ' chkSaiSoushin_CheckedChanged sets.
           ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
           If chkSaiSoushin.Checked Then
               cboSyoriDate.Text = ""
               lblSyoriDate.Text = "請求年月度(確定済)"
           Else
               cboSyoriDate.Text = ""
               lblSyoriDate.Text = "請求年月度(未確定)"
           End If
       End Sub

#End Region

#Region "処理制御" 

       '''<summary> 
       '''送信  ボタンクリック 
       '''</summary> 
       '''<remarks>送信ボタンクリック時処理</remarks> 
       Private Sub btnSoushin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoushin.Click
           ' objControls holds the controls passed to SetCtlError. The message for each control is
           ' placed in its Tag beforehand.
           Dim objControl As ClsITOPJP042
           Dim objControls As New Collection

           ' Both branches apply the same rule. A blank or all-space month stops the send and puts
           ' an error mark on the combo, whichever way the resend box is set.
           ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
           If chkSaiSoushin.Checked Then
               If Trim(cboSyoriDate.Text) = String.Empty Then
                   cboSyoriDate.Tag = "請求年月度を選択して下さい"
                   objControls.Add(cboSyoriDate)

                   ITZ99Z.p_ITZ09C.SetCtlError(objControls)
                   Exit Sub
               End If

           Else
               If (Not chkSaiSoushin.Checked) AndAlso Trim(cboSyoriDate.Text) = String.Empty Then
                   cboSyoriDate.Tag = "請求年月度を選択して下さい"
                   objControls.Add(cboSyoriDate)

                   ITZ99Z.p_ITZ09C.SetCtlError(objControls)
                   Exit Sub
               End If

           End If

           ' チェック処理 
           If LP_DataCheckProc() Then
               'Cursorをビジー状態にする 
               Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


               ' LP_DataCheckProc shows its own message when it returns False, so nothing else
               ' happens in that case. Otherwise dsTemp is rebuilt here from the current combo
               ' month before the sender object receives it.
               LP_CreateDataSet()

               'XML作成クラス' 
               objControl = New ClsITOPJP042(ITZ99Z, ITO99Z)

               'dsTempを渡す。' 
               objControl.dsTemp = dsTemp


               '' fixed の場合 ''
               objControl.strFileID = "TSKFMT"

               ' File ID and fixed format are constant for this screen. Rerun mode 'R' marks a
               ' resend of a confirmed month; a first send leaves it empty.
               objControl.strFormat = "FIXED"
               If chkSaiSoushin.Checked Then
                   objControl.strReRunMode = "R"
               Else
                   objControl.strReRunMode = String.Empty
               End If

               objControl.checkSaiSoushin = chkSaiSoushin.Checked

               objControl.txtSyori = cboSyoriDate.Text

               ' If the sender cannot read its configuration, the handler stops here and only the
               ' cursor is restored.
               If Not objControl.LP_GetConfigInfo Then
                   ' Cursorをビジー状態にする解除' 
                   Me.Cursor = System.Windows.Forms.Cursors.Default
                   Exit Sub
               End If


               'コントロール処理を実行' 
               Dim blnCtlRet As Boolean
               ' ControlProc's result is kept while LPblnUpdCMH runs first. The record count in
               ' ITCCMH is therefore updated from strFileName even when ControlProc returned
               ' False. A failed update exits before that result is checked.
               blnCtlRet = objControl.ControlProc


               If Not LPblnUpdCMH(objControl) Then
                   'Cursorをビジー状態解除' 
                   Me.Cursor = System.Windows.Forms.Cursors.Default

                   Exit Sub
               End If

               ' When ControlProc returned False, the handler skips the completion message, the
               ' printing and the month-list reload.
               If Not blnCtlRet Then
                   objControl = Nothing
                   'Cursorをビジー状態解除' 
                   Me.Cursor = System.Windows.Forms.Cursors.Default

                   Exit Sub
               End If

               ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)

               ' Kept in the form field; the sender object is released further down.
               datEnd = objControl.datEnd


               'レポート印刷' 

               Dim strSchemaPath As String
               Dim strSchemaFileName As String
               Dim strReportID As String
               Dim strBillDt As String
               Dim strSQL As String
               ' This local variable hides the class field of the same name, so the copy used by
               ' LP_DataCheckProc is left untouched.
               Dim strSQLWhere As String
               ' Totals report. The query takes ITTSKH rows left-joined to ITTSKM on nine key
               ' columns. It filters on vendor code, the deletion flag and the month conditions
               ' below, but not on chain code.
               If chkGoukei.Checked Then
                   strReportID = strReportID1

                   ' strN is compared as text against SKH_SKS_DT formatted as 'yyyy/mm/dd
                   ' hh:mm:ss'. On a first send, only rows whose SKH_SKS_DT matches that value are
                   ' printed.
                   strBillDt = objControl.strN

                   strSQL = "select * "
                   strSQL += "FROM ITTSKH LEFT JOIN ITTSKM ON ("
                   strSQL += " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) "
                   strSQL += " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) "
                   strSQL += " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) "
                   strSQL += " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) "
                   strSQL += " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) "
                   strSQL += " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) "
                   strSQL += " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) "
                   strSQL += " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) "
                   strSQL += " AND (ITTSKH.SKH_ADD_DT = ITTSKM.SKM_ADD_DT) "
                   strSQL += " WHERE ITTSKH.SKH_DEL_F = 0 "
                   strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

                   strSQLWhere = ""

                   If chkSaiSoushin.Checked Then
                       ' The month is rebuilt from combo characters 1-4 and 6-7. An entry shaped
                       ' 'yyyy/mm' becomes the six-digit number yyyymm, which is compared with
                       ' SKH_SKY_DT. A resend selects rows flagged 2; a first send selects every
                       ' other flag.
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Int(Mid(cboSyoriDate.Text, 1, 4) & Mid(cboSyoriDate.Text, 6, 2)) & vbCrLf
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG = " & CStr(2) & vbCrLf
                   Else
                       strSQLWhere &= " AND FORMAT(ITTSKH.SKH_SKS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LPstrSQLValue(strBillDt) & "'"
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Int(Mid(cboSyoriDate.Text, 1, 4) & Mid(cboSyoriDate.Text, 6, 2)) & vbCrLf
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG <> " & CStr(2) & vbCrLf
                   End If

                   strSQL &= strSQLWhere

                   ' Rows are sorted by ITTSKH grouping columns, then slip number, line number and
                   ' ITTSKM's SKM_GYO_NO, so detail lines print in order within each slip.
                   strSQL &= " ORDER BY ITTSKH.SKH_NTS_CD,ITTSKH.SKH_FIL_CHR1,ITTSKH.SKH_FIL_NUM1, ITTSKH.SKH_ROT_KBN, ITTSKH.SKH_HSI_CD, ITTSKH.SKH_MSE_CD, ITTSKH.SKH_NOU_DT, ITTSKH.SKH_DEN_NO, ITTSKH.SKH_REN_NO, ITTSKM.SKM_GYO_NO " & vbCrLf

                   Dim objITOPJP032 As New ClsITOPJP032(ITZ99Z, ITO99Z)
                   Dim rowsKTKNR As DataRow()
                   ' The schema file name comes from the VALUE of the first REPORT/SCHEMA config
                   ' row for this report ID and is joined to the schema folder. The path is set
                   ' only when such a row is found.
                   If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsKTKNR) Then
                       strSchemaFileName = rowsKTKNR(0).Item("VALUE")
                       If Not IsDBNull(strSchemaFileName) Then

                           strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaFileName)

                       End If
                   End If


                   ' ClsITOPJP032 receives the where-fragment alone through LPstrMakeSQL2, then
                   ' the full query and schema path through LPblnCreateDS. Its dstemp is what gets
                   ' printed.
                   objITOPJP032.LPstrMakeSQL2(strSQLWhere)

                   objITOPJP032.LPblnCreateDS(strSQL, strSchemaPath)

                   ' The form is disabled while ClsITOPJP031 prints and re-enabled afterwards. The
                   ' printing object is disposed inside the With block.
                   MyBase.Enabled = False
                   With New ClsITOPJP031(ITZ99Z, ITO99Z)
                       .dsTemp = objITOPJP032.dstemp
                       .PrintReport(strReportID)
                       .Dispose()
                   End With
                   MyBase.Enabled = True
               End If



               ' Detail report. It repeats the totals query with the same filters and order; only
               ' the report ID, and so the schema row looked up, differ.
               If chkMeisai.Checked Then
                   strReportID = strReportID2

                   strBillDt = objControl.strN

                   strSQL = "select * "
                   strSQL += "FROM ITTSKH LEFT JOIN ITTSKM ON ("
                   strSQL += " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) "
                   strSQL += " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) "
                   strSQL += " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) "
                   strSQL += " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) "
                   strSQL += " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) "
                   strSQL += " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) "
                   strSQL += " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) "
                   strSQL += " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) "
                   strSQL += " AND (ITTSKH.SKH_ADD_DT = ITTSKM.SKM_ADD_DT) "
                   strSQL += " WHERE ITTSKH.SKH_DEL_F = 0 "
                   strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

                   strSQLWhere = ""

                   If chkSaiSoushin.Checked Then
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Int(Mid(cboSyoriDate.Text, 1, 4) & Mid(cboSyoriDate.Text, 6, 2)) & vbCrLf
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG = " & CStr(2) & vbCrLf
                   Else
                       strSQLWhere = " AND FORMAT(ITTSKH.SKH_SKS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LPstrSQLValue(strBillDt) & "'"
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Int(Mid(cboSyoriDate.Text, 1, 4) & Mid(cboSyoriDate.Text, 6, 2)) & vbCrLf
                       strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG <> " & CStr(2) & vbCrLf
                   End If

                   strSQL &= strSQLWhere

                   strSQL &= " ORDER BY ITTSKH.SKH_NTS_CD,ITTSKH.SKH_FIL_CHR1,ITTSKH.SKH_FIL_NUM1, ITTSKH.SKH_ROT_KBN, ITTSKH.SKH_HSI_CD, ITTSKH.SKH_MSE_CD, ITTSKH.SKH_NOU_DT, ITTSKH.SKH_DEN_NO, ITTSKH.SKH_REN_NO, ITTSKM.SKM_GYO_NO " & vbCrLf

                   Dim objITOPJP032 As New ClsITOPJP032(ITZ99Z, ITO99Z)
                   Dim rowsKTKNR As DataRow()
                   If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsKTKNR) Then
                       strSchemaFileName = rowsKTKNR(0).Item("VALUE")
                       If Not IsDBNull(strSchemaFileName) Then

                           strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaFileName)

                       End If
                   End If


                   objITOPJP032.LPstrMakeSQL2(strSQLWhere)

                   objITOPJP032.LPblnCreateDS(strSQL, strSchemaPath)

                   MyBase.Enabled = False
                   With New ClsITOPJP031(ITZ99Z, ITO99Z)
                       .dsTemp = objITOPJP032.dstemp
                       .PrintReport(strReportID)
                       .Dispose()
                   End With
                   MyBase.Enabled = True
               End If


               ' After a first send the month list is reloaded from ITTSKH. After a resend the
               ' list is left as it was.
               objControl = Nothing

               'Cursorをビジー状態にする解除' 
               Me.Cursor = System.Windows.Forms.Cursors.Default
               If Not chkSaiSoushin.Checked Then
                   LPblnSetcboDate()
               End If

           End If
       End Sub


       '''<summary> 
       '''データセットの作成 
       '''</summary> 
       '''<remarks></remarks> 
       Public Function LP_CreateDataSet() As Boolean

           ' ローカル変数定義 
           Dim strSQL As String     'SQL分 

           '請求データの取得' 

           ' 初期処理 
           dsTemp = Nothing

           ' Builds the send data. It selects every column of ITTSKH left-joined to ITTSKM on nine
           ' key columns, for the current chain and vendor, non-deleted rows only, in the chosen
           ' month.
           dsTemp = New DataSet

           strSQL = "  SELECT * " & vbCrLf
           strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
           strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
           strSQL = strSQL & " AND (ITTSKH.SKH_ADD_DT = ITTSKM.SKM_ADD_DT) " & vbCrLf

           strSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'" & vbCrLf
           strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
           strSQL &= " AND ITTSKH.SKH_DEL_F = 0 " & vbCrLf


           ' The month is cut from the combo the same way as in the report queries but appended as
           ' plain digits. An entry shaped 'yyyy/mm' therefore gives yyyymm.
           Dim strSyoriDate As String
           strSyoriDate = cboSyoriDate.Text
           ' The resend box selects rows flagged 2 or all the others, matching the month list
           ' shown in the combo.
           If chkSaiSoushin.Checked Then
               strSQL &= " AND ITTSKH.SKH_SKY_FLG = " & CStr(2) & vbCrLf
               strSQL &= " AND ITTSKH.SKH_SKY_DT = " & Mid(strSyoriDate, 1, 4) & Mid(strSyoriDate, 6, 2) & vbCrLf
           Else
               strSQL &= " AND ITTSKH.SKH_SKY_FLG <> " & CStr(2) & vbCrLf
               strSQL &= " AND ITTSKH.SKH_SKY_DT = " & Mid(strSyoriDate, 1, 4) & Mid(strSyoriDate, 6, 2) & vbCrLf

           End If
           ' Sorted by month, then by SKH_NTS_CD, SKH_TNH_DT and slip number, with ITTSKM's
           ' SKM_SHO_CD last.
           strSQL &= " ORDER BY ITTSKH.SKH_SKY_DT, ITTSKH.SKH_NTS_CD, ITTSKH.SKH_TNH_DT, ITTSKH.SKH_DEN_NO, ITTSKM.SKM_SHO_CD" & vbCrLf

           dsTemp = Nothing

           ' The result is requested as a table named ITTSKH.
           CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.OpenDataSet(dsTemp, "ITTSKH", strSQL)

       End Function

       '''<summary> 
       '''データチェック 
       '''</summary> 
       '''<remarks></remarks> 
       Private Function LP_DataCheckProc() As Boolean

           'ローカル変数宣言 
           Dim strSQL As String     'SQL分 

           'チェック用クエリー作成 
           strSQLWhere = ""

           ' Counts the non-deleted ITTSKH rows for the current chain and vendor. The send
           ' continues unless that count is 0.
           strSQL = "SELECT "
           strSQL &= " COUNT(*) " & vbCrLf
           strSQL &= " FROM  ITTSKH " & vbCrLf

           strSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'" & vbCrLf
           strSQL &= " And ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

           strSQL &= " AND ITTSKH.SKH_DEL_F = 0 " & vbCrLf

           If chkSaiSoushin.Checked Then
               strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Mid(datSyori, 1, 4) & Mid(datSyori, 6, 2) & vbCrLf
               strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG = " & CStr(2) & vbCrLf
           Else
               strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Mid(datSyori, 1, 4) & Mid(datSyori, 6, 2) & vbCrLf
               strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG <> " & CStr(2) & vbCrLf


           End If

           'Formatされた請求データのデータを抜き出す。' 
           '請求データのデータを抜き出す。'
           'データチェック' 
           With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D
               ' There are three ways to return False: the reader cannot be opened (message 5);
               ' the query yields no row (message 5, reader closed); or the count is 0 (message
               ' 10, reader closed). Otherwise the reader is closed below and True is returned.
               If .OpenReader(.p_oleRdr, strSQL) Then
                   If .p_oleRdr.Read Then
                       If .GetString(.p_oleRdr, 0) = 0 Then

                           'レコードが存在しない' 
                           ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                           .p_oleRdr.Close()
                           Return False

                       End If
                   Else
                       'レコードが存在しない' 
                       ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                       .p_oleRdr.Close()
                       Return False
                   End If
               Else
                   'レコードが存在しない' 
                   ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                   Return False
               End If

               'DataReaderのClose' 
               .p_oleRdr.Close()

           End With

           Return True

       End Function


       '請求年月度の設定 処理' 
       Private Sub LPblnSetcboDate()

           Dim strSQL As String '抽出 SQL 

           ' SKH_SKY_DT is read as a six-digit yyyymm value and shown as 'yyyy/mm' using
           ' characters 1-4 and 5-6. DISTINCT gives one entry per month, and the descending text
           ' sort puts the newest month first.
           If chkSaiSoushin.Checked Then
               strSQL = " SELECT DISTINCT MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2) AS TEST " & vbCrLf
               strSQL &= " FROM ITTSKH " & vbCrLf
               strSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'" & vbCrLf
               strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
               ' Resend mode lists months of rows flagged 2, shown as confirmed in the label.
               strSQL &= " AND ITTSKH.SKH_SKY_FLG = " & CStr(2) & vbCrLf
               strSQL &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
               strSQL &= " ORDER BY MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2) DESC "
           Else
               strSQL = " SELECT DISTINCT MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2) AS TEST " & vbCrLf
               strSQL &= " FROM ITTSKH " & vbCrLf
               strSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'" & vbCrLf
               strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
               ' Normal mode lists months of rows with any other flag, shown as unconfirmed.
               strSQL &= " AND ITTSKH.SKH_SKY_FLG <> " & CStr(2) & vbCrLf
               strSQL &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
               strSQL &= " ORDER BY MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2) DESC "

           End If


           ' GetCboString fills this array from column 0 of the query.
           Dim strCboSet() As Object
           '年月度コンボの設定' 
           CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G.GetCboString(strCboSet, 0, strSQL, True)

           '検索結果が有った場合は、コンボに書き込み' 
           If strCboSet.GetLength(0) <> 0 Then
               ' The list is replaced only when the query returned entries. With no result, the
               ' combo keeps the items it already held.
               cboSyoriDate.Items.Clear()
               cboSyoriDate.Items.AddRange(strCboSet.Clone)
           End If


       End Sub

       ''' <summary>
       ''' Switching the resend box reloads the list for the other flag set, clears the chosen month
       ''' and any error mark, and retitles the label. The combo is enabled in both states.
       ''' </summary>
       Private Sub chkSaiSoushin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaiSoushin.CheckedChanged

           LPblnSetcboDate()
           If chkSaiSoushin.Checked Then
               cboSyoriDate.Text = ""
               cboSyoriDate.Enabled = True
               lblSyoriDate.Text = "請求年月度(確定済)"
           Else
               cboSyoriDate.Text = ""
               lblSyoriDate.Text = "請求年月度(未確定)"
               cboSyoriDate.Enabled = True

           End If
           ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
       End Sub

#End Region

#Region "処理関数"

       '**************************************************************************** 
       '*   処理名：LPblnUpdCMH 
       '*   処理説明：送受信管理(ITCCMH)の送信件数を更新する。 
       '*   　　　　　 
       '*   Ｒｅｔｕｒｎ：True=正常終了、False=異常終了 
       '*     　ＰａｒａＩｎ：objITOPJP042 
       '*   　ＰａｒａＯｕｔ：なし 
       '*   機能：ITCCMHをUpdateする。                    　　　　　　　 　　　 
       '*   備考： 
       '**************************************************************************** 
       Public Function LPblnUpdCMH(ByVal objITOPJP042 As ClsITOPJP042) As Boolean

           Dim strSQL As String

           Dim j As Integer
           Dim strTargetMode As String
           Dim intRecordCount As Integer

           Dim txtFile As System.IO.StreamReader
           Dim strData As String = String.Empty
           Try
               ' The file named by the sender is read as Shift_JIS. If it cannot be opened, False
               ' is returned and the send handler stops after restoring the cursor.
               txtFile = New System.IO.StreamReader(objITOPJP042.strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))

           Catch ex As Exception
               LPblnUpdCMH = False
               Exit Function
           End Try
           strData = txtFile.ReadToEnd

           Dim statusData(0) As String

           ' strIdtLine selects how records are counted. Empty means fixed-length pieces of
           ' intBaseLen bytes; CRLF, CR, LF and TAB name the separator.
           Select Case objITOPJP042.strIdtLine

               Case String.Empty


                   ' Fixed-length records have no separator, so the file is cut into
                   ' intBaseLen-sized pieces of Shift_JIS bytes. j starts at 0, so 250 bytes with
                   ' intBaseLen 100 give pieces starting at 1, 101 and 201, a count of 3 with the
                   ' short tail included.
                   While j * objITOPJP042.intBaseLen < ITZ99Z.p_ITZ09A.LenB(strData)
                       ReDim Preserve statusData(j)
                       statusData(j) = ITZ99Z.p_ITZ09A.MidB(strData, j * objITOPJP042.intBaseLen + 1, objITOPJP042.intBaseLen)
                       j += 1
                   End While

                   ' statusData starts with one slot, so an empty file still gives a count of 1 in
                   ' fixed-length mode.
                   intRecordCount = statusData.Length

               Case "CRLF"
                   strTargetMode = vbCrLf

               Case "CR"
                   strTargetMode = vbCr

               Case "LF"
                   strTargetMode = vbLf

               Case "TAB"
                   strTargetMode = vbTab

           End Select


           ' With a separator after each record, the split yields one more piece than there are
           ' records, hence the minus one. For example, 'A<sep>B<sep>' gives three pieces and a
           ' count of 2.
           If objITOPJP042.strIdtLine <> String.Empty Then
               statusData = strData.Split(strTargetMode)
               intRecordCount = statusData.Length - 1
           End If
           txtFile.Close()

           ' The count goes into CMH_SR_CNT of the kind '2' ITCCMH row for this chain and vendor.
           ' The target row is the one whose CMH_ADD_DT equals the newest CMH_ADD_DT of any kind
           ' for them, so no row changes when that newest row is not kind '2'.
           strSQL = "UPDATE ITCCMH SET "
           strSQL &= " ITCCMH.CMH_SR_CNT = " & intRecordCount & vbCrLf
           strSQL &= " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'" & vbCrLf
           strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
           strSQL &= " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
           strSQL &= " AND ITCCMH.CMH_ADD_DT = "
           strSQL &= " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSQLValue(ITZ99Z.p_strChainCD) & "'"
           strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSQLValue(ITZ99Z.p_strVenderCD) & "')"

           '更新処理の実行 
           If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
               LPblnUpdCMH = True
           Else
               LPblnUpdCMH = False
           End If

       End Function

       '''<summary> 
       '''SQL文字列値のエスケープ 
       '''</summary> 
       '''<remarks>シングルクォートを二重化する</remarks> 
       Private Function LPstrSQLValue(ByVal strValue As String) As String
           ' Doubles each single quote so a value can sit inside the quoted SQL literals built in
           ' this class; O'B, for instance, becomes O''B.
           Return Replace(strValue, "'", "''")
       End Function

#End Region

End Class
