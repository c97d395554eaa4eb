' Sets up a Windows Forms screen whose filters come from header rows in ITTDSH and their detail
' rows in ITTDSM. It also switches the screen between a key-entry state and a list state. On load
' it reads the option configuration table and applies it to the form, its labels and its header
' combo boxes. It then fills eight filter combo boxes, puts the screen in key-entry state and
' writes a start entry to the operation history. Seven combo fillers run near-identical SQL scoped
' by ITZ99Z.p_strChainCD and ITZ99Z.p_strVenderCD, while the status combo is filled from setting
' rows in p_dsSubConf. LPblnChangeMode moves between the two states, records the current one in
' G_strFLGMODE and turns events off around control resets and the list load.
Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

#Region "フォームロード"
    '******************************************************************************
    '*  機能：画面初期化                                                          *
    '*  説明：開始処理,検索サブルーチンを呼び出し、各コントロールを初期化する     *
    '*                                                                            *
    '*   IN :                                                                     *
    '*  OUT :                                                                     *
    '*******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Every control of the list group is registered in clcDetail under its own Name, before
        ' any configuration is read.
        Dim ctlControl As Control
        For Each ctlControl In grpItiran.Controls
            clcDetail.Add(ctlControl, ctlControl.Name)
        Next

        ' Inside the With block each dotted call goes to ITZ99Z.p_ITZ09E, and every table taken
        ' from p_dsModConf is the one named by c_STRMODCONF, the same name passed to GetConfFile.
        With ITZ99Z.p_ITZ09E
            ' All setup below runs only when GetConfFile returns True. On False the combo boxes
            ' stay unfilled, no mode is set and no start history is written.
            If .GetConfFile("ITIP", c_STRMODCONF, c_STRMODCONF) = True Then

                'オプション設定情報の取得、各コントロールへのプロパティをセット
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
                ' Each label of the key area gets its properties from the same configuration
                ' table, with Me.Name passed alongside each control. grpKey itself is included so
                ' the group box is configured as well.
                .SetCtlProp(Me.Name, Me.grpKey, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShuka, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKaiinSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNouhinDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblDenNO, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKaiinJigCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblRenDenNO, .p_dsModConf.Tables(c_STRMODCONF))

                ' The same pass is repeated for the list group and its column labels.
                .SetCtlProp(Me.Name, Me.grpItiran, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKoumokuChk, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShukaDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNouDT, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKoumoku2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblRenDen, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKaiinSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyusakiNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblHachuSeiCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblHacJigCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKaiinCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblJokyo, .p_dsModConf.Tables(c_STRMODCONF))


                ' ﾍｯﾀﾞｰ部コントロールフィールドの長さ設定
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboShukaDT, .p_dsModConf.Tables(c_STRMODCONF))
                ' Each filter combo box, starting with cboShukaDT on the line above, goes through
                ' PRISATRO099.SetHeaderProp with the same table. This happens before
                ' LPblnSetcbobox fills the combos with data.
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboKaiinSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboNouhinDT, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboDenNO, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboNounyusaki, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboKaiinJigCD, .p_dsModConf.Tables(c_STRMODCONF))
                PRISATRO099.SetHeaderProp(Me.Name, Me.cboRenDenNO, .p_dsModConf.Tables(c_STRMODCONF))


                '初期設定

                'コンボボックスデータセット
                LPblnSetcbobox()

                'モードコントロールのセット
                LPblnChangeMode(0)

                'コントロールのセット(明細部以外)
                LP_SetControl()

                '画面の更新
                Me.Refresh()

                ' The start record is written only after the combos, the mode and the controls are
                ' set, so a failed configuration read leaves no start entry. The form name serves
                ' both as the screen name and, with 開始 appended, as the message.
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

            End If

        End With

    End Sub
#End Region

#Region "コンボセット"
    '*******************************************************************************
    '*   機能   : コンボボックスデータセット                                        * 
    '*   説明   :                                                                   *
    '*   IN     :                                                                   *
    '*   OUT    :                                                                   *
    '*******************************************************************************
    Private Sub LPblnSetcbobox()

        'コンボ　出荷日
        LPblnSetcboShukaDT()

        '仕入先
        LpblnSetcboKaiinSeikyo()

        'コンボ　納品日
        LpblnSetcboNouhinDT()

        'コンボ　伝票番号
        LpblnSetcboDenNO()

        'コンボ　状況
        LpblnSetcboJoukyo()

        'コンボ　入荷先
        LpblnSetcboNounyusaki()

        'コンボ　会員自他区分
        LpblnSetcboKaiinJigCD()

        'コンボ　連動伝票番号
        LpblnSetcboRenDenNO()

    End Sub
#End Region

#Region "データセット処理(コンボボックス)"
    '******************************************************************************
    '*  機能：コンボボックスデータセット                                          *
    '*  説明：各コンボボックスにデータをセットする                                *
    '******************************************************************************
#Region "コンボセットー出荷日"
    ''' <summary>
    ''' Fills cboShukaDT with the distinct shipment dates of qualifying headers. All seven SQL-based
    ''' fillers share this filter: the current chain and vendor codes, DSH_DEL_F = 0, a nonzero
    ''' DSH_SHU_DT, no DSH_SHS_DT, and a joined detail row whose DSM_SKH_KBN and DSM_HYM_KBN are
    ''' both '0'.
    ''' </summary>
    Private Sub LPblnSetcboShukaDT()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT FORMAT(ITTDSH.DSH_SHU_DT,'00000000') " & Chr(13) & Chr(10)
        ' FORMAT with the '00000000' pattern pads the date to eight digits, so a stored value of
        ' 1234 would be listed as 00001234.
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        ' The inner join matches all eight key columns, so a header appears once per qualifying
        ' detail row. DISTINCT collapses those repeats, so a header with three qualifying details
        ' yields its date only once.
        strsql = strsql & " INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "     ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        ' Single quotes in the session chain and vendor codes are doubled so each value stays
        ' inside its SQL string literal; a code A'B is sent as 'A''B'.
        strsql = strsql & " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)

        ' Headers whose shipment date is 0 are left out, so 0 never appears as a choice.
        strsql = strsql & " AND   ITTDSH.DSH_SHU_DT <> 0 " & Chr(13) & Chr(10)

        strsql = strsql & " AND   ITTDSH.DSH_DEL_F = 0 " & Chr(13) & Chr(10)
        ' Once DSH_SHS_DT holds a value, the header drops out of this combo and every other
        ' SQL-based combo.
        strsql = strsql & " AND   ITTDSH.DSH_SHS_DT IS NULL " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)


        Dim aryL() As Object
        ' The second argument is 0 here and in every filler whose SELECT returns one column. It is
        ' 1 in the two fillers that select a code together with a name. The call fills aryL.
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 0, strsql, True)

        ' Items are replaced only when the query returned rows; with no rows the combo keeps its
        ' current items.
        If (aryL.GetLength(0) <> 0) Then
            cboShukaDT.Items.Clear()
            ' The combo receives a cloned array rather than the one GetCboString filled.
            cboShukaDT.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#Region "コンボセットー仕入先"
    ''' <summary>
    ''' Fills cboKaiinSeikyo with DSH_HSI_CD and DSH_SEI_NM pairs. DISTINCT works on the pair, so
    ''' one code stored with two different names gives two entries.
    ''' </summary>
    Private Sub LpblnSetcboKaiinSeikyo()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_HSI_CD ,ITTDSH.DSH_SEI_NM " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        strsql = strsql & " INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "     ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "     AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSH.DSH_DEL_F = 0 " & Chr(13) & Chr(10)

        strsql = strsql & " AND   ITTDSH.DSH_SHU_DT <> 0 " & Chr(13) & Chr(10)

        strsql = strsql & " AND   ITTDSH.DSH_SHS_DT IS NULL " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        ' Headers without a DSH_HSI_CD are excluded. This fragment ends without a line break, but
        ' the next fragment starts with a space, so the two clauses stay apart.
        strsql = strsql & " AND   ITTDSH.DSH_HSI_CD IS NOT NULL "
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ' 1 matches the two selected columns.
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 1, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboKaiinSeikyo.Items.Clear()
            cboKaiinSeikyo.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#Region "コンボセットー納品日"
    ''' <summary>
    ''' Fills cboNouhinDT with distinct DSH_TNH_DT values under the shared filter. Unlike the
    ''' shipment date, this column is returned without FORMAT and has no zero check of its own.
    ''' </summary>
    Private Sub LpblnSetcboNouhinDT()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_TNH_DT " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        ' This fragment has no leading space; the line break that ends the FROM fragment keeps it
        ' apart from ITTDSH.
        strsql = strsql & "INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSH.DSH_DEL_F = 0 " & Chr(13) & Chr(10)

        strsql = strsql & " AND   ITTDSH.DSH_SHU_DT <> 0 " & Chr(13) & Chr(10)

        strsql = strsql & " AND   ITTDSH.DSH_SHS_DT IS NULL " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 0, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboNouhinDT.Items.Clear()
            cboNouhinDT.Items.AddRange(aryL.Clone)
        End If


    End Sub
#End Region
#Region "コンボセットー伝票番号"
    ''' <summary>
    ''' Fills cboDenNO with distinct DSH_DEN_NO values. The same number found under different dates
    ''' or key columns is listed only once.
    ''' </summary>
    Private Sub LpblnSetcboDenNO()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_DEN_NO " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        strsql = strsql & "INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & "WHERE  ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_DEL_F   = 0       " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHU_DT  <> 0      " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHS_DT IS  NULL   " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 0, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboDenNO.Items.Clear()
            cboDenNO.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#Region "コンボセットー状況"
    ''' <summary>
    ''' Fills cboJoukyo from configuration instead of the database. It takes the Value text of rows
    ''' in the first p_dsSubConf table with Kubun COMBSET, Key1 CLSITC012 and Key2 JYOUKYO, in key3
    ''' order.
    ''' </summary>
    Private Sub LpblnSetcboJoukyo()
        Dim strsql As String

        Dim aryL() As Object
        ' aryL starts with one slot, so index 0 exists before the loop runs.
        ReDim aryL(0)
        Dim Dr() As DataRow
        ' Filter and sort are DataTable expressions; if key3 is a text column it sorts as text, so
        ' 1, 2 and 10 would come out as 1, 10, 2.
        Dr = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'CLSITC012' and Key2 = 'JYOUKYO'", "key3 ASC")

        Dim intRow As Integer
        ' DataTable.Select returns a zero-based array, so intRow runs from 0 to count - 1 and also
        ' serves as the aryL index. With no matching rows the loop body never runs.
        For intRow = Dr.GetLowerBound(0) To Dr.GetUpperBound(0)
            ' strsql holds only the row's Value, converted to String.
            strsql = CType(Dr(intRow).Item("Value"), String)
            ' Each pass grows aryL to intRow + 1 slots and keeps earlier values. For three rows
            ' the loop ends with indexes 0, 1 and 2 holding the three Value strings in key3 order.
            ReDim Preserve aryL(intRow)
            aryL(intRow) = New Object
            aryL(intRow) = strsql
        Next intRow

        ' Unlike the SQL fillers, this combo is cleared and refilled on every call, with no
        ' row-count check.
        cboJoukyo.Items.Clear()
        cboJoukyo.Items.AddRange(aryL.Clone)

    End Sub
#End Region
#Region "コンボセットー入荷先"
    ''' <summary>
    ''' Fills cboNounyusaki with DSH_NOS_CD and DSH_NOS_NM pairs, drops headers whose DSH_NOS_CD is
    ''' null, and asks GetCboString for the two-column form.
    ''' </summary>
    Private Sub LpblnSetcboNounyusaki()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_NOS_CD ,ITTDSH.DSH_NOS_NM " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        strsql = strsql & "INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & "WHERE  ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_DEL_F   = 0       " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHU_DT  <> 0      " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHS_DT IS NULL    " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_NOS_CD  IS NOT NULL   " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 1, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboNounyusaki.Items.Clear()
            cboNounyusaki.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#Region "コンボセットー会員自他区分"
    ''' <summary>
    ''' Fills cboKaiinJigCD with distinct DSH_SEI_CD values. The joined detail must also match on
    ''' DSM_SEI_CD, so only codes present in both tables appear.
    ''' </summary>
    Private Sub LpblnSetcboKaiinJigCD()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_SEI_CD " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)

        strsql = strsql & "INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & "WHERE  ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_DEL_F   = 0       " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHU_DT  <> 0      " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHS_DT IS  NULL   " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 0, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboKaiinJigCD.Items.Clear()
            cboKaiinJigCD.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#Region "コンボセットー連動伝票番号"
    ''' <summary>
    ''' Fills cboRenDenNO with distinct DSH_REN_NO values under the same filter as the other
    ''' SQL-based combos.
    ''' </summary>
    Private Sub LpblnSetcboRenDenNO()
        Dim strsql As String
        'SQL文の設定

        strsql = strsql & " SELECT DISTINCT ITTDSH.DSH_REN_NO " & Chr(13) & Chr(10)
        strsql = strsql & " FROM  ITTDSH " & Chr(13) & Chr(10)
        strsql = strsql & "INNER JOIN ITTDSM " & Chr(13) & Chr(10)
        strsql = strsql & "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & Chr(13) & Chr(10)
        strsql = strsql & "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & Chr(13) & Chr(10)

        strsql = strsql & "WHERE  ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_DEL_F   = 0       " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHU_DT  <> 0      " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSH.DSH_SHS_DT IS  NULL   " & Chr(13) & Chr(10)
        strsql = strsql & "AND    ITTDSM.DSM_SKH_KBN = '0'     " & Chr(13) & Chr(10)
        strsql = strsql & " AND   ITTDSM.DSM_HYM_KBN = '0'                " & Chr(13) & Chr(10)

        Dim aryL() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryL, 0, strsql, True)

        If (aryL.GetLength(0) <> 0) Then
            cboRenDenNO.Items.Clear()
            cboRenDenNO.Items.AddRange(aryL.Clone)
        End If

    End Sub
#End Region
#End Region 'コンボセット

#Region "モードチェンジ"
    '******************************************************************************
    '*  機能：画面の状態に従って処理を行う                                        *
    '*  引数：FLG_MODE   0：画面起動時     1：実行時                             *
    '******************************************************************************
    Private Enum G_intGamen
        ''' <summary>
        ''' Idou has the value 0, which is the value OnLoad passes to enter the key-entry state.
        ''' </summary>
        Idou
        ''' <summary>
        ''' Sinki has the value 1 and selects the list state, in which the list is loaded.
        ''' </summary>
        Sinki
    End Enum

    ''' <summary>
    ''' Returns -1 on every path except a failed list load in the Sinki state, which returns 0. An
    ''' intNextGamenMode other than 0 or 1 matches no case, changes nothing and still returns -1.
    ''' </summary>
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer
        Select Case intNextGamenMode
            Case G_intGamen.Idou
                'Keyコントロールイネーブル設定
                G_strFLGMODE = G_intGamen.Idou
                ' In key-entry state the key group is editable and the list group is locked. The
                ' toolbar buttons get the same settings as in the list state, with both dummy
                ' buttons off in each.
                grpKey.Enabled = True           'Key情報イネーブル
                grpItiran.Enabled = False       '一覧部
                tbbAllCommit.Enabled = True     '一括確定ボタン
                tbbAllCansel.Enabled = True     'チェック解除ボタン
                tbbAllSelect.Enabled = True     '全選択ボタン
                tbbRelease.Enabled = True       '確定解除ボタン
                tbbDummy1.Enabled = False       'ダミー１
                tbbDummy2.Enabled = False       'ダミー２
                tbbDisplay.Enabled = True       '一覧印刷ボタン

                'イベントスキップ
                LPsubSetEvent(False)
                'コントロール項目初期化
                LPsubInitForm()
                'イベント復活
                LPsubSetEvent(True)

                'Keyコントロールへフォーカスセット
                cboShukaDT.Focus()

                ' The status combo is set to c_strMikakutei after LPsubSetEvent(True), outside the
                ' block where events are off, and after focus has moved to cboShukaDT.
                cboJoukyo.Text = c_strMikakutei

            Case G_intGamen.Sinki
                '一覧部以外のイネーブル設定

                '変更処理
                G_strFLGMODE = G_intGamen.Sinki
                ' In list state only grpItiran is switched on. grpKey is not touched, so it keeps
                ' the state it last had, such as enabled after a prior switch to mode 0.
                grpItiran.Enabled = True            '一覧部
                tbbAllCommit.Enabled = True         '一括確定ボタン
                tbbAllCansel.Enabled = True         'チェック解除ボタン
                tbbAllSelect.Enabled = True         '全選択ボタン
                tbbRelease.Enabled = True           '確定解除ボタン
                tbbDummy1.Enabled = False           'ダミー１
                tbbDummy2.Enabled = False           'ダミー２
                tbbDisplay.Enabled = True           '一覧印刷ボタン

                ' Events stay off for the whole list load, so handlers do not fire while
                ' LPblnDisplay(True) fills the list. Both the failure path and the success path
                ' turn them back on.
                LPsubSetEvent(False)

                '一覧ロード処理
                If Not LPblnDisplay(True) Then
                    ' If the list fails to load, events are turned back on before the method
                    ' returns here.
                    LPsubSetEvent(True)
                    ' By this point G_strFLGMODE and the enabled settings above already reflect
                    ' the list state, even though 0 reports that the list did not load.
                    Return 0
                End If

                LPsubSetEvent(True)

        End Select

        Return -1
    End Function

#End Region

End Class
