' Keeps an in-memory slip in step with the form as the user edits it: one header row in drcDNHTemp
' and detail rows in drcDNMTemp. Detail text and numeric boxes write into the detail row that
' LPintGetDataIndex maps their control name to. Header combos split their code:name text into
' header columns and often copy the code into every detail row. Date pickers write digits-only
' dates. Many branches depend on ITZ99Z.p_intChainMod, so one control can fill different columns
' per chain mode; handlers that record a value set the shared blnChange flag, and the scroll bar
' redisplays the detail area from intStartRow once LPblnCheckDetail accepts the current rows.
Imports ITAP.Base.BaseConstantVB6
Imports ITOP.Data.DataConstantVB6
Imports ITOP
Imports ITOP.ClsITO99Z
Imports ITYP.ClsITY999

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region "  1.ヘッダー部   "
    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     TEXTCHANGEDEvent
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    '''-------------------------------------------------------------------------------
    Private Sub txtDetail_TextChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)

        ' The cast throws if this handler is attached to anything other than a ClsITY011.
        ' Read-only boxes are skipped, so a value that is shown but locked is never written back
        ' into the row.
        Dim objctlText As ITYP.ClsITY011 = CType(sender, ITYP.ClsITY011)
        If objctlText.ReadOnly Then
            Exit Sub
        End If

        ' The control name maps to a row of drcDNMTemp, not to the on-screen position; the numeric
        ' handler below also uses a separate display index to find sibling controls.
        Dim intindex As Integer = LPintGetDataIndex(CType(sender, Control).Name)
        Dim drTemp As DataRow = drcDNMTemp(intindex)

        ' Bounds are compared as strings, so a name matches when it sorts between the prefix plus
        ' 1 and the prefix plus c_INTMAXDETAIL. The prefix passed on tells LPsubSetBindTrnValue
        ' which free column group to fill.
        Select Case CType(sender, Control).Name
            Case "txtFreeA1" To "txtFreeA" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeA", objctlText, drTemp, False)
            Case "txtFreeB1" To "txtFreeB" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeB", objctlText, drTemp, False)
            Case "txtFreeC1" To "txtFreeC" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeC", objctlText, drTemp, False)
            Case "txtFreeD1" To "txtFreeD" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeD", objctlText, drTemp, False)
            Case "txtFreeE1" To "txtFreeE" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeE", objctlText, drTemp, False)
            ' Names outside every range leave the row alone and return before blnChange is set.
            Case Else
                Exit Sub
        End Select

        ' Set unconditionally once a free-text group was written, unlike the numeric handler,
        ' which first compares the old and new values.
        blnChange = True
    End Sub

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     数値TEXTCHANGEDEvent
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    '''-------------------------------------------------------------------------------
    Private Sub numDetail_TextChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)

        ' Read-only numeric boxes return at once, before any row write or total recalculation.
        Dim objctlTextNumber As ITYP.ClsITY012 = CType(sender, ITYP.ClsITY012)
        If objctlTextNumber.ReadOnly Then
            Exit Sub
        End If

        '明細⇔クラス用Index
        Dim intDetailIndex As Integer = LPintGetDisplayIndex(CType(sender, Control).Name)
        ' The display index addresses sibling controls in clcDetail by name plus this number; for
        ' example, a display index of 3 reads numTanisu3, numGenkin3 and numBaikin3, while the row
        ' itself comes from the data index.
        Dim strDetailIndex As String = intDetailIndex.ToString

        'データ定義
        Dim drSetDATA As DataRow = drcDNMTemp(LPintGetDataIndex(CType(sender, Control).Name))

        Select Case CType(sender, Control).Name
            Case "numSuryo1" To "numSuryo" & c_INTMAXDETAIL.ToString
                ' The old value is compared before the assignment below overwrites it, so
                ' blnChange is raised only when the quantity really differs; entering the same
                ' value leaves the flag as it was.
                If drSetDATA("DNM_SU") <> objctlTextNumber.ValueText Then
                    blnChange = True
                End If
                drSetDATA("DNM_SU") = objctlTextNumber.ValueText                                '数量
                ' Dependent columns are copied from the row's sibling boxes rather than computed
                ' here, so the row takes whatever those boxes show at this moment before LPsubSum
                ' totals the rows.
                drSetDATA("DNM_HTN_SU") = CType(clcDetail("numTanisu" & strDetailIndex), ITYP.ClsITY012).ValueText             '包装数　
                drSetDATA("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDetailIndex), ITYP.ClsITY012).ValueText           '原金額　
                drSetDATA("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDetailIndex), ITYP.ClsITY012).ValueText           '売上金額　
                '合計部計算
                LPsubSum()
            ' A cost unit price edit copies only the cost amount box before the totals are
            ' recomputed.
            Case "numGentan1" To "numGentan" & c_INTMAXDETAIL.ToString
                If drSetDATA("DNM_GEN_TAN") <> objctlTextNumber.ValueText Then
                    blnChange = True
                End If
                drSetDATA("DNM_GEN_TAN") = objctlTextNumber.ValueText                           '原単価
                drSetDATA("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDetailIndex), ITYP.ClsITY012).ValueText           '原金額
                '合計部計算
                LPsubSum()
            ' A sales unit price edit pairs with the sales amount box in the same way.
            Case "numBaitan1" To "numBaitan" & c_INTMAXDETAIL.ToString
                If drSetDATA("DNM_BAI_TAN") <> objctlTextNumber.ValueText Then
                    blnChange = True
                End If
                drSetDATA("DNM_BAI_TAN") = objctlTextNumber.ValueText                           '売上単価
                drSetDATA("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDetailIndex), ITYP.ClsITY012).ValueText           '売上金額
                '合計部計算
                LPsubSum()
            ' Unlike the other branches, blnChange is passed to LPsubSetBindTrnValue instead of
            ' being compared here.
            Case "numFreeF1" To "numFreeF" & c_INTMAXDETAIL.ToString
                '数字項目(2)をデータにセット
                Call LPsubSetBindTrnValue("numFreeF", objctlTextNumber, drSetDATA, blnChange)

                ' Only in I_CHAIN_BAITO mode are both amounts copied and the totals refreshed
                ' after this free number changes; other modes just store the value.
                Select Case ITZ99Z.p_intChainMod
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_I_CHAIN_BAITO
                        drSetDATA("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDetailIndex), ITYP.ClsITY012).ValueText           '原金額
                        drSetDATA("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDetailIndex), ITYP.ClsITY012).ValueText           '売上金額　
                        '合計部計算
                        LPsubSum()
                End Select
            ' In every chain mode, the third free number is stored without touching amounts or
            ' totals.
            Case "numFreeG1" To "numFreeG" & c_INTMAXDETAIL.ToString
                '数字項目(3)をデータにセット
                Call LPsubSetBindTrnValue("numFreeG", objctlTextNumber, drSetDATA, blnChange)
            ' Packaging count edits are recorded only in I_CHAIN_BAITO mode; in any other mode
            ' this branch does nothing, so the row and blnChange stay untouched.
            Case "numTanisu1" To "numTanisu" & c_INTMAXDETAIL.ToString
                Select Case ITZ99Z.p_intChainMod
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_I_CHAIN_BAITO
                        If drSetDATA("DNM_HTN_SU") <> objctlTextNumber.ValueText Then
                            blnChange = True
                        End If
                        drSetDATA("DNM_HTN_SU") = objctlTextNumber.ValueText                        '包装数
                        ' Quantity is copied back along with both amounts, so the row takes all
                        ' three sibling boxes' current values before the totals are recalculated.
                        drSetDATA("DNM_SU") = CType(clcDetail("numSuryo" & strDetailIndex), ITYP.ClsITY012).ValueText           '数量　
                        drSetDATA("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDetailIndex), ITYP.ClsITY012).ValueText           '原金額
                        drSetDATA("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDetailIndex), ITYP.ClsITY012).ValueText           '売上金額
                        '合計部計算
                        LPsubSum()
                End Select
        End Select
    End Sub

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     ヘッダーコンボボックスの選択が変わったとき
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    '''-------------------------------------------------------------------------------
    Private Sub cboHeader_SelectedIndexChanged(ByVal sender As Object, _
                                                 ByVal e As System.EventArgs)

        ' A disabled combo exits at once, so a selection made in code while it is locked reaches
        ' neither the header row nor blnChange.
        Dim objctlcombo As ComboBox = CType(sender, ComboBox)
        If objctlcombo.Enabled = False Then
            Exit Sub
        End If

        ' Only the first row of drcDNHTemp is used as the slip header.
        Dim drcSetDATA As DataRow = drcDNHTemp(0)
        Dim strCode As String                                               '切り取ったコードを入れておく
        Dim strName As String                                               '切り取った名称を入れておく

        ' Most combos show text as code:name; the code is the part before the first colon and the
        ' name the part after it.
        Select Case objctlcombo.Name
            Case "cboMise"                                                  '店CD
                'コード分割
                If objctlcombo.Text.Trim = String.Empty Then
                    strCode = String.Empty
                    strName = String.Empty
                Else
                    ' With non-empty text, Split(":")(1) needs a colon, and text without one
                    ' raises IndexOutOfRangeException. If the name itself contains a further
                    ' colon, only the part up to that colon is kept.
                    strCode = objctlcombo.Text.Split(":")(0)
                    strName = objctlcombo.Text.Split(":")(1)
                End If

                'データセット
                drcSetDATA.Item("DNH_MSE_CD") = strCode                         'ヘッダー
                drcSetDATA.Item("DNH_MSE_NM") = strName                         'ヘッダー
                ' The store code is pushed to every detail row so that rows and header carry the
                ' same store; the name is kept only on the header.
                For Each DrTmp As DataRow In drcDNMTemp
                    DrTmp.Item("DNM_MSE_CD") = strCode                          '明細
                Next

            Case "cboDenKbn"                                                '伝票区分
                'コード取得　イニシャルのタイミングでコードが入場する
                If objctlcombo.Text.Trim = String.Empty Then
                    drcSetDATA.Item("DNH_DEN_KBN") = String.Empty           'ヘッダー
                Else
                    drcSetDATA.Item("DNH_DEN_KBN") = objctlcombo.Text.Split(":")(0)  'ヘッダー
                End If
                ' In SOLVOFEN_HNP mode, slip type and cboFree1 are kept at the same index, 1 or 2;
                ' index 0 changes nothing. If this handler is attached to cboFree1, that
                ' assignment re-enters under cboFree1 and sets cboDenKbn to the index it already
                ' has, so SelectedIndexChanged does not fire again and the exchange stops.
                If ITZ99Z.p_intChainMod = ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_SOLVOFEN_HNP Then
                    If objctlcombo.Text.Trim <> String.Empty Then
                        If objctlcombo.SelectedIndex = 1 Then
                            cboFree1.SelectedIndex = 1
                        ElseIf objctlcombo.SelectedIndex = 2 Then
                            cboFree1.SelectedIndex = 2
                        End If
                    End If
                End If
            Case "cboBunCD"                                                 '分類CD
                'コード取得　イニシャルのタイミングでコードが入場する
                If objctlcombo.Text.Trim = String.Empty Then
                    drcSetDATA.Item("DNH_BUN_CD") = String.Empty            'ヘッダー
                Else
                    drcSetDATA.Item("DNH_BUN_CD") = objctlcombo.Text.Split(":")(0)  'ヘッダー
                End If
                ' In I_CHAIN_BAITO mode, a classification choice also records the current codes of
                ' cboFree5 and cboFree1 in header filler columns, and clearing the classification
                ' clears both.
                If ITZ99Z.p_intChainMod = ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_I_CHAIN_BAITO Then
                    If objctlcombo.Text.Trim = String.Empty Then
                        drcSetDATA.Item("DNH_FIL_CHR1") = String.Empty
                        drcSetDATA.Item("DNH_FIL_CHR4") = String.Empty
                    Else
                        ' Empty text in cboFree5 or cboFree1 splits to a single empty element, so
                        ' an empty code is stored without an error.
                        drcSetDATA.Item("DNH_FIL_CHR1") = cboFree5.Text.Split(":")(0)   '更新時のイニシャル
                        drcSetDATA.Item("DNH_FIL_CHR4") = cboFree1.Text.Split(":")(0)
                    End If
                End If
            Case "cboBin"                                                   '便No.
                'コード取得　イニシャルのタイミングでコードが入場する
                If objctlcombo.Text.Trim = String.Empty Then
                    drcSetDATA.Item("DNH_BIN") = String.Empty               'ヘッダー
                Else
                    drcSetDATA.Item("DNH_BIN") = objctlcombo.Text.Split(":")(0)     'ヘッダー
                End If
            Case "cboGroup"                                                 'グループＣＤ
                'コード分割
                If objctlcombo.Text.Trim = String.Empty Then
                    strCode = String.Empty
                    strName = String.Empty
                Else
                    strCode = objctlcombo.Text.Split(":")(0)
                    strName = objctlcombo.Text.Split(":")(1)
                End If

                'データセット
                drcSetDATA.Item("DNH_GRP_CD") = strCode                         'ヘッダー
                drcSetDATA.Item("DNH_GRP_NM") = strName                         'ヘッダー
                ' The group code goes to every detail row, just as the store code does.
                For Each DrTmp As DataRow In drcDNMTemp
                    DrTmp.Item("DNM_GRP_CD") = strCode                          '明細
                Next
            Case "cboBusiten"                                               '物販テナント
                'コード分割
                If objctlcombo.Text.Trim = String.Empty Then
                    strCode = String.Empty
                    strName = String.Empty
                Else
                    strCode = objctlcombo.Text.Split(":")(0)
                    strName = objctlcombo.Text.Split(":")(1)
                End If

                'データセット
                drcSetDATA.Item("DNH_BST_CD") = strCode                         'ヘッダー
                drcSetDATA.Item("DNH_BST_NM") = strName                         'ヘッダー
                For Each DrTmp As DataRow In drcDNMTemp
                    DrTmp.Item("DNM_BST_CD") = strCode                          '明細
                Next

            ' Which header column cboFree6 fills depends on the chain mode; any other mode changes
            ' nothing, yet still reaches blnChange.
            Case "cboFree6"                                                 'データ区分
                Select Case ITZ99Z.p_intChainMod
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_HSK
                        'コード分割
                        If objctlcombo.Text.Trim = String.Empty Then
                            strCode = String.Empty
                            strName = String.Empty
                        Else
                            strCode = objctlcombo.Text.Split(":")(0)
                            strName = objctlcombo.Text.Split(":")(1)
                        End If

                        'データセット
                        drcSetDATA.Item("DNH_DAT_KBN") = strCode                         'ヘッダー
                        ' In HSK mode, the data type code is copied to every detail row as well as
                        ' to the header.
                        For Each DrTmp As DataRow In drcDNMTemp
                            DrTmp.Item("DNM_DAT_KBN") = strCode                          '明細
                        Next

                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_I_CHAIN_BAITO
                        If objctlcombo.Text.Trim = String.Empty Then
                            drcSetDATA.Item("DNH_URI_KBN") = String.Empty               'ヘッダー
                        Else
                            drcSetDATA.Item("DNH_URI_KBN") = objctlcombo.Text.Split(":")(0)     'ヘッダー
                        End If
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_SOLVOFEN_HNP
                        'コード分割
                        If objctlcombo.Text.Trim = String.Empty Then
                            strCode = String.Empty
                        Else
                            strCode = objctlcombo.Text
                        End If
                        ' In SOLVOFEN_HNP mode, the selected position rather than the text decides
                        ' the value: index 2 stores X, and every other index, including 0, stores
                        ' an empty value.
                        If objctlcombo.SelectedIndex = 1 Then               'デジコン
                            drcSetDATA.Item("DNH_DAT_KBN") = String.Empty
                        ElseIf objctlcombo.SelectedIndex = 2 Then           'アパレル
                            drcSetDATA.Item("DNH_DAT_KBN") = "X"
                        Else
                            drcSetDATA.Item("DNH_DAT_KBN") = String.Empty
                        End If
                    Case Else

                End Select
            Case "cboFree1"                                                 '赤黒区分
                Select Case ITZ99Z.p_intChainMod
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_HSK
                        If objctlcombo.Text.Trim = String.Empty Then
                            ' In HSK mode, an empty selection is stored as the number 9 instead of
                            ' an empty value.
                            drcSetDATA.Item("DNH_FIL_NUM1") = 9                 'ヘッダー
                        Else
                            drcSetDATA.Item("DNH_FIL_NUM1") = objctlcombo.Text.Split(":")(0)
                        End If
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_I_CHAIN_BAITO
                        If objctlcombo.Text.Trim = String.Empty Then
                            drcSetDATA.Item("DNH_FIL_CHR4") = String.Empty
                        Else
                            drcSetDATA.Item("DNH_FIL_CHR4") = objctlcombo.Text.Split(":")(0)
                            ' strTA_KBN is shared with ctlBunCD_Selected. Code 1 gives 1, and code
                            ' 3 or any other code gives 3, while an empty selection leaves
                            ' strTA_KBN as it was.
                            If drcSetDATA.Item("DNH_FIL_CHR4") = "1" Then               '通常
                                strTA_KBN = "1"
                            ElseIf drcSetDATA.Item("DNH_FIL_CHR4") = "3" Then           '返品
                                strTA_KBN = "3"
                            Else                                                        '未設定の場合
                                strTA_KBN = "3"
                            End If
                        End If
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_SOLVOFEN_HNP
                        If objctlcombo.Text.Trim = String.Empty Then
                            drcSetDATA.Item("DNH_FIL_CHR1") = String.Empty
                        Else
                            drcSetDATA.Item("DNH_FIL_CHR1") = objctlcombo.Text.Split(":")(0)
                        End If
                        ' Mirror of the cboDenKbn branch: index 1 or 2 is copied to cboDenKbn, and
                        ' empty text does nothing.
                        If objctlcombo.Text.Trim = String.Empty Then
                        ElseIf objctlcombo.SelectedIndex = 1 Then
                            cboDenKbn.SelectedIndex = 1
                        ElseIf objctlcombo.SelectedIndex = 2 Then
                            cboDenKbn.SelectedIndex = 2
                        End If
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_SSN
                        If objctlcombo.Text.Trim = String.Empty Then
                            drcSetDATA.Item("DNH_FIL_CHR1") = String.Empty
                        Else
                            drcSetDATA.Item("DNH_FIL_CHR1") = objctlcombo.Text.Split(":")(0)
                        End If
                    Case Else
                End Select
            Case "cboFree3"                                                 '取引区分 
                Select Case ITZ99Z.p_intChainMod
                    Case ITZP.ClsITZ99Z.ITZCompanyChainCode.c_ITZ99Z_HSK
                        'ヘッダーのデータをセットする
                        If objctlcombo.Text.Trim = String.Empty Then
                            drcSetDATA.Item("DNH_URI_KBN") = String.Empty
                        Else
                            drcSetDATA.Item("DNH_URI_KBN") = objctlcombo.Text.Split(":")(0)
                        End If
                    Case Else

                End Select
            ' Combos not listed here return before blnChange is set.
            Case Else
                Exit Sub
        End Select
        '分類CD再表示のチェック
        If objctlcombo.Name = "cboBunCD" Then
            If intBunruiCheck = 2 Then
                Call LPblnSetcboShoCD(CType(drcSetDATA.Item("DNH_BUN_CD"), String))   '分類表示
            End If
        End If
        blnChange = True
    End Sub

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     日付の値が変わったとき
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    '''-------------------------------------------------------------------------------
    Private Sub dtpHeader_TextChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)
        '納品日の場合数字8桁文字界に変更
        Dim objctlDate As DateTimePicker = CType(sender, DateTimePicker)

        ' Both conditions must hold to exit, so a call that passes EventArgs.Empty still copies a
        ' disabled picker's value into the rows.
        If objctlDate.Enabled = False And e IsNot EventArgs.Empty Then
            Exit Sub
        End If

        Dim drcSetData As DataRow = drcDNHTemp(0)
        Dim strDate As String

        Select Case objctlDate.Name
            Case "dtpNouhinbi"                      '納品日
                '数字文字列に変換
                strDate = Val(Format(objctlDate.Value, "yyyyMMdd"))
                drcSetData("DNH_NOU_DT") = strDate          'ヘッダー
                ' The delivery date is stored in two header columns and in every detail row, while
                ' the order date below goes only to the header.
                drcSetData("DNH_TNH_DT") = strDate          'ヘッダー
                For Each DrTmp As DataRow In drcDNMTemp
                    DrTmp.Item("DNM_NOU_DT") = strDate      '明細
                Next
            Case "dtpHattyubi"                      '発注日
                Dim strTempDate As String
                '数字文字列に変換
                strTempDate = Val(Format(objctlDate.Value, "yyyyMMdd"))
                drcSetData("DNH_HAT_DT") = strTempDate          'ヘッダー
            Case Else
                Exit Sub
        End Select
        blnChange = True
    End Sub

#End Region

#Region "  2.イベント処理   "

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     スクロールバー移動イベント
    ''' </summary>
    ''' <param name="sender">senderパラメータ</param>
    '''   <param name="e">eパラメータ</param>
    ''' <remarks>スクロール時に行うイベント<br/>
    '''</remarks>
    '''-------------------------------------------------------------------------------
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        ' Before moving, the rows on screen must pass LPblnCheckDetail for the current mode; if
        ' they don't, the bar is put back to intStartRow and nothing is redisplayed.
        If LPblnCheckDetail(intKinouMode) = False Then
            LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)
            Exit Sub
        End If
        ' intStartRow must be updated before LPsubDisplay, which draws the detail area for the
        ' current mode starting from it; it is also the value restored when a later check fails.
        intStartRow = ctlVScrollBar.Value
        ' The handlers in this file have no Handles clause, so they are attached at run time.
        ' Bracketing the redisplay with LPsubSetEvent(False) and (True) keeps whichever handlers
        ' it detaches from writing refilled values back into rows or setting blnChange.
        LPsubSetEvent(False)
        LPsubDisplay(intKinouMode, False)
        LPsubSetEvent(True)
    End Sub

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     分類ＣＤコンボボックスの選択が変わったとき
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">EventArgs</param>
    '''-------------------------------------------------------------------------------
    Private Sub ctlBunCD_Selected(ByVal sender As Object, _
                                        ByVal e As System.EventArgs)

        ' An empty list leaves cboFree1, cboFree5 and strTA_KBN as they are.
        If cboBunCD.Items.Count > 0 Then    '分類コードに値が無い場合は処理を行わない

            ' Index 0 is treated as the blank entry and resets both dependent combos to their
            ' first entry.
            If cboBunCD.SelectedIndex = 0 Then
                'ブランクならば赤黒区分と伝票区分をオールにする
                cboFree1.SelectedIndex = 0
                cboFree5.SelectedIndex = 0
            Else
                '分類コードが[30]の時
                If cboBunCD.Text.Substring(0, cboBunCD.Text.IndexOf(":")) = CStr(30) Then
                    cboFree1.SelectedIndex = 2                          '赤黒区分は返品
                    cboFree1.Enabled = True
                    strTA_KBN = "3"                                     '宅配区分は返品
                Else
                    cboFree1.SelectedIndex = 1                          '赤黒区分は通常
                    cboFree1.Enabled = False
                    strTA_KBN = "1"                                     '宅配区分は通常
                End If

                '分類コードで処理を分ける
                Select Case cboBunCD.Text.Substring(0, cboBunCD.Text.IndexOf(":"))       '分類コードを取り出し
                    '分類コードが[10]～[30]の場合
                    Case 10 To 30
                        cboFree5.SelectedIndex = 2
                        '分類コードが[45]～[95]の場合
                    Case 45 To 95
                        cboFree5.SelectedIndex = 6
                End Select

            End If
        End If

    End Sub

#End Region
    
End Class
