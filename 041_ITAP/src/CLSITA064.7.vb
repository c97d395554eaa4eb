' Checks the slip number typed into cboDen, loads or builds the slip header and detail rows, and
' fills the entry form from them. LPblnCheckDenNo is the entry point: it formats the number with
' the pattern held in ITMSAI, takes an automatic number or rejects a duplicate in new mode, then
' calls LPblnReadDB and, between LPsubSetEvent(False) and LPsubSetEvent(True), LPsubDisplay.
' LPblnReadDB rebuilds dsDenpyo and sets the form-level tables dtDNH, dtDNM and dtTRI, their Temp
' twins and the matching row collections, while LPsubDisplay reads only the Temp collections.
' Branches on ITZ99Z.p_intChainMod decide which extra columns and controls take part.
Imports ITAP.ITA099
Imports ITOP.ITO000
Imports ITYP

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

#Region "メソッド"

    ''' <summary>
    ''' 伝票管理テーブルチェック(FUN02)
    ''' </summary>
    ''' <param name="intKinouMode">機能モード(0:新規、1:修正、2:削除)</param>
    ''' <returns>True ; 異常なし   False ; エラーあり</returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckDenNo(ByVal intKinouMode As Integer) As Boolean
        ' Stays empty when the box is blank, which in new mode leads to automatic numbering
        ' further down.
        Dim strDenNo As String
        Dim strFormat As String

        If cboDen.Text.Trim = String.Empty Then
            strDenNo = String.Empty
        Else
            ' Only chain mode 8 has an extra rule here; every other mode goes straight to the
            ' numeric check.
            Select Case ITZ99Z.p_intChainMod
                Case 8
                    If intKinouMode = 0 Then    '新規モードの場合
                        ' The outer branch already knows the trimmed text is non-empty, so in mode
                        ' 8 new mode any typed number is rejected and only automatic numbering is
                        ' allowed.
                        If cboDen.Text <> String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(90, "伝票番号欄に値が入力されています" & vbNewLine & "伝票番号欄には、値の直接入力を行わないで下さい", Me.Text)
                            Return False
                        End If
                    End If
            End Select

            ' IsNumeric must pass before Val is used below, so text such as "12A" is refused
            ' rather than silently cut to 12.
            If IsNumeric(cboDen.Text.Trim) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "数値を入力して下さい", Me.Text)
                Return False
            Else
                'マスタから伝票書式を取得
                strFormat = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSAI", "SAI_DEN_FMT", _
                                {"SAI_SYA_CD='" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'", _
                                 "SAI_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'"})

                ' An empty result means no numbering row for this chain and vendor, and the number
                ' cannot be formatted, so the check stops here.
                If strFormat = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため伝票番号のチェックができません", Me.Text)
                    Return False
                End If

                ' The typed value is re-shaped by the master format; for example a format of
                ' "000000" turns an input of 42 into "000042", and that padded form is written
                ' back to the box and used for every later lookup.
                strDenNo = Format(Val(cboDen.Text.Trim), strFormat)
                cboDen.Text = strDenNo
            End If
        End If

        ' Modes 0, 1 and 2 each return from inside this Select; any other mode value falls through
        ' to the final Return False.
        Select Case intKinouMode
            Case 0      '新規入力モード
                ' A blank number can only reach here as an empty string from the first branch,
                ' never as a formatted value.
                If strDenNo = String.Empty Then '自動採番
                    strDenNo = LPstrGetAutoNumber()
                    ' An empty automatic number is treated as failure; cboDen stays as it was.
                    If strDenNo = String.Empty Then Return False
                    cboDen.Text = strDenNo
                    ' The flag records whether the number came from automatic numbering (True) or
                    ' from the user (False).
                    blnAutoNumber = True
                Else    '手入力
                    '入力値が存在する場合はエラー
                    If LPblnIsExistDenNo(strDenNo) = True Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在します", Me.Text)
                        Return False
                    End If
                    blnAutoNumber = False
                End If

                ' New mode passes an empty number because LPblnReadDB only builds blank rows in
                ' that mode and does not query by number.
                If LPblnReadDB("", intKinouMode) = False Then Return False

                ' LPsubDisplay runs between these two calls so that filling the controls happens
                ' while LPsubSetEvent is set to False.
                LPsubSetEvent(False)
                LPsubDisplay(intKinouMode, True)
                LPsubSetEvent(True)

                Return True
            Case 1, 2
                ' Modify and delete modes both need an existing slip; a missing, deleted or
                ' already shipped slip makes LPblnReadDB return False and nothing is displayed.
                If LPblnReadDB(strDenNo, intKinouMode) = False Then Return False
                LPsubSetEvent(False)
                LPsubDisplay(intKinouMode, True)
                LPsubSetEvent(True)
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' DBの読み込みを行い画面に表示する
    ''' </summary>
    ''' <param name="strDenNo">伝票番号(String)</param>
    ''' <param name="intKinoutMode">機能モード(Integer)</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function LPblnReadDB(ByVal strDenNo As String, _
                                 ByVal intKinoutMode As Integer) As Boolean
        Dim strSQL As String
        Dim drcTemp As DataRow


        ' The old DataSet is cleared and replaced so that tables from an earlier read do not
        ' remain in dsDenpyo.
        dsDenpyo.Clear()
        dsDenpyo.Dispose()
        dsDenpyo = New DataSet


        '新規入力モード
        If intKinouMode = 0 Then
            'DBから読み込み行を追加しておく
            '伝票ヘッダ
            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNH", dsDenpyo)
            ' Clone takes only the schema, so the header table and its Temp twin start with no
            ' rows in new mode.
            dtDNH = dsDenpyo.Tables("ITTDNH").Clone
            dtDNHTemp = dsDenpyo.Tables("ITTDNH").Clone
            ' The row collections are kept in form fields so later code can add and remove rows
            ' without going back through the tables.
            drcDNH = dtDNH.Rows
            drcDNHTemp = dtDNHTemp.Rows

            '伝票明細
            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", dsDenpyo)
            dtDNM = dsDenpyo.Tables("ITTDNM").Clone
            dtDNMTemp = dsDenpyo.Tables("ITTDNM").Clone
            drcDNM = dtDNM.Rows
            drcDNMTemp = dtDNMTemp.Rows

            Select Case ITZ99Z.p_intChainMod
                Case 2      '釣具
                    'トリマスタ
                    ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITMTRI", dsDenpyo)
                    dtTRI = dsDenpyo.Tables("ITMTRI").Clone
                    dtTRITemp = dsDenpyo.Tables("ITMTRI").Clone
                    drcTRI = dtTRI.Rows
                    drcTRITemp = dtTRITemp.Rows
            End Select

            ''伝票ヘッダの初期値設定
            drcTemp = dtDNHTemp.NewRow
            'データセットの追加
            drcTemp("DNH_MSE_CD") = Space(10)

            Select Case ITZ99Z.p_intChainMod
                Case 1      'デジカメ
                    drcTemp("DNH_DEN_KBN") = "01"           'デフォルトは発注
                Case Else
                    drcTemp("DNH_DEN_KBN") = Space(2)
            End Select

            drcTemp("DNH_BIN") = Space(1)

            Select Case ITZ99Z.p_intChainMod
                Case 8
                    drcTemp("DNH_BUN_CD") = String.Empty
                Case Else
                    drcTemp("DNH_BUN_CD") = Space(4)
            End Select

            ' strNowYMD is parsed by CDate and written back as an eight-digit yyyyMMdd string, and
            ' the same value is used for the order, delivery and related dates.
            drcTemp("DNH_HAT_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            drcTemp("DNH_NOU_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            drcTemp("DNH_TNH_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            drcTemp("DNH_GRP_CD") = Space(10)
            drcTemp("DNH_BST_CD") = Space(10)

            Select Case ITZ99Z.p_intChainMod
                Case 1      'デジカメ
                    drcTemp("DNH_DAT_KBN") = "01"       'デフォルト：標準
                    drcTemp("DNH_FIL_NUM1") = 9         'デフォルト：標準
                    drcTemp("DNH_URI_KBN") = Space(1)
                    drcTemp("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
                Case 3      '工具
                    drcTemp("DNH_FIL_CHR1") = Space(2)
                    drcTemp("DNH_FIL_CHR4") = Space(1)
                    drcTemp("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
                Case 8      'ゲーム
                    drcTemp("DNH_URI_KBN") = Space(1)
                    drcTemp("DNH_FIL_NUM1") = 0         'コウコク区分
                    ' This column holds the shipping date as yyyyMMdd text, and LPsubDisplay reads
                    ' it back into dtpSyukkabi in mode 8.
                    drcTemp("DNH_FIL_NUM4") = Format(CDate(strNowYMD), "yyyyMMdd")      '出荷日付
                    drcTemp("DNH_FIL_CHR4") = String.Empty  '宅配コード
                    drcTemp("DNH_FIL_CHR5") = String.Empty  '現金区分
            End Select

            ' Only the Temp header table gets the default row; dtDNH itself stays empty in new
            ' mode.
            drcDNHTemp.Add(drcTemp)

            Select Case ITZ99Z.p_intChainMod
                Case 2      '釣具
                    'データテーブル：ITTDNH
                    drcTemp("DNH_FIL_CHR1") = String.Empty
                    'データテーブル：ITMTRI
                    drcTemp = dtTRITemp.NewRow
                    drcTemp("TRI_TRI_KANA") = String.Empty  '取引先カナ名
                    drcTemp("TRI_TEL") = String.Empty
                    drcTRITemp.Add(drcTemp)
            End Select

            Dim intloop As Integer
            '伝票明細テーブル：ITTDNM初期設定
            For intloop = 1 To intMaxRows
                drcTemp = dtDNMTemp.NewRow
                drcTemp("DNM_JAN_CD") = String.Empty
                drcTemp("DNM_SHO_CD") = String.Empty
                drcTemp("DNM_HSH_CD") = String.Empty
                drcTemp("DNM_SHO_NM") = String.Empty
                drcTemp("DNM_IRISU") = 0
                drcTemp("DNM_TANI") = String.Empty
                drcTemp("DNM_GYO_NO") = intloop.ToString
                drcTemp("DNM_HTN_SU") = 0
                drcTemp("DNM_SU") = 0
                drcTemp("DNM_GEN_TAN") = 0
                drcTemp("DNM_BAI_TAN") = 0
                drcTemp("DNM_GEN_GAK") = 0
                drcTemp("DNM_BAI_GAK") = 0

                Select Case ITZ99Z.p_intChainMod
                    Case 2      '釣具
                        drcTemp("DNM_FIL_NUM1") = 0
                End Select

                drcDNMTemp.Add(drcTemp)
            Next

            ' New mode stops here; nothing below runs without a slip number.
            Return True
        End If

        '新規入力モード以外
        '伝票ヘッダー
        strSQL = "SELECT * " & vbNewLine
        ' Values placed inside quotes go through LPstrSqlText or Replace so that a quote in a code
        ' or number cannot end the SQL literal.
        strSQL = strSQL & "FROM ITTDNH" & vbNewLine
        strSQL = strSQL & "WHERE DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbNewLine
        ' Only headers with DNH_TEL_DT set are selected, sorted by delivery date so the earliest
        ' one comes first.
        strSQL = strSQL & "AND   DNH_TEL_DT IS NOT NULL" & vbNewLine
        strSQL = strSQL & "ORDER BY DNH_NOU_DT" & vbNewLine
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSQL)
        ' Copy brings the rows as well as the schema, giving two separate tables: dtDNH keeps the
        ' rows as read, and dtDNHTemp is what the screen uses.
        dtDNH = dsDenpyo.Tables("ITTDNH").Copy
        dtDNHTemp = dsDenpyo.Tables("ITTDNH").Copy
        drcDNH = dtDNH.Rows
        drcDNHTemp = dtDNHTemp.Rows
        ' Each filter step below has its own message, so the user learns whether the slip is
        ' missing, deleted or already shipped.
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
            Return False
        End If
        '削除されている行を削除
        For intCnt = drcDNH.Count - 1 To 0 Step -1
            If drcDNH.Item(intCnt)("DNH_DEL_F") = "1" Then
                drcDNH.RemoveAt(intCnt)
                drcDNHTemp.RemoveAt(intCnt)
            End If
        Next
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
            Return False
        End If
        '出荷送信済の物を削除
        For intCnt = drcDNH.Count - 1 To 0 Step -1
            ' A header with DNH_SHS_DT set is dropped, so only rows with no value there can be
            ' edited.
            If IsDBNull(drcDNH.Item(intCnt)("DNH_SHS_DT")) = False Then
                drcDNH.RemoveAt(intCnt)
                drcDNHTemp.RemoveAt(intCnt)
            End If
        Next
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は出荷送信済です", Me.Text)
            Return False
        End If
        '先頭の１行を残して削除
        For intCnt = drcDNH.Count - 1 To 1 Step -1
            drcDNH.RemoveAt(intCnt)
            drcDNHTemp.RemoveAt(intCnt)
        Next
        drcTemp = drcDNH.Item(0)

        '伝票明細
        strSQL = "SELECT * " & vbNewLine
        strSQL = strSQL & "FROM ITTDNM" & vbNewLine
        ' The detail rows are matched on every key column of the kept header, so details of other
        ' headers with the same slip number are not loaded.
        strSQL = strSQL & "WHERE DNM_SYA_CD = '" & LPstrSqlText(drcTemp.Item("DNH_SYA_CD")) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNM_BST_CD = '" & LPstrSqlText(drcTemp.Item("DNH_BST_CD")) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNM_GRP_CD = '" & LPstrSqlText(drcTemp.Item("DNH_GRP_CD")) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNM_MSE_CD = '" & LPstrSqlText(drcTemp.Item("DNH_MSE_CD")) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNM_TRI_CD = '" & LPstrSqlText(drcTemp.Item("DNH_TRI_CD")) & "'" & vbNewLine
        ' Delivery date and branch number are inserted without quotes, so these columns are
        ' compared as numbers.
        strSQL = strSQL & "AND   DNM_NOU_DT = " & drcTemp.Item("DNH_NOU_DT") & vbNewLine
        strSQL = strSQL & "AND   DNM_DEN_NO = '" & LPstrSqlText(drcTemp.Item("DNH_DEN_NO")) & "'" & vbNewLine
        strSQL = strSQL & "AND   DNM_DEN_EDA = " & drcTemp.Item("DNH_DEN_EDA") & vbNewLine

        strSQL = strSQL & "ORDER BY DNM_GYO_NO" & vbNewLine
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSQL)
        dtDNM = dsDenpyo.Tables("ITTDNM").Copy
        dtDNMTemp = dsDenpyo.Tables("ITTDNM").Copy
        drcDNM = dtDNM.Rows
        drcDNMTemp = dtDNMTemp.Rows
        ' A header with no detail rows is reported as a broken header-to-detail link, and loading
        ' fails.
        If drcDNM.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
            Return False
        End If

        Select Case ITZ99Z.p_intChainMod
            Case 2      '釣具
                drcTemp = drcDNH.Item(0)
                strSQL = "SELECT * " & vbNewLine
                strSQL = strSQL & "FROM ITMTRI" & vbNewLine
                ' In chain mode 2 the vendor master row for the header's company and vendor is
                ' loaded as well, skipping rows whose TRI_DEL_F is not 0.
                strSQL = strSQL & "WHERE TRI_SYA_CD = '" & LPstrSqlText(drcTemp.Item("DNH_SYA_CD")) & "'" & vbNewLine
                strSQL = strSQL & "AND TRI_TRI_CD = '" & LPstrSqlText(drcTemp.Item("DNH_TRI_CD")) & "'" & vbNewLine
                strSQL = strSQL & "AND TRI_DEL_F = 0" & vbNewLine
                ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", strSQL)
                dtTRI = dsDenpyo.Tables("ITMTRI").Copy
                dtTRITemp = dsDenpyo.Tables("ITMTRI").Copy
                drcTRI = dtTRI.Rows
                drcTRITemp = dtTRITemp.Rows
        End Select

        '足らない分の明細データを作成
        For intCnt = drcDNMTemp.Count + 1 To intMaxRows
            drcTemp = dtDNMTemp.NewRow
            drcTemp("DNM_JAN_CD") = String.Empty
            drcTemp("DNM_SHO_CD") = String.Empty
            drcTemp("DNM_HSH_CD") = String.Empty
            drcTemp("DNM_SHO_NM") = String.Empty
            drcTemp("DNM_IRISU") = 0
            drcTemp("DNM_TANI") = String.Empty
            drcTemp("DNM_GYO_NO") = intCnt.ToString
            drcTemp("DNM_HTN_SU") = 0
            drcTemp("DNM_SU") = 0
            drcTemp("DNM_GEN_TAN") = 0
            drcTemp("DNM_BAI_TAN") = 0
            drcTemp("DNM_GEN_GAK") = 0
            drcTemp("DNM_BAI_GAK") = 0

            Select Case ITZ99Z.p_intChainMod
                Case 2      '釣具
                    drcTemp("DNM_FIL_NUM1") = 0
            End Select

            drcDNMTemp.Add(drcTemp)
        Next

        Return True
    End Function

    ''' <summary>
    ''' 画面にDBの値を表示する
    ''' </summary>
    ''' <param name="intKinoutMode">機能モード(Integer)</param>
    ''' <param name="blnInit">初期設定(Boolean)</param>
    ''' <remarks></remarks>
    Private Sub LPsubDisplay(ByVal intKinoutMode As Integer, _
                             ByVal blnInit As Boolean)
        Dim drcTemp As DataRow
        Dim strShoCD As String
        Dim intMaxLoop As Integer

        If blnInit = True Then  '初期設定を行う場合
            '基本項目の設定
            ctlVScrollBar.Maximum = drcDNMTemp.Count
            ctlVScrollBar.Value = 1     '一旦設定しておく
            intStartRow = 1
            '先頭行のデータを取得
            drcTemp = drcDNHTemp.Item(0)

            ' FindString matches the first item that starts with the given text; when none matches
            ' it returns -1, which leaves the combo box with no selection.
            cboMise.SelectedIndex = cboMise.FindString(drcTemp("DNH_MSE_CD"))

            Select Case ITZ99Z.p_intChainMod
                Case 8      'ゲーム
                    ' Mode 8 shows DNH_URI_KBN in this box, while all other modes show
                    ' DNH_DEN_KBN.
                    cboDenKbn.SelectedIndex = cboDenKbn.FindString(drcTemp("DNH_URI_KBN"))
                Case Else
                    cboDenKbn.SelectedIndex = cboDenKbn.FindString(drcTemp("DNH_DEN_KBN"))
            End Select

            cboBin.SelectedIndex = cboBin.FindString(drcTemp("DNH_BIN"))
            cboBunCD.SelectedIndex = cboBunCD.FindString(drcTemp("DNH_BUN_CD"))
            ' The stored date is passed through p_ITZ09B.EditDateSrash and the result is parsed by
            ' CDate before it is put in the picker.
            dtpHattyubi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(drcTemp("DNH_HAT_DT")))
            dtpNouhinbi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(drcTemp("DNH_NOU_DT")))

            Select Case ITZ99Z.p_intChainMod
                Case 8      'ゲーム
                    dtpSyukkabi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(drcTemp("DNH_FIL_NUM4")))
            End Select

            cboGroup.SelectedIndex = cboGroup.FindString(drcTemp("DNH_GRP_CD"))
            cboBusiten.SelectedIndex = cboBusiten.FindString(drcTemp("DNH_BST_CD"))

            ' The free text boxes get their values through LPstrGetBindTrnValue from the header
            ' row, keyed by control name.
            txtFree1.Text = LPstrGetBindTrnValue("txtFree1", drcTemp)
            txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drcTemp)
            txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drcTemp)
            txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drcTemp)
            txtFree5.Text = LPstrGetBindTrnValue("txtFree5", drcTemp)
            txtFree6.Text = LPstrGetBindTrnValue("txtFree6", drcTemp)
            txtFree7.Text = LPstrGetBindTrnValue("txtFree7", drcTemp)

            Select Case ITZ99Z.p_intChainMod
                Case 1      'デジカメ
                    cboFree6.SelectedIndex = cboFree6.FindString(drcTemp("DNH_DAT_KBN"))
                    cboFree1.SelectedIndex = cboFree1.FindString(drcTemp("DNH_FIL_NUM1"))
                    cboFree3.SelectedIndex = cboFree3.FindString(drcTemp("DNH_URI_KBN"))
                    cboFree5.SelectedIndex = cboFree5.FindString(drcTemp("DNH_TRI_CD"))
                Case 3      '工具
                    cboFree5.SelectedIndex = cboFree5.FindString(drcTemp("DNH_FIL_CHR1"))
                    cboFree1.SelectedIndex = cboFree1.FindString(drcTemp("DNH_FIL_CHR4"))
                    cboFree3.SelectedIndex = cboFree3.FindString(drcTemp("DNH_TRI_CD"))
                    ' strTA_KBN is set only for "1" or "3"; any other value leaves its earlier
                    ' content in place.
                    If drcTemp("DNH_FIL_CHR4") = "1" Then
                        strTA_KBN = "1"
                    ElseIf drcTemp("DNH_FIL_CHR4") = "3" Then
                        strTA_KBN = "3"
                    End If
            End Select

            '商品コードコンボボックスの設定
            If intBunruiCheck = 2 Then      '分類コードを使用する場合
                '指定分類コードの商品コードコンボボックスの設定
                LPblnSetcboShoCD(drcTemp("DNH_BUN_CD"))
            Else    '分類コードを使用しない場合
                '全件の商品コードコンボボックスの設定
                LPblnSetcboShoCD("")
            End If
        End If

        '最大行数の設定
        If drcDNMTemp.Count > c_INTMAXDETAIL Then
            intMaxLoop = c_INTMAXDETAIL
        Else
            intMaxLoop = drcDNMTemp.Count
        End If

        '明細行の設定
        For intRow = 1 To intMaxLoop
            drcTemp = drcDNMTemp.Item(intRow - 1 + (intStartRow - 1))
            Select Case ITZ99Z.p_intChainMod
                Case 1      'デジカメ
                    'データセットの追加
                    strShoCD = LPstrGetBindTrnValue("cboShoCD", drcTemp)
                    If strShoCD = String.Empty Then
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).SelectedIndex = _
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).FindString(drcTemp("DNM_JAN_CD"))
                    Else
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).SelectedIndex = _
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).FindString(strShoCD)
                    End If
                Case Else
                    'データセットの追加
                    strShoCD = LPstrGetBindTrnValue("cboShoCD", drcTemp)
                    If strShoCD = String.Empty Then
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).SelectedIndex = _
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).FindString(drcTemp("DNM_JAN_CD"))
                    Else
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).SelectedIndex = _
                        CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).FindString(strShoCD)
                    End If
            End Select

            ' Each detail control is found by name plus line number in clcDetail, so those names
            ' must exist for every line up to intMaxLoop.
            CType(clcDetail("txtFreeA" & intRow.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drcTemp)
            CType(clcDetail("txtFreeB" & intRow.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drcTemp)
            CType(clcDetail("txtFreeC" & intRow.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drcTemp)
            CType(clcDetail("txtFreeD" & intRow.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drcTemp)
            CType(clcDetail("txtFreeE" & intRow.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeE", drcTemp)
            CType(clcDetail("numIrisu" & intRow.ToString), ClsITY012).ValueText = drcTemp("DNM_IRISU")
            CType(clcDetail("txtTani" & intRow.ToString), ClsITY011).Text = drcTemp("DNM_TANI")
            CType(clcDetail("txtLine" & intRow.ToString), ClsITY011).Text = drcTemp("DNM_GYO_NO")

            Select Case ITZ99Z.p_intChainMod
                Case 2      '釣具
                    CType(clcDetail("numTanisu" & intRow.ToString), ClsITY012).ValueText = drcTemp("DNM_HTN_SU")
                Case Else
                    CType(clcDetail("numTanisu" & intRow.ToString), ClsITY012).ValueText = drcTemp("DNM_HTN_SU")
            End Select

            CType(clcDetail("numSuryo" & intRow.ToString), ClsITY012).ValueText = drcTemp("DNM_SU")
            ' Val turns the bound text into a number, so empty or non-numeric text shows as 0.
            CType(clcDetail("numFreeF" & intRow.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drcTemp))
            CType(clcDetail("numFreeG" & intRow.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drcTemp))
            CType(clcDetail("numGentan" & intRow.ToString), ClsITY012).ValueText = Val(drcTemp("DNM_GEN_TAN"))
            CType(clcDetail("numBaitan" & intRow.ToString), ClsITY012).ValueText = Val(drcTemp("DNM_BAI_TAN"))
            CType(clcDetail("numGenkin" & intRow.ToString), ClsITY012).ValueText = Val(drcTemp("DNM_GEN_GAK"))
            CType(clcDetail("numBaikin" & intRow.ToString), ClsITY012).ValueText = Val(drcTemp("DNM_BAI_GAK"))
        Next

        ' Totals and the shipment check run only on an initial load, not on a redraw of the detail
        ' lines alone.
        If blnInit = True Then
            '合計出力
            LPsubSum()
            '出荷済み確認
            drcTemp = drcDNHTemp.Item(0)
            ' A slip with DNH_SHK_DT set is still shown, but the picture box is made visible and a
            ' warning is displayed.
            If Not IsDBNull(drcTemp.Item("DNH_SHK_DT")) Then
                ctlPictureBox.Visible = True
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "該当の伝票は出荷確定済です", Me.Text)
            Else
                ctlPictureBox.Visible = False
            End If
        End If

        ' The label text shows mode 0, 1 or 2; any other value leaves the previous text but still
        ' makes the label visible.
        Select Case intKinouMode
            Case 0
                lblMode.Text = "新規"
            Case 1
                lblMode.Text = "修正"
            Case 2
                lblMode.Text = "削除"
        End Select
        lblMode.Visible = True
    End Sub

    ''' <summary>
    ''' SQL文字列リテラル用に値の引用符を二重化する
    ''' </summary>
    ''' <param name="objValue">値(Object)</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function LPstrSqlText(ByVal objValue As Object) As String
        ' Convert.ToString turns DBNull or Nothing into an empty string, and each single quote is
        ' doubled, so "ab'c" becomes "ab''c" for use inside a quoted SQL literal.
        Return Replace(Convert.ToString(objValue), "'", "''")
    End Function

#End Region

End Class
