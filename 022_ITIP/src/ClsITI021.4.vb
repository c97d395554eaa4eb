' Fills and configures the search screen of this form when it loads, and handles closing. On load,
' it registers the detail group's controls by name, loads configuration and applies it to the
' form, group boxes, labels and combo headers, sets the search mode, then fills every filter
' combo. Each combo is filled by LpsubComboBoxset, which either builds a SELECT DISTINCT query on
' ITTSSH limited to the shared chain code, vendor code and non-deleted rows, or builds a list from
' configuration rows. Loading and closing each write an operation-history entry, and closing first
' drops the loaded configuration.
Imports ITZP

Imports ITYP.ClsITY001
Imports ITYP.ClsITY051
Imports ITYP.ClsITY101
Imports ITYP.ClsITY201
Imports ITYP.ClsITY301

Partial Public Class ClsITI021
    Inherits Form

    '******************************************************************************
    '　機能：共通（イベント）
    '　引数：なし
    '　戻値：なし
    '******************************************************************************

#Region "イベント"
#Region "Form_Load(初期処理)"

    ''' <summary>
    ''' Writes fixed codes into the shared ITZ99Z chain and vendor fields, which every combo query
    ''' in this file uses as its company and trading-partner filter.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        '発注作成連番のテストデータ作成
        ITZ99Z.p_strChainCD = "4900000000001"      'テストユーザーID設定
        ITZ99Z.p_strVenderCD = "777777"            'テストユーザーID設定
    End Sub

    ''' <summary>
    ''' Load order matters: configuration must be applied before the mode change and combo filling,
    ''' because both act on controls that the configuration has just set up.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' P_strOnloadFLG is "1" from here until combo setup finishes; if the screen configuration
        ' check fails, the early exit leaves it at "1".
        MyBase.OnLoad(e)
        'イベント先頭処理
        P_strOnloadFLG = "1"

        Dim objCtl As Control

        'グループボックスのコントロールインスタンスをコレクションに登録する
        For Each objCtl In grpDetail.Controls
            ' The collection is keyed by each control's name so a detail control can later be
            ' fetched by name; a repeated key would make Collection.Add throw.
            clcDetail.Add(objCtl, objCtl.Name)
        Next

        ' Every configuration call below goes through the shared ITZ99Z.p_ITZ09E object, and all
        ' property calls read the same c_STRMODCONF table from its p_dsModConf data set.
        With ITZ99Z.p_ITZ09E

            '業務設定 (状況・承認・ルートの一覧) の読込み
            .GetConfFile(c_STRITIP)

            '画面構成ファイル 存在チェック
            If .GetConfFile(c_STRITIP, c_STRMODCONF, c_STRMODCONF) = True Then

                'フォーム制御情報の設定
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

                'コントロール情報の設定
                'グループボックスの設定
                .SetCtlProp(Me.Name, grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
                ' Both group boxes are configured before their child labels and combos.
                .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))

                'ラベルの設定
                .SetCtlProp(Me.Name, lblSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblJushinDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKaiin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblShounin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblRoot, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKara, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKaiinJigyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblDenpyoNO, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblRengo, .p_dsModConf.Tables(c_STRMODCONF))

                'コンボボックスの設定
                Call ITI099.SetHeaderProp(Me.Name, Me.cboSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
                ' Combo headers go through ITI099.SetHeaderProp rather than SetCtlProp; each call
                ' still takes the same form name and configuration table.
                Call ITI099.SetHeaderProp(Me.Name, Me.cboJushinDT, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboKaiin, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboShounin, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboRoot, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboNouhinFrom, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboNouhinTo, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboKaiinJigyo, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboDenpyoNO, .p_dsModConf.Tables(c_STRMODCONF))
                Call ITI099.SetHeaderProp(Me.Name, Me.cboRengo, .p_dsModConf.Tables(c_STRMODCONF))

                'ラベルの設定
                .SetCtlProp(Me.Name, lblMeisai, .p_dsModConf.Tables(c_STRMODCONF))
                ' This second label block covers the detail area, as opposed to the
                ' search-criteria labels above.
                .SetCtlProp(Me.Name, lblMSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblSNouhinDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblSDenTotal, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblDenNO, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKaiinNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblHachuSeiCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblHachuJigCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblJokyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMShounin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblPrint, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMRoot, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKNouhinDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKDenTotal, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblRenDenNO, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNounyusakiCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblKaiinJigCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblFree, .p_dsModConf.Tables(c_STRMODCONF))

            Else
                ' When the screen configuration check fails, load stops here, so the mode setup,
                ' combo filling, refresh and opening history entry are all skipped.
                Exit Sub
            End If
        End With

        'コントロールの状態設定
        '-----------------------------------------------------------------------
        Call LPblnChangeMode( _
                 FormControlMode.EXECUTE_SEARCH, _
                 0)
        '-----------------------------------------------------------------------
        'コンボボックスの設定
        Call LpsubComboBoxShori()

        'イベント終了処理
        P_strOnloadFLG = ""

        ' Repaints once at the end, after all combos have been filled.
        Me.Refresh()

        ' Records the screen opening with code 2, the chain and vendor codes and names, and the
        ' form name followed by the start suffix; OnClosed writes the matching entry with
        ' c_STRFINISH.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

#End Region
#Region "Form_Close(終了処理)"

    ''' <summary>
    ''' MyBase.OnClosing runs first, so Closing event subscribers see the event before the prompt
    ''' below can cancel it.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        If blnChange = True Then
            ' The dialog title is the form caption up to its first "(", so a caption of "ABC(123)"
            ' gives "ABC"; a caption with no "(" is used whole.
            If MsgBox("内容が変更されています。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                ' Choosing Cancel keeps the form open; OK lets the close go ahead even though
                ' changes exist.
                e.Cancel = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        ' Releases the configuration data loaded for this screen before the closing history entry
        ' is written.
        ITZ99Z.p_ITZ09E.DropConfData(c_STRITIP, c_STRITI02, c_STRMODCONF)

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_STRFINISH)

    End Sub

#End Region
#End Region
#Region "コンボボックスデータ取得処理"

    ''' <summary>
    ''' Each call fills one combo independently; the second argument is 1 only for the two combos
    ''' whose query selects both a code and a name column (member billing and delivery destination),
    ''' and 0 for all the others.
    ''' </summary>
    Private Sub LpsubComboBoxShori()

        Call LpsubComboBoxset(c_STRSIMEDT, 0)                                                                       '〆日付
        Call LpsubComboBoxset(c_STRKAIINSEIKYO, 1)                                                                  '会員請求金額
        Call LpsubComboBoxset(c_STRNOUHINDTFROM, 0)                                                                 '納品日From
        Call LpsubComboBoxset(c_STRNOUHINDTTO, 0)                                                                   '納品日To
        Call LpsubComboBoxset(c_STRJUSHINDT, 0)                                                                     '受信日付
        Call LpsubComboBoxset(c_STRNOUNYUSAKI, 1)                                                                   '納入先
        Call LpsubComboBoxset(c_STRKAIINJIGYOCD, 0)                                                                 '会員(事業)CD
        Call LpsubComboBoxset(c_STRJOKYO, 0)                                                                        '状況
        Call LpsubComboBoxset(c_STRSHOUNIN, 0)                                                                      '承認
        Call LpsubComboBoxset(c_STRROOT, 0)                                                                         'Root
        Call LpsubComboBoxset(c_STRDENNO, 0)                                                                        '伝票NO
        Call LpsubComboBoxset(c_STRRENDENNO, 0)                                                                     '連伝票NO
    End Sub

    '****************************************************************
    'ＵＩ Combo Boxの内容を設定する
    '****************************************************************
    '【機能】                コンボボックスのSELECT文を作成し、内容を設定する
    '【返り値】              なし
    '【機能説明】            引数により、コンボボックスのSELECT文を作成し、取得結果をコンボボックスに設定する
    Private Sub LpsubComboBoxset(ByVal strcboNM As String, ByVal intCDNM As Integer)
        '-- 2010.02.02 Change ----------------------->>>>>
        Dim strAryJokyo As String = ""                                      '状況用
        ' intIndex and aryDrJokyo are used only by the status, approval and root cases, which
        ' build their lists from configuration rows instead of a query.
        Dim intIndex As Integer = 0
        Dim aryDrJokyo As DataRow()
        '------------------------------------------------------------------<<<<<

        Dim strCboDataSelect As String = ""
        Dim strSelectJikou As String = ""
        Dim strSortFlg As String

        ' Receives the combo items, either from GetCboString or, for the configured lists, built
        ' locally after a leading blank entry.
        Dim aryCboData() As Object

        strCboDataSelect = "  SELECT DISTINCT   " + vbNewLine

        ' Each case adds its column(s) and sets strSelectJikou, an extra condition that goes after
        ' the shared FROM and WHERE tail at the end, so the final SQL is SELECT DISTINCT column
        ' FROM ITTSSH WHERE chain AND vendor AND not deleted plus that condition.
        Select Case strcboNM
            Case c_STRSIMEDT                                                                '〆日付
                '''add start No.24 2011/11/01
                '''add target for No.24 of exceeding 8 columns issue
                strCboDataSelect = strCboDataSelect & " Format(ITTSSH.SSH_SSI_DT, '00000000')  AS SSH_SIME_DT " + vbNewLine
                ' Format pads the number to eight digits with leading zeros, so 123 becomes
                ' 00000123, and rows whose value is 0 are excluded.
                strSelectJikou = "AND   ITTSSH.SSH_SSI_DT  <> 0 "
                strSortFlg = "True"

            Case c_STRKAIINSEIKYO                                                           '会員請求金額
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_SSI_CD AS SSH_SSI_CD " + vbNewLine
                strCboDataSelect = strCboDataSelect & ",ITTSSH.SSH_SSI_NM " + vbNewLine

                strSortFlg = "True"
            ' This case builds a UNION of two selects: the first carries its own FROM and WHERE
            ' and keeps nonzero SSH_TCY_DT values, and the shared tail below closes the second
            ' select, which keeps nonzero SSH_SJU_DT values; UNION merges equal values from both.
            Case c_STRNOUHINDTFROM                                                           '納品日From
                '修正start 2012/10/29
                strCboDataSelect = strCboDataSelect & " Format(ITTSSH.SSH_TCY_DT, '00000000') AS SSH_NOU_DT " + vbNewLine
                strCboDataSelect = strCboDataSelect & " FROM  ITTSSH      " + vbNewLine
                ' Single quotes in the code are doubled so the value stays inside the SQL string
                ' literal; the same escaping is used wherever the chain or vendor code is
                ' embedded.
                strCboDataSelect = strCboDataSelect & " WHERE ITTSSH.SSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" + vbNewLine                    '社ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" + vbNewLine                    '取引先ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_DEL_F   = " & c_DEL_OFF & "" + vbNewLine                          '削除
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TCY_DT  <> 0 "                                                     'NO.319 2012/10/01 2011/12/07 Add End
                '修正end 2012/10/29
                strCboDataSelect = strCboDataSelect & " UNION " + vbNewLine '2011/09/12 NO21 add
                strCboDataSelect = strCboDataSelect & " SELECT DISTINCT   " + vbNewLine '2011/09/12 NO21 add 
                strCboDataSelect = strCboDataSelect & " Format(ITTSSH.SSH_SJU_DT, '00000000') AS SSH_SJU_DT " + vbNewLine
                strSelectJikou = " AND  ITTSSH.SSH_SJU_DT  <> 0 "
                strSortFlg = "True"

            ' Builds the same UNION query as the From case; the only difference is the sort flag,
            ' which is "False" here instead of "True".
            Case c_STRNOUHINDTTO                                                           '納品日To
                '修正start 2012/10/29
                strCboDataSelect = strCboDataSelect & " Format(ITTSSH.SSH_TCY_DT, '00000000') AS SSH_NOU_DT " + vbNewLine
                strCboDataSelect = strCboDataSelect & " FROM  ITTSSH      " + vbNewLine
                strCboDataSelect = strCboDataSelect & " WHERE ITTSSH.SSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" + vbNewLine                    '社ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" + vbNewLine                    '取引先ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_DEL_F   = " & c_DEL_OFF & "" + vbNewLine                          '削除
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TCY_DT  <> 0 "                                                     'NO.319 2012/10/01 2011/12/07 Add End
                '修正end 2012/10/29
                strCboDataSelect = strCboDataSelect & " UNION " + vbNewLine '2011/09/12 NO21 add
                strCboDataSelect = strCboDataSelect & " SELECT DISTINCT   " + vbNewLine '2011/09/12 NO21 add
                strCboDataSelect = strCboDataSelect & " Format(ITTSSH.SSH_SJU_DT, '00000000') AS SSH_SJU_DT " + vbNewLine
                strSelectJikou = " AND  ITTSSH.SSH_SJU_DT  <> 0 "
                strSortFlg = "False"

            ' Selects the received date through FORMAT with the 'YYYYMMDD' pattern, and rows whose
            ' received date is 0 are excluded.
            Case c_STRJUSHINDT                                                           '受信日付
                strCboDataSelect = strCboDataSelect & " FORMAT(ITTSSH.SSH_SJN_DT,'YYYYMMDD') AS SSH_JUS_DT" + vbNewLine
                strSelectJikou = " AND  ITTSSH.SSH_SJN_DT  <> 0 "
                strSortFlg = "True"

                '-- 2010.02.02 Change ----------------------->>>>>
            Case c_STRNOUNYUSAKI                                                          '納入先
                ' Selects both code and name, matching the 1 passed as the second argument for
                ' this combo.
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_SNS_CD AS SSH_SNS_CD" + vbNewLine
                strCboDataSelect = strCboDataSelect & ",ITTSSH.SSH_SNS_NM " + vbNewLine

                '-- 2010.02.02 Change ----------------------->>>>>
                strSelectJikou = " AND  ITTSSH.SSH_SNS_CD  IS NOT NULL "
                ' Both conditions together drop rows whose code is either NULL or an empty string.
                strSelectJikou = strSelectJikou & " AND  ITTSSH.SSH_SNS_CD <> '' "
                '--------------------------------------------------------------<<<<<

                strSortFlg = "True"

            Case c_STRKAIINJIGYOCD                                                          '会員(事業)CD
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_SEI_CD AS SSH_SEI_CD" + vbNewLine

                strSelectJikou = " AND  ITTSSH.SSH_SEI_CD  IS NOT NULL"
                strSelectJikou = strSelectJikou & " AND  ITTSSH.SSH_SEI_CD   <> '' "
                strSortFlg = "True"
                '--------------------------------------------------------------<<<<<

            Case c_STRJOKYO, c_STRSHOUNIN, c_STRROOT                                        '状況・承認・Root
                ' Status, approval and root lists start with a single seven-space entry, and their
                ' configured values are appended later under APSET; the GoTo skips both the query
                ' and the empty-result check.
                ReDim aryCboData(0)
                aryCboData(0) = New Object
                aryCboData(0) = Space(7)
                strSortFlg = "True"
                GoTo APSET

            Case c_STRDENNO
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_DEN_NO AS SSH_DEN_NO" + vbNewLine
                strSortFlg = "True"

            ' A UNION again: the first select keeps non-empty SSH_REN_NO values with its own
            ' filters, and the second select, closed by the shared tail, keeps non-empty
            ' SSH_FIL_CHR1 values.
            Case c_STRRENDENNO
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_REN_NO AS SSH_REN_NO" + vbNewLine
                strCboDataSelect = strCboDataSelect & " FROM  ITTSSH      " + vbNewLine
                strCboDataSelect = strCboDataSelect & " WHERE ITTSSH.SSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" + vbNewLine                    '社ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" + vbNewLine                    '取引先ＣＤ
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_DEL_F   = " & c_DEL_OFF & "" + vbNewLine                          '削除
                strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_REN_NO  <> ''" + vbNewLine                                        '連伝票NO
                strCboDataSelect = strCboDataSelect & " UNION " + vbNewLine '2011/09/12 NO21 add
                strCboDataSelect = strCboDataSelect & " SELECT DISTINCT   " + vbNewLine '2011/09/12 NO21 add 11/7 枝番余文字対応
                strCboDataSelect = strCboDataSelect & " ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " + vbNewLine
                strSelectJikou = " AND  ITTSSH.SSH_FIL_CHR1  <> '' "
                strSortFlg = "True"

        End Select

        ' This shared tail always applies the chain, vendor and not-deleted filters, followed by
        ' the case-specific condition.
        strCboDataSelect = strCboDataSelect & " FROM  ITTSSH      " + vbNewLine
        strCboDataSelect = strCboDataSelect & " WHERE ITTSSH.SSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" + vbNewLine                    '社ＣＤ
        strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" + vbNewLine                    '取引先ＣＤ
        strCboDataSelect = strCboDataSelect & " AND   ITTSSH.SSH_DEL_F   = " & c_DEL_OFF & "" + vbNewLine                          '削除
        strCboDataSelect = strCboDataSelect + strSelectJikou
        'コンボボックスの内容をデータベースから取得
        ITZ99Z.p_ITZ09G.GetCboString(aryCboData, intCDNM, strCboDataSelect, strSortFlg)

        ' With no rows, the method returns without clearing the combo, so whatever items it
        ' already held stay in place.
        If aryCboData.GetLength(0) = 0 Then
            Exit Sub
        End If

' Reached either after a query or directly from the status, approval and root cases; each branch
' below replaces one combo's items with a copy of the array.
APSET:
        Select Case strcboNM
            Case c_STRSIMEDT                                                                '〆日付
                cboSimeDT.Items.Clear()
                cboSimeDT.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRKAIINSEIKYO                                                           '会員請求金額
                cboKaiin.Items.Clear()
                cboKaiin.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRNOUHINDTFROM                                                           '納品日From
                cboNouhinFrom.Items.Clear()
                cboNouhinFrom.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRNOUHINDTTO                                                           '納品日To
                cboNouhinTo.Items.Clear()
                'ADD START 2011/11/02 NO17不具合
                cboNouhinTo.Items.Add("")
                cboNouhinTo.Items.Add(c_STRNOMI)
                cboNouhinTo.Items.Add(c_STRIZEN)
                cboNouhinTo.Items.Add(c_STRIKOU)
                ' A one-element result stops here, leaving only the blank and the three fixed
                ' entries; with two or more, every element is appended after them.
                If aryCboData.GetLength(0) = 1 Then
                    Exit Sub
                End If
                'ADD END 2011/11/02
                cboNouhinTo.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRJUSHINDT                                                           '受信日付
                cboJushinDT.Items.Clear()
                cboJushinDT.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRNOUNYUSAKI                                                          '納入先
                cboNounyu.Items.Clear()
                cboNounyu.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRKAIINJIGYOCD                                                          '会員(事業)CD
                cboKaiinJigyo.Items.Clear()
                cboKaiinJigyo.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRJOKYO
                '-- 2010.02.02 Change ----------------------->>>>>
                '557:状況
                aryDrJokyo = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'JOUKYO'", "key2 ASC")
                With aryDrJokyo
                    ' If no rows match, the upper bound is -1 and the loop does not run, so the
                    ' combo gets only the seven-space entry.
                    For intIndex = .GetLowerBound(0) To .GetUpperBound(0)
                        strAryJokyo = aryDrJokyo(intIndex).Item("Value")
                        ' The array grows by one slot per row, so three matching rows give four
                        ' items: the blank entry followed by the three values in key2 order.
                        ReDim Preserve aryCboData(UBound(aryCboData) + 1)
                        aryCboData(UBound(aryCboData)) = New Object
                        aryCboData(UBound(aryCboData)) = strAryJokyo

                    Next
                End With
                '----------------------------------------------------------------<<<<<
                cboJoukyo.Items.Clear()
                cboJoukyo.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRSHOUNIN
                '-- 2010.02.02 Change ----------------------->>>>>
                '558:承認
                aryDrJokyo = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'SHOUNIN'", "key2 ASC")
                With aryDrJokyo
                    For intIndex = .GetLowerBound(0) To .GetUpperBound(0)
                        strAryJokyo = aryDrJokyo(intIndex).Item("Value")
                        ReDim Preserve aryCboData(UBound(aryCboData) + 1)
                        aryCboData(UBound(aryCboData)) = New Object
                        aryCboData(UBound(aryCboData)) = strAryJokyo

                    Next
                End With
                '----------------------------------------------------------------<<<<<
                cboShounin.Items.Clear()
                cboShounin.Items.AddRange(CType(aryCboData.Clone, Object()))
                ' After filling, the approval combo's text is set to c_STRSHOUNIN2, so the combo
                ' does not start out showing the leading blank entry.
                cboShounin.Text = c_STRSHOUNIN2

            Case c_STRROOT
                '-- 2010.02.02 Change ----------------------->>>>>
                '559:Root
                aryDrJokyo = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'ROOT'", "key2 ASC")
                With aryDrJokyo
                    For intIndex = .GetLowerBound(0) To .GetUpperBound(0)
                        strAryJokyo = aryDrJokyo(intIndex).Item("Value")
                        ReDim Preserve aryCboData(UBound(aryCboData) + 1)
                        aryCboData(UBound(aryCboData)) = New Object
                        aryCboData(UBound(aryCboData)) = strAryJokyo

                    Next
                End With
                '----------------------------------------------------------------<<<<<
                cboRoot.Items.Clear()
                cboRoot.Items.AddRange(CType(aryCboData.Clone, Object()))

            Case c_STRDENNO
                cboDenpyoNO.Items.Clear()
                cboDenpyoNO.Items.AddRange(CType(aryCboData.Clone, Object()))

            ' The list holds values from both halves of the UNION query built above, with equal
            ' values merged.
            Case c_STRRENDENNO
                cboRengo.Items.Clear()
                cboRengo.Items.AddRange(CType(aryCboData.Clone, Object()))

        End Select
    End Sub

#End Region

End Class
