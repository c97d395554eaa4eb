' Fills a slip entry form from cached slip rows, moves values between controls and configured data
' columns, loads the slip and product combo lists, and issues new slip numbers. LPsubDisplay
' copies the first row of drcDNHTemp into the header controls. It also copies a window of at most
' c_INTMAXDETAIL rows of drcDNMTemp, starting at intStartRow, into detail controls that clcDetail
' finds by name plus screen row number. Which column feeds or receives a control comes from the
' function configuration table, looked up by form name, control name and an option such as BINDTRN
' or BINDMST. The binding helpers and LPstrGetFuncInfo all share that lookup. LPstrGetAutoNumber
' reads the numbering master, steps past the last number within its min–max range, and probes
' ITTDNH through LPblnIsExistDenNo until it finds a free number, returning an empty string on
' failure.
Imports System.Text
Imports Microsoft.VisualBasic.Strings
Imports System.Data.OleDb
Imports ITZP.ClsITZ09D

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region "表示"
    '---------------------------------------------------------------------
    '機能：表示処理をする
    '引数：Byval intKinoutMode As Integer 機能モード[0:新規][1:修正][2:削除]
    '   ：Byval blnInit As Boolean        TRUE:初期表示  FALSE:再表示
    '返値：なし
    '---------------------------------------------------------------------
    Private Sub LPsubDisplay(ByVal intKinoutMode As Integer, ByVal blnInit As Boolean)
        Dim i As Integer
        Dim drwCurrent As DataRow      'DataRowオブジェクト
        Dim strWANCD As String
        ' Number of detail screen rows to fill: the detail row count, capped at c_INTMAXDETAIL.
        Dim intstartCount As Integer

        ' Header values, combo lists and the summary are loaded only on initial display; a
        ' redisplay such as a scroll only repaints the detail window.
        If blnInit = True Then


            'VScrollbarの値設定
            ctlVScrollBar.Maximum = drcDNMTemp.Count
            ' The scroll value and intStartRow both restart at 1, so the first screen row shows
            ' the first detail row; intStartRow is 1-based, as the index arithmetic in the detail
            ' loop expects.
            ctlVScrollBar.Value = 1
            intStartRow = 1

            '伝票データの抽出
            drwCurrent = drcDNHTemp.Item(0)

            'ヘッダーエリアのデータをセット
            cboMise.SelectedIndex = cboMise.FindString(drwCurrent("DNH_MSE_CD"))
            ' FindString returns the first item that starts with the stored code, or -1 when none
            ' does, and setting SelectedIndex to -1 clears the selection rather than failing.
            cboDenKbn.SelectedIndex = cboDenKbn.FindString(drwCurrent("DNH_DEN_KBN"))
            cboBin.SelectedIndex = cboBin.FindString(drwCurrent("DNH_BIN"))
            cboBunCD.SelectedIndex = cboBunCD.FindString(drwCurrent("DNH_BUN_CD"))
            dtpHattyubi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drwCurrent("DNH_HAT_DT"))
            dtpNouhinbi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drwCurrent("DNH_NOU_DT"))
            cboGroup.SelectedIndex = cboGroup.FindString(drwCurrent("DNH_GRP_CD"))
            cboBusiten.SelectedIndex = cboBusiten.FindString(drwCurrent("DNH_BST_CD"))
            ' Each free text box receives whatever column the configuration binds to it under
            ' BINDTRN; the result is empty when there is no binding, the column is missing or the
            ' value is null.
            txtFree1.Text = LPstrGetBindTrnValue("txtFree1", drwCurrent)
            txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drwCurrent)
            txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drwCurrent)
            txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drwCurrent)

            ' The cboFree header combos show different columns depending on p_intChainMod; chain
            ' modes not listed here leave those combos as they were.
            Select Case ITZ99Z.p_intChainMod
                Case 1
                    cboFree6.SelectedIndex = cboFree6.FindString(drwCurrent("DNH_DAT_KBN"))
                    cboFree1.SelectedIndex = cboFree1.FindString(drwCurrent("DNH_FIL_NUM1"))
                    cboFree3.SelectedIndex = cboFree3.FindString(drwCurrent("DNH_URI_KBN"))
                    cboFree5.SelectedIndex = cboFree5.FindString(drwCurrent("DNH_TRI_CD"))
                Case 3
                    cboFree5.SelectedIndex = cboFree5.FindString(drwCurrent("DNH_FIL_CHR1"))
                    cboFree1.SelectedIndex = cboFree1.FindString(drwCurrent("DNH_FIL_CHR4"))
                    cboFree3.SelectedIndex = cboFree3.FindString(drwCurrent("DNH_TRI_CD"))
                    ' strTA_KBN copies DNH_FIL_CHR4 only when it is "1" or "3"; any other value
                    ' leaves strTA_KBN at its previous value.
                    If drwCurrent("DNH_FIL_CHR4") = "1" Then
                        strTA_KBN = "1"
                    ElseIf drwCurrent("DNH_FIL_CHR4") = "3" Then
                        strTA_KBN = "3"
                    End If
                    ' cboFree6 is set only when checkCenterCorrespond returns True; a null or
                    ' blank DNH_URI_KBN selects the first item, index 0.
                    If checkCenterCorrespond() Then            'センタ対応チェック
                        If drwCurrent("DNH_URI_KBN") IsNot DBNull.Value Then
                            If drwCurrent("DNH_URI_KBN").ToString.Trim <> String.Empty Then
                                cboFree6.SelectedIndex = cboFree6.FindString(drwCurrent("DNH_URI_KBN"))
                            Else
                                cboFree6.SelectedIndex = 0
                            End If
                        Else
                            cboFree6.SelectedIndex = 0
                        End If
                    End If
                Case 7
                    ' cboFree6 is set by position, not by text: index 2 only when DNH_DAT_KBN is
                    ' "X", and index 1 for null or any other value.
                    If IsDBNull(drwCurrent("DNH_DAT_KBN")) Then
                        cboFree6.SelectedIndex = 1
                    Else
                        If drwCurrent("DNH_DAT_KBN") = "X" Then
                            cboFree6.SelectedIndex = 2
                        Else
                            cboFree6.SelectedIndex = 1
                        End If
                    End If

                    cboFree5.SelectedIndex = cboFree5.FindString(drwCurrent("DNH_TRI_CD"))
                    cboFree1.SelectedIndex = cboFree1.FindString(drwCurrent("DNH_FIL_CHR1"))
                Case 9
                    cboFree1.SelectedIndex = cboFree1.FindString(drwCurrent("DNH_FIL_CHR1"))
                    ' Overwrites the configured value that txtFree4 received before the Select
                    ' with the kana name held in strDNH_TRI_KANA.
                    txtFree4.Text = strDNH_TRI_KANA  'txtFree4は社名カナ

            End Select


            ' The product combos are reloaded before the detail loop, because the loop selects
            ' products with FindString on their items; when intBunruiCheck is 2, the list is
            ' filtered by the slip's DNH_BUN_CD.
            If intBunruiCheck = 2 Then
                LPblnSetcboShoCD(drwCurrent("DNH_BUN_CD"))
            Else
                LPblnSetcboShoCD()
            End If
        End If

        ' Caps the rows drawn at the number of detail controls. Fewer detail rows than controls
        ' leaves the remaining screen rows untouched.
        If drcDNMTemp.Count > c_INTMAXDETAIL Then
            intstartCount = c_INTMAXDETAIL
        Else
            intstartCount = drcDNMTemp.Count
        End If

        ' Screen row i shows detail item (i - 1) + (intStartRow - 1). For example, with
        ' intStartRow 3, screen row 1 shows item 2. The caller must keep intStartRow - 1 +
        ' intstartCount within drcDNMTemp.Count.
        For i = 1 To intstartCount       '初期：明細の行数

            drwCurrent = drcDNMTemp.Item((i - 1) + (intStartRow - 1))
            Select Case ITZ99Z.p_intChainMod
                Case 1
                    '明細エリアのデータをセット
                    strWANCD = LPstrGetBindTrnValue("cboShoCD", drwCurrent)
                    ' The product code comes from the column that the configuration binds to
                    ' cboShoCD, and falls back to DNM_JAN_CD when that lookup yields an empty
                    ' string. Both Select branches do the same.
                    If strWANCD = String.Empty Then
                        DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndex = _
                            DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).FindString(drwCurrent("DNM_JAN_CD"))
                    Else
                        DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndex = _
                        DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).FindString(strWANCD)
                    End If
                Case Else
                    '明細エリアのデータをセット
                    strWANCD = LPstrGetBindTrnValue("cboShoCD", drwCurrent)
                    If strWANCD = String.Empty Then
                        DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndex = _
                           DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).FindString(drwCurrent("DNM_JAN_CD"))
                    Else
                        DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndex = _
                      DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).FindString(strWANCD)
                    End If
            End Select
            ' Detail controls are looked up by prefix plus screen row, for example "txtFreeA3" for
            ' the third row; the configured free columns fill the A to E text boxes.
            CType(clcDetail("txtFreeA" & i.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drwCurrent)
            CType(clcDetail("txtFreeB" & i.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drwCurrent)
            CType(clcDetail("txtFreeC" & i.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drwCurrent)
            CType(clcDetail("txtFreeD" & i.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drwCurrent)
            CType(clcDetail("txtFreeE" & i.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeE", drwCurrent)
            ' These columns are read by fixed name rather than through the configuration.
            CType(clcDetail("numIrisu" & i.ToString), ITYP.ClsITY012).ValueText = drwCurrent("DNM_IRISU")
            CType(clcDetail("txtTani" & i.ToString), ITYP.ClsITY011).Text = drwCurrent("DNM_TANI")
            CType(clcDetail("txtLine" & i.ToString), ITYP.ClsITY011).Text = drwCurrent("DNM_GYO_NO")

            Select Case ITZ99Z.p_intChainMod
                Case 2
                    CType(clcDetail("numTanisu" & i.ToString), ITYP.ClsITY012).ValueText = drwCurrent("DNM_HTN_SU")
                Case Else
                    CType(clcDetail("numTanisu" & i.ToString), ITYP.ClsITY012).ValueText = drwCurrent("DNM_HTN_SU")
            End Select


            ' In chain mode 9, cboFreeD is matched by text against DNM_FIL_NUM1, while cboFreeE
            ' uses DNM_FIL_CHR1 directly as an index, so "2" selects the third item.
            If ITZ99Z.p_intChainMod = 9 Then

                DirectCast(clcDetail("cboFreeD" & i.ToString), ComboBox).SelectedIndex = _
                   DirectCast(clcDetail("cboFreeD" & i.ToString), ComboBox).FindString(drwCurrent("DNM_FIL_NUM1"))

                ' A blank DNM_FIL_CHR1 is written back as "0" into the cached detail row itself,
                ' not only onto the screen, so the index assignment below gets a number.
                If Trim(drwCurrent("DNM_FIL_CHR1")) = "" Then
                    drwCurrent("DNM_FIL_CHR1") = "0"
                End If
                DirectCast(clcDetail("cboFreeE" & i.ToString), ComboBox).SelectedIndex = drwCurrent("DNM_FIL_CHR1")
            End If


            CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).ValueText = drwCurrent("DNM_SU")
            ' Val turns the configured string into a number, and an empty binding gives 0; for
            ' example, Val("12.5") is 12.5.
            CType(clcDetail("numFreeF" & i.ToString), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drwCurrent))
            CType(clcDetail("numFreeG" & i.ToString), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drwCurrent))
            ' Prices and amounts also pass through Val before going to the numeric controls, so
            ' the controls always receive numbers.
            CType(clcDetail("numGentan" & i.ToString), ITYP.ClsITY012).ValueText = Val(drwCurrent("DNM_GEN_TAN"))
            CType(clcDetail("numBaitan" & i.ToString), ITYP.ClsITY012).ValueText = Val(drwCurrent("DNM_BAI_TAN"))
            CType(clcDetail("numGenkin" & i.ToString), ITYP.ClsITY012).ValueText = Val(drwCurrent("DNM_GEN_GAK"))
            CType(clcDetail("numBaikin" & i.ToString), ITYP.ClsITY012).ValueText = Val(drwCurrent("DNM_BAI_GAK"))

        Next

        ' LPsubSum runs only on initial display, after the detail window has been filled.
        If blnInit = True Then
            'サマリーエリアのデータをセット
            LPsubSum()
            ' drwCurrent is reset to the header row, because the loop left it pointing at the last
            ' detail row drawn.
            drwCurrent = drcDNHTemp.Item(0)
            ' A non-null DNH_SHK_DT means the slip is already confirmed as shipped: the picture
            ' box is shown and the user is told so; otherwise the picture box is hidden.
            If IsDBNull(drwCurrent("DNH_SHK_DT")) = False Then
                ctlPictureBox.Visible = True
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "該当の伝票は出荷確定済です", MyBase.Text)
            Else
                ctlPictureBox.Visible = False
            End If
        End If

        '機能モードの表示を切り替える
        Select Case intKinouMode
            ' The label shows new, modify or delete for mode 0, 1 or 2; any other mode keeps the
            ' previous text but still makes the label visible.
            Case 0
                lblMode.Text = "新規"
            Case 1
                lblMode.Text = "修正"
            Case 2
                lblMode.Text = "削除"
        End Select
        lblMode.Visible = True

    End Sub
#End Region

#Region "コンフィグ設定値取得"
    '---------------------------------------------------------------------
    '機能：指定されたコントロールに設定されている設定を取得する
    '引数：Byval strName As String    コントロール名
    '　　：drCurrent As DataRow    レコードがあるバッファ
    '返値：文字列
    '---------------------------------------------------------------------
    Private Function LPstrGetBindTrnValue(ByVal strName As String, _
                                          ByRef drCurrent As DataRow) As String
        Dim drwConfig() As DataRow              'ファンクションコンフィグデータテーブル行
        Dim dtbConfig As DataTable              'ファンクションコンフィグデータテーブル行
        Dim strBindName As String               'バインドするフィールド名
        Dim col As DataColumn

        '取込設定の値を取得
        dtbConfig = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF)
        ' GetConfInfo fills drwConfig with the configuration rows for this form, this control and
        ' the BINDTRN option, and those rows are read below.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, _
                                         "BINDTRN", dtbConfig, drwConfig)

        ' With no BINDTRN setting for the control, the result is an empty string, the same as for
        ' a null value.
        If drwConfig.GetLength(0) = 0 Then
            LPstrGetBindTrnValue = String.Empty
            Exit Function
        Else
            ' Only the first matching configuration row counts; its VALUE is the name of the
            ' column to read.
            strBindName = drwConfig(0).Item("VALUE")

            ' The columns are scanned by name, so a bound column that this row's table lacks
            ' yields an empty string rather than an exception.
            For Each col In drCurrent.Table.Columns
                If col.ColumnName = strBindName Then
                    If IsDBNull(drCurrent.Item(strBindName)) = True Then
                        Return String.Empty
                    Else
                        ' A non-null value is returned through an implicit conversion to String.
                        Return drCurrent.Item(strBindName)
                    End If
                End If
            Next
            Return String.Empty
        End If
    End Function

    '---------------------------------------------------------------------
    '機能：指定されたコントロールに設定されている設定を取得する
    '引数：Byval strName As String    コントロール名
    '　　：oleRdr As OleDbDataReader    レコードがあるバッファ
    '返値：文字列
    '---------------------------------------------------------------------
    Private Function LPstrGetBindMstValue(ByVal strName As String, _
                                          ByRef oleRdr As OleDb.OleDbDataReader) As String
        Dim drwConfig() As DataRow              'ファンクションコンフィグデータテーブル行
        Dim dtbConfig As DataTable              'ファンクションコンフィグデータテーブル行
        Dim i As Integer                        'インデックス
        Dim strBindName As String               'バインドするフィールド名

        '取込設定の値を取得
        dtbConfig = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, _
                                         "BINDMST", dtbConfig, drwConfig)

        ' vbNullChar, rather than an empty string, marks "no binding", so callers can tell a
        ' missing setting apart from a bound column that holds an empty string.
        If drwConfig.GetLength(0) = 0 Then
            LPstrGetBindMstValue = vbNullChar
            Exit Function
        Else
            strBindName = drwConfig(0).Item("VALUE")

            For i = 0 To oleRdr.FieldCount - 1
                If oleRdr.GetName(i) = strBindName Then
                    ' The value is read by column name through ITZ99Z.p_ITZ09D.GetString, using
                    ' the reader's current record; the caller must already have called Read.
                    Return ITZ99Z.p_ITZ09D.GetString(oleRdr, strBindName)
                End If
            Next

            Return vbNullChar
        End If

    End Function

    '---------------------------------------------------------------------
    '機能：コントロールに取込設定されているフィールドの値をセットする
    '引数：Byref ctlPara As ClsITY011 セットするコントロール
    '　　：Byval strName As String      コントロール名
    '　　：Byref oleRdr As OleDbDataReader    レコードがあるバッファ
    '返値：なし
    '---------------------------------------------------------------------
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY011, _
                                     ByVal strName As String, _
                                     ByRef oleRdr As OleDb.OleDbDataReader)
        Dim Ret As String

        Ret = LPstrGetBindMstValue(strName, oleRdr)
        ' The control keeps its current text when no BINDMST binding exists or the reader lacks
        ' the column.
        If Ret <> vbNullChar Then ctlPara.Text = Ret

    End Sub

    '---------------------------------------------------------------------
    '機能：コントロールに取込設定されているフィールドの値をセットする
    '引数：Byref ctlPara As ClsITY012 セットするコントロール
    '　　：Byval strName As String      コントロール名
    '　　：Byref oleRdr As OleDbDataReader    レコードがあるバッファ
    '返値：なし
    '---------------------------------------------------------------------
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY012, _
                                     ByVal strName As String, _
                                     ByRef oleRdr As OleDb.OleDbDataReader)
        Dim Ret As String

        Ret = LPstrGetBindMstValue(strName, oleRdr)
        ' The numeric control receives Val of the string; for example, "" gives 0 and "12.5" gives
        ' 12.5.
        If Ret <> vbNullChar Then ctlPara.ValueText = Val(Ret)

    End Sub

    '---------------------------------------------------------------------
    '機能：取込設定されているコントロールIDにフィールドの値をセットする
    '引数：Byval strName As String      コントロール名
    '　　：Byref ctlTarget As Control   セット対象コントロール
    '　　：Byref drCurrent As DataRow    レコードがあるバッファ
    '　　：Optional ByRef IsChange As Boolean) データが変化したかを返す
    '返値：なし
    'IsChangeをOptionalにするとは、あるtxtControlについて、
    'データ設定があればChangeをTrueにしない場合に使用する。
    '---------------------------------------------------------------------
    Private Sub LPsubSetBindTrnValue(ByVal strName As String, _
                                     ByRef ctlTarget As Control, _
                                     ByRef drCurrent As DataRow, _
                                     Optional ByRef IsChange As Boolean = False)
        Dim dtbConfig As DataTable   'ファンクションコンフィグデータテーブル行
        Dim drwConfig() As DataRow   'ファンクションコンフィグデータテーブル行
        Dim strBindName As String    'バインドするフィールド名
        Dim col As DataColumn

        '取込設定の値を取得
        dtbConfig = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, _
                                         "BINDTRN", dtbConfig, drwConfig)

        ' This runs in the opposite direction to LPstrGetBindTrnValue: it writes the control's
        ' current value into the bound column of drCurrent. With no setting or no matching column,
        ' nothing happens.
        If drwConfig.GetLength(0) <> 0 Then
            strBindName = drwConfig(0).Item("VALUE")

            For Each col In drCurrent.Table.Columns
                If col.ColumnName = strBindName Then

                    ' The checks compare exact runtime types, using a new instance only to obtain
                    ' each type. A control derived from these types matches no case, and a
                    ' ComboBox match writes nothing.
                    Select Case True
                        Case ctlTarget.GetType Is (New ITYP.ClsITY011()).GetType
                            ' IsChange is only ever set to True, never reset, so the caller's flag
                            ' builds up over several calls. A null compares as "" for text and 0
                            ' for numbers, so null against an empty box is not a change.
                            If IIf(IsDBNull(drCurrent.Item(strBindName)), "", drCurrent.Item(strBindName)) <> DirectCast(ctlTarget, ITYP.ClsITY011).Text Then IsChange = True
                            ' The column is written even when the value is unchanged.
                            drCurrent.Item(strBindName) = DirectCast(ctlTarget, ITYP.ClsITY011).Text
                        Case ctlTarget.GetType Is (New ITYP.ClsITY012()).GetType
                            If IIf(IsDBNull(drCurrent.Item(strBindName)), 0, drCurrent.Item(strBindName)) <> DirectCast(ctlTarget, ITYP.ClsITY012).ValueText Then IsChange = True
                            drCurrent.Item(strBindName) = DirectCast(ctlTarget, ITYP.ClsITY012).ValueText
                        Case ctlTarget.GetType Is (New System.Windows.Forms.ComboBox()).GetType
                    End Select
                End If
            Next
        End If

    End Sub

    '---------------------------------------------------------------------
    '機能：指定されたコントロールに設定されている設定を取得する
    '引数：Byval strName As String       コントロール名
    '　　：Byval strOptionName As String　オプション分類
    '返値：コード
    '---------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, _
                                      ByVal strOptionName As String) As String
        Dim drwConfig() As DataRow   'ファンクションコンフィグデータテーブル行
        Dim dtbConfig As DataTable   'ファンクションコンフィグデータテーブル行

        '取込設定の値を取得
        dtbConfig = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", _
                                    Me.Name, strName, strOptionName, _
                                    dtbConfig, drwConfig)

        ' Returns the VALUE of the first configuration row for the given control and option, or an
        ' empty string when there is none; LPblnSetcboShoCD uses it to read the BINDMST column of
        ' cboShoCD.
        If drwConfig.GetLength(0) = 0 Then
            LPstrGetFuncInfo = String.Empty
            Exit Function
        Else
            LPstrGetFuncInfo = drwConfig(0).Item("VALUE")
        End If

    End Function
#End Region

#Region "コンボボックス設定"
    '---------------------------------------------------------------------
    '機能：伝票コンボボックスを設定する
    '引数：なし
    '返値：なし
    '---------------------------------------------------------------------
    Private Sub LPblnSetcboDen()
        Dim strSQL As String
        Dim arrList() As Object

        '実行SQL文の設定
        strSQL = "SELECT DISTINCT DNH_DEN_NO" & vbCrLf
        strSQL = strSQL & "FROM  ITTDNH" & vbCrLf
        ' The list holds distinct slip numbers for the current chain and vendor where DNH_TEL_DT
        ' is set, DNH_SHS_DT is still null and DNH_DEL_F is 0.
        strSQL = strSQL & "WHERE DNH_TEL_DT IS NOT NULL" & vbCrLf
        strSQL = strSQL & "AND   DNH_SHS_DT IS NULL" & vbCrLf
        ' Doubling single quotes keeps a quote inside a code from ending the SQL literal.
        strSQL = strSQL & "AND   DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_DEL_F = 0" & vbCrLf

        'SQL実行
        ITZ99Z.p_ITZ09G.GetCboString(arrList, 0, strSQL, True)
        ' The old items are replaced only when the query returned rows; an empty result leaves the
        ' previous list in place.
        If arrList.GetLength(0) <> 0 Then
            cboDen.Items.Clear()
            cboDen.Items.AddRange(arrList.Clone)
        End If

    End Sub

    '---------------------------------------------------------------------
    '機能：商品コンボボックス設定
    'チェーンによって異なります。
    '引数：分類なし
    '返値：なし
    '---------------------------------------------------------------------
    Private Sub LPblnSetcboShoCD(Optional ByVal strBunrui As String = "")
        Dim arrList() As Object
        Dim i As Integer

        ' The product list is keyed by the column bound to cboShoCD under BINDMST. A blank or
        ' unrecognised value falls back to the JAN code list, and chain mode 1 uses the V2 JAN
        ' query.
        Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
            Case "SHO_JAN_CD"
                If ITZ99Z.p_intChainMod = 1 Then
                    ITZ99Z.p_ITZ09G.GetCboStringJANCD_V2(arrList, 1, strBunrui)
                Else
                    ITZ99Z.p_ITZ09G.GetCboStringJANCD(arrList, 1, strBunrui)
                End If
            Case "SHO_SHO_CD"
                ITZ99Z.p_ITZ09G.GetCboStringSHOCD(arrList, 1, strBunrui)
            Case "SHO_HSH_CD"
                ITZ99Z.p_ITZ09G.GetCboStringHSHCD(arrList, 1, strBunrui)
            Case Else
                ITZ99Z.p_ITZ09G.GetCboStringJANCD(arrList, 1, strBunrui)
        End Select

        ' Every product combo receives the same list, each through its own shallow copy of the
        ' array, so the combos do not share one array.
        For i = 1 To c_INTMAXDETAIL
            DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).Items.Clear()
            DirectCast(clcDetail("cboShoCD" & i.ToString), ComboBox).Items.AddRange(arrList.Clone)
        Next
    End Sub

#End Region

#Region "自動採番処理"
    '---------------------------------------------------------------------
    '機能：自動採番を行い、伝票番号を取得する
    '返値：伝票番号
    '---------------------------------------------------------------------
    Private Function LPstrGetAutoNumber() As String
        Dim strSQL As String
        Dim lngMinNum As Long
        Dim lngMaxNum As Long
        Dim lngLastNum As Long
        Dim lngNewNum As Long
        Dim strFormat As String
        Dim strNewDenNo As String
        Dim i As Long

        '-採番マスタから取得
        strSQL = "SELECT *" & vbCrLf
        strSQL = strSQL & "FROM ITMSAI" & vbCrLf
        strSQL = strSQL & "WHERE SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        ' Reads the numbering master row for the current chain and vendor; if there is none, the
        ' user is told and an empty string is returned, which is this function's failure result
        ' throughout.
        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)

            If .p_oleRdr.Read <> True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため自動採番ができません", MyBase.Text)
                .p_oleRdr.Close()
                Return String.Empty
            End If

            ' The values are read with GetDouble and stored in Long variables, so they are
            ' converted to whole numbers.
            lngLastNum = .GetDouble(.p_oleRdr, "SAI_DEN_NO")
            lngMinNum = .GetDouble(.p_oleRdr, "SAI_DEN_MIN")
            lngMaxNum = .GetDouble(.p_oleRdr, "SAI_DEN_MAX")
            strFormat = .GetString(.p_oleRdr, "SAI_DEN_FMT")
            .p_oleRdr.Close()

        End With

        ' Chain mode 3 accepts only the seven-zero format, because its numbers are later cut to
        ' six digits plus a check digit.
        If ITZ99Z.p_intChainMod = 3 AndAlso strFormat <> "0000000" Then
            'このチェーンは採番マスタの伝票フォーマットは"0000000"(7個0)で登録する必要が
            '　あります。間違いた場合にメッセージ
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "選択したチェーンでは採番マスタのフォーマットは「0000000」（0が7個）で登録する必要があります。" & vbCrLf & "採番マスタの登録内容を変更してください。", MyBase.Text)
            Return String.Empty
        End If

        '最終伝票＋1で新しい伝票番号を採番する。
        lngNewNum = lngLastNum + 1
        ' The counter wraps into the range. For example, with min 1, max 9999 and last 9999, the
        ' new number 10000 exceeds max, so it becomes 1. With last 0 and min 100, the new number 1
        ' is raised to 100.
        If lngNewNum > lngMaxNum Then lngNewNum = lngMinNum
        If lngNewNum < lngMinNum Then lngNewNum = lngMinNum

        ' strFormat acts as a numeric pattern; for example, 42 with "0000000" gives "0000042".
        strNewDenNo = Format$(lngNewNum, strFormat)

        ' In chain mode 3, the formatted number is turned back into an integer and padded to six
        ' digits, and only its last six digits are kept. LPstrGetCheckDigit_samit then appends a
        ' check digit. For example, "1234567" becomes "234567" plus the digit. Any conversion
        ' error shows the exception text and a format message, then returns an empty string.
        If ITZ99Z.p_intChainMod = 3 Then
            bln_CheckDigit = True   '検査数字の自動生成ができたかを識別
            Try
                'ITAP200K.vbと同じく、6桁に変化して、頭1桁削除
                strNewDenNo = Format$(CInt(strNewDenNo), "000000")
                strNewDenNo = strNewDenNo.Substring(strNewDenNo.Length - 6)
                strNewDenNo = strNewDenNo & LPstrGetCheckDigit_samit(strNewDenNo)
            Catch ex As Exception
                MsgBox(ex.Message)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "自動採番マスタのフォーマットが正しくありません", MyBase.Text)
                Return String.Empty
            End Try
        End If

        'まずは同じものが存在しないか調べる
        If LPblnIsExistDenNo(strNewDenNo) = False Then Return strNewDenNo

        ' Only when the first candidate is taken does the user choose whether to search on. Cancel
        ' returns an empty string, and the dialog title is the form text up to the first "(".
        If MsgBox("自動採番した番号は既に使用されています。採番できる番号を検索します。", _
                  MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, _
                  MyBase.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
            Return String.Empty
        End If

        ' The search tries last + 1 up to max and then wraps to min up to last. For example, with
        ' min 1, max 5 and last 3, the order is 4, 5, 1, 2, 3. The first number not found in
        ' ITTDNH is returned.
        If ITZ99Z.p_intChainMod = 3 Then
            '頭1桁削除
            For i = lngLastNum + 1 To lngMaxNum
                strNewDenNo = Format$(i, strFormat)
                Try
                    strNewDenNo = Format$(CInt(strNewDenNo), "000000")
                    strNewDenNo = strNewDenNo.Substring(strNewDenNo.Length - 6)
                    strNewDenNo = strNewDenNo & LPstrGetCheckDigit_samit(strNewDenNo)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "自動採番マスタのフォーマットが正しくありません", MyBase.Text)
                    Return String.Empty
                End Try

                '-キー重複中ならさらにチェック
                If LPblnIsExistDenNo(strNewDenNo) = False Then Return strNewDenNo
            Next i

            ' Capping last at max keeps the wrapped pass inside the configured range when the
            ' master's last number exceeds max.
            If lngLastNum > lngMaxNum Then lngLastNum = lngMaxNum

            For i = lngMinNum To lngLastNum
                strNewDenNo = Format$(i, strFormat)

                Try
                    strNewDenNo = Format$(CInt(strNewDenNo), "000000")
                    strNewDenNo = strNewDenNo.Substring(strNewDenNo.Length - 6)
                    strNewDenNo = strNewDenNo & LPstrGetCheckDigit_samit(strNewDenNo)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "自動採番マスタのフォーマットが正しくありません", MyBase.Text)
                    Return String.Empty
                End Try

                '-キー重複中ならさらにチェック
                If LPblnIsExistDenNo(strNewDenNo) = False Then Return strNewDenNo

            Next i
        Else
            ' Outside chain mode 3, the same wrap-around search runs on the plain formatted
            ' number, without the six-digit cut or the check digit.
            For i = lngLastNum + 1 To lngMaxNum
                strNewDenNo = Format$(i, strFormat)
                '-キー重複中ならさらにチェック
                If LPblnIsExistDenNo(strNewDenNo) = False Then Return strNewDenNo
            Next i

            If lngLastNum > lngMaxNum Then lngLastNum = lngMaxNum

            For i = lngMinNum To lngLastNum
                strNewDenNo = Format$(i, strFormat)
                '-キー重複中ならさらにチェック
                If LPblnIsExistDenNo(strNewDenNo) = False Then Return strNewDenNo
            Next i
        End If



        '-最後までよさげな番号がみつからない・・
        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "自動採番に失敗しました", MyBase.Text)

        ' Every number in the range was taken, so the user is told and an empty string is
        ' returned.
        Return String.Empty

    End Function

    '---------------------------------------------------------------------
    '機能：伝票番号が既に存在しているかを返す
    '引数：ByVal strDenNo As String 伝票番号
    '返値：ture 存在する,false 存在しない
    '---------------------------------------------------------------------
    Private Function LPblnIsExistDenNo(ByVal strDenNo As String) As Boolean
        Dim strSQL As String
        Dim lngCount As Long

        ' Counts header rows with the same chain, vendor and slip number. DNH_DEL_F is not
        ' filtered, so the number of a deleted slip still counts as used.
        strSQL = "SELECT COUNT(*)" & vbCrLf
        strSQL = strSQL & "FROM  ITTDNH" & vbCrLf
        strSQL = strSQL & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D

            'データリーダーオープン
            .OpenReader(.p_oleRdr, strSQL)

            '伝票ヘッダー件数の取得
            .p_oleRdr.Read()
            ' COUNT(*) returns one row, so a single Read and the first column give the count; any
            ' count above zero means the number exists.
            lngCount = .p_oleRdr.GetValue(0)
            .p_oleRdr.Close()

        End With

        If lngCount = 0 Then Return False
        Return True

    End Function

#End Region

End Class
