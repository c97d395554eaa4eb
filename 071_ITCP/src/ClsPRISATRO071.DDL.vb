' Applies a module configuration table to this form and its controls at load, then fills the
' filter combo boxes with distinct values read from ITTSSH joined to ITTSSM for the chain and
' vendor codes held in ITZ99Z. The load steps run in a fixed order: detail controls are indexed by
' name into clcDetail, properties are applied, LPsubSetcboStatus runs, strNowYMD is set, the mode
' is set, the combos are filled, and a start entry goes to the operation history. At closing,
' blnChange decides whether the user is asked before the form may close. At closed, the
' configuration data is dropped under the same keys used at load, and an end entry is written to
' the history. LPsubSetDebugInfo overwrites the shared session codes with fixed values.
Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

#Region "メンバー定義"

#End Region

#Region "デバッグ用サブルーチン"

    ''' <summary>
    ''' Writes into the shared ITZ99Z session fields. Every query built from p_strChainCD and
    ''' p_strVenderCD after this runs, such as the ones in LPsubSetCboBox, filters on these fixed
    ''' codes. So it changes the combo lists only if it runs before OnLoad.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()

        '個人情報設定
        ITZ99Z.p_strChainCD = "4902220000005"            'チェーンコード
        ITZ99Z.p_strVenderCD = "999999"             '取引先コード
        ITZ99Z.p_ITZ09E.p_strChainID = "4902220000005"  'システムニュージェンコード(チェーンコード)
        ITZ99Z.p_strVersion = "NSK"         'バージョン(標準はNSK)

    End Sub

#End Region

#Region "フォームイベント"

    '/-------------------------------------------------- <summary>
    '/ロード
    '/</summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim ctlBuffer As Control
        ' Calling the base first raises the Load event, so Load handlers see the designer layout
        ' before any configured properties are applied.
        MyBase.OnLoad(e)

        ' Keys every grpDetail control by its Name. SetDetailProp below receives clcDetail
        ' together with control names as strings. Collection.Add throws when a key repeats, so
        ' control names inside grpDetail must stay unique.
        For Each ctlBuffer In Me.grpDetail.Controls
            clcDetail.Add(ctlBuffer, ctlBuffer.Name)
        Next

        With ITZ99Z.p_ITZ09E

            ' All the setup below depends on GetConfFile returning True. When it returns False,
            ' the form stays in its designer layout, the combos stay empty, strNowYMD is not
            ' assigned and no start history entry is written.
            If .GetConfFile("ITCP", "PRISATRO07", c_STRMODCONF) Then

                'フォーム定義ファイル取得
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
                ' Each SetCtlProp call takes the form name, one container or label, and the same
                ' configuration table.
                .SetCtlProp(Me.Name, Me.grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblJanCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShoCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSyukabiJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblJyoukyo, .p_dsModConf.Tables(c_STRMODCONF))
                ' The header combo boxes go through PRISATRO099.SetHeaderProp instead of
                ' SetCtlProp. They use the same form name and table.
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboJanCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboShoCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboSyukabiJ, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboJyoukyo, .p_dsModConf.Tables(c_STRMODCONF))

                .SetCtlProp(Me.Name, Me.lblSeizoubi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblJanCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShoCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKSeikyoCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblTanisuBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMise, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKaiinjigyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblTani, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblGentan, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblGenkinBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblGenkinAF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblReason, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblStatus, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))

                ' Detail controls are passed by name string plus clcDetail rather than as objects.
                ' Every call passes the same trailing arguments 1 and 7.
                PRISATRO099.SetDetailProp(Me.Name, "btnSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "lblJanCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtNaibuCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtKSeikyoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtNounyuNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numTanisuBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtMise", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtKaiinjigyo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtTani", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numGenkinBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numGenkinAF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numSuryoAF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtFreeA", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtStatus", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtFreeB", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)
                PRISATRO099.SetDetailProp(Me.Name, "txtReason", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 7)

                Call LPsubSetcboStatus()

                ' strNowYMD always ends up as a yyyyMMdd string. If formatting the year with
                ' "yyyy" yields fewer than four characters, the six-digit yyMMdd string is handed
                ' to GetSeireki along with the first table of p_dsiTeranConf, and that call
                ' supplies the value.
                If Format(DateTime.Now, "yyyy").Length < 4 Then
                    '年が4桁で取得できない時はDBから西暦日付を取得
                    strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd") _
                                                            , ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    strNowYMD = Format(DateTime.Now, "yyyyMMdd")
                End If

                ' The mode is set before the combos are filled and before the form is refreshed.
                LPsubChangeMode(0, 0)

                LPsubSetCboBox()
                'フォームイメージをリフレッシュ
                Me.Refresh()

                ' Writes the start entry, whose message is the form name followed by "開始".
                ' OnClosed writes the matching "終了" entry with the same chain and vendor fields.
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM _
                                                          , ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                                                          , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

            End If

        End With

    End Sub

    '/-------------------------------------------------- <summary>
    '/クロージング
    '/</summary> <param name="e"></param>

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The base call raises the Closing event first. The check below can then still set
        ' e.Cancel.
        MyBase.OnClosing(e)

        ' blnChange is set outside this file. When it is True, choosing Cancel keeps the form open
        ' and OK lets it close. The box title is the caption up to the first "(": "ABC(1)" gives
        ' "ABC", and a caption without "(" is used whole.
        If blnChange = True Then
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If

    End Sub


    '/-------------------------------------------------- <summary>
    '/クローズ
    '/</summary> <param name="e"></param>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        MyBase.OnClosed(e)

        ' Must use the same three keys passed to GetConfFile in OnLoad, so a rename has to change
        ' both places.
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO07", c_STRMODCONF)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM _
                                        , ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                                        , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "クラス内サブルーチン"

    ''' <summary>
    ''' Fills six combo boxes, one SELECT DISTINCT each, all sharing the FROM/WHERE text built
    ''' first. A combo is cleared and refilled only when its query returns at least one row, so an
    ''' empty result leaves its earlier items in place. cboJyoukyo is not filled here.
    ''' </summary>
    Private Sub LPsubSetCboBox()

        Dim bytKbn As Byte  'ジャンルコード用区分
        Dim strFrom As String   'FROM用文字列
        Dim strSelect As String 'SELECT用文字列
        Dim strWhere As String 'WHERE用文字列
        Dim objStrArray As Object()

        ' Header rows are left-joined to detail rows on eight matching key columns. The filters
        ' keep only the current chain and vendor codes, SSH_DEL_F = 0 and a nonzero SSH_SHU_DT.
        ' Because the WHERE also requires non-empty SSM_SHO_CD and SSM_JAN_CD, headers without a
        ' matching detail row drop out, so the join behaves like an inner join.
        strFrom = "FROM  ITTSSH LEFT JOIN ITTSSM" & vbCrLf
        strFrom = strFrom & "ON    ITTSSH.SSH_DEN_NO  = ITTSSM.SSM_DEN_NO" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_REN_NO  = ITTSSM.SSM_REN_NO" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_NOU_DT  = ITTSSM.SSM_NOU_DT" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_TRI_CD  = ITTSSM.SSM_TRI_CD" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_MSE_CD  = ITTSSM.SSM_MSE_CD" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_SEI_CD  = ITTSSM.SSM_SEI_CD" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_BST_CD  = ITTSSM.SSM_BST_CD" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_SYA_CD  = ITTSSM.SSM_SYA_CD" & vbCrLf
        ' Quotes are doubled before the codes are embedded, so a value O'K becomes 'O''K' and
        ' stays a single SQL literal.
        strFrom = strFrom & "WHERE ITTSSH.SSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_DEL_F   = 0" & vbCrLf
        strFrom = strFrom & "AND   ITTSSH.SSH_SHU_DT  <> 0" & vbCrLf
        strFrom = strFrom & " AND   (ITTSSM.SSM_SHO_CD <> '' AND NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strFrom = strFrom & " AND   (ITTSSM.SSM_JAN_CD <> '' AND NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        '----------------
        '1.JANコード
        '----------------
        strSelect = "SELECT DISTINCT ITTSSM.SSM_JAN_CD " & vbCrLf
        ' strFrom already ends with a WHERE clause and a line break, so each strWhere begins with
        ' AND. Plain concatenation then yields valid SQL.
        strWhere = "AND ITTSSM.SSM_JAN_CD IS NOT NULL "
        strWhere = strWhere & "AND ITTSSM.SSM_JAN_CD <> '' "

        ' GetCboString fills objStrArray through its first argument. This call passes 0, as do the
        ' other one-column queries; the two-column queries for cboKSeikyo and cboNounyu pass 1.
        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 0, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboJanCDJ.Items.Clear()
            ' AddRange receives a cloned array, and objStrArray is then reused for the next query.
            Me.cboJanCDJ.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If

        '----------------
        '2.商品コード
        '----------------
        strSelect = "SELECT DISTINCT ITTSSM.SSM_SHO_CD " & vbCrLf
        strWhere = "AND ITTSSM.SSM_SHO_CD IS NOT NULL "
        strWhere = strWhere & "AND ITTSSM.SSM_SHO_CD <> '' "

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 0, strSelect & strFrom & strWhere, True)

        If objStrArray.GetLength(0) > 0 Then
            Me.cboShoCDJ.Items.Clear()
            Me.cboShoCDJ.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If

        '----------------
        '3.企画事業
        '----------------
        strSelect = "SELECT DISTINCT ITTSSH.SSH_SEI_CD " & vbCrLf
        ' Reads header column SSH_SEI_CD, keeping only rows where it is neither NULL nor empty.
        strWhere = "AND ITTSSH.SSH_SEI_CD IS NOT NULL "
        strWhere = strWhere & "AND ITTSSH.SSH_SEI_CD <> '' "

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 0, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboKJigyou.Items.Clear()
            Me.cboKJigyou.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If

        '----------------
        '4.納品日
        '----------------
        strSelect = "SELECT DISTINCT FORMAT(ITTSSH.SSH_TNH_DT,'00000000')" & vbCrLf
        ' Leaves out rows whose date is 0.
        strWhere = "AND ITTSSH.SSH_TNH_DT <> 0 "

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 0, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboNouhin.Items.Clear()
            Me.cboNouhin.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If
        '----------------
        '5.企画請求
        '----------------
        strSelect = "SELECT DISTINCT ITTSSH.SSH_HSI_CD,ITTSSH.SSH_SEI_NM " & vbCrLf
        strWhere = "AND ITTSSH.SSH_HSI_CD IS NOT NULL "

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 1, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboKSeikyo.Items.Clear()
            Me.cboKSeikyo.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If
        '----------------
        '6.納入
        '----------------
        strSelect = "SELECT DISTINCT ITTSSH.SSH_NOS_CD,SSH_NOS_NM " & vbCrLf
        ' Only a NULL code is excluded here; an empty code is not filtered.
        strWhere = "AND ITTSSH.SSH_NOS_CD IS NOT NULL "

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 1, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboNounyu.Items.Clear()
            Me.cboNounyu.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If
        '----------------
        '8.出荷日
        '----------------
        strSelect = "SELECT DISTINCT FORMAT(ITTSSH.SSH_SHU_DT,'00000000') " & vbCrLf
        ' Repeats the SSH_SHU_DT <> 0 condition already in strFrom, so the ship-date list has the
        ' same rows as the shared filter.
        strWhere = "AND   ITTSSH.SSH_SHU_DT <> 0" & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray, 0, strSelect & strFrom & strWhere, True)
        If objStrArray.GetLength(0) > 0 Then
            Me.cboSyukabiJ.Items.Clear()
            Me.cboSyukabiJ.Items.AddRange(CType(objStrArray.Clone, Object()))
        End If
    End Sub

#End Region

End Class
