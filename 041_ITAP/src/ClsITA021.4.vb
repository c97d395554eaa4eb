' Configures a Windows Forms screen over the ITTDNH header and ITTDNM detail tables, and fills
' three cascading drop-downs: item (cboShohin), delivery date (cboNouhin) and shop (cboMise). Each
' drop-down's query joins the two tables on eight key columns and keeps rows for the shared chain
' and vendor codes in ITZ99Z that have DNH_RCV_DT set, DNH_SHS_DT empty and DNH_DEL_F zero. Each
' later list also filters on the text already chosen in the earlier combos. OnLoad applies
' configuration to every control, reads the HAT_CTRLMODE option and fills the item list. OnClosing
' asks before discarding changes flagged in blnChange, and OnClosed drops the configuration data
' and logs the end.
Imports ITZP

Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

    '=========================================================
    '　コンフィグデータ
    '=========================================================


#Region "共通変数"

#End Region

#Region "フォーム イベント"
    ''' <summary>
    ''' Overwrites the shared chain code, vendor code and p_ITZ09E chain ID with fixed values. Every
    ''' query in this class filters on the first two, so calling this changes which rows the
    ''' drop-downs can show.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub
    ''' <summary>
    ''' Runs the base OnLoad first, then does the steps in a fixed order: index the detail controls,
    ''' apply configuration, read the option, compute today's date, set the mode, fill the item list
    ''' and log the start. LPsubSetcboShohin runs only after LPsubChangeMode.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        '詳細問い合せコントロールをコレクションに格納
        For Each ctl As System.Windows.Forms.Control In Me.grpDetail.Controls
            ' Keys each control inside grpDetail by its own name. SetDetailProp and
            ' LPsubSetcboReason later find controls by name strings such as "cboReason1", so a
            ' renamed control is no longer found.
            clcDetail.Add(ctl, ctl.Name)
        Next

        ' All configuration work is skipped if GetConfFile returns False, and the controls then
        ' keep their designer settings. The option lookup below still runs either way.
        With ITZ99Z.p_ITZ09E
            'コンフィグ（全体）の取得
            If .GetConfFile("ITAP", c_STRMODCONF, c_STRMODCONF) = True Then

                'フォームプロパティ
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

                '検索，ヘッダー，
                .SetCtlProp(Me.Name, grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, grpAssist, .p_dsModConf.Tables(c_STRMODCONF))

                '商品・納品日・店・行数
                .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblShohin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMise, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblRows, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblBaikinSum, .p_dsModConf.Tables(c_STRMODCONF))

                ' Header value controls go through ITA099.SetHeaderProp instead of SetCtlProp;
                ' both receive the same module configuration table.
                ITA099.SetHeaderProp(Me.Name, Me.cboShohin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboMise, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numRows, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numSuryoSumAF, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numGenkinSumAF, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numBaikinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numBaikinSumAF, .p_dsModConf.Tables(c_STRMODCONF))

                ''モード別のレイアウト設定（Detail）
                Select Case ITZ99Z.p_intChainMod
                    ' Only chain mode 8 gets the smaller 8-point font on lblDenNo. The font is set
                    ' before SetCtlProp is applied to that label; other modes keep the designer
                    ' font.
                    Case 8
                        Me.lblDenNo.Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                End Select

                .SetCtlProp(Me.Name, lblMiseCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMiseNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblDenNo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblDenGyo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblShoCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblSuryoBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblSuryoAF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblGentan, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblBaitan, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblReason, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblFreeB, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblFreeC, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblFreeD, .p_dsModConf.Tables(c_STRMODCONF))
                ' Each detail field is passed by base name together with clcDetail and the bounds
                ' 1 and 6. LPsubSetcboReason addresses cboReason1 through cboReason6 through the
                ' same collection.
                ITA099.SetDetailProp(Me.Name, "txtMiseCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtMiseNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtDenNo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtDenGyo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeA", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeB", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeC", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numSuryoAF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numBaitan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "dtpNouhinbi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ' The reason combos are filled before SetDetailProp is applied to them, so the
                ' configuration call sees combos that already hold their items.
                LPsubSetcboReason()
                ITA099.SetDetailProp(Me.Name, "cboReason", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numGenkin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numBaikin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)

            End If

            ' drSubConf is filled by GetConfInfo. Only its first row's VALUE is read.
            Dim drSubConf() As DataRow
            'サブコンフィグ（発注制御マスタ実行区分）
            If .GetConfInfo("OPTION", "HAT_CTRLMODE", .p_dsSubConf.Tables(0), drSubConf) = True Then
                ' CBool throws if VALUE cannot be read as a Boolean or a number. If GetConfInfo
                ' returns False, blnHAT_CTRL keeps the value it had before.
                blnHAT_CTRL = CBool(drSubConf(0).Item("VALUE"))
            End If

        End With

        'システム日付
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(System.DateTime.Now, "yyyyMMdd"))
        End If

        'フォームモードの設定（構成情報はコンフィグから取得）
        LPsubChangeMode(0, 0)

        LPsubSetcboShohin()

        'フォームの初期化
        Me.Refresh()

        '操作履歴書き込み（起動）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                     ITZ99Z.p_strChainCD, _
                                     ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, _
                                     ITZ99Z.p_strVenderNM, _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


    End Sub

    ''' <summary>
    ''' MyBase.OnClosing runs before the check. The prompt can still set e.Cancel afterwards, and
    ''' that stops the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        '内容に変更がある場合
        If blnChange = True Then

            ' Only Cancel keeps the form open; OK lets it close and drops the pending changes. The
            ' caption is the form text before the first "(", so "Name(X)" is shown as "Name".
            Select Case MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("("c)(0))
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs after the form has closed. The configuration data is dropped first, then the end record
    ''' is written with the same chain and vendor fields as the start record.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        'コンフィグデータの開放
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)

        '操作履歴書き込み（終了）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
    ''' <summary>
    ''' Builds one shared list of reason entries and copies it into all six reason combos. Index 0
    ''' is always a ten-space entry, so a blank choice comes first.
    ''' </summary>
    Private Sub LPsubSetcboReason()
        Dim strData(0)
        Dim lngCount As Integer
        Dim i As Integer
        Dim br() As DataRow

        strData(0) = New Object
        strData(0) = Space(10)

        ' Takes sub-configuration rows with Kubun 'ITTDNM' and Key1 'KPN_RYU', sorted by key2.
        ' With no matching rows the loop below does not run, because the upper bound is -1 below
        ' the lower bound 0, and each combo gets only the blank entry.
        br = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNM' and Key1 = 'KPN_RYU'", "key2 ASC")

        For lngCount = br.GetLowerBound(0) To br.GetUpperBound(0)
            'データセット
            Dim data As String
            ' Each entry is "Key2:Value". For example, Key2 "01" with Value "ABC" becomes
            ' "01:ABC". The part before ":" is the code.
            data = CType(br(lngCount).Item("Key2"), String)
            data += ":"
            data += br(lngCount).Item("Value")

            ' The array grows by one slot for each row, so after n rows it holds n+1 entries with
            ' the blank at index 0.
            ReDim Preserve strData(UBound(strData) + 1)
            strData(UBound(strData)) = New Object
            strData(UBound(strData)) = data

        Next lngCount
        For i = 1 To 6
            ' Each combo is given its own clone of the array rather than the array itself.
            CType(clcDetail("cboReason" & i.ToString), ComboBox).Items.AddRange(strData.Clone)
        Next
    End Sub

    Private Sub LPsubSetcboNouhin()
        Dim strData() As Object
        Dim strBufSQL As String
        Dim strColumn As String
        Dim strFuncInfo As String

        ' An empty item selection clears the date list and returns; the shop list is left as it
        ' is.
        If cboShohin.Text.Trim = String.Empty Then
            cboNouhin.Items.Clear()
            Return
        End If

        ' The BINDTRN setting of cboShohin picks which ITTDNM code column the item text is matched
        ' against. Any value other than the three listed falls back to DNM_JAN_CD. The other two
        ' list builders use the same rule, so they agree on the column.
        strFuncInfo = LPstrGetFuncInfo("cboShohin", "BINDTRN").Trim
        Select Case strFuncInfo
            Case "DNM_JAN_CD"
                strColumn = "DNM_JAN_CD"
            Case "DNM_SHO_CD"
                strColumn = "DNM_SHO_CD"
            Case "DNM_HSH_CD"
                strColumn = "DNM_HSH_CD"
            Case Else
                strColumn = "DNM_JAN_CD"
        End Select

        ' Returns each distinct DNH_TNH_DT reshaped from yyyyMMdd text into yyyy/MM/dd.
        ' LPsubSetcboMise later splits this shape back apart on "/".
        strBufSQL = "SELECT DISTINCT MID([DNH_TNH_DT],1,4) & '/' & MID([DNH_TNH_DT],5,2) & '/' & MID([DNH_TNH_DT],7,2)" & vbNewLine
        strBufSQL += "FROM  ITTDNH LEFT JOIN ITTDNM" & vbNewLine
        strBufSQL += "ON    ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & vbNewLine
        strBufSQL += "WHERE ITTDNH.DNH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_RCV_DT  IS NOT NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SHS_DT  IS NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEL_F   = 0" & vbNewLine
        ' Only the text before the first ":" of the item combo is used as the code, for example
        ' "123:Name" gives "123". It goes through ReSNGL before being placed in quotes.
        strBufSQL += "AND   ITTDNM." & strColumn & " = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboShohin.Text.Split(CType(":", Char))(0)) & "'"
        ' The second argument is 0 here, where the query returns one column, and 1 in the
        ' two-column queries of the other builders.
        ITZ99Z.p_ITZ09G.GetCboString(strData, 0, strBufSQL, True)
        ' When nothing is found the method returns before clearing, so the date combo keeps its
        ' previous items.
        If strData.GetLength(0) = 0 Then Return
        cboNouhin.Items.Clear()
        cboNouhin.Items.AddRange(strData.Clone)

    End Sub
    Private Sub LPsubSetcboMise()
        Dim strData() As Object
        Dim strBufSQL As String
        Dim strColumn As String
        Dim strNouhin() As String
        Dim strFuncInfo As String

        ' An empty delivery date clears the shop list and returns.
        If cboNouhin.Text.Trim = String.Empty Then
            cboMise.Items.Clear()
            Return
        End If

        strFuncInfo = LPstrGetFuncInfo("cboShohin", "BINDTRN").Trim
        Select Case strFuncInfo
            Case "DNM_JAN_CD"
                strColumn = "DNM_JAN_CD"
            Case "DNM_SHO_CD"
                strColumn = "DNM_SHO_CD"
            Case "DNM_HSH_CD"
                strColumn = "DNM_HSH_CD"
            Case Else
                strColumn = "DNM_JAN_CD"
        End Select

        ' Shop code and shop name pairs, narrowed by both the item code and the chosen delivery
        ' date.
        strBufSQL = "SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & vbNewLine
        strBufSQL += "FROM  ITTDNH LEFT JOIN ITTDNM" & vbNewLine
        strBufSQL += "ON    ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & vbNewLine
        strBufSQL += "WHERE ITTDNH.DNH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_RCV_DT  IS NOT NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SHS_DT  IS NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEL_F   = 0" & vbNewLine
        strBufSQL += "AND   ITTDNM." & strColumn & " = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboShohin.Text.Split(CType(":", Char))(0)) & "'"
        ' The yyyy/MM/dd text is split into three parts and joined back into the eight-digit
        ' yyyyMMdd form stored in DNH_TNH_DT.
        strNouhin = cboNouhin.Text.Split(CType("/", Char))
        ' If the joined parts contain any non-digit, the method returns without querying and
        ' cboMise keeps its current items. This check is what allows the value to be appended to
        ' the query unquoted.
        If (strNouhin(0) & strNouhin(1) & strNouhin(2)) Like "*[!0-9]*" Then Return
        strBufSQL += "AND    DNH_TNH_DT = " & strNouhin(0) & strNouhin(1) & strNouhin(2) & vbNewLine
        ITZ99Z.p_ITZ09G.GetCboString(strData, 1, strBufSQL, True)
        ' When no shops are found the old shop items stay in place, as with the date list.
        If strData.GetLength(0) = 0 Then Return
        cboMise.Items.Clear()
        cboMise.Items.AddRange(strData.Clone)

    End Sub

    '
    '*関数名   :プロシージャ「LPsubSetcboShoHin」
    '
    '*機能     :ドロップダウンリストを作成する
    '
    '*戻り値   :なし
    '
    Private Sub LPsubSetcboShohin()
        ' Lists each distinct item code and name across all qualifying rows for the chain and
        ' vendor, without any date or shop filter. It is called from OnLoad after the mode is set.
        Dim strData() As Object
        Dim strBufSQL As String
        Dim strColumn As String
        Dim strFuncInfo As String

        strFuncInfo = LPstrGetFuncInfo("cboShohin", "BINDTRN").Trim
        Select Case strFuncInfo
            Case "DNM_JAN_CD"
                strColumn = "DNM_JAN_CD"
            Case "DNM_SHO_CD"
                strColumn = "DNM_SHO_CD"
            Case "DNM_HSH_CD"
                strColumn = "DNM_HSH_CD"
            Case Else
                strColumn = "DNM_JAN_CD"
        End Select


        strBufSQL = "SELECT DISTINCT ITTDNM." & strColumn & ",ITTDNM.DNM_SHO_NM" & vbNewLine
        strBufSQL += "FROM  ITTDNH LEFT JOIN ITTDNM" & vbNewLine
        strBufSQL += "ON    ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & vbNewLine
        strBufSQL += "WHERE ITTDNH.DNH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_RCV_DT  IS NOT NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_SHS_DT  IS NULL" & vbNewLine
        strBufSQL += "AND   ITTDNH.DNH_DEL_F   = 0" & vbNewLine
        ' Column index 1 is passed, matching the two-column result.
        ITZ99Z.p_ITZ09G.GetCboString(strData, 1, strBufSQL, True)
        ' An empty result returns before Clear, so the item combo keeps whatever it held.
        If strData.GetLength(0) = 0 Then Return

        cboShohin.Items.Clear()

        cboShohin.Items.AddRange(strData.Clone)

        ' Removes whatever entry GetCboString placed at index 0, so the item list starts with the
        ' first returned row.
        cboShohin.Items.RemoveAt(0)

        ' The first item is selected only when the date combo already holds items. Otherwise the
        ' item combo is filled with nothing selected.
        If cboNouhin.Items.Count = 0 Then Return
        cboShohin.SelectedIndex = 0

    End Sub



#End Region


End Class
