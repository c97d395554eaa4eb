' Builds the dataset that feeds the order slip report from the ITTDSH header and ITTDSM detail
' tables, stamps printed headers with a timestamp, and dispatches the three toolbars. The form
' fields intKinouMode, strNow, dtDSHTemp, dtDSMTemp and the navigation positions carry state
' between these methods. The toolbar handler sets intKinouMode when a mode button is pressed, and
' a later save button acts on it. Save buttons recompute strNow before saving, and LPblnUpdDSH
' reads that value. In register mode LPblnCreateDSDenpyo re-reads the header and detail copies
' from the database; in other modes it uses them as they already stand.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------
    '   クラス変数宣言
    '---------------------------------------------------------------------------

    '画面、DB処理モード

    '移動制御用

    Public Function LPblnCreateDSDenpyo(ByRef ds As DataSet) As Boolean

        ' The report ID comes from the MAXROWS setting: 1 to 6 selects RepWide and 7 to 9 selects
        ' RepNarrow. For example, a MAXROWS value of "8" gives Val 8, which selects RPTITA05B.
        Dim strReportId As String       'レポートID
        Dim RepWide As String = "RPTITA05A"
        Dim RepNarrow As String = "RPTITA05B"
        Dim strSchemaPath As String     'スキーマPath
        Dim Repaddr() As DataRow

        Dim dsMrow As DataRow           '行データ
        Dim dsDSHrow As DataRow
        Dim arySubDSMdata() As DataRow  '該当データのコレクション（行データの集合）

        Dim intDSM As Integer           '発注伝票明細添字

        Dim intCDSYD_MAX_ROWS As Integer
        Dim strSQL As String

        Dim blnBLNREP As Boolean

        ' The result starts as False so every Exit Function below reports failure; only the last
        ' statement sets True.
        LPblnCreateDSDenpyo = False

        '戻り値を初期化
        ds = Nothing

        '帳票印字項目用データテーブル定義
        ds = New DataSet

        ' Holds the configured schema file name, which is read as an object and joined onto the
        ' base schema directory.
        Dim objPath As String

        '車両と発注伝票ヘッダ、明細データを結合し、
        '帳票データ用のデータテーブル作成

        With ITZ99Z.p_ITZ09E
            ' Repaddr is declared without being allocated and is indexed only after a lookup
            ' succeeds, so each GetConfInfo call fills it. Val turns a non-numeric value into 0,
            ' which matches no report case.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), Repaddr) Then
                intCDSYD_MAX_ROWS = Val(Repaddr(0)("VALUE"))
            End If
            ' The WSHENKAN flag decides whether the header dates are printed through GetWareki or
            ' as their raw value; a missing key means raw.
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), Repaddr) Then
                ' Option Strict Off lets the configuration value convert to Boolean at run time.
                blnBLNREP = Repaddr(0)("VALUE")
            Else
                blnBLNREP = False
            End If
        End With
        'レポートIDの設定 
        Select Case intCDSYD_MAX_ROWS
            Case 1 To 6
                strReportId = RepWide
            Case 7 To 9
                strReportId = RepNarrow
            Case Is >= 10
        End Select

        'CONFファイルパス取得 
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")

        ' Starting empty lets the single check below catch both a missing REPORT entry and a
        ' DBNull value.
        strSchemaPath = String.Empty
        'スキーマPathの設定
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportId, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Repaddr) Then
            If Not IsDBNull(Repaddr(0)("VALUE")) Then
                objPath = Repaddr(0)("VALUE")
                ' The configured name is relative; Combine puts it under ITZ99Z.p_strSchemaPath.
                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, objPath)
            End If
        End If

        ' With no schema there are no report columns to fill, so a message is shown and the
        ' function returns False.
        If strSchemaPath = String.Empty Then
            'レポートファイル名が設定されていない場合
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
            Exit Function
        End If

        With ITZ99Z
            ' In changed or debug mode the report ID is replaced by DenSet_Val("Rpt_ID"). The
            ' schema path was already resolved from the configured ID and does not change here.
            If .DenSet_Val("Mode") = .Changed_DenSet_Flg Or _
                .DenSet_Val("Mode") = .Debag_Flg Then

                strReportId = Nothing
                strReportId = .DenSet_Val("Rpt_ID")

            End If

            ' Debug mode shows the resolved schema path and report ID before the schema is loaded.
            If .DenSet_Val("Mode") = .Debag_Flg Then

                MsgBox("ClsITA062-1" & vbCrLf & _
                                  "スキーマPath：" & strSchemaPath.ToString & vbCrLf & _
                                  "レポートID：" & strReportId.ToString)

            End If
        End With

        ' The XML schema defines the columns of ds.Tables(0). Every RA05B_ column assigned below
        ' must exist in it, or the DataRow indexer throws.
        ds.ReadXmlSchema(strSchemaPath)

        '登録の場合
        If intKinouMode = 0 Then

            '発注伝票ヘッダーテーブルを検索
            strSQL = "SELECT * " & vbCrLf
            ' Register mode reads the header again using the screen values. Single quotes are
            ' doubled so the text stays inside the SQL literal. For the request code, only the
            ' part before the first colon is used, so "123:Name" gives "123". The delivery date is
            ' compared as a number without quotes.
            strSQL = strSQL _
                    & " FROM ITTDSH" & vbCrLf _
                    & " WHERE DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
                    & " AND   DSH_BST_CD = '" & cboBstKbn.Text.Replace("'", "''") & "'" & vbCrLf _
                    & " AND   DSH_MSE_CD = '" & txtMseCD.Text.Replace("'", "''") & "'" & vbCrLf _
                    & " AND   DSH_SEI_CD = '" & cboKSeikyoCD.Text.Split(":")(0).Replace("'", "''") & "'" & vbCrLf _
                    & " AND   DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
                    & " AND   DSH_NOU_DT = " & Val(txtNouhinbi.Text) & vbCrLf _
                    & " AND   DSH_DEN_NO = '" & cboDen.Text.Replace("'", "''") & "'" & vbCrLf
            ' A blank serial number is matched as ten zeros.
            If txtRenNo.Text.Trim = "" Then
                strSQL = strSQL _
                        & " AND   DSH_REN_NO = '0000000000'" & vbCrLf
            Else
                strSQL = strSQL _
                      & " AND   DSH_REN_NO = '" & txtRenNo.Text.Replace("'", "''") & "'" & vbCrLf
            End If
            ' Only headers that have a transmission timestamp are read, which lets DSH_TEL_DT be
            ' formatted further down.
            strSQL = strSQL _
             & " AND   DSH_TEL_DT IS NOT NULL" & vbCrLf
            strSQL = strSQL _
                    & " ORDER BY DSH_NOU_DT" & vbCrLf

            ' The old table is removed so that OpenDataSet can load under the same name. Remove
            ' throws if dsDenpyo does not already hold an ITTDSH table.
            dsDenpyo.Tables.Remove("ITTDSH")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDSH", strSQL)

            ' The copy is detached from dsDenpyo, so later removals do not affect it. Rows(0)
            ' needs at least one matching header; with none, the index throws.
            dtDSHTemp = dsDenpyo.Tables("ITTDSH").Copy
            dsMrow = dtDSHTemp.Rows(0)

            '発注伝票明細テーブルを検索
            strSQL = "SELECT * " & vbCrLf
            ' The detail lines are keyed by the header row actually read, not by the screen
            ' controls, and sorted by line number.
            strSQL = strSQL _
                    & " FROM ITTDSM" & vbCrLf _
                    & " WHERE DSM_SYA_CD = '" & dsMrow("DSH_SYA_CD") & "'" & vbCrLf _
                    & " AND   DSM_BST_CD = '" & dsMrow("DSH_BST_CD") & "'" & vbCrLf _
                    & " AND   DSM_MSE_CD = '" & dsMrow("DSH_MSE_CD") & "'" & vbCrLf _
                    & " AND   DSM_SEI_CD = '" & dsMrow("DSH_SEI_CD") & "'" & vbCrLf _
                    & " AND   DSM_TRI_CD = '" & dsMrow("DSH_TRI_CD") & "'" & vbCrLf _
                    & " AND   DSM_NOU_DT = " & dsMrow("DSH_NOU_DT") & vbCrLf _
                    & " AND   DSM_DEN_NO = '" & dsMrow("DSH_DEN_NO") & "'" & vbCrLf _
                    & " AND   DSM_REN_NO = '" & dsMrow("DSH_REN_NO") & "'" & vbCrLf
            strSQL = strSQL _
                    & " ORDER BY DSM_GYO_NO" & vbCrLf

            ' This has the same precondition as the header: an ITTDSM table must already be
            ' present in dsDenpyo.
            dsDenpyo.Tables.Remove("ITTDSM")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDSM", strSQL)

            ' The detached copy becomes the detail source for the report loop below.
            dtDSMTemp = dsDenpyo.Tables("ITTDSM").Copy

        End If

        ' In modes other than register, the header and detail copies are used exactly as they
        ' stand in the form fields.
        dsDSHrow = dtDSHTemp.Rows(0)
        ' Select with no filter returns every row in table order, which is DSM_GYO_NO order when
        ' the rows came from the query above.
        arySubDSMdata = dtDSMTemp.Select()

        'キーを基に発注伝票明細と発注伝票ヘッダーテーブルデータを取得。
        Dim cntDSM As Integer = 0

        ' For an empty detail table GetUpperBound returns -1, so the loop never runs and cntDSM
        ' stays 0.
        For intDSM = 0 To arySubDSMdata.GetUpperBound(0)

            '品番が設定されている場合のみ
            If arySubDSMdata(intDSM)("DSM_JAN_CD") <> "" Then
                ' Each detail line that has a JAN code becomes one report row, and the same header
                ' fields are repeated on every row.
                dsMrow = ds.Tables(0).NewRow

                ' The vendor code and name come from the logged-in vendor values in ITZ99Z rather
                ' than from the header row.
                dsMrow("RA05B_TRI_CD") = ITZ99Z.p_strVenderCD                           '仕入先（コード）
                dsMrow("RA05B_TRI_NM") = ITZ99Z.p_strVenderNM                           '仕入先（名称）
                dsMrow("RA05B_SYA_CD") = dsDSHrow("DSH_SYA_CD")                         '車両（コード）
                dsMrow("RA05B_SYA_NM") = dsDSHrow("DSH_SYA_NM")                         '車両（名称）
                ' A DBNull delivery date prints as an empty string; otherwise blnBLNREP chooses
                ' between the GetWareki form and the raw value.
                If Not IsDBNull(dsDSHrow("DSH_NOU_DT")) Then
                    If blnBLNREP = True Then
                        dsMrow("RA05B_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(dsDSHrow("DSH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)) '納品予定日（年月日）
                    Else
                        dsMrow("RA05B_NOU_DT") = CStr(dsDSHrow("DSH_NOU_DT"))
                    End If
                Else
                    dsMrow("RA05B_NOU_DT") = String.Empty
                End If
                ' The order date follows the same rule as the delivery date.
                If Not IsDBNull(dsDSHrow("DSH_HAT_DT")) Then
                    If blnBLNREP = True Then
                        dsMrow("RA05B_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(dsDSHrow("DSH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)) '発注年月日
                    Else
                        dsMrow("RA05B_HAT_DT") = CStr(dsDSHrow("DSH_HAT_DT"))
                    End If
                Else
                    dsMrow("RA05B_HAT_DT") = String.Empty
                End If
                dsMrow("RA05B_SEI_CD") = dsDSHrow("DSH_SEI_CD")                         '請求（コード）
                dsMrow("RA05B_HSI_CD") = dsDSHrow("DSH_HSI_CD")                         '販社（コード）
                dsMrow("RA05B_MSE_CD") = dsDSHrow("DSH_MSE_CD")                         '得意先（コード）
                dsMrow("RA05B_SEI_KANA") = dsDSHrow("DSH_SEI_KANA")                     '請求（カナ）
                dsMrow("RA05B_MSE_KANA") = dsDSHrow("DSH_MSE_KANA")                     '得意先（カナ）
                dsMrow("RA05B_BUN_CD") = dsDSHrow("DSH_BUN_CD")                         '分類（コード）
                dsMrow("RA05B_DEN_KBN") = dsDSHrow("DSH_DEN_KBN")                       '伝票区分
                dsMrow("RA05B_NOS_CD") = dsDSHrow("DSH_NOS_CD")                         '納入（コード）
                dsMrow("RA05B_NOS_NM") = dsDSHrow("DSH_NOS_NM")                         '納入（名称）
                dsMrow("RA05B_DEN_NO") = dsDSHrow("DSH_DEN_NO")                         '伝票番号
                dsMrow("RA05B_REN_NO") = dsDSHrow("DSH_REN_NO")                         '連番
                dsMrow("RA05B_NTS_CD") = dsDSHrow("DSH_NTS_CD")                         '入力（コード）
                dsMrow("RA05B_BST_CD") = dsDSHrow("DSH_BST_CD")                         '便
                dsMrow("RA05B_JUN_KANA") = dsDSHrow("DSH_JUN_KANA")                     '順（カナ）

                ' From here the values come from the current detail line rather than the header.
                dsMrow("RA05B_GYO_NO") = arySubDSMdata(intDSM)("DSM_GYO_NO")            '行№
                dsMrow("RA05B_JAN_CD") = arySubDSMdata(intDSM)("DSM_JAN_CD")            'JANコード
                dsMrow("RA05B_HSH_CD") = arySubDSMdata(intDSM)("DSM_HSH_CD")            '品種（コード）
                dsMrow("RA05B_SHO_CD") = arySubDSMdata(intDSM)("DSM_SHO_CD")            '商品（コ－ド）
                dsMrow("RA05B_SHO_KANA") = arySubDSMdata(intDSM)("DSM_SHO_KANA")        '商品（カナ）
                dsMrow("RA05B_IRO_KANA") = arySubDSMdata(intDSM)("DSM_IRO_KANA")        '色名（カナ）
                ' The pack count, unit-count quantity, quantity and request cost are filled only
                ' when a product code is present; otherwise those columns keep the schema default.
                If Not (arySubDSMdata(intDSM)("DSM_SHO_CD") = "") Then
                    dsMrow("RA05B_IRISU") = arySubDSMdata(intDSM)("DSM_IRISU")          '入数
                    ' Several EDI columns reuse other detail values: EDI_TAN takes DSM_HTN_SU,
                    ' EDI_GNK takes DSM_SEI_GNK and EDI_BIK takes DSM_BAI_GAK. The same value
                    ' therefore prints in two columns.
                    dsMrow("RA05B_EDI_TAN") = arySubDSMdata(intDSM)("DSM_HTN_SU")       '発注数（単位の数）
                    dsMrow("RA05B_EDI_SU") = arySubDSMdata(intDSM)("DSM_SU")            '発注数（台数）
                    dsMrow("RA05B_SEI_GEN") = arySubDSMdata(intDSM)("DSM_SEI_GEN")      '請求原価
                End If
                dsMrow("RA05B_SIZ_KANA") = arySubDSMdata(intDSM)("DSM_SIZ_KANA")        'サイズ（カナ）
                dsMrow("RA05B_HTN_SU") = arySubDSMdata(intDSM)("DSM_HTN_SU")            '発注数（単位の数）
                dsMrow("RA05B_BAN_SU") = arySubDSMdata(intDSM)("DSM_BAN_SU")            '入数／梱包数（個数／枚数）
                dsMrow("RA05B_HTN_KBN") = arySubDSMdata(intDSM)("DSM_HTN_KBN")          '発注区分
                dsMrow("RA05B_SU") = arySubDSMdata(intDSM)("DSM_SU")                    '数量（台数）
                dsMrow("RA05B_GEN_TAN") = arySubDSMdata(intDSM)("DSM_GEN_TAN")          '原単価
                dsMrow("RA05B_EDI_GNK") = arySubDSMdata(intDSM)("DSM_SEI_GNK")          '発注金額
                dsMrow("RA05B_SEI_GNK") = arySubDSMdata(intDSM)("DSM_SEI_GNK")          '請求金額
                dsMrow("RA05B_GEN_GAK") = arySubDSMdata(intDSM)("DSM_GEN_GAK")          '原価額
                dsMrow("RA05B_BAI_TAN") = arySubDSMdata(intDSM)("DSM_BAI_TAN")          '売単価（税込み）
                dsMrow("RA05B_BAI_GAK") = arySubDSMdata(intDSM)("DSM_BAI_GAK")          '売上額（税込み）
                dsMrow("RA05B_EDI_BIK") = arySubDSMdata(intDSM)("DSM_BAI_GAK")          '備考（帳票用）

                '2006/12/12 追加--------------------------------------------------------------
                dsMrow("RA05B_NDN_KBN") = dsDSHrow("DSH_NDN_KBN")           '値段印字区分
                ' These header fields hold the price-print settings, message and staff code,
                ' copied onto every detail row.
                dsMrow("RA05B_NSK_MSG") = dsDSHrow("DSH_NSK_MSG")           '値段印字メッセージ
                dsMrow("RA05B_TNS_JUS") = dsDSHrow("DSH_TNS_JUS")           '添書日数
                dsMrow("RA05B_NBA_CD") = dsDSHrow("DSH_NBA_CD")             '値段印字場所
                dsMrow("RA05B_TNH_DT") = dsDSHrow("DSH_TNH_DT")             '添書日付
                dsMrow("RA05B_TA_KBN") = dsDSHrow("DSH_TA_KBN")             'チェーン他区分
                dsMrow("RA05B_MSG") = dsDSHrow("DSH_MSG")                   'メッセージ
                dsMrow("RA05B_KTO_CD") = dsDSHrow("DSH_KTO_CD")             '担当者コード
                dsMrow("RA05B_SYA_KANA") = dsDSHrow("DSH_SYA_KANA")           '車名テレス用(カナ)
                dsMrow("RA05B_SSG_KBN") = dsDSHrow("DSH_SSG_KBN")           '初期設定値

                ' When the current year formats to fewer than four characters, the transmission
                ' date goes through GetSeireki and EditDateSrash and is parsed again before
                ' formatting. Otherwise it is formatted directly as eight digits, yyyyMMdd.
                If Format(Date.Now, "yyyy").Length < 4 Then
                    dsMrow("RA05B_DAT_DT") = Format(CDate(ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(dsDSHrow("DSH_TEL_DT"), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))), "yyyyMMdd") '電送日付
                Else
                    dsMrow("RA05B_DAT_DT") = Format(dsDSHrow("DSH_TEL_DT"), "yyyyMMdd") '電送日付
                End If
                '------------------------------------------------------------------------------
                dsMrow("RA05B_TEI_KBN") = "0"           '定機区分
                ' The first spare column carries DSH_ROT_KBN, and the other two spare columns are
                ' always blank strings.
                dsMrow("RA05B_YOBI1") = dsDSHrow("DSH_ROT_KBN")             'レート区分
                dsMrow("RA05B_YOBI2") = ""                                  '予備項目２
                dsMrow("RA05B_YOBI3") = ""                                  '予備項目３

                ' The row joins the report table only after every column has been set.
                ds.Tables(0).Rows.Add(dsMrow)
                ' Only rows added for printing are counted, so the zero check below fires when
                ' nothing was printed.
                cntDSM = cntDSM + 1

            End If
        Next

        '2010/02/25 追加-------------------------------------------------------------
        If cntDSM = 0 Then
            ' When no detail line had a JAN code, nothing is printable, so a message is shown and
            ' the function returns False.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Exit Function
        End If
        '----------------------------------------------------------------------------

        With ITZ99Z
            If .DenSet_Val("Mode") = .Debag_Flg Then

                ' Debug mode reports how many rows were added for printing.
                MsgBox("明細行総数は" & cntDSM.ToString & "行" & vbCrLf & _
                       "ClsITA062")

            End If

            ' In changed or debug mode, ClsITA098.RepairDS_NSK post-processes the finished
            ' dataset. Either a False result or an exception makes the function return False.
            If .DenSet_Val("Mode") = .Changed_DenSet_Flg Or _
                .DenSet_Val("Mode") = .Debag_Flg Then

                '2011.6.27 追加-----------------------------------------<START>
                Try
                    ' A new ClsITA098 is created on each call and stored in the form field ITA098.
                    ITA098 = New ClsITA098(ITZ99Z)

                    If ITA098.RepairDS_NSK(ds) = False Then
                        Exit Function
                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Function
                End Try

                '------------------------------------------------------------<END> 2011.6.27 ADD

            End If
        End With

        ' Success is reported only after the schema loaded, at least one row was added and any
        ' post-processing passed.
        LPblnCreateDSDenpyo = True

    End Function

    ''' <summary>
    ''' Stamps DSH_DHK_DT and DSH_UPD_DT with strNow on the live, undeleted headers of this chain
    ''' and vendor with DSH_DNH_KBN '0' whose DSH_TEL_DT matches strNow to the second. Format and
    ''' CDATE are evaluated inside the SQL, so the database engine must provide them.
    ''' </summary>
    Public Function LPblnUpdDSH() As Boolean
        Dim strSQL As String

        strSQL = "UPDATE ITTDSH SET "
        strSQL = strSQL & " ITTDSH.DSH_DHK_DT = '" & strNow & "',"
        strSQL = strSQL & " ITTDSH.DSH_UPD_DT = '" & strNow & "'"
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & " AND Format(ITTDSH.DSH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strNow & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        strSQL = strSQL & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' The Boolean from Execute is passed straight through as the result.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            LPblnUpdDSH = True
        Else
            LPblnUpdDSH = False
        End If

    End Function


    ''' <summary>
    ''' One handler serves all three toolbars, and the sender's control Name decides which branch
    ''' runs.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick, ctlToolBar2.ButtonClick

        Dim strKey As String
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"           '終了
                Call Me.Close()


            Case "ctlToolBar"               '処理
                ' In the main toolbar, buttons 2, 3 and 4 choose register, update or delete mode.
                ' Buttons 0 and 1 both save in the chosen mode, and button 1 also prints.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2                              '登録
                        ' Register mode is set before the slip check so that LPblnCheckDenNo
                        ' validates for registration; on failure the screen stays in its current
                        ' mode.
                        intKinouMode = 0

                        '2007/04/12 追加-------------------------------------------------------------
                        '伝票番号と5週前の比較
                        If Not LPblnCheckDenNo(intKinouMode) Then
                            Exit Sub
                        End If
                        '----------------------------------------------------------------------------
                        Call LPsubChangeMode(1, intKinouMode)           '変更モードに切替える

                    Case 3
                        ' If the slip check fails for update, blnEdit is cleared and the positions
                        ' are reset, so the previous and next buttons do nothing until a check
                        ' succeeds.
                        intKinouMode = 1
                        If LPblnCheckDenNo(intKinouMode) = True Then
                            Call LPsubChangeMode(1, intKinouMode)           '変更モードに切替える
                        Else 'Falseの場合
                            blnEdit = False
                            intDataPos = 0
                            intDataPos_T = 0
                        End If
                    Case 4
                        ' Delete mode resets the state in the same way as update when the slip
                        ' check fails.
                        intKinouMode = 2
                        If LPblnCheckDenNo(intKinouMode) = True Then
                            Call LPsubChangeMode(1, intKinouMode)           '変更モードに切替える
                        Else 'Falseの場合
                            blnEdit = False
                            intDataPos = 0
                            intDataPos_T = 0
                        End If
                    Case 0, 1
                        '現在日付取得
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now, "yyyy/MM/dd" & " " & "HH:mm:ss")
                        End If
                        ' The save acts on the mode left by the last mode button, not on the
                        ' button just pressed.
                        Select Case intKinouMode
                            Case 0                              '登録
                                ' Register saves only when intGamenMode is 1, and only after both
                                ' the header and detail checks pass.
                                If intGamenMode = 1 Then
                                    '妥当性チェック                                                            
                                    If LPblnCheckHeader(intKinouMode) AndAlso LPblnCheckDetail(intKinouMode) Then
                                        'データベースに登録を行う
                                        If LPblnInsertDB() Then
                                            '2008/05/30 追加----------------------------------------------------------Start
                                            If ctlToolBar.Buttons.IndexOf(e.Button) = 1 Then
                                                ' The form is disabled while printing so that no
                                                ' input arrives during LPsubPrint, and it is enabled
                                                ' again afterwards.
                                                Me.Enabled = False
                                                Call LPsubPrint()
                                                Me.Enabled = True
                                            End If
                                            '2008/05/30 追加----------------------------------------------------------End
                                            Call LPsubChangeMode(0, 0)          '表示モードに切替える
                                        End If
                                    End If
                                End If
                            Case 1                              '更新
                                ' The update path follows the same sequence as register but calls
                                ' LPblnUpdateDB.
                                If intGamenMode = 1 Then
                                    '妥当性チェック                                                            
                                    If LPblnCheckHeader(intKinouMode) AndAlso LPblnCheckDetail(intKinouMode) Then
                                        'データベースに登録を行う
                                        If LPblnUpdateDB() Then
                                            '2008/05/30 追加----------------------------------------------------------Start
                                            If ctlToolBar.Buttons.IndexOf(e.Button) = 1 Then
                                                Me.Enabled = False
                                                Call LPsubPrint()
                                                Me.Enabled = True
                                            End If
                                            '2008/05/30 追加----------------------------------------------------------End
                                            Call LPsubChangeMode(0, 0)          '表示モードに切替える
                                        End If
                                    End If
                                End If
                            ' Delete runs without the intGamenMode check and without the header
                            ' and detail checks.
                            Case 2                              '削除
                                'データベースに登録を行う
                                If LPblnDeleteDB() Then
                                    Call LPsubChangeMode(0, 0)          '表示モードに切替える
                                End If
                        End Select
                End Select

            Case "ctlToolBar2"              'パレット
                ' The navigation toolbar is disabled while a move runs, so repeat clicks are
                ' ignored, and any shown errors are cleared first.
                ctlToolBar2.Enabled = False
                Call LPsubReleaseAllError()
                Select Case ctlToolBar2.Buttons.IndexOf(e.Button)
                    Case 0                              '前へ
                        ' Pending changes raise a prompt, and Cancel abandons the move. The dialog
                        ' title is the form text before its first "(".
                        If Not blnChange OrElse MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("("c)(0)) <> MsgBoxResult.Cancel Then
                            If blnEdit Then
                                ' intDataPos_T is 1-based while myList is 0-based, so moving back
                                ' from position 3 goes to position 2 and reads myList index 1. The
                                ' slip number is the part before the colon.
                                If intDataPos_T > 1 Then
                                    intDataPos_T = intDataPos_T - 1
                                    intDataPos = intDataPos_T
                                    If myList.GetByIndex(intDataPos_T - 1).Split(":")(0) <> cboDen.Text Then
                                        strKey = CStr(myList.GetByIndex(intDataPos_T - 1))
                                        cboDen.Text = strKey.Split(":"c)(0)
                                    End If
                                    ' After the slip number changes, the entry is reloaded through
                                    ' the same check used by the mode buttons.
                                    If Not LPblnCheckDenNo(intKinouMode) Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "SYSTEM ERROR", Me.Text)
                                    Else
                                        Call LPsubChangeMode(1, intKinouMode)           '変更モードに切替える
                                    End If
                                Else
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "先頭データです。", Me.Text)
                                End If
                            End If
                        End If
                    Case 1                              '次へ
                        If Not blnChange OrElse MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("("c)(0)) <> MsgBoxResult.Cancel Then
                            If blnEdit Then
                                ' Moving forward stops at intDataMax, the last position.
                                If intDataPos_T <> intDataMax Then
                                    intDataPos_T = intDataPos_T + 1
                                    intDataPos = intDataPos_T
                                    If myList.GetByIndex(intDataPos_T - 1).Split(":")(0) <> cboDen.Text Then
                                        strKey = CStr(myList.GetByIndex(intDataPos_T - 1))
                                        cboDen.Text = strKey.Split(":"c)(0)
                                    End If
                                    ' A failed reload after moving forward shows the same message
                                    ' as moving back.
                                    If Not LPblnCheckDenNo(intKinouMode) Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "SYSTEM ERROR", Me.Text)
                                    Else
                                        Call LPsubChangeMode(1, intKinouMode)           '変更モードに切替える
                                    End If
                                Else
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "最終データです。", Me.Text)
                                End If
                            End If
                        End If
                End Select
                ' The toolbar is enabled again whichever branch ran.
                ctlToolBar2.Enabled = True
        End Select
    End Sub

End Class
