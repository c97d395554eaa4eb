' Drives the load and close of a detail inquiry form and fills its drop-down lists. On load it
' indexes every control in the detail group by name, reads an enable flag and the module
' configuration, applies that configuration to the form and its controls, fills the seven numbered
' reason combo boxes from sub-configuration rows, and fills the criteria combo boxes from database
' queries. Closing asks for confirmation while blnChange is True. The closed handler drops the
' module configuration and writes an end entry to the operation history, matching the start entry
' that load writes.
Partial Public Class ClsITA024 : Inherits System.Windows.Forms.Form
    '
    '   モジュール名    : ケース明細照会
    '   ファイル名      : ClsITA024.vb
    '   処理概要        :
    '
    '
    '
    '   フォームロード        :OnLoad
    '
    '   機能                  : フォームロードイベント内にて初期処理を行う
    '   備考                  :
    '


#Region " デバック用 "

    ''' <summary>
    ''' Sets the shared chain and vendor codes that the WHERE clause in LPsubSetCboBox reads, and
    ''' the chain ID used for the configuration lookup in OnLoad.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()

        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"

        ' Uses the same chain value as p_strChainCD, so the configuration lookup and the database
        ' filters refer to the same chain.
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"

    End Sub


#End Region


    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        '
        MyBase.OnLoad(e)
        '
        '-- 明細コントロール参照
        Dim clcControl As Control
        '
        For Each clcControl In Me.grpDetail.Controls
            ' Keys each detail control by its Name, so later lookups such as
            ' clcDetail("cboReason1") find controls by string; this has to run before
            ' LPsubSetcboReason and the SetDetailProp calls, which read the collection.
            Me.clcDetail.Add(clcControl, clcControl.Name)
        Next
        '
        '
        '検品明細ON/OFF
        With ITZ99Z.p_ITZ09E
            ' The flag is only ever set to True here, never reset, so it keeps its earlier value
            ' when the setting is disabled.
            If .GetConfInfoEnable("ITAP", .p_strChainID, "128a", "0010", .p_dsVerConf.Tables(0)) Then
                bln128a_0010 = True
            End If

        End With

        ' Everything in this block, including the combo fills and the start history entry, runs
        ' only when GetConfFile returns True; otherwise the form opens without configured
        ' properties or list items.
        With ITZ99Z.p_ITZ09E
            '
            If .GetConfFile("ITAP", c_STRMODCONF, c_STRMODCONF) Then
                '-- xmlファイルの項目に従ってフォームのプロパティ設定
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
                '-- xmlファイルの項目に従ってコントロールのプロパティ設定
                .SetCtlProp(Me.Name, Me.grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
                ' Applies the configuration to the whole detail group and then to each named
                ' header label one by one.
                .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                '----------------------------------------------------------------------------
                .SetCtlProp(Me.Name, Me.lblJanCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShoCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSyukabiJ, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                '
                ITA099.SetHeaderProp(Me.Name, Me.cboJanCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboShoCDJ, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboSyukabiJ, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                '----------------------------------------------------------------------------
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
                .SetCtlProp(Me.Name, Me.lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNou, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblFreeD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblFreeE, .p_dsModConf.Tables(c_STRMODCONF))

                '-- xmlファイルの項目に従ってオブジェクトのプロセティ設定
                ITA099.SetDetailProp(Me.Name, "btnSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ' Every detail call passes the same bounds, 1 and 7, and the shared clcDetail
                ' collection; the name given is looked up through that collection rather than
                ' through a direct field.
                ITA099.SetDetailProp(Me.Name, "lblJanCD", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtNaibuCD", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtKSeikyoNM", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtNounyuNM", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                '
                ITA099.SetDetailProp(Me.Name, "numTanisuBF", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtMise", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtKaiinjigyo", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                '
                ITA099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtTani", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numGenkinBF", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numGenkinAF", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                '
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numSuryoAF", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                '
                ITA099.SetDetailProp(Me.Name, "txtFreeA", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtNou", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtFreeC", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtFreeD", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ITA099.SetDetailProp(Me.Name, "txtFreeE", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                ' Fills the reason lists before SetDetailProp is applied to cboReason on the next
                ' line.
                LPsubSetcboReason()
                ITA099.SetDetailProp(Me.Name, "cboReason", .p_dsModConf.Tables(c_STRMODCONF), Me.clcDetail, 1, 7)
                '
                '-- 現在日付の取得
                If Format(Date.Now, "yyyy").Length < 4 Then
                    ' Used when the four-digit year format gives fewer than four characters: the
                    ' six-character yyMMdd string is passed to GetSeireki together with the first
                    ' configuration table.
                    strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    ' The normal case is the eight-character yyyyMMdd form of the current date.
                    strNowYMD = Format(Date.Now, "yyyyMMdd")
                End If
                '-- 初期化設定
                Call LPsubChangeMode(0, 0)
                '-- コンボボックス設定
                Call LPsubSetCboBox()
                '
                Me.Refresh()
                '
                '-- 操作履歴用（開始）
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
            End If
            '
        End With

    End Sub
    '
    '   フォームクロージング   :OnClosing
    '
    '   機能                  :クロージング処理
    '   備考                  :
    '
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The base handler runs first; the prompt below can still set e.Cancel to True afterwards.
        MyBase.OnClosing(e)

        '-- 変更があるとき
        If Me.blnChange = True Then
            ' The box title is the form text up to the first "(", so "Detail(ABC)" gives "Detail";
            ' a text with no "(" is used whole.
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                ' Pressing Cancel keeps the form open, and the pending changes stay on screen; OK
                ' lets the close go ahead.
                e.Cancel = True
            End If
        End If

    End Sub
    '
    '   フォームクロズド      :OnClosed
    '
    '   機能                  : 終了処理
    '   備考                  :
    '
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' The end history entry is written even if the start entry was skipped because the
        ' configuration failed to load.
        MyBase.OnClosed(e)
        '-- ファイルのドロップ
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)
        '-- 操作履歴用（終了）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
    '
    '   コンボボックス       　:LPsubSetCboReason
    '
    '   機能                  : 理由とる V2.1
    '   備考                  :
    '
    Private Sub LPsubSetcboReason()
        ' Slot 0 holds ten spaces, so each reason list begins with a blank choice before the
        ' configured reasons.
        Dim strCboString(0) As Object
        strCboString(0) = New Object
        strCboString(0) = Space(10)
        ' Picks the rows of kind ITTDSM with Key1 KPN_RYU, sorted by Key2 ascending, so the list
        ' order follows Key2.
        Dim rowVER() As System.Data.DataRow = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDSM' and Key1 = 'KPN_RYU'", "key2 ASC")
        Dim reason As String
        Dim i As Integer
        ' When no rows match, the upper bound is -1 and the loop is skipped, which leaves only the
        ' blank entry.
        For i = rowVER.GetLowerBound(0) To rowVER.GetUpperBound(0)
            'Key2が頭
            reason = rowVER(i)("Key2")
            reason &= ":"
            reason &= rowVER(i)("Value")
            ' Grows the array by one each pass, so with two matching rows it ends up with three
            ' items: the blank entry and two "Key2:Value" strings such as "01:text".
            ReDim Preserve strCboString(strCboString.Length)
            strCboString(UBound(strCboString)) = New Object
            strCboString(UBound(strCboString)) = reason
        Next
        ' Goes through cboReason1 to cboReason7; each name must exist in clcDetail, or the CType
        ' lookup fails.
        Dim n As Integer = 1

        Do Until n > 7
            ' Each combo gets its own Clone of the array, so the seven lists don't share one array
            ' object.
            CType(Me.clcDetail("cboReason" & n.ToString), System.Windows.Forms.ComboBox).Items.AddRange(strCboString.Clone())
            n = n + 1
            If n > 7 Then
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Fills the seven criteria combo boxes from distinct values in the joined header and detail
    ''' tables; a combo is cleared and refilled only when its query returns rows, otherwise it keeps
    ''' its current items.
    ''' </summary>
    Private Sub LPsubSetCboBox()

        Dim strFROM As String, strSELECT As String, strWHERE As String
        Dim strCboString() As Object
        Dim cr As String = ControlChars.CrLf    '改行コード

        ' コンボボックスの設定
        strFROM = cr & "FROM  ITTDSH LEFT JOIN ITTDSM"
        ' Joins header to detail rows on eight key columns, from slip number through chain code;
        ' header rows without a match are still included by the LEFT JOIN.
        strFROM = strFROM & cr & "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD"
        strFROM = strFROM & cr & "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD"
        ' Doubles any single quote in the chain and vendor codes so that they stay inside their
        ' SQL string literals.
        strWHERE = cr & "WHERE ITTDSH.DSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_RCV_DT  IS NOT NULL"
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_SHS_DT  IS NULL"
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_DEL_F   = 0"
        ' The base filter keeps rows for this chain and vendor that have a receive date, no
        ' DSH_SHS_DT value, a zero delete flag and DSM_HYM_KBN '0'.
        strWHERE = strWHERE & cr & "AND    ITTDSM.DSM_HYM_KBN = '0'"
        '
        ' JANコード
        strSELECT = "SELECT DISTINCT ITTDSM.DSM_JAN_CD "
        ' strWHERE is appended to and never reset, so each later query carries every earlier
        ' condition; the product-code query, for example, also requires a non-empty JAN code.
        strWHERE = strWHERE & cr & "AND   ITTDSM.DSM_JAN_CD IS NOT NULL"
        strWHERE = strWHERE & cr & " AND  ITTDSM.DSM_JAN_CD <> '' "
        ' The second argument is 0 when one column is selected and 1 when two are; strCboString is
        ' read right after the call, so the method must fill it.
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 0, strSELECT & strFROM & strWHERE, True)
        ' With no rows, the earlier items of the combo are left untouched instead of being
        ' cleared.
        If strCboString.GetLength(0) > 0 Then
            cboJanCDJ.Items.Clear()
            cboJanCDJ.Items.AddRange(strCboString.Clone)
        End If

        ' 商品コード用
        strSELECT = "SELECT DISTINCT ITTDSM.DSM_SHO_CD "
        ' Adds the product-code conditions on top of the JAN-code ones, so only rows with both
        ' codes present can appear.
        strWHERE = strWHERE & cr & "AND   ITTDSM.DSM_SHO_CD IS NOT NULL"
        strWHERE = strWHERE & cr & "AND   ITTDSM.DSM_SHO_CD <> '' "
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 0, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboShoCDJ.Items.Clear()
            cboShoCDJ.Items.AddRange(strCboString.Clone)
        End If

        ' 加盟店事業コード用
        strSELECT = "SELECT DISTINCT ITTDSH.DSH_SEI_CD "
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_SEI_CD IS NOT NULL"
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_SEI_CD <> '' "
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 0, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboKJigyou.Items.Clear()
            cboKJigyou.Items.AddRange(strCboString.Clone)
        End If

        ' 納品日コード用
        strSELECT = "SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT,'00000000')"
        ' Zero dates are dropped; the SELECT pads each delivery date to eight digits, so a stored
        ' 1234567 is listed as 01234567.
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_NOU_DT <> 0 "
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 0, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(strCboString.Clone)
        End If

        ' 伝票納品先コードコード
        strSELECT = "SELECT DISTINCT ITTDSH.DSH_HSI_CD,ITTDSH.DSH_SEI_NM "
        ' Selects the code together with its name column, which is why GetCboString gets 1 instead
        ' of 0 here.
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_HSI_CD IS NOT NULL  "
        ' This query still carries the zero-date filter added for the delivery-date list.
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 1, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboKSeikyo.Items.Clear()
            cboKSeikyo.Items.AddRange(strCboString.Clone)
        End If

        ' 納品者コードコード
        strSELECT = "SELECT DISTINCT ITTDSH.DSH_NOS_CD,DSH_NOS_NM "
        ' Adds a non-null check on DSH_NOS_CD to all the filters from the earlier lists before
        ' selecting the code and its name.
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_NOS_CD IS NOT NULL  "
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 1, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboNounyu.Items.Clear()
            cboNounyu.Items.AddRange(strCboString.Clone)
        End If

        ' 出荷日Jコード用
        strSELECT = "SELECT DISTINCT FORMAT(ITTDSH.DSH_SHU_DT,'00000000') "
        ' By this point the filter holds every condition added above, so a ship date is listed
        ' only for rows that also pass the JAN, product, code and delivery-date checks.
        strWHERE = strWHERE & cr & "AND   ITTDSH.DSH_SHU_DT <> 0"
        ITZ99Z.p_ITZ09G.GetCboString(strCboString, 0, strSELECT & strFROM & strWHERE, True)
        If strCboString.GetLength(0) > 0 Then
            cboSyukabiJ.Items.Clear()
            cboSyukabiJ.Items.AddRange(strCboString.Clone)
        End If

    End Sub
    '
End Class
