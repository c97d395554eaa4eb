' Keeps an in-memory header row (item 0 of drcDNHTemp) and the per-line detail rows of drcDNMTemp
' in step with what the user types or picks on the form. Picking a product looks the code up in
' ITMSHO, fills the line's controls and row, or clears both when nothing matches.
' numCalc_TextChanged recomputes a line's unit count, cost, sale and OP amounts into the controls
' only, and numDetail_TextChanged copies those displayed figures into the row and calls LPsubSum.
' Header handlers write to the single header row, and the store combo also stamps its code into
' every detail row. Most paths end by setting blnChange.
Imports ITYP

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region "フォーム変数"

#End Region

#Region "コントロール定義"
#End Region

#Region "変更チェック処理"

#Region "  cboShoCD_SelectedIndexChanged"
    ''' <summary>
    ''' The detail row is found through LPintGetDataIndex and the control suffix through
    ''' LPintGetDisplayIndex, both from the combo's name. The key is the text before the first
    ''' colon, so "4901234:Towel" gives "4901234", and text without a colon is used whole.
    ''' </summary>
    Private Sub cboShoCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim cboShoCD As System.Windows.Forms.ComboBox
        cboShoCD = DirectCast(sender, System.Windows.Forms.ComboBox)

        Dim strShoKey As String
        Dim strSQL As String
        Dim intDataIndex As Integer '明細データビュー用インデックス
        Dim strDspIndex As String '行用インデックス
        Dim drcDNM As DataRow

        ' The data index picks the row in drcDNMTemp, while the display index builds control names
        ' such as "txtFreeA3", so the two can differ.
        drcDNM = drcDNMTemp.Item(LPintGetDataIndex(cboShoCD.Name))

        '明細表示用インデックス取得
        strDspIndex = LPintGetDisplayIndex(cboShoCD.Name).ToString

        ' Blank or whitespace-only text skips the lookup and drops straight to the Clear block,
        ' wiping the line.
        If cboShoCD.Text.Trim <> String.Empty Then
            If cboShoCD.Text.IndexOf(":") < 0 Then
                strShoKey = cboShoCD.Text
            Else
                strShoKey = cboShoCD.Text.Substring(0, cboShoCD.Text.IndexOf(":"))
            End If

            'SQL文の設定
            strSQL = "SELECT *" & vbCrLf
            strSQL = strSQL & "FROM  ITMSHO" & vbCrLf
            strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strSQL = strSQL & "AND   SHO_DEL_F = 0" & vbCrLf

            '商品マスCDをコードキーとして、該当データを設定する
            With ITZ99Z.p_ITZ09A

                ' The BINDMST setting for cboShoCD chooses which product column the key is matched
                ' against; an unrecognised or blank setting falls back to the JAN code, the same
                ' as the SHO_JAN_CD case.
                Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim

                    Case "SHO_JAN_CD"
                        strSQL = strSQL & "AND   SHO_JAN_CD = '" & .ReSNGL(strShoKey) & "'" & vbCrLf
                    Case "SHO_SHO_CD"
                        strSQL = strSQL & "AND   SHO_SHO_CD = '" & .ReSNGL(strShoKey) & "'" & vbCrLf
                    Case "SHO_HSH_CD"
                        strSQL = strSQL & "AND   SHO_HSH_CD = '" & .ReSNGL(strShoKey) & "'" & vbCrLf
                    Case Else
                        strSQL = strSQL & "AND   SHO_JAN_CD = '" & .ReSNGL(strShoKey) & "'" & vbCrLf
                End Select

            End With
            With ITZ99Z.p_ITZ09D
                ' Only the first returned row is read. When no row matches, the reader is closed
                ' before jumping to Clear, so an unknown code empties the line rather than keeping
                ' its old product.
                .OpenReader(.p_oleRdr, strSQL)
                If .p_oleRdr.Read = False Then
                    .p_oleRdr.Close()
                    GoTo Clear

                Else

                    'fields値取得
                    LPsubGetBindMstValue(DirectCast(clcDetail.Item("txtFreeA" & strDspIndex), ClsITY011), "txtFreeA", .p_oleRdr)
                    LPsubGetBindMstValue(DirectCast(clcDetail.Item("txtFreeB" & strDspIndex), ClsITY011), "txtFreeB", .p_oleRdr)
                    LPsubGetBindMstValue(DirectCast(clcDetail.Item("txtFreeC" & strDspIndex), ClsITY011), "txtFreeC", .p_oleRdr)
                    LPsubGetBindMstValue(DirectCast(clcDetail.Item("numFreeF" & strDspIndex), ClsITY012), "numFreeF", .p_oleRdr)
                    LPsubGetBindMstValue(DirectCast(clcDetail.Item("numFreeG" & strDspIndex), ClsITY012), "numFreeG", .p_oleRdr)

                    DirectCast(clcDetail.Item("txtFreeA" & strDspIndex), ClsITY011).Text = .GetString(.p_oleRdr, "SHO_JAN_CD")
                    DirectCast(clcDetail.Item("numIrisu" & strDspIndex), ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_IRISU")
                    DirectCast(clcDetail.Item("txtTani" & strDspIndex), ClsITY011).Text = .GetString(.p_oleRdr, "SHO_TANI")
                    DirectCast(clcDetail.Item("numGentan" & strDspIndex), ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                    DirectCast(clcDetail.Item("numBaitan" & strDspIndex), ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                    DirectCast(clcDetail.Item("num_OPTanK" & strDspIndex), ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")

                    ' The row receives the product's master columns only; quantity and amount
                    ' columns are taken from the screen after the reader is closed.
                    drcDNM("DNM_JAN_CD") = .GetString(.p_oleRdr, "SHO_JAN_CD")
                    drcDNM("DNM_SHO_CD") = .GetString(.p_oleRdr, "SHO_SHO_CD")
                    drcDNM("DNM_HSH_CD") = .GetString(.p_oleRdr, "SHO_HSH_CD")
                    drcDNM("DNM_SHO_NM") = .GetString(.p_oleRdr, "SHO_SHO_NM")
                    drcDNM("DNM_SHO_KKK") = .GetString(.p_oleRdr, "SHO_SHO_KKK")
                    drcDNM("DNM_SHO_IRO") = .GetString(.p_oleRdr, "SHO_SHO_IRO")
                    drcDNM("DNM_SHO_SIZ") = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
                    drcDNM("DNM_IRISU") = .GetDouble(.p_oleRdr, "SHO_IRISU")
                    drcDNM("DNM_TANI") = .GetString(.p_oleRdr, "SHO_TANI")
                    drcDNM("DNM_GEN_TAN") = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                    drcDNM("DNM_BAI_TAN") = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                    drcDNM("DNM_OPT_TAN") = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")

                    .p_oleRdr.Close()

                End If

            End With

            ' These amounts are read back from the line's controls, not computed here, so they
            ' hold whatever those controls show once the prices above have been set.
            drcDNM("DNM_HTN_SU") = DirectCast(clcDetail.Item("numTanisu" & strDspIndex), ClsITY012).ValueText
            drcDNM("DNM_GEN_GAK") = DirectCast(clcDetail.Item("numGenkin" & strDspIndex), ClsITY012).ValueText
            drcDNM("DNM_BAI_GAK") = DirectCast(clcDetail.Item("numBaikin" & strDspIndex), ClsITY012).ValueText
            drcDNM("DNM_FIL_NUM1") = DirectCast(clcDetail.Item("num_OPKin" & strDspIndex), ClsITY012).ValueText


            LPsubSum()

            ' Leaving here keeps the success path from falling through into the Clear block.
            blnChange = True
            Exit Sub

        End If

' Reached on blank text or no match. DNM_SU is zeroed here, although the success path never
' touches it; the controls are then repainted from the cleared row.
Clear:
        '商品マスデータ、及びリアルの場合は仕入データ値をクリアする
        drcDNM("DNM_JAN_CD") = ""
        drcDNM("DNM_SHO_CD") = ""
        drcDNM("DNM_HSH_CD") = ""
        drcDNM("DNM_SHO_NM") = ""
        drcDNM("DNM_SHO_KKK") = ""
        drcDNM("DNM_SHO_IRO") = ""
        drcDNM("DNM_SHO_SIZ") = ""
        drcDNM("DNM_IRISU") = 0
        drcDNM("DNM_TANI") = ""
        drcDNM("DNM_SU") = 0
        drcDNM("DNM_GEN_TAN") = 0
        drcDNM("DNM_BAI_TAN") = 0
        drcDNM("DNM_HTN_SU") = 0
        drcDNM("DNM_GEN_GAK") = 0
        drcDNM("DNM_BAI_GAK") = 0
        drcDNM("DNM_OPT_TAN") = 0
        drcDNM("DNM_FIL_NUM1") = 0

        ' Free fields are rebuilt through LPstrGetBindTrnValue from the cleared row, so each shows
        ' the current value of whatever column it is bound to.
        DirectCast(clcDetail.Item("txtFreeA" & strDspIndex), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drcDNM)
        DirectCast(clcDetail.Item("txtFreeB" & strDspIndex), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drcDNM)
        DirectCast(clcDetail.Item("txtFreeC" & strDspIndex), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drcDNM)
        ' Val turns the row values into numbers for the numeric controls, so a cleared 0 is shown
        ' as 0.
        DirectCast(clcDetail.Item("numIrisu" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_IRISU"))
        DirectCast(clcDetail.Item("txtTani" & strDspIndex), ClsITY011).Text = drcDNM("DNM_TANI")
        DirectCast(clcDetail.Item("numTanisu" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_HTN_SU"))
        DirectCast(clcDetail.Item("numSuryo" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_SU"))
        DirectCast(clcDetail.Item("numFreeF" & strDspIndex), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drcDNM))
        DirectCast(clcDetail.Item("numFreeG" & strDspIndex), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drcDNM))
        DirectCast(clcDetail.Item("numGentan" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_GEN_TAN"))
        DirectCast(clcDetail.Item("numBaitan" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_BAI_TAN"))
        DirectCast(clcDetail.Item("num_OPTanK" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_OPT_TAN"))
        DirectCast(clcDetail.Item("num_OPKin" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_FIL_NUM1"))
        DirectCast(clcDetail.Item("numGenkin" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_GEN_GAK"))
        DirectCast(clcDetail.Item("numBaikin" & strDspIndex), ClsITY012).ValueText = Val(drcDNM("DNM_BAI_GAK"))

        LPsubSum()

        blnChange = True

    End Sub
#End Region


#Region "  numCalc_TextChanged"
    ''' <summary>
    ''' Recomputes one line's derived figures from its case count, quantity and unit prices and
    ''' writes them only to the controls; it is also called directly by txtDetail_TextChanged after
    ''' a unit edit. numDetail_TextChanged is what copies these results into the row.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim thisControl As ClsITY012
        thisControl = DirectCast(sender, ClsITY012)

        Dim strDNMIndex As String	'データインデックス用
        Dim dblNumIrisu As Double	'入数
        Dim dblNumSu As Double	        '数量
        Dim dblNumGenTan As Double	'原単価
        Dim dblNumBaiTan As Double	'売単価
        Dim dblHaitanKin As Double	'売上金額
        Dim dblNumTani As Double	'単位数
        Dim dblGenkin As Double	'原価金額
        Dim dblBaikin As Double	'売上金額
        Dim dblNumOPTanK As Double	'OP単価
        Dim dblTaniOPKin As Double	'OP金額

        '変数初期化
        dblTaniOPKin = 0

        '値取得
        strDNMIndex = LPintGetDisplayIndex(thisControl.Name).ToString

        dblNumIrisu = System.Convert.ToDouble(DirectCast(clcDetail.Item("numIrisu" & strDNMIndex), ClsITY012).ValueText)  '入数
        dblNumSu = System.Convert.ToDouble(DirectCast(clcDetail.Item("numSuryo" & strDNMIndex), ClsITY012).ValueText)     '数量
        dblNumGenTan = System.Convert.ToDouble(DirectCast(clcDetail.Item("numGentan" & strDNMIndex), ClsITY012).ValueText)   '原単価
        dblNumBaiTan = System.Convert.ToDouble(DirectCast(clcDetail.Item("numBaitan" & strDNMIndex), ClsITY012).ValueText) '売単価
        dblNumOPTanK = System.Convert.ToDouble(DirectCast(clcDetail.Item("num_OPTanK" & strDNMIndex), ClsITY012).ValueText) 'OP単価

        '単位数計算
        dblNumTani = CType(dblNumSu / dblNumIrisu, Double)
        ' The unit count is kept only when quantity divides evenly by the case count: 24 / 6 gives
        ' 4, while 25 / 6 gives 4.1666… and is reset to 0.
        If dblNumTani - Fix(dblNumTani) <> 0 Then
            dblNumTani = 0
        End If

        ' The unit text is parsed as a number and held in dblTaniOPKin as a divisor for the sale
        ' amount; text that will not convert leaves it 0.
        If Trim(DirectCast(clcDetail.Item("txtTani" & strDNMIndex), ClsITY011).Text) <> String.Empty Then

            Try
                dblTaniOPKin = CDbl(DirectCast(clcDetail.Item("txtTani" & strDNMIndex), ClsITY011).Text)
            Catch ex As Exception
                dblTaniOPKin = 0 '単位数数値エラーの場合は０とする
            End Try

        End If

        '原価金額計算
        dblGenkin = CType(dblNumGenTan * dblNumSu, Double)

        '売上金額計算
        If dblTaniOPKin > 0 Then
            ' With unit "2", sale price 100 and quantity 6 the sale amount is 100 * 6 / 2 = 300; a
            ' non-numeric unit gives 0 and the plain 600 below.
            dblBaikin = CType(dblNumBaiTan * dblNumSu / dblTaniOPKin, Double)
        Else
            dblBaikin = CType(dblNumBaiTan * dblNumSu, Double)
        End If

        'OP単価*数量をOP金額に設定する
        dblTaniOPKin = CType(dblNumOPTanK * dblNumSu, Double)

        '計算した数値を定められた桁数に丸める処理
        dblGenkin = LPdecOpeRound("numGenkin", dblGenkin, numGenkin1.DecimalPlace, 1)
        dblBaikin = LPdecOpeRound("numBaikin", dblBaikin, numBaikin1.DecimalPlace, 1)
        dblNumTani = LPdecOpeRound("numTanisu", dblNumTani, numTanisu1.DecimalPlace, 1)
        dblTaniOPKin = LPdecOpeRound("num_OPKin", dblTaniOPKin, num_OPKin1.DecimalPlace, 1)

        '再設定
        DirectCast(clcDetail.Item("numGenkin" & strDNMIndex), ClsITY012).ValueText = dblGenkin
        DirectCast(clcDetail.Item("numBaikin" & strDNMIndex), ClsITY012).ValueText = dblBaikin
        DirectCast(clcDetail.Item("numTanisu" & strDNMIndex), ClsITY012).ValueText = dblNumTani
        DirectCast(clcDetail.Item("num_OPKin" & strDNMIndex), ClsITY012).ValueText = dblTaniOPKin

    End Sub
#End Region

#Region "  txtHeader_Textchanged"
    ''' <summary>
    ''' Handles edits to header controls by dispatching on the sender's runtime type name. A sender
    ''' of any other type leaves intControlType at 0, matches no case, and only sets blnChange.
    ''' </summary>
    Private Sub txtHeader_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim thisText As ClsITY011	        'テキストタイプのインスタンス
        Dim thisNumber As ClsITY012 	    '数字ボックスタイプのインスタンス
        Dim intControlType As Integer       'コントロールタイプ

        'フッータ以外のテキストボックスの場合、処理を実施する
        Select Case sender.GetType.ToString
            ' The match is on the exact fully qualified type name, so a derived class would not
            ' match either case.
            Case "ITYP.ClsITY011"
                intControlType = 11
                thisText = DirectCast(sender, ClsITY011)
            Case "ITYP.ClsITY012"
                intControlType = 12
                thisNumber = DirectCast(sender, ClsITY012)
        End Select

        Dim intRecCnt As Integer	    	'行番号
        Dim drcDNH As DataRow   'データロウ

        Select Case intControlType

            '自由項目１にラインコード
            Case 11

                '読込専用の場合、処理を終了する
                If thisText.ReadOnly = True Then
                    Exit Sub
                End If

                ' The header always lives in row 0 of drcDNHTemp.
                intRecCnt = 0
                drcDNH = drcDNHTemp.Item(intRecCnt)

                Select Case DirectCast(sender, ClsITY011).Name

                    '請求先TRI_CD
                    Case "txt_SEI_TRI_CD"
                        ' These four names map to fixed header columns; every other text control
                        ' is written through its binding via LPsubSetBindTrnValue.
                        drcDNH("DNH_TRI_NM3") = thisText.Text

                        '自由項目  
                    Case "txt_GLN_CD"
                        drcDNH("DNH_FIL_CHR1") = thisText.Text

                    Case "txt_SEI_NM"
                        drcDNH("DNH_GRP_NM") = thisText.Text

                    Case "txt_MSE_NM"
                        drcDNH("DNH_MSE_NM") = thisText.Text

                    Case Else
                        LPsubSetBindTrnValue(thisText.Name, thisText, drcDNH, False)

                End Select

            Case 12

                '読込専用の場合、処理を終了する
                If thisNumber.ReadOnly = True Then
                    Exit Sub
                End If

                intRecCnt = 0
                drcDNH = drcDNHTemp.Item(intRecCnt)

                Select Case DirectCast(sender, ClsITY012).Name

                    '首都圏系列区分
                    Case "num_MSE_CD", "num_SEI_CD"

                    Case Else
                        LPsubSetBindTrnValue(thisNumber.Name, thisNumber, drcDNH, False)

                End Select
        End Select

        ' Set for every non-read-only edit, even when no column was written.
        blnChange = True

    End Sub
#End Region


#Region "  txtDetail_TextChanged"
    ''' <summary>
    ''' Copies a detail text control into its line's row through the binding for its column family;
    ''' read-only controls leave the row untouched.
    ''' </summary>
    Private Sub txtDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim intDNMIndex As Integer	'データインデックス用
        Dim drcDNM As DataRow   'DNM行
        Dim thisControl As ClsITY011
        thisControl = DirectCast(sender, ClsITY011)

        'テキストボックスの場合、読込専用だったら処理を終了する
        If thisControl.ReadOnly = True Then
            Exit Sub
        End If

        'データインデックスの取得
        intDNMIndex = LPintGetDataIndex(thisControl.Name)
        drcDNM = drcDNMTemp.Item(intDNMIndex)

        Select Case thisControl.Name

            ' Each Case range is a string comparison bounded by the names with suffix 1 and suffix
            ' c_INTMAXDETAIL.
            Case "txtFreeA1" To "txtFreeA" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeA", thisControl, drcDNM, False)
            Case "txtFreeB1" To "txtFreeB" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeB", thisControl, drcDNM, False)
            Case "txtFreeC1" To "txtFreeC" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeC", thisControl, drcDNM, False)
            Case "txtFreeD1" To "txtFreeD" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeD", thisControl, drcDNM, False)
            Case "txtFreeE1" To "txtFreeE" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("txtFreeE", thisControl, drcDNM, False)
            Case "txtTani" To "txtTani" & c_INTMAXDETAIL.ToString
                ' After the unit is stored, the amounts are recomputed by calling
                ' numCalc_TextChanged with the line's numBaiTan control. The line number is taken
                ' from the last character of the control name.
                LPsubSetBindTrnValue("txtTani", thisControl, drcDNM, False)
                '単位数を入れたら金額を再計算
                numCalc_TextChanged(DirectCast(clcDetail.Item("numBaiTan" & thisControl.Name.Substring(thisControl.Name.Length - 1)), ClsITY012), New System.EventArgs)
            Case Else
                ' Names in no range skip setting blnChange.
                GoTo EndOfProcedure
        End Select

        blnChange = True

        'DNMの変更がなかった場合
EndOfProcedure:

    End Sub
#End Region

#Region "  numDetail_TextChange"
    ''' <summary>
    ''' Copies a detail number into its line's row, along with the dependent amounts currently shown
    ''' on the line, and mirrors them into the DNM_TEI_ columns. blnChange is raised only when the
    ''' stored value differs and is never reset here.
    ''' </summary>
    Private Sub numDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim thisNumber As ITYP.ClsITY012
        Dim intDNMIndex As Integer   'データインデックス用
        Dim intIndex As Integer 'display index
        Dim strIndex As String  'display index（文字用）
        Dim drcDNM As DataRow    'DNM行

        thisNumber = DirectCast(sender, ClsITY012)

        '読込専用の場合、処理を終了する
        If thisNumber.ReadOnly = True Then
            Exit Sub
        End If

        'データインデックスの取得
        intIndex = LPintGetDisplayIndex(thisNumber.Name)
        strIndex = intIndex.ToString		'文字列化したインデックス

        intDNMIndex = LPintGetDataIndex(thisNumber.Name)
        drcDNM = drcDNMTemp.Item(intDNMIndex)

        Select Case thisNumber.Name

            '数量
            Case "numSuryo1" To "numSuryo" & c_INTMAXDETAIL.ToString
                ' The comparison comes before the assignment so that re-entering the same quantity
                ' does not flag a change.
                If drcDNM("DNM_SU") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_SU") = thisNumber.ValueText
                ' These amounts are read from the computed controls as they stand now, so they are
                ' current only if numCalc_TextChanged has already run for this edit.
                drcDNM("DNM_HTN_SU") = DirectCast(clcDetail.Item("numTanisu" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_GEN_GAK") = DirectCast(clcDetail.Item("numGenkin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_BAI_GAK") = DirectCast(clcDetail.Item("numBaikin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_FIL_NUM1") = DirectCast(clcDetail.Item("num_OPKin" & strIndex), ClsITY012).ValueText
                'DNM_TEI_SU
                drcDNM("DNM_TEI_SU") = thisNumber.ValueText
                drcDNM("DNM_TEI_HTN") = DirectCast(clcDetail.Item("numTanisu" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_TEI_GNK") = DirectCast(clcDetail.Item("numGenkin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_TEI_BIK") = DirectCast(clcDetail.Item("numBaikin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_FIL_NUM1") = DirectCast(clcDetail.Item("num_OPKin" & strIndex), ClsITY012).ValueText
                LPsubSum()

                '原単価
            Case "numGentan1" To "numGentan" & c_INTMAXDETAIL.ToString
                ' A cost-price edit refreshes only the cost amount, leaving sale and OP figures as
                ' stored.
                If drcDNM("DNM_GEN_TAN") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_GEN_TAN") = thisNumber.ValueText
                drcDNM("DNM_GEN_GAK") = DirectCast(clcDetail.Item("numGenkin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_TEI_GEN") = thisNumber.ValueText
                drcDNM("DNM_TEI_GNK") = DirectCast(clcDetail.Item("numGenkin" & strIndex), ClsITY012).ValueText
                LPsubSum()

                '売単価
            Case "numBaitan1" To "numBaitan" & c_INTMAXDETAIL.ToString
                If drcDNM("DNM_BAI_TAN") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_BAI_TAN") = thisNumber.ValueText
                drcDNM("DNM_BAI_GAK") = DirectCast(clcDetail.Item("numBaikin" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_TEI_BAI") = thisNumber.ValueText
                drcDNM("DNM_TEI_BIK") = DirectCast(clcDetail.Item("numBaikin" & strIndex), ClsITY012).ValueText
                LPsubSum()

                'OP単価
            Case "num_OPTanK1" To "num_OPTanK" & c_INTMAXDETAIL.ToString
                ' An OP-price edit refreshes only the OP amount, held in DNM_FIL_NUM1.
                If drcDNM("DNM_OPT_TAN") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_OPT_TAN") = thisNumber.ValueText
                drcDNM("DNM_FIL_NUM1") = DirectCast(clcDetail.Item("num_OPKin" & strIndex), ClsITY012).ValueText
                LPsubSum()

                'fil_num1
            Case "numFreeF1" To "numFreeF" & c_INTMAXDETAIL.ToString
                ' The free numeric fields pass the current blnChange as the fourth argument, where
                ' every other caller passes False.
                LPsubSetBindTrnValue("numFreeF", thisNumber, drcDNM, blnChange)

                'fil_num2
            Case "numFreeG1" To "numFreeG" & c_INTMAXDETAIL.ToString
                LPsubSetBindTrnValue("numFreeG", thisNumber, drcDNM, blnChange)

                '発注数
            Case "numTanisu1" To "numTanisu" & c_INTMAXDETAIL.ToString
                ' Unit-count and case-count edits update the row but do not call LPsubSum.
                If drcDNM("DNM_HTN_SU") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_HTN_SU") = thisNumber.ValueText
                drcDNM("DNM_TEI_HTN") = thisNumber.ValueText
            Case "numIrisu1" To "numIrisu" & c_INTMAXDETAIL.ToString
                If drcDNM("DNM_IRISU") <> thisNumber.ValueText Then blnChange = True
                drcDNM("DNM_IRISU") = thisNumber.ValueText
                drcDNM("DNM_HTN_SU") = DirectCast(clcDetail.Item("numTanisu" & strIndex), ClsITY012).ValueText
                drcDNM("DNM_TEI_HTN") = DirectCast(clcDetail.Item("numTanisu" & strIndex), ClsITY012).ValueText
            ' Any other numeric control leaves the row and blnChange as they are.
            Case Else
                Exit Sub

        End Select

    End Sub
#End Region

#Region "  cboHeader_SelectedIndexChanged"
    ''' <summary>
    ''' Only the cboMise combo is handled; disabled combos and any other name do nothing.
    ''' </summary>
    Private Sub cboHeader_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim cboHeader As System.Windows.Forms.ComboBox
        cboHeader = DirectCast(sender, System.Windows.Forms.ComboBox)

        If cboHeader.Enabled = False Then Exit Sub

        Dim intRow As Integer
        Dim drChanged As DataRow                  '検索された行

        '検索された行
        intRow = 0
        ' The header is always row 0 of drcDNHTemp.
        drChanged = drcDNHTemp.Item(intRow)

        Select Case cboHeader.Name
            Case "cboMise"
                Dim strMiseCode As String           '分類コード
                If cboHeader.Text.Trim = String.Empty Then
                    strMiseCode = String.Empty
                Else
                    ' The store code is the text before the first colon, e.g. "105:Central" gives
                    ' "105"; blank text gives an empty code.
                    strMiseCode = cboHeader.Text.Split(":")(0)
                End If
                ' Quotes in the code are doubled so it stays a valid DataTable.Select filter
                ' literal.
                Dim drsFind() As DataRow = dtSeiKyo.Select(" COP_COP_CD = '" & strMiseCode.Replace("'", "''") & "'")
                ' With no match, all four name and code fields are blanked rather than left
                ' showing the previous store.
                If drsFind.Length = 0 Then
                    txt_SEI_NM.Text = ""
                    num_SEI_CD.Text = ""
                    txt_MSE_NM.Text = ""
                    num_MSE_CD.Text = ""
                Else
                    txt_SEI_NM.Text = drsFind(0)("COP_HSI_NM")
                    num_SEI_CD.Text = drsFind(0)("COP_HSI_CD")
                    txt_MSE_NM.Text = drsFind(0)("COP_MSE_NM")
                    num_MSE_CD.Text = drsFind(0)("COP_MSE_CD")
                End If
                ' The line below sets blnChange to True anyway, so after this handler the flag is
                ' always True, whatever this test finds.
                If drChanged("DNH_MSE_CD") = num_SEI_CD.Text & num_MSE_CD.Text Then blnChange = True
                ' The stored code joins the billing code and the store code, e.g. "12" and "345"
                ' give "12345".
                drChanged("DNH_MSE_CD") = num_SEI_CD.Text & num_MSE_CD.Text
                drChanged("DNH_GRP_NM") = txt_SEI_NM.Text
                drChanged("DNH_MSE_NM") = txt_MSE_NM.Text
                drChanged("DNH_FIL_CHR5") = strMiseCode
                ' Every detail row receives the same joined code, so the lines always agree with
                ' the header.
                For Each drMise As DataRow In drcDNMTemp
                    drMise("DNM_MSE_CD") = num_SEI_CD.Text & num_MSE_CD.Text
                Next
                blnChange = True
        End Select

    End Sub
#End Region

#End Region

End Class
