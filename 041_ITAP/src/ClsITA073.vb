'****************************************
'*  原価管理システム
'*  [ClsITA073]
'****************************************

Imports System.Windows.Forms.DialogResult
Imports System.IO


''' <summary>
''' Exports ITTDSH rows for the current chain and vendor code, joined to their ITTDSM detail lines
''' and any ITTDSS correction rows, to a fixed-length or CSV file. OnLoad fills the filter combos.
''' Button_Click validates the filters and the path, opens objSwriter, and calls LP_DataCheckProc to
''' count matching rows. It then fills dsTemp through LP_CreateDataSet, loads the record layout
''' through LP_GetConfigInfo, and passes control to CreateSndFile or CreateSndFileCSV. Both writers
''' walk dsTemp in its ORDER BY order and emit the FH, DH, HO, DM, MO, DT and FT records through the
''' seven layout objects, each enabled by its entry in aryCol. The layout fields, the layout objects
''' and objSwriter are shared between these calls, so the layout must load and the writer must be
''' open before either writer runs.
''' </summary>
Public Class ClsITA073

#Region " Windows フォーム デザイナで生成されたコード "

    '基本クラスで、Windows.Forms.Form のコンストラクタをオーバーライドしてコンポーネント一覧をクリーンアップしてください。
    Public Sub New()
        ' Designer-only constructor: ITZ99Z and ITA099 stay Nothing, and OnLoad dereferences
        ' ITZ99Z at once, so a form built this way fails as soon as it loads.
        MyBase.New()

        '
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        '
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '
    End Sub

    ''' <summary>
    ''' Runtime constructor: the supplied ITZ99Z gives every later step its configuration, database
    ''' and message helpers, so it must not be Nothing.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        '
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        '
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '
        ITZ99Z = paraITZ99Z
        ' ITA099 is only stored here; none of the code shown calls into it.
        ITA099 = paraITA099

    End Sub

#End Region

#Region "クラス内Member定義"
    ''' <summary>
    ''' Serves as the application key, the module key and the table name when the module
    ''' configuration is read, and as the table looked up for CONTROL rounding options.
    ''' </summary>
    Const c_STRMODCONF As String = "ClsITA073"

    ''' <summary>
    ''' Shared helper object reached through its p_ITZ09C, p_ITZ09D, p_ITZ09E, p_ITZ09F and p_ITZ09G
    ''' members for messages, queries, configuration, history and combo lists.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099
    ''' <summary>
    ''' Recreated at the start of each query build, and used only for its ReSNGL call on combo
    ''' codes.
    ''' </summary>
    Private ITZ09A As ITZP.ClsITZ09A

    ''' <summary>
    ''' Result of LP_CreateDataSet; its first table holds every output row, and both writers read it
    ''' in query order.
    ''' </summary>
    Private dsTemp As DataSet
    Private datSyori As String
    Private datEnd As DateTime
    ''' <summary>
    ''' The seven layout objects, one per record ID, are built and loaded by LP_GetConfigInfo, which
    ''' sets all of them back to Nothing when it fails.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    ''' <summary>
    ''' Output path copied from txtpath in Button_Click before the writer is opened.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Width of every fixed-length output line; LP_WriteRecords pads each line to it and uses it to
    ''' decide when records are combined on one line.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' Checked to be nonzero only when rdoKotei is selected.
    ''' </summary>
    Private intIdtLen As Integer
    ''' <summary>
    ''' Must be nonzero in both modes, or LP_GetConfigInfo rejects the layout.
    ''' </summary>
    Private intIdtPos As Integer
    ''' <summary>
    ''' FILE/IDTLINE setting: CRLF, CR, LF or TAB picks the writer's line terminator, and any other
    ''' value makes WriteLine add no terminator at all.
    ''' </summary>
    Private strIdtLine As String
    ''' <summary>
    ''' Opened by Button_Click and shared with CreateSndFile, CreateSndFileCSV and LP_WriteRecords,
    ''' which all write through it; Button_Click closes it in its Finally block.
    ''' </summary>
    Private objSwriter As StreamWriter
#End Region


    ''' <summary>
    ''' Settings for one record ID, gathered from the configuration rows whose KEY2 is that ID and
    ''' whose KEY3 names the attribute.
    ''' </summary>
    Private Structure structRec
        ''' <summary>
        ''' The KEY2 value, which is also this record's key in aryCol.
        ''' </summary>
        Dim strRecID As String
        Dim strIdent As String
        ''' <summary>
        ''' Only the exact text "YES" makes the writers emit the record; any other value, or a
        ''' record ID missing from aryCol, leaves it out.
        ''' </summary>
        Dim strUsage As String
        ''' <summary>
        ''' MultiRec and MixedRec default to "NO"; LP_WriteRecords uses them to decide whether a
        ''' record shares an output line with its neighbours.
        ''' </summary>
        Dim strMultiRec As String
        Dim strMixedRec As String
        ''' <summary>
        ''' Must be nonzero for a used record when rdoKotei is selected; the writers do not read it.
        ''' </summary>
        Dim intRecLen As Integer
    End Structure

    ''' <summary>
    ''' Rebuilt by every LP_GetConfigInfo call and keyed by record ID. The writers index it with FH,
    ''' DH, HO, DM, MO, DT and FT, and a missing key comes back as Nothing, which CType turns into
    ''' an empty structRec whose usage is not "YES".
    ''' </summary>
    Private aryCol As SortedList

#Region " イベントハンドラ"

    '****************************************
    '*  OnLoad
    '*  Specification:画面ロード処理
    '****************************************
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim objDataRows() As DataRow
        Dim strFormName As String

        ' Everything else in OnLoad depends on this module configuration; if it cannot be read,
        ' the form opens with empty combos and no history entry is written.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITIP", c_STRMODCONF, c_STRMODCONF) = True Then
            ' Applies the form properties held in the module's configuration table to this form
            ' before the combos are filled.
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            '----　スクリーン制御(表示・縦横比)　----
            ' 表示色設定処理
            Call LP_SetDisplayStatus()

            '　コンボボックスに値を設定する
            LPblnSetcbobox()

            ' 表示制御処理
            Me.Refresh()

            '操作履歴書き込み
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If

    End Sub

    '****************************************
    '*  ctlToolBar_ButtonClick
    '*  Specification:ツールバーボタンクリックイベント
    '****************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' ctlToolBar_Exit is the toolbar that stays visible; its button at index 0 closes the
        ' form, which leads to OnClosed.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)
            Case 0   'Exit - 終了
                Me.Close()
        End Select
    End Sub


    '****************************************
    '*  _closing
    '*  Specification:クロージング処理
    '****************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    '****************************************
    '*  _Closed
    '*  Specification:クローズ処理
    '****************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '設定ファイル情報の破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRMODCONF, c_STRMODCONF)

        '操作履歴書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

#End Region

#Region "内部関数定義"

    '****************************************
    '*  LP_SetDisplayStatus
    '*  Specification:表示色設定
    '****************************************
    Private Sub LP_SetDisplayStatus()
        ' ctlToolBar, a different toolbar from ctlToolBar_Exit, is hidden when the form loads.
        ctlToolBar.Visible = False
    End Sub

    '****************************************
    '*  LPblnSetcbobox
    '*  Specification:コンボボックスに値を設定する
    '****************************************
    Private Sub LPblnSetcbobox()
        ' The four fills are independent of each other; each one uses the chain and vendor codes
        ' held in ITZ99Z.
        Call LpblnSetcboSeikyo()
        Call LpblnSetcboNos()
        Call LpblnSetcboNouhinDT()
        Call LPblnSetcboJushinDT()
    End Sub

    '****************************************
    '*  LPblnSetcboJushinDT
    '*  Specification:受信コンボボックス設定
    '****************************************
    Private Sub LPblnSetcboJushinDT()
        Dim strSQL As String
        Dim strUchiwake As String

        ' The receive time is DSH_RCV_DT when DSH_ADD_KBN is '2' and DSH_TEL_DT otherwise,
        ' formatted as fixed-width text, so the combo text can be matched against the same
        ' expression in the later queries.
        strSQL = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') " & vbCrLf
        strSQL &= " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
        strSQL &= " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        ' Because this condition sits in WHERE, a header with no matching ITTDSM row drops out
        ' despite the LEFT JOIN, so only headers with at least one HYM_KBN '0' line are listed.
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf
        Dim UComboArrayList() As Object
        ' Fills UComboArrayList from the query; the FROM list is cleared and replaced on every
        ' call, even when the result is empty.
        ITZ99Z.p_ITZ09G.GetCboString(UComboArrayList, 0, strSQL, True)
        cboJushinFROM.Items.Clear()
        ' A copy of the array is added, so reusing UComboArrayList below does not change the FROM
        ' list.
        Me.cboJushinFROM.Items.AddRange(UComboArrayList.Clone)

        strSQL = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') " & vbCrLf
        strSQL &= " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
        strSQL &= " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf
        ' Only the last ReDim counts: the array ends with four slots, indexes 0 to 3, for the
        ' blank entry and the three keywords.
        ReDim UComboArrayList(0)
        ReDim UComboArrayList(1)
        ReDim UComboArrayList(2)
        ReDim UComboArrayList(3)
        UComboArrayList(0) = New System.Object
        UComboArrayList(1) = New System.Object
        UComboArrayList(2) = New System.Object
        UComboArrayList(3) = New System.Object
        ' The spaces entry trims to empty, so picking it counts as no TO value in Button_Click and
        ' in the query filters.
        UComboArrayList(0) = "         "
        UComboArrayList(1) = "のみ"
        UComboArrayList(2) = "以前"
        UComboArrayList(3) = "以降"
        cboJushinTO.Items.Clear()
        Me.cboJushinTO.Items.AddRange(UComboArrayList.Clone)

        ' The same time list goes after the keywords, so a TO value can be a keyword that changes
        ' how FROM is matched, or a time that closes a range.
        ITZ99Z.p_ITZ09G.GetCboString(UComboArrayList, 0, strSQL, False)
        ' The times are appended only when the first element is set, which keeps an empty result
        ' from adding a blank item.
        If Not (UComboArrayList(0) = Nothing) Then
            Me.cboJushinTO.Items.AddRange(UComboArrayList.Clone)
        End If

    End Sub

    '****************************************
    '*  LpblnSetcboNos
    '*  Specification:納品先コンボボックス設定
    '****************************************
    Private Sub LpblnSetcboNos()
        Dim strSQL As String
        Dim strUchiwake As String

        ' Builds the delivery-destination list as code and name pairs, the code being what the
        ' filters take from the text before the first colon.
        strSQL = " SELECT DISTINCT ITTDSH.DSH_NOS_CD " & vbCrLf
        strSQL &= " , ITTDSH.DSH_NOS_NM " & vbCrLf
        strSQL &= " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
        strSQL &= " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        ' Rows with an empty DSH_NOS_CD are left out, so every item has a code to filter on.
        strSQL &= " AND   ITTDSH.DSH_NOS_CD <> '' " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_DEL_F = 0" & vbCrLf
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf

        Dim UComboArrayList() As Object
        ITZ99Z.p_ITZ09G.GetCboString(UComboArrayList, 1, strSQL, True)

        ' The existing items are replaced only when the query returns something; otherwise the
        ' combo keeps whatever it already held.
        If UComboArrayList.GetLength(0) <> 0 Then
            cboNos.Items.Clear()
            Me.cboNos.Items.AddRange(UComboArrayList.Clone)

        End If

    End Sub

    '****************************************
    '*  LpblnSetcboNouhinDT
    '*  Specification:納品日コンボボックス設定
    '****************************************
    Private Sub LpblnSetcboNouhinDT()
        Dim strSQL As String
        Dim strUchiwake As String

        ' Zero-padding DSH_NOU_DT to eight digits gives fixed-width text, which the filters turn
        ' back into a number with Val.
        strSQL = " SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT, '00000000') " & vbCrLf
        strSQL &= " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
        strSQL &= " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf

        Dim UComboArrayList() As Object
        ITZ99Z.p_ITZ09G.GetCboString(UComboArrayList, 0, strSQL, True)

        ' As in LpblnSetcboNos, an empty result leaves the current items in place.
        If UComboArrayList.GetLength(0) <> 0 Then
            cboNouDt.Items.Clear()
            Me.cboNouDt.Items.AddRange(UComboArrayList.Clone)
        End If

    End Sub

    '****************************************
    '*  LpblnSetcboSeikyo
    '*  Specification:会員生協コンボボックス設定
    '****************************************
    Private Sub LpblnSetcboSeikyo()
        Dim strSQL As String
        Dim strUchiwake As String

        ' Each item carries DSH_HSI_CD and DSH_SEI_NM; both filters split the chosen text on ":"
        ' and match both parts, so the text must contain a colon.
        strSQL = " SELECT DISTINCT ITTDSH.DSH_HSI_CD " & vbCrLf
        strSQL &= " , ITTDSH.DSH_SEI_NM " & vbCrLf
        strSQL &= " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
        strSQL &= " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_DEL_F = 0" & vbCrLf
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf

        Dim UComboArrayList() As Object
        ITZ99Z.p_ITZ09G.GetCboString(UComboArrayList, 1, strSQL, True)

        ' An empty result leaves the current items untouched.
        If UComboArrayList.GetLength(0) <> 0 Then
            cboKaiinSeikyo.Items.Clear()
            Me.cboKaiinSeikyo.Items.AddRange(UComboArrayList.Clone)
        End If

    End Sub

#End Region

#Region " イベントハンドラ"

    '****************************************
    '*  _Click
    '*  Specification:確定ボタンクリック時処理
    '****************************************
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' Collects every control that failed a check; at DisplayErr a non-empty collection is
        ' marked through SetCtlError and the click stops there.
        Dim colErrCtls As New Collection

        ' Clears the error marks left by an earlier click first, so only this attempt's failures
        ' are shown.
        Call LPsubReleaseAllError()

        'チェックボックスチェック
        If chkOnline.Checked = False And chkTel.Checked = False Then
            ' The message goes in the Tag of the first control; both check boxes are added so both
            ' are marked.
            chkOnline.Tag = "チェックボックスが未選択です"
            colErrCtls.Add(chkOnline)
            colErrCtls.Add(chkTel)
            GoTo DisplayErr
        End If

        '---<<受信日・納品日時 FROM TOの入力チェック（0:空白以外入力必須）>>---
        If cboJushinFROM.Text.Trim = "" Then
            ' With FROM empty, a TO that is blank or a time skips the order check and goes on to
            ' the path check; a TO that is one of the three keywords needs a FROM time and is an
            ' error.
            If cboJushinTO.Text.Trim = "" OrElse _
            Not (cboJushinTO.Text = "のみ" Or cboJushinTO.Text = "以前" Or cboJushinTO.Text = "以降") Then
                GoTo Check2
            End If

            ' Reached only when FROM is empty and TO holds a keyword.
            cboJushinFROM.Tag = "日付を選択してください。"
            colErrCtls.Add(cboJushinFROM)
            GoTo DisplayErr
        End If

        If cboJushinTO.Text.Trim <> "" Then
            ' The times are fixed-width digit text with the same separators, so comparing them as
            ' strings follows time order; a FROM later than TO marks both combos.
            If cboJushinFROM.Text > cboJushinTO.Text Then
                cboJushinFROM.Tag = "日付の整合性に誤りがあります"

                colErrCtls.Add(cboJushinFROM)
                colErrCtls.Add(cboJushinTO)

                GoTo DisplayErr
            End If
        End If

        '2.パス項目の必須入力チェック（0:空白以外入力必須）
Check2:
        ' TextInputCheck decides whether the path box counts as filled; if it does not, the click
        ' stops before any file is touched.
        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            txtpath.Tag() = "保存パスを入力して下しい"

            colErrCtls.Add(txtpath)
            GoTo DisplayErr
        End If

        '3.ファイルが存在していて開けるかをチェックする。
        strFileName = txtpath.Text

        Try
            ' The file is opened before any data is read, so a path that cannot be opened is
            ' reported on txtpath; append False truncates an existing file, and Shift_JIS sets the
            ' output encoding.
            objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            txtpath.Tag() = "指定したパスは存在しまません。"
            colErrCtls.Add(txtpath)
            GoTo DisplayErr
        End Try

DisplayErr:
        ' Every failed check jumps here; control flows past this label only when the collection is
        ' empty, that is, when the writer opened without error.
        If colErrCtls.Count > 0 Then
            ITZ99Z.p_ITZ09C.SetCtlError(colErrCtls)
            Exit Sub
        End If

        Try
        ' A zero count or a query failure has already been shown as a message inside
        ' LP_DataCheckProc, so this branch just closes the writer and stops.
        If LP_DataCheckProc() = False Then
            objSwriter.Close()
            Exit Sub
        End If

        ' The wait cursor is set only after the count succeeds, so the early exits above never
        ' leave it set.
        Cursor = Cursors.WaitCursor()

        ' dsTemp must be filled before either writer runs, because both read rows from its first
        ' table.
        Call LP_CreateDataSet()

        ' The fixed-length path runs when rdoKotei is checked; any other choice takes the CSV
        ' path.
        If rdoKotei.Checked = True Then
            With dsTemp
                ' When the layout does not load, LP_GetConfigInfo has already shown its own
                ' message, so no result message is shown here.
                If LP_GetConfigInfo("FJYFMT") Then
                    If CreateSndFile() = False Then
                        '****************************************
                        '*   SpecificationMSG91
                        '****************************************
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        '****************************************
                        '*   SpecificationMSG93
                        '****************************************
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If
            End With
        Else
            With dsTemp
                ' Loads the CSV layout; CreateSndFileCSV returns False only when it has to build a
                ' file name and the WKPATH setting is missing.
                If LP_GetConfigInfo("CJYFMT") Then
                    If CreateSndFileCSV() = False Then
                        '****************************************
                        '*   SpecificationMSG91
                        '****************************************
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        '****************************************
                        '*   SpecificationMSG93
                        '****************************************
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If
            End With
        End If
        Finally
            ' CreateSndFile closes the writer itself, and a second Close on a StreamWriter has no
            ' effect. This covers the CSV path, the path where the layout failed to load, and a
            ' throw.
            objSwriter.Close()
        End Try

        ' Both layout tables are released whichever mode ran, so the next click reads the layout
        ' afresh.
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", "FJYFMT")
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", "CJYFMT")

        '応答終了
        Cursor = Cursors.Default()

    End Sub

    '****************************************
    '*  LP_DataCheckProc
    '*  Specification:出力対象データ存在チェック
    '****************************************
    Private Function LP_DataCheckProc() As Boolean
        Dim strSQL As String
        Dim strOutputJoken As String
        Dim strCSVKoteiKBN As String
        Dim strJushinDT As String

        ' A new helper object is created for each check, which is where the ReSNGL calls below
        ' run.
        ITZ09A = Nothing
        ITZ09A = New ITZP.ClsITZ09A

        ' Counts rows with the same joins and filters as LP_CreateDataSet. The count always
        ' restricts lines to DSM_HYM_KBN '0', whichever of rdoHituyou or rdoFuyou is checked.
        strSQL = "SELECT "
        strSQL &= " COUNT(*) " & vbCrLf
        strSQL &= " FROM ( ITTDSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTDSM " & vbCrLf
        strSQL &= "     ON  (ITTDSM.DSM_SYA_CD = ITTDSH.DSH_SYA_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_BST_CD = ITTDSH.DSH_BST_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_MSE_CD = ITTDSH.DSH_MSE_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_SEI_CD = ITTDSH.DSH_SEI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_TRI_CD = ITTDSH.DSH_TRI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_NOU_DT = ITTDSH.DSH_NOU_DT)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_DEN_NO = ITTDSH.DSH_DEN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_REN_NO = ITTDSH.DSH_REN_NO)) " & vbCrLf
        strSQL &= " LEFT JOIN ITTDSS " & vbCrLf
        strSQL &= "     ON  (ITTDSS.DSS_SYA_CD = ITTDSM.DSM_SYA_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_BST_CD = ITTDSM.DSM_BST_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_MSE_CD = ITTDSM.DSM_MSE_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_SEI_CD = ITTDSM.DSM_SEI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_TRI_CD = ITTDSM.DSM_TRI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_NOU_DT = ITTDSM.DSM_NOU_DT)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_DEN_NO = ITTDSM.DSM_DEN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_REN_NO = ITTDSM.DSM_REN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_GYO_NO = ITTDSM.DSM_GYO_NO)  " & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf

        ' Receive-time filter: with FROM and a keyword in TO, the keyword picks the comparison;
        ' with two times, a range; with only one of the two, an exact match on that value.
        If Trim(Me.cboJushinFROM.Text) <> "" Then
            If Trim(Me.cboJushinTO.Text) <> "" Then
                strJushinDT = Trim(Me.cboJushinTO.Text)
                ' The three keywords map to =, <= and >= against FROM, in the same order as they
                ' appear in the TO list.
                Select Case strJushinDT
                    Case "のみ"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case "以前"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case "以降"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case Else
                        ' Any TO that is not a keyword is taken as the upper end of an inclusive
                        ' range, which Button_Click has already checked is not earlier than FROM.
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm') AND "
                        strSQL &= "Format('" & Replace(cboJushinTO.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                ' A FROM with an empty TO matches that receive time exactly.
                strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        ElseIf Trim(Me.cboJushinTO.Text) <> "" Then
            ' A TO time with an empty FROM matches exactly, like a FROM on its own; a keyword
            ' cannot reach this branch because Button_Click rejects it.
            strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
            strSQL &= "Format('" & Replace(cboJushinTO.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
        End If

        If Trim(Me.cboNos.Text) <> "" Then
            ' Only the text before the first colon is used, trimmed and passed through ReSNGL
            ' before it is placed in the query.
            strSQL &= " AND  ITTDSH.DSH_NOS_CD = '" & ITZ09A.ReSNGL(Trim(Me.cboNos.Text.Split(":")(0))) & "'" & vbCrLf
        End If

        If Trim(Me.cboNouDt.Text) <> "" Then
            ' Val turns the eight-digit text from the combo into a number, so the comparison is
            ' numeric; for example, text with leading zeros still matches the stored value.
            strSQL &= " AND  ITTDSH.DSH_NOU_DT = " & Val(Trim(Me.cboNouDt.Text)) & vbCrLf
        End If

        If Trim(Me.cboKaiinSeikyo.Text) <> "" Then
            ' Index 1 of the split needs a colon in the text; text without one raises an index
            ' error here.
            strSQL &= " AND  ITTDSH.DSH_HSI_CD = '" & ITZ09A.ReSNGL(Trim(Me.cboKaiinSeikyo.Text.Split(":")(0))) & "'" & vbCrLf
            strSQL &= " AND  ITTDSH.DSH_SEI_NM = '" & ITZ09A.ReSNGL(Trim(Me.cboKaiinSeikyo.Text.Split(":")(1))) & "'" & vbCrLf
        End If

        ' With both boxes checked no channel filter is added. With only cboOnline's box, rows need
        ' DSH_RCV_DT set and DSH_TEL_DT null, and with only chkTel it is the reverse. Button_Click
        ' has already rejected having neither checked.
        If chkOnline.Checked = True Then
            If chkTel.Checked = False Then
                strSQL &= " AND  ITTDSH.DSH_RCV_DT IS NOT NULL" & vbCrLf
                strSQL &= " AND  ITTDSH.DSH_TEL_DT IS NULL" & vbCrLf
            End If
        ElseIf chkTel.Checked = True Then
            strSQL &= " AND  ITTDSH.DSH_RCV_DT IS NULL" & vbCrLf
            strSQL &= " AND  ITTDSH.DSH_TEL_DT IS NOT NULL" & vbCrLf
        End If

        '除外
        strSQL &= " AND ITTDSH.DSH_DEL_F = 0" & vbCrLf
        ' Without this restriction, the header-level filters above would also count headers whose
        ' lines are all excluded.
        strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf


        '----　データセット取得
        With ITZ99Z.p_ITZ09D
            ' An open or query failure shows message 5 and returns False without a reader to
            ' close.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read() = True Then

                    ' COUNT(*) is read through GetString and compared with 0; a zero count shows
                    ' message 10 and returns False, so Button_Click stops without writing any
                    ' data.
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        '抽出条件に合ったデータがありません
                        '****************************************
                        '* SpecificationMSG010
                        '****************************************
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    ' A reader that returns no row at all is treated as a failure (message 5)
                    ' rather than as a zero count.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
        End With

        '----　データリーダークローズ
        With ITZ99Z.p_ITZ09D
            ' The reader is closed on the success path too, so each exit from this method leaves
            ' p_oleRdr closed except the one where the open itself failed.
            .p_oleRdr.Close()
        End With

        '----　処理を終了
        Return True

    End Function

    '****************************************
    '*  LP_CreateDataSet
    '*  Specification:データセット作成処理
    '****************************************
    Private Function LP_CreateDataSet() As Boolean
        Dim strSQL As String
        Dim strKensakuTejun As String
        Dim strOutputJoken As String
        Dim strCSVKoteiKBN As String
        Dim strJushinDT As String
        Dim strShurui As String

        Dim strBSTuchiwakeKBN As String
        Dim strSEIuchiwakeKBN As String
        Dim strMSEuchiwakeKBN As String
        Dim strSYAuchiwakeKBN As String
        Dim strTRIuchiwakeKBN As String
        Dim strDENuchiwakeKBN As String
        Dim strRENuchiwakeKBN As String

        ITZ09A = Nothing
        ITZ09A = New ITZP.ClsITZ09A

        ' Both codes come from the CONTROL settings and are spliced into the SQL as literals; a
        ' missing setting gives "0", which picks Fix.
        Dim strSeiGak As String = LPgetOpeRound("numSeigak", 1)
        Dim strGenGak As String = LPgetOpeRound("numGengak", 1)

        ' The query result replaces dsTemp wholesale, so a previous click's rows are never mixed
        ' into this output.
        dsTemp = Nothing
        dsTemp = New DataSet

        strSQL = ""
        strSQL = "SELECT "
        '""""""""""""
        '--root table--
        '""""""""""""
        '受信データ
        strSQL &= " ITTDSH.DSH_SYA_CD   AS DSH_SYA_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BST_CD   AS DSH_BST_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_MSE_CD   AS DSH_MSE_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SEI_CD   AS DSH_SEI_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TRI_CD   AS DSH_TRI_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NOU_DT   AS DSH_NOU_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DEN_NO   AS DSH_DEN_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_REN_NO   AS DSH_REN_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_CMH_NO   AS DSH_CMH_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SOU_CD   AS DSH_SOU_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DSY_NO   AS DSH_DSY_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_ACT_CD   AS DSH_ACT_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_GYO_MSG  AS DSH_GYO_MSG  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DAT_DT   AS DSH_DAT_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_HAT_DT   AS DSH_HAT_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SAN_DT   AS DSH_SAN_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_KIN_TIM  AS DSH_KIN_TIM  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TOK_KBN  AS DSH_TOK_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_KIK_CD   AS DSH_KIK_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BUN_CD   AS DSH_BUN_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DEN_KBN  AS DSH_DEN_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_KTO_CD   AS DSH_KTO_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_URI_CD   AS DSH_URI_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NRU_CD   AS DSH_NRU_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BIN      AS DSH_BIN      " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NBA_CD   AS DSH_NBA_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_MSG      AS DSH_MSG      " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DNH_KBN  AS DSH_DNH_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NMH_KBN  AS DSH_NMH_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BJH_KBN  AS DSH_BJH_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TA_KBN   AS DSH_TA_KBN   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NDN_KBN  AS DSH_NDN_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_ROT_KBN  AS DSH_ROT_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NSK_MSG  AS DSH_NSK_MSG  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SSG_KBN  AS DSH_SSG_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SWB_CD   AS DSH_SWB_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NOK_CD   AS DSH_NOK_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SWK_KBN  AS DSH_SWK_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_JCK_CD   AS DSH_JCK_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_JUN_KANA AS DSH_JUN_KANA " & vbCrLf
        strSQL &= ",ITTDSH.DSH_JUN_NM   AS DSH_JUN_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SSB_CD   AS DSH_SSB_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NTS_CD   AS DSH_NTS_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SYA_KANA AS DSH_SYA_KANA " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SYA_NM   AS DSH_SYA_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SEI_KANA AS DSH_SEI_KANA " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SEI_NM   AS DSH_SEI_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_MSE_KANA AS DSH_MSE_KANA " & vbCrLf
        strSQL &= ",ITTDSH.DSH_MSE_NM   AS DSH_MSE_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_HSI_CD   AS DSH_HSI_CD   " & vbCrLf
        ' The result columns named DSH_NOS_CD and DSH_NOS_NM carry DSH_FIL_CHR1 and DSH_FIL_CHR2,
        ' so a layout reading those names gets the filler values, while the filters below test the
        ' table's own DSH_NOS_CD.
        strSQL &= ",ITTDSH.DSH_FIL_CHR1   AS DSH_NOS_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR2   AS DSH_NOS_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NOS_KANA AS DSH_NOS_KANA " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TNO_KBN  AS DSH_TNO_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TNS_JUS  AS DSH_TNS_JUS  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TNS_TEL  AS DSH_TNS_TEL  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SHU_DT   AS DSH_SHU_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_KAG_NO   AS DSH_KAG_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_OKR_NO   AS DSH_OKR_NO   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BUT_MSG  AS DSH_BUT_MSG  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_USO_CD   AS DSH_USO_CD   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_USO_NM   AS DSH_USO_NM   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_USO_REN  AS DSH_USO_REN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR1 AS DSH_FIL_CHR1 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR2 AS DSH_FIL_CHR2 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR3 AS DSH_FIL_CHR3 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR4 AS DSH_FIL_CHR4 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_CHR5 AS DSH_FIL_CHR5 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_NUM1 AS DSH_FIL_NUM1 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_NUM2 AS DSH_FIL_NUM2 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_NUM3 AS DSH_FIL_NUM3 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_NUM4 AS DSH_FIL_NUM4 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_FIL_NUM5 AS DSH_FIL_NUM5 " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TNH_DT   AS DSH_TNH_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_RCV_DT   AS DSH_RCV_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_TEL_DT   AS DSH_TEL_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_JTS_DT   AS DSH_JTS_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_PRF_DT   AS DSH_PRF_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DHK_DT   AS DSH_DHK_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SPN_DT   AS DSH_SPN_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_MPN_DT   AS DSH_MPN_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_BJH_DT   AS DSH_BJH_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_NMH_DT   AS DSH_NMH_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SHK_DT   AS DSH_SHK_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_SHS_DT   AS DSH_SHS_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_JYO_FLG  AS DSH_JYO_FLG  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_ADD_KBN  AS DSH_ADD_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_ADD_DT   AS DSH_ADD_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_UPD_KBN  AS DSH_UPD_KBN  " & vbCrLf
        strSQL &= ",ITTDSH.DSH_UPD_DT   AS DSH_UPD_DT   " & vbCrLf
        strSQL &= ",ITTDSH.DSH_DEL_F    AS DSH_DEL_F    " & vbCrLf
        '受信明細データ
        strSQL &= ",ITTDSM.DSM_GYO_NO   AS DSM_GYO_NO   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_CMH_NO   AS DSM_CMH_NO   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_HYM_KBN   AS DSM_HYM_KBN   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SKH_KBN   AS DSM_SKH_KBN   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_AZA_KBN   AS DSM_AZA_KBN   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SHI_KBN   AS DSM_SHI_KBN   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_THA_KBN   AS DSM_THA_KBN   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_JAN_CD   AS DSM_JAN_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_HSH_CD   AS DSM_HSH_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SHO_CD   AS DSM_SHO_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_KJN_CD   AS DSM_KJN_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SHO_KANA AS DSM_SHO_KANA " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SHO_NM   AS DSM_SHO_NM   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SIZ_CD   AS DSM_SIZ_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_IRO_CD   AS DSM_IRO_CD   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SIZ_KANA AS DSM_SIZ_KANA " & vbCrLf
        strSQL &= ",ITTDSM.DSM_IRO_KANA AS DSM_IRO_KANA " & vbCrLf
        strSQL &= ",ITTDSM.DSM_HTK_KBN  AS DSM_HTK_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_HDK_KBN  AS DSM_HDK_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_UGI_DAY  AS DSM_UGI_DAY  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_USE_DT   AS DSM_USE_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_UGS_DT   AS DSM_UGS_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SSZ_DT   AS DSM_SSZ_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SLO_NO   AS DSM_SLO_NO   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_AIT_NO   AS DSM_AIT_NO   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_HTN_KBN  AS DSM_HTN_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_IRISU    AS DSM_IRISU    " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SU_FU    AS DSM_SU_FU    " & vbCrLf
        strSQL &= ",ITTDSM.DSM_BAN_SU   AS DSM_BAN_SU   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_KPN_RYU  AS DSM_KPN_RYU  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_TEI_SU   AS DSM_TEI_SU   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_TEI_TAN  AS DSM_TEI_TAN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SEI_GEN  AS DSM_SEI_GEN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_GEN_TAN  AS DSM_GEN_TAN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_BAI_TAN  AS DSM_BAI_TAN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_KIN_FU   AS DSM_KIN_FU   " & vbCrLf

        '訂正除外
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SU]),[ITTDSM.DSM_SEI_GNK]," + vbCrLf
        ' When the line has no ITTDSS row, the stored DSM_SEI_GNK passes through unchanged.
        ' Otherwise the amount is recomputed as the corrected quantity DSS_SU times DSM_SEI_GEN.
        ' strSeiGak is spliced in as a literal, so one branch applies to the whole query: 0
        ' truncates toward zero, 1 rounds, and 2 rounds Abs(x) up and then restores the sign.
        ' Example for 2: 3 × 10.2 = 30.6 gives 31, and 3 × 1 = 3 stays 3; with quantity −3 the
        ' result is −31.
        strSQL &= "  Switch('" & strSeiGak & "'='0',Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_SEI_GEN)" + vbCrLf
        strSQL &= "        ,'" & strSeiGak & "'='1',Round([ITTDSS.DSS_SU] * ITTDSM.DSM_SEI_GEN)" + vbCrLf
        strSQL &= "        ,'" & strSeiGak & "'='2',-Int(-Abs(ITTDSS.DSS_SU) * ITTDSM.DSM_SEI_GEN) * Sgn(ITTDSS.DSS_SU)" + vbCrLf
        strSQL &= "        ,TRUE,Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_SEI_GEN)" + vbCrLf
        strSQL &= "  )" + vbCrLf
        strSQL &= ")  AS DSM_SEI_GNK" + vbCrLf

        '訂正除外
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SU]),[ITTDSM.DSM_GEN_GAK]," + vbCrLf
        ' Same scheme as DSM_SEI_GNK, but using DSM_GEN_TAN and the numGengak rounding code.
        strSQL &= "  Switch('" & strGenGak & "'='0',Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_GEN_TAN)" + vbCrLf
        strSQL &= "        ,'" & strGenGak & "'='1',Round([ITTDSS.DSS_SU] * ITTDSM.DSM_GEN_TAN)" + vbCrLf
        strSQL &= "        ,'" & strGenGak & "'='2',-Int(-Abs(ITTDSS.DSS_SU) * ITTDSM.DSM_GEN_TAN) * Sgn(ITTDSS.DSS_SU)" + vbCrLf
        strSQL &= "        ,TRUE,Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_GEN_TAN)" + vbCrLf
        strSQL &= "  )" + vbCrLf
        strSQL &= ")  AS DSM_GEN_GAK" + vbCrLf

        '訂正除外
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SU]),[ITTDSM.DSM_BAI_GAK]," + vbCrLf
        ' Unlike the two amounts above, the rounding mode comes from each header's DSH_SSG_KBN,
        ' and a zero DSM_BAN_SU divides by 1. Example: DSS_SU 3, DSM_BAI_TAN 100, DSM_BAN_SU 7
        ' gives 300 / 7 = 42.86, which is 42 for '0' and 43 for '1' or '2'.
        strSQL &= "  Switch(ITTDSH.DSH_SSG_KBN='0',Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_BAI_TAN / IIf(ITTDSM.DSM_BAN_SU=0,1,ITTDSM.DSM_BAN_SU))" + vbCrLf
        strSQL &= "        ,ITTDSH.DSH_SSG_KBN='1',Round([ITTDSS.DSS_SU] * ITTDSM.DSM_BAI_TAN / IIf(ITTDSM.DSM_BAN_SU=0,1,ITTDSM.DSM_BAN_SU))" + vbCrLf
        strSQL &= "        ,ITTDSH.DSH_SSG_KBN='2',-Int(-Abs(ITTDSS.DSS_SU) * ITTDSM.DSM_BAI_TAN / IIf(ITTDSM.DSM_BAN_SU=0,1,ITTDSM.DSM_BAN_SU)) * Sgn(ITTDSS.DSS_SU)" + vbCrLf
        strSQL &= "        ,TRUE,Fix([ITTDSS.DSS_SU] * ITTDSM.DSM_BAI_TAN / IIf(ITTDSM.DSM_BAN_SU=0,1,ITTDSM.DSM_BAN_SU))" + vbCrLf
        strSQL &= "  )" + vbCrLf
        strSQL &= ")  AS DSM_BAI_GAK" + vbCrLf

        strSQL &= ",ITTDSM.DSM_TEI_GNK  AS DSM_TEI_GNK  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_TEI_BIK  AS DSM_TEI_BIK  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_EDI_SU   AS DSM_EDI_SU   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_EDI_TAN  AS DSM_EDI_TAN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_EDI_GNK  AS DSM_EDI_GNK  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_EDI_BIK  AS DSM_EDI_BIK  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_ZEI_KBN  AS DSM_ZEI_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_ZEI_RIT  AS DSM_ZEI_RIT  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_KUN_KBN  AS DSM_KUN_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_KUN_RIT  AS DSM_KUN_RIT  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_PAR_MSU  AS DSM_PAR_MSU  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_PAR_DSU  AS DSM_PAR_DSU  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_CHR1 AS DSM_FIL_CHR1 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_CHR2 AS DSM_FIL_CHR2 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_CHR3 AS DSM_FIL_CHR3 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_CHR4 AS DSM_FIL_CHR4 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_CHR5 AS DSM_FIL_CHR5 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_NUM1 AS DSM_FIL_NUM1 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_NUM2 AS DSM_FIL_NUM2 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_NUM3 AS DSM_FIL_NUM3 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_NUM4 AS DSM_FIL_NUM4 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_FIL_NUM5 AS DSM_FIL_NUM5 " & vbCrLf
        strSQL &= ",ITTDSM.DSM_JTS_DT   AS DSM_JTS_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_SEI_GYO  AS DSM_SEI_GYO  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_ADD_KBN  AS DSM_ADD_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_ADD_DT   AS DSM_ADD_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_UPD_KBN  AS DSM_UPD_KBN  " & vbCrLf
        strSQL &= ",ITTDSM.DSM_UPD_DT   AS DSM_UPD_DT   " & vbCrLf
        strSQL &= ",ITTDSM.DSM_DEL_F    AS DSM_DEL_F    " & vbCrLf
        '訂正データ
        strSQL &= ",ITTDSS.DSS_SEI_GYO  AS DSS_SEI_GYO  " & vbCrLf
        ' Each correction field falls back to the ITTDSM value when the ITTDSS field is null, so
        ' rows with and without corrections share one set of output columns.
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SEI_DT]),[ITTDSM.DSM_SEI_DT],[ITTDSS.DSS_SEI_DT]) AS DSM_SEI_DT " & vbCrLf
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SHO_DT]),[ITTDSM.DSM_SHO_DT],[ITTDSS.DSS_SHO_DT]) AS DSM_SHO_DT " & vbCrLf
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_STN_SU]),[ITTDSM.DSM_HTN_SU],[ITTDSS.DSS_STN_SU]) AS DSM_HTN_SU " & vbCrLf
        ' DSM_SU becomes the corrected quantity whenever one exists, matching the quantity used
        ' for the three recomputed amounts above.
        strSQL &= ",IIf(IsNull([ITTDSS.DSS_SU]),[ITTDSM.DSM_SU],[ITTDSS.DSS_SU]) AS DSM_SU " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_CHR1 AS DSS_FIL_CHR1 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_CHR2 AS DSS_FIL_CHR2 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_CHR3 AS DSS_FIL_CHR3 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_CHR4 AS DSS_FIL_CHR4 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_CHR5 AS DSS_FIL_CHR5 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_NUM1 AS DSS_FIL_NUM1 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_NUM2 AS DSS_FIL_NUM2 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_NUM3 AS DSS_FIL_NUM3 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_NUM4 AS DSS_FIL_NUM4 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_FIL_NUM5 AS DSS_FIL_NUM5 " & vbCrLf
        strSQL &= ",ITTDSS.DSS_ADD_KBN  AS DSS_ADD_KBN  " & vbCrLf
        strSQL &= ",ITTDSS.DSS_ADD_DT   AS DSS_ADD_DT   " & vbCrLf
        strSQL &= ",ITTDSS.DSS_UPD_KBN  AS DSS_UPD_KBN  " & vbCrLf
        strSQL &= ",ITTDSS.DSS_UPD_DT   AS DSS_UPD_DT   " & vbCrLf
        strSQL &= ",ITTDSS.DSS_DEL_F    AS DSS_DEL_F    " & vbCrLf
        strSQL &= " FROM ( ITTDSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTDSM " & vbCrLf
        strSQL &= "     ON  (ITTDSM.DSM_SYA_CD = ITTDSH.DSH_SYA_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_BST_CD = ITTDSH.DSH_BST_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_MSE_CD = ITTDSH.DSH_MSE_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_SEI_CD = ITTDSH.DSH_SEI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_TRI_CD = ITTDSH.DSH_TRI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_NOU_DT = ITTDSH.DSH_NOU_DT)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_DEN_NO = ITTDSH.DSH_DEN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSM.DSM_REN_NO = ITTDSH.DSH_REN_NO)) " & vbCrLf
        strSQL &= " LEFT JOIN ITTDSS " & vbCrLf
        strSQL &= "     ON  (ITTDSS.DSS_SYA_CD = ITTDSM.DSM_SYA_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_BST_CD = ITTDSM.DSM_BST_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_MSE_CD = ITTDSM.DSM_MSE_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_SEI_CD = ITTDSM.DSM_SEI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_TRI_CD = ITTDSM.DSM_TRI_CD)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_NOU_DT = ITTDSM.DSM_NOU_DT)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_DEN_NO = ITTDSM.DSM_DEN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_REN_NO = ITTDSM.DSM_REN_NO)  " & vbCrLf
        strSQL &= "     AND (ITTDSS.DSS_GYO_NO = ITTDSM.DSM_GYO_NO)  " & vbCrLf
        strSQL &= " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND   ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf

        ' These filters repeat LP_DataCheckProc's exactly, so a nonzero count there means this
        ' query returns rows, apart from the DSM_HYM_KBN choice below.
        If Trim(Me.cboJushinFROM.Text) <> "" Then
            If Trim(Me.cboJushinTO.Text) <> "" Then
                strJushinDT = Trim(Me.cboJushinTO.Text)
                Select Case strJushinDT
                    Case "のみ"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm') AND "
                        strSQL &= "Format('" & Replace(cboJushinTO.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL &= "Format('" & Replace(cboJushinFROM.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        ElseIf Trim(Me.cboJushinTO.Text) <> "" Then
            strSQL &= " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
            strSQL &= "Format('" & Replace(cboJushinTO.Text.Trim, "'", "''") & "','yyyyMMdd hh:mm')" & vbCrLf
        End If

        If Trim(Me.cboNos.Text) <> "" Then
            strSQL &= " AND  ITTDSH.DSH_NOS_CD = '" & ITZ09A.ReSNGL(Trim(Me.cboNos.Text.Split(":")(0))) & "'" & vbCrLf
        End If

        If Trim(Me.cboNouDt.Text) <> "" Then
            strSQL &= " AND  ITTDSH.DSH_NOU_DT = " & Val(Trim(Me.cboNouDt.Text)) & vbCrLf
        End If

        If Trim(Me.cboKaiinSeikyo.Text) <> "" Then
            strSQL &= " AND  ITTDSH.DSH_HSI_CD = '" & ITZ09A.ReSNGL(Trim(Me.cboKaiinSeikyo.Text.Split(":")(0))) & "'" & vbCrLf
            strSQL &= " AND  ITTDSH.DSH_SEI_NM = '" & ITZ09A.ReSNGL(Trim(Me.cboKaiinSeikyo.Text.Split(":")(1))) & "'" & vbCrLf
        End If

        If chkOnline.Checked = True Then
            If chkTel.Checked = False Then
                strSQL &= " AND  ITTDSH.DSH_RCV_DT IS NOT NULL" & vbCrLf
                strSQL &= " AND  ITTDSH.DSH_TEL_DT IS NULL" & vbCrLf
            End If
        ElseIf chkTel.Checked = True Then
            strSQL &= " AND  ITTDSH.DSH_RCV_DT IS NULL" & vbCrLf
            strSQL &= " AND  ITTDSH.DSH_TEL_DT IS NOT NULL" & vbCrLf
        End If

        '不要明細データ
        If rdoHituyou.Checked = True Then
            ' rdoHituyou keeps only DSM_HYM_KBN '0' lines and rdoFuyou adds '1'; with neither
            ' checked, no DSM_HYM_KBN condition is applied.
            strSQL &= "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf
        ElseIf rdoFuyou.Checked = True Then
            ' This is the only place where lines with DSM_HYM_KBN '1' can enter the output; the
            ' count check and the combos never include them.
            strSQL &= "AND   (ITTDSM.DSM_HYM_KBN = '0' OR ITTDSM.DSM_HYM_KBN = '1')" & vbCrLf
        End If

        '除外
        strSQL &= " AND ITTDSH.DSH_DEL_F = 0" & vbCrLf
        ' The writers find group boundaries only by comparing each row with the one before it, so
        ' this ordering must keep all rows of one header key adjacent; lines then follow by
        ' DSM_GYO_NO and correction DSS_SEI_GYO.
        strSQL &= " ORDER BY ITTDSH.DSH_SYA_CD " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_BST_CD " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_MSE_CD " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_HSI_CD " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_TRI_CD " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_NOU_DT " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_DEN_NO " & vbCrLf
        strSQL &= "         ,ITTDSH.DSH_REN_NO " & vbCrLf
        strSQL &= "         ,ITTDSM.DSM_GYO_NO " & vbCrLf
        strSQL &= "         ,ITTDSS.DSS_SEI_GYO " & vbCrLf

        ' OpenDataSet receives dsTemp by reference and stores the table under the name ITTDSHM;
        ' the writers read it as Tables(0).
        dsTemp = Nothing
        '作成処理
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDSHM", strSQL)

    End Function

    '****************************************
    '*  LPgetOpeRound
    '*  Specification:オペレーションコードを取得する
    '****************************************
    Private Function LPgetOpeRound(ByVal strName As String, ByVal intDefault As Integer) As String
        ' Val of an empty or non-numeric setting is 0, which falls back to intDefault.
        Dim intWork As Integer = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intWork = 0 Then
            intWork = intDefault
        End If
        ' Shifts the one-based setting to the zero-based code used in the SQL: a setting of 3
        ' gives "2", which rounds the magnitude up, and a missing setting with default 1 gives
        ' "0", which truncates.
        Return CStr(intWork - 1)
    End Function

    '****************************************
    '*  LPstrGetFuncInfo
    '*  Specification:機能情報取得処理
    '****************************************
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        Dim strValue As String
        Dim objDataRows() As DataRow
        ' Looks up a CONTROL entry for this form by item name and option name in the module
        ' configuration loaded by OnLoad.
        Dim dtMod As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtMod, objDataRows)
        ' No match gives an empty string; with several matches, only the first row's VALUE is
        ' used.
        If objDataRows.GetLength(0) = 0 Then
            strValue = String.Empty
        Else
            strValue = CStr(objDataRows(0).Item("VALUE"))
        End If

        Return strValue
    End Function

    '****************************************
    '*  CreateSndFile
    '*  Specification:連携データ作成処理(固定長)
    '****************************************
    Private Function CreateSndFile()
        ' Fixed-length writer. It converts records through the layout objects and gathers them in
        ' strOutPut, and LP_WriteRecords decides when a buffered line is padded to intBaseLen and
        ' written; the method closes objSwriter itself and returns True.
        Dim intRecCnt As Integer
        Dim recrecord As structRec
        Dim inti As Integer
        Dim rowAry() As DataRow
        ' Select with no arguments returns the rows in table order, which is the query's ORDER BY
        ' order that the grouping below depends on.
        rowAry = dsTemp.Tables(0).Select
        Dim ID_BST_CD, ID_SEI_CD, ID_MSE_CD, ID_TRI_CD As String
        Dim ID_NOU_DT As Integer
        Dim ID_DEN_NO, ID_REN_NO As String
        Dim strOutPut As String
        Dim strGyoSep As String
        datEnd = Now()
        Dim rowBuf As DataRow
        Dim strRecTempH As String
        Dim strRecIMeisai As String
        Dim strTempSeq As String
        Dim intTempMsaiCnt As Integer
        Dim strTempMsai As String
        Dim strTempShousai As String
        Dim inrecInf As Integer
        Dim stmix As String

        ' The terminator must be set before the first WriteLine, including those made inside
        ' LP_WriteRecords.
        Select Case strIdtLine
            Case "CRLF"
                objSwriter.NewLine = vbCrLf
            Case "CR"
                objSwriter.NewLine = vbCr
            Case "LF"
                objSwriter.NewLine = vbLf
            Case "TAB"
                objSwriter.NewLine = vbTab
            Case Else
                objSwriter.NewLine = ""
        End Select

        strOutPut = String.Empty
        strGyoSep = String.Empty
        ' stmix holds the MixedRec flag of the last record written and starts as "YES", so a first
        ' mixed record is not treated as following a single record.
        stmix = "YES"
        ' A record ID absent from aryCol comes back as an empty structRec, so that record type is
        ' simply skipped.
        recrecord = CType(aryCol("FH"), structRec)
        If recrecord.strUsage = "YES" Then
            ' The FH record is converted from the first data row; LP_DataCheckProc's nonzero count
            ' is what keeps this index in range.
            objConfFH.ConvData(rowAry(0), strGyoSep)
            strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
            stmix = recrecord.strMixedRec
        End If
        rowBuf = Nothing
        strRecTempH = String.Empty
        strRecIMeisai = String.Empty
        strTempSeq = String.Empty
        strTempMsai = String.Empty
        intTempMsaiCnt = 0

        strTempShousai = String.Empty

        inrecInf = 0

        ' Trace for rows A1, A2, B1 (A and B are two header keys): FH, DH(A), HO(A), DM(A1),
        ' MO(A1), DM(A2), MO(A2), DT(A2), DH(B), HO(B), DM(B1), MO(B1), DT(B1), FT.
        For inti = rowAry.GetLowerBound(0) To rowAry.GetUpperBound(0)
            If ID_BST_CD = rowAry(inti).Item("DSH_BST_CD") And _
                ID_MSE_CD = rowAry(inti).Item("DSH_MSE_CD") And _
                ID_SEI_CD = rowAry(inti).Item("DSH_SEI_CD") And _
                ID_TRI_CD = rowAry(inti).Item("DSH_TRI_CD") And _
                ID_NOU_DT = CType(rowAry(inti).Item("DSH_NOU_DT"), Integer) And _
                ID_DEN_NO = rowAry(inti).Item("DSH_DEN_NO") And _
                ID_REN_NO = rowAry(inti).Item("DSH_REN_NO") Then
            Else
                ' rowBuf is Nothing only on the first row, so no DT comes before the first group;
                ' after that, the previous group's DT is built from its last row.
                If IsNothing(rowBuf) = False Then
                    recrecord = CType(aryCol("DT"), structRec)
                    If recrecord.strUsage = "YES" Then
                        objConfDT.ConvData(rowBuf, strGyoSep)
                        strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
                        stmix = recrecord.strMixedRec
                    End If
                End If
                recrecord = CType(aryCol("DH"), structRec)
                If recrecord.strUsage = "YES" Then
                    objConfDH.ConvData(rowAry(inti), strGyoSep)
                    strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
                    stmix = recrecord.strMixedRec
                End If

                recrecord = CType(aryCol("HO"), structRec)
                If recrecord.strUsage = "YES" Then
                    objConfHO.ConvData(rowAry(inti), strGyoSep)
                    strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
                    stmix = recrecord.strMixedRec
                End If
            End If

            ' DM and MO are written for every row, inside or outside a group change, so each
            ' joined line or correction row produces its own pair.
            recrecord = CType(aryCol("DM"), structRec)
            If recrecord.strUsage = "YES" Then
                objConfDM.ConvData(rowAry(inti), strGyoSep)
                strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
                stmix = recrecord.strMixedRec
            End If
            recrecord = CType(aryCol("MO"), structRec)
            If recrecord.strUsage = "YES" Then
                objConfMO.ConvData(rowAry(inti), strGyoSep)
                strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
                stmix = recrecord.strMixedRec
            End If
            ' The keys of the current row are remembered, and the next row is compared with them;
            ' the ID_ variables start empty, so the first row normally counts as a new group.
            ID_BST_CD = rowAry(inti).Item("DSH_BST_CD")
            ID_MSE_CD = rowAry(inti).Item("DSH_MSE_CD")
            ID_SEI_CD = rowAry(inti).Item("DSH_SEI_CD")
            ID_TRI_CD = rowAry(inti).Item("DSH_TRI_CD")
            ID_NOU_DT = CType(rowAry(inti).Item("DSH_NOU_DT"), Integer)
            ID_DEN_NO = rowAry(inti).Item("DSH_DEN_NO")
            ID_REN_NO = rowAry(inti).Item("DSH_REN_NO")
            rowBuf = rowAry(inti)
        Next
        '指定データの追加が必要な場合
        recrecord = CType(aryCol("DT"), structRec)
        ' The last group's DT and the FT are both built from the final row, because the loop only
        ' writes a DT when the next group starts.
        If recrecord.strUsage = "YES" Then
            objConfDT.ConvData(rowAry(rowAry.GetUpperBound(0)), strGyoSep)
            strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
            stmix = recrecord.strMixedRec
        End If

        recrecord = CType(aryCol("FT"), structRec)
        If recrecord.strUsage = "YES" Then
            objConfFT.ConvData(rowAry(rowAry.GetUpperBound(0)), strGyoSep)
            strOutPut = LP_WriteRecords(strOutPut, strGyoSep, recrecord, stmix)
            stmix = recrecord.strMixedRec
        End If

        ' Whatever LP_WriteRecords left in the buffer is padded and written here; a buffer of only
        ' spaces is dropped.
        If Trim(strOutPut) <> String.Empty Then
            strOutPut = ITZ99Z.p_ITZ09A.RPadB(strOutPut, intBaseLen)
            objSwriter.WriteLine(strOutPut)
        End If

        ' The writer is closed here, before Button_Click's Finally closes it again.
        objSwriter.Close()

        Return True
    End Function

    '****************************************
    '*  CreateSndFileCSV
    '*  Specification:連携データ作成処理(CSV)
    '****************************************
    Private Function CreateSndFileCSV()
        ' CSV writer. It walks the rows in the same group order as CreateSndFile, but each record
        ' is converted to a full line by ConvDataCSV and written at once, with no buffering or
        ' padding.
        Dim rowAry() As DataRow
        Dim intRecCnt As Integer
        Dim recrecord As structRec
        Dim inti As Integer
        Dim ID_BST_CD, ID_SEI_CD, ID_MSE_CD, ID_TRI_CD As String
        Dim ID_NOU_DT As Integer
        Dim ID_DEN_NO, ID_REN_NO As String
        Dim strOutPut As String
        Dim strGyoSep As String
        Dim rowBuf As DataRow
        Dim strRecTempH As String
        Dim strTempSeq As String
        Dim intTempMsaiCnt As Integer
        Dim strTempMsai As String
        Dim strTempShousai As String
        Dim stmix As String

        ' When strFileName is empty, a name is built from the WKPATH system setting joined with
        ' txtpath's text plus ".csv"; a missing WKPATH returns False, which Button_Click reports
        ' as an output failure.
        If strFileName = String.Empty Then
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowAry) = True Then
                strFileName = ITZ99Z.Combine(CType(rowAry(0)("VALUE"), String), txtpath.Text)
                strFileName += ".csv"
            Else
                Return False
            End If
        End If
        ' Rows are read in the query's order, as in the fixed-length writer.
        rowAry = dsTemp.Tables(0).Select
        datEnd = Now()
        '使用ファイル種別による処理分岐
        Select Case strIdtLine
            ' The same IDTLINE mapping as the fixed-length writer; here it ends every CSV line.
            Case "CRLF"
                objSwriter.NewLine = vbCrLf
            Case "CR"
                objSwriter.NewLine = vbCr
            Case "LF"
                objSwriter.NewLine = vbLf
            Case "TAB"
                objSwriter.NewLine = vbTab
            Case Else
                objSwriter.NewLine = ""
        End Select

        strOutPut = String.Empty

        '　ファイルヘッダレコード
        recrecord = CType(aryCol("FH"), structRec)
        If recrecord.strUsage = "YES" Then

            ' strOutPut is reused for every record, with ConvDataCSV supplying the text of the
            ' line written next.
            objConfFH.ConvDataCSV(rowAry(0), strOutPut)
            objSwriter.WriteLine(strOutPut)

        End If

        rowBuf = Nothing
        strRecTempH = String.Empty
        strTempSeq = String.Empty
        strTempMsai = String.Empty
        intTempMsaiCnt = 0

        strTempShousai = String.Empty

        ' A new group starts when DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO or
        ' DSH_REN_NO differs from the previous row.
        For inti = rowAry.GetLowerBound(0) To rowAry.GetUpperBound(0)
            If ID_BST_CD = rowAry(inti).Item("DSH_BST_CD") And _
                ID_SEI_CD = rowAry(inti).Item("DSH_SEI_CD") And _
                ID_MSE_CD = rowAry(inti).Item("DSH_MSE_CD") And _
                ID_NOU_DT = CType(rowAry(inti).Item("DSH_NOU_DT"), Integer) And _
                ID_DEN_NO = rowAry(inti).Item("DSH_DEN_NO") And _
                ID_REN_NO = rowAry(inti).Item("DSH_REN_NO") Then
            Else
                ' As in CreateSndFile, the DT for the group just ended is built from its last row,
                ' held in rowBuf.
                If IsNothing(rowBuf) = False Then
                    recrecord = CType(aryCol("DT"), structRec)
                    If recrecord.strUsage = "YES" Then
                        objConfDT.ConvDataCSV(rowBuf, strOutPut)
                        objSwriter.WriteLine(strOutPut)
                    End If
                End If

                recrecord = CType(aryCol("DH"), structRec)
                If recrecord.strUsage = "YES" Then
                    objConfDH.ConvDataCSV(rowAry(inti), strOutPut)
                    objSwriter.WriteLine(strOutPut)
                End If

                recrecord = CType(aryCol("HO"), structRec)
                If recrecord.strUsage = "YES" Then
                    objConfHO.ConvDataCSV(rowAry(inti), strOutPut)
                    objSwriter.WriteLine(strOutPut)
                End If
            End If

            recrecord = CType(aryCol("DM"), structRec)
            If recrecord.strUsage = "YES" Then
                objConfDM.ConvDataCSV(rowAry(inti), strOutPut)
                objSwriter.WriteLine(strOutPut)
            End If
            recrecord = CType(aryCol("MO"), structRec)
            If recrecord.strUsage = "YES" Then
                objConfMO.ConvDataCSV(rowAry(inti), strOutPut)
                objSwriter.WriteLine(strOutPut)
            End If
            ID_BST_CD = rowAry(inti).Item("DSH_BST_CD")
            ID_SEI_CD = rowAry(inti).Item("DSH_SEI_CD")
            ID_MSE_CD = rowAry(inti).Item("DSH_MSE_CD")
            ID_NOU_DT = CType(rowAry(inti).Item("DSH_NOU_DT"), Integer)
            ID_DEN_NO = rowAry(inti).Item("DSH_DEN_NO")
            ID_REN_NO = rowAry(inti).Item("DSH_REN_NO")
            rowBuf = rowAry(inti)
        Next
        '指定データの追加が必要な場合
        recrecord = CType(aryCol("DT"), structRec)
        ' Final DT and FT both come from the last row, since no later group change writes them.
        If recrecord.strUsage = "YES" Then
            objConfDT.ConvDataCSV(rowAry(rowAry.GetUpperBound(0)), strOutPut)
            objSwriter.WriteLine(strOutPut)
        End If

        recrecord = CType(aryCol("FT"), structRec)
        If recrecord.strUsage = "YES" Then
            objConfFT.ConvDataCSV(rowAry(rowAry.GetUpperBound(0)), strOutPut)
            objSwriter.WriteLine(strOutPut)
        End If
        ' The writer is left open; Button_Click's Finally closes it.
        Return True

    End Function

    '****************************************
    '*  LP_WriteRecords
    '*  Specification:出力レコード編集
    '****************************************
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        ' Takes the buffered line strOld and the new record strNew and returns the new buffer,
        ' writing padded full lines to objSwriter along the way; MixedRec is checked before
        ' MultiRec, and a record with neither always gets a line of its own.
        Dim strOutPut As String
        Dim intWork As Integer

        ' Mixed records may share a line with other mixed records, but never with a record written
        ' just before them whose MixedRec was "NO".
        If paraStruct.strMixedRec = "YES" Then
            ' After a non-mixed record, anything still buffered is flushed first, so the mixed
            ' record starts a fresh line.
            If strOldMixed = "NO" Then '前回単一レコード
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                ' Lengths are measured with LenB, and the sum decides whether the new record still
                ' fits on the current line.
                intWork = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                ' Example with intBaseLen 128: a buffer of 100 and a record of 64 make 164, so the
                ' 100 are padded to 128 and written and the 64 become the new buffer; 64 plus 64
                ' makes exactly 128, so that line is written and an empty buffer is returned.
                If intWork > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                    strOld = strOld & strNew
                    Return strOld
                ElseIf intWork = intBaseLen Then
                    strOld = strOld & strNew
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                Else
                    strOld = strOld & strNew
                End If
                Return strOld
            End If
        ElseIf paraStruct.strMultiRec = "YES" Then
            ' A MultiRec record packs onto the current line by the same length rule, whatever the
            ' flag of the record before it.
            intWork = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intWork > intBaseLen Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            ElseIf intWork = intBaseLen Then
                strOld = strOld & strNew
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
            Else
                strOld = strOld & strNew
            End If
            Return strOld
        Else
            ' A record that is neither mixed nor multi flushes any buffer, then is written alone
            ' on its own padded line, and the method returns an empty buffer.
            If strOld <> String.Empty Then
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            strOld = strOld & strNew
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If
        ' Only the single-record branch reaches this return, and its buffer is always empty by
        ' then.
        Return strOld
    End Function

    '****************************************
    '*  LP_GetConfigInfo
    '*  Specification:構成情報取得
    '****************************************
    Private Function LP_GetConfigInfo(ByVal strFillName As String)
        ' Reads the layout table named strFillName and fills intBaseLen, intIdtPos, intIdtLen,
        ' strIdtLine and aryCol, then builds and loads the layout objects for the mode chosen by
        ' the radio buttons. Every failure shows a message (apart from a missing KEY3), jumps to
        ' LP_Exit and returns False.
        Dim intCnt As Integer
        Dim recrecord As structRec
        Dim blnRet As Boolean = False
        ' aryCol is replaced before anything is read, so a failed load never leaves records from
        ' an earlier layout behind.
        aryCol = Nothing
        aryCol = New SortedList
        ' The layout table is named by strFillName alone, with empty application and module keys;
        ' Button_Click drops it by the same name after writing.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFillName) = False Then
            '*   SpecificationMSG91
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            GoTo LP_Exit
        Else
            Dim rowInf() As DataRow
            ' Sorting by KEY1 and then KEY2 keeps the rows of each record ID together, which is
            ' what lets the loop close a record whenever KEY2 changes.
            rowInf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFillName).Select("", "KEY1 ASC,KEY2 ASC")
            ' GetUpperBound is one less than the row count, so a table with fewer than two rows is
            ' rejected.
            If rowInf.GetUpperBound(0) <= 0 Then
                '*   SpecificationMSG91
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
                GoTo LP_Exit
            Else
                Dim strRecID As String = String.Empty
                ' The file-level settings are reset to 0 or empty before the loop, so a setting
                ' missing from this table fails the checks below instead of keeping an earlier
                ' value.
                intBaseLen = 0
                intIdtPos = 0
                intIdtLen = 0
                strIdtLine = String.Empty
                Dim intcnt1 As Integer = 0
                ' Defaults for each new record: empty usage and ID, length 0, and "NO" for both
                ' sharing flags.
                recrecord = New structRec
                recrecord.strIdent = String.Empty
                recrecord.strUsage = String.Empty
                recrecord.strMultiRec = "NO"
                recrecord.strMixedRec = "NO"
                recrecord.intRecLen = 0
                recrecord.strRecID = String.Empty
                For intCnt = rowInf.GetLowerBound(0) To rowInf.GetUpperBound(0)
                    ' KUBUN, KEY1 and KEY2 must be present on every row; the first row missing one
                    ' stops the load.
                    If IsDBNull(rowInf(intCnt).Item("KUBUN")) = True Then
                        '*   SpecificationMSG91
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                        GoTo LP_Exit
                    ElseIf IsDBNull(rowInf(intCnt).Item("KEY1")) = True Then
                        '*   SpecificationMSG91
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                        GoTo LP_Exit
                    ElseIf IsDBNull(rowInf(intCnt).Item("KEY2")) = True Then
                        '*   SpecificationMSG91
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                        GoTo LP_Exit
                    ElseIf rowInf(intCnt).Item("KEY1") = "FILE" Then
                        Select Case rowInf(intCnt).Item("KEY2")
                            Case "BASELEN"
                                intBaseLen = CType(rowInf(intCnt).Item("VALUE"), Integer)
                            Case "IDTPOS"
                                intIdtPos = CType(rowInf(intCnt).Item("VALUE"), Integer)
                            Case "IDTLEN"
                                intIdtLen = CType(rowInf(intCnt).Item("VALUE"), Integer)
                            Case "IDTLINE"
                                strIdtLine = CType(rowInf(intCnt).Item("VALUE"), String)
                        End Select
                    Else
                        ' A record row without KEY3 ends the load with False, and this is the one
                        ' failure that shows no message.
                        If IsDBNull(rowInf(intCnt).Item("KEY3")) = True Then
                            GoTo LP_Exit
                        End If
                        ' The first record row sets the current ID, so the change check below does
                        ' not fire on it.
                        If strRecID = String.Empty Then
                            strRecID = rowInf(intCnt).Item("KEY2")
                        End If
                        ' A new KEY2 closes the record being gathered: it is validated, added to
                        ' aryCol, and a fresh default record is started for the new ID.
                        If rowInf(intCnt).Item("KEY2") <> strRecID Then
                            If recrecord.strUsage = String.Empty Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                                GoTo LP_Exit
                            Else
                                If recrecord.strUsage = "YES" Then
                                    If recrecord.strIdent = String.Empty Then
                                        '*   SpecificationMSG91
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                        GoTo LP_Exit
                                    End If
                                    If rdoKotei.Checked Then
                                        If recrecord.intRecLen = 0 Then
                                            '*   SpecificationMSG91
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                            GoTo LP_Exit
                                        End If
                                    End If
                                End If
                                ' SortedList.Add throws on a duplicate key, so the same KEY2
                                ' appearing under two KEY1 values raises an error here.
                                aryCol.Add(recrecord.strRecID, recrecord)
                                intcnt1 = intcnt1 + 1
                                recrecord = Nothing
                                recrecord = New structRec
                                recrecord.strIdent = String.Empty
                                recrecord.strUsage = String.Empty
                                recrecord.strMultiRec = "NO"
                                recrecord.strMixedRec = "NO"
                                recrecord.intRecLen = 0
                                recrecord.strRecID = String.Empty
                                strRecID = rowInf(intCnt).Item("KEY2")
                            End If
                        End If
                        ' Set on every row, so the record's ID is right even when it is only added
                        ' to aryCol after the loop.
                        recrecord.strRecID = rowInf(intCnt).Item("KEY2")
                        ' Unknown KEY3 values are ignored; a null IDENT or USAGE clears the value,
                        ' while a null MULTIREC or MIXEDREC keeps the "NO" default.
                        Select Case rowInf(intCnt).Item("KEY3")
                            Case "IDENT"
                                If IsDBNull(rowInf(intCnt).Item("VALUE")) Then
                                    recrecord.strIdent = String.Empty
                                Else
                                    recrecord.strIdent = CType(rowInf(intCnt).Item("VALUE"), String)
                                End If
                            Case "USAGE"
                                If IsDBNull(rowInf(intCnt).Item("VALUE")) Then
                                    recrecord.strUsage = String.Empty
                                Else
                                    recrecord.strUsage = CType(rowInf(intCnt).Item("VALUE"), String)
                                End If
                            Case "MULTIREC"
                                If IsDBNull(rowInf(intCnt).Item("VALUE")) = False Then
                                    recrecord.strMultiRec = CType(rowInf(intCnt).Item("VALUE"), String)
                                End If
                            Case "MIXEDREC"
                                If IsDBNull(rowInf(intCnt).Item("VALUE")) = False Then
                                    recrecord.strMixedRec = CType(rowInf(intCnt).Item("VALUE"), String)
                                End If
                            Case "RECLEN"
                                ' A non-numeric RECLEN becomes 0, which is then rejected for a
                                ' used record in fixed-length mode.
                                If IsNumeric(rowInf(intCnt).Item("VALUE")) = False Then
                                    recrecord.intRecLen = 0
                                Else
                                    recrecord.intRecLen = CType(rowInf(intCnt).Item("VALUE"), Integer)
                                End If
                        End Select
                    End If
                Next
                ' The last record never meets a KEY2 change inside the loop, so it is validated
                ' and added here under the same rules.
                If recrecord.strUsage = String.Empty Then
                    '*   SpecificationMSG91
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                    GoTo LP_Exit
                Else
                    If recrecord.strUsage = "YES" Then
                        If recrecord.strIdent = String.Empty Then
                            '*   SpecificationMSG91
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                            GoTo LP_Exit
                        End If
                        If rdoKotei.Checked Then
                            If recrecord.intRecLen = 0 Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                    End If
                    aryCol.Add(recrecord.strRecID, recrecord)
                    intcnt1 = intcnt1 + 1
                End If
                ' BASELEN and IDTLEN are required only for fixed length, while IDTPOS is required
                ' in both modes.
                If rdoKotei.Checked Then
                    If intBaseLen = 0 Then
                        '*   SpecificationMSG91
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
                        GoTo LP_Exit
                    End If
                End If
                If intIdtPos = 0 Then
                    '*   SpecificationMSG91
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
                    GoTo LP_Exit
                End If
                If rdoKotei.Checked Then
                    If intIdtLen = 0 Then
                        '*   SpecificationMSG91
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
                        GoTo LP_Exit
                    End If
                End If
                recrecord = Nothing
                ' Reached only after at least one record row has been added, so this check never
                ' fails on the paths shown.
                If aryCol.Count = 0 Then
                    '*   SpecificationMSG91
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
                    GoTo LP_Exit
                Else
                    ' CSV and fixed length each build and load all seven layout objects, because
                    ' CreateSndFileCSV calls the layout object of every record marked YES.
                    If rdoCsv.Checked Then
                        ' Layout object names are the mode prefix followed by the record ID; the
                        ' prefix matches the table name Button_Click passed in.
                        objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFH")
                        objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDH")
                        objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLHO")
                        objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDM")
                        objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLMO")
                        objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDT")
                        objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFT")

                    Else
                        objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFH")
                        objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDH")
                        objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLHO")
                        objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDM")
                        objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLMO")
                        objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDT")
                        objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFT")
                    End If

                    ' Both branches load the same records in the same order; only records whose
                    ' usage is "YES" are loaded, so unused records keep layout objects that were
                    ' never filled.
                    If rdoCsv.Checked Then
                        recrecord = CType(aryCol("FH"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfFH.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DH"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDH.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("HO"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfHO.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DM"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDM.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("MO"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfMO.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DT"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDT.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("FT"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfFT.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If

                    Else
                        recrecord = CType(aryCol("FH"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfFH.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DH"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDH.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("HO"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfHO.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DM"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDM.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("MO"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfMO.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("DT"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfDT.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                        recrecord = CType(aryCol("FT"), structRec)
                        If recrecord.strUsage = "YES" Then
                            If objConfFT.GetRecordInf() = False Then
                                '*   SpecificationMSG91
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                                GoTo LP_Exit
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Reached only when no check jumped to LP_Exit.
        blnRet = True

LP_Exit:
        '失敗時は構成情報を破棄する
        If blnRet = False Then
            ' On failure all seven layout objects are cleared, so a half-loaded layout cannot be
            ' used by a later write.
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Opens the file dialog in the WKPATH directory from the system configuration and copies the
    ''' chosen file name into txtpath.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        Dim strWkPath As String
        Dim objDataRows() As DataRow

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), objDataRows) = True Then
                strWkPath = CType(objDataRows(0).Item("VALUE"), String)
            Else
                ' Without a WKPATH setting, the dialog starts at the root of drive C.
                strWkPath = "c:\"
            End If
        End With
        ' Combining with an empty string yields the directory path in the form ITZ99Z.Combine
        ' produces.
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWkPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is one-based, so 2 selects the all-files filter, not the text filter.
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True
        ' txtpath changes only when the dialog returns OK; cancelling keeps the current path.
        If ctlDlg.ShowDialog() = OK Then
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub

    Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim strWkPath As String
        Dim objDataRows() As DataRow

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), objDataRows) = True Then
                strWkPath = CType(objDataRows(0).Item("VALUE"), String)
            Else
                strWkPath = "c:\"
            End If
        End With
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWkPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True
        If ctlDlg.ShowDialog() = OK Then
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub
    '****************************************
    '*  LPsubReleaseAllError 
    '*  Specification:コントロール群のエラー状態を解除する
    '****************************************
    Private Sub LPsubReleaseAllError()
        ' Clears the error mark on every control that Button_Click can mark, so each click starts
        ' from a clean state.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(chkOnline)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(chkTel)

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinFROM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinTO)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKaiinSeikyo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouDt)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNos)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)


    End Sub

#End Region

End Class
