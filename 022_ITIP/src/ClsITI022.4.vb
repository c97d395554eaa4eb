' Fills the slip display form from the rows of drcDenTemp. With mode 0 it first sets up paging and
' the header fields from the first row; on every call it then refreshes up to nine reusable detail
' lines, starting at row intStartRow. Most header and detail values are chosen by whether
' SSH_SJN_DT is null, and the lblS* values are compared with their lblK* counterparts and painted
' red where they differ. Null columns are overwritten in the DataRow itself with "" or 0 before
' they are read, so the cached table changes as a side effect. After the detail lines are filled,
' unused lines are hidden, and Label1 to Label4 are shown or hidden based on the last row
' processed.
Imports System.Data.SqlClient
Imports ITYP
Imports ITBP.ClsITB004
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ011
Imports ITZP.ClsITZ012
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITYP.ClsITYP001

Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form

#Region "処理名：画面表示処理"
    '*******************************************************************************
    '*　処理名：画面表示処理
    '*
    '*　機能
    '*      ：初期表示時の画面値設定、最新データの検索、スクロール時の画面値設定
    '*      ：最新データ検索の時intShoriMode = 0,スクロールの時は常に行う
    '*
    '*　引数　：intShoriMode  ：0.初期表示＆結果表示
    '*
    '*　戻り値：なし
    '*
    '*　備考　：
    '*
    '*******************************************************************************
    Private Sub LPsubDisplay(ByVal intShoriMode As Integer)

        ' drwTemp first holds the header row, then each detail row in turn, and is read again
        ' after the loop to decide the notice labels.
        Dim drwTemp As DataRow          '明細テンポラリＤＴＲ用
        Dim intRowCnt As Integer        'ループカウンタ
        Dim dblSuryo As Double          '数量用
        Dim dblSiireSuryo As Double     '仕入数量用
        ' Holds the magnitude of a negative quantity, so RoundDown is always called with a
        ' non-negative value and the sign is restored afterwards.
        Dim dblAmari As Double          '端数計算用
        ' Starts False on each call and is only ever set to True inside the loop, so one matching
        ' detail row among those displayed is enough to show Label4.
        Dim blnKensyu As Boolean


        ' Mode 0 is the only path that sets G_intDataCount, intStartRow, the scroll bar and the
        ' header. Any other mode reuses the values left by an earlier call and only redraws the
        ' detail lines, so a mode 0 call must come first.
        If intShoriMode = 0 Then

            '初期データ読込時
            '表示データの件数
            If drcDenTemp.Count > 9 Then
                ' The detail controls are numbered 1 to 9, so at most nine rows show at once. With
                ' more than nine rows the scroll bar maximum becomes Count - 5; for 15 rows that
                ' is 10. With nine or fewer, every row fits and the scroll bar is hidden.
                G_intDataCount = 9
                '縦スクロール最大値をセット
                ctlVScrollBar.Maximum = drcDenTemp.Count - 5
            Else
                ' A count of zero is stored here, but the header below still reads drcDenTemp(0),
                ' so this path needs at least one row.
                G_intDataCount = drcDenTemp.Count
                '縦スクロールは不要
                ctlVScrollBar.Visible = False
            End If

            ' Resetting both the scroll position and intStartRow to 1 makes the first page show
            ' rows 0 to G_intDataCount - 1.
            ctlVScrollBar.Value = 1
            '開始行の設定
            intStartRow = 1


            '見出し項目の表示
            drwTemp = drcDenTemp(0)


            ' The header is taken from the first row only. Each null header column is replaced
            ' with "" in the row itself, so the later comparisons and Text assignments never
            ' receive DBNull; later readers of drcDenTemp see the replaced values too.
            If IsDBNull(drwTemp.Item("SSH_SSI_NM")) = True Then
                drwTemp.Item("SSH_SSI_NM") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SEI_CD")) = True Then
                drwTemp.Item("SSH_SEI_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_MSE_CD")) = True Then
                drwTemp.Item("SSH_MSE_CD") = ""
            End If

            If IsDBNull(drwTemp.Item("SSH_SNS_NM")) = True Then
                drwTemp.Item("SSH_SNS_NM") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SSE_NM")) = True Then
                drwTemp.Item("SSH_SSE_NM") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_NOS_NM")) = True Then
                drwTemp.Item("SSH_NOS_NM") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SNS_CD")) = True Then
                drwTemp.Item("SSH_SNS_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_NOS_CD")) = True Then
                drwTemp.Item("SSH_NOS_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_HSI_CD")) = True Then
                drwTemp.Item("SSH_HSI_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SSI_CD")) = True Then
                drwTemp.Item("SSH_SSI_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SSI_DT")) = True Then
                drwTemp.Item("SSH_SSI_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_STO_KBN")) = True Then
                drwTemp.Item("SSH_STO_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SKI_CD")) = True Then
                drwTemp.Item("SSH_SKI_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SND_KBN")) = True Then
                drwTemp.Item("SSH_SND_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_NDN_KBN")) = True Then
                drwTemp.Item("SSH_NDN_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SMSG")) = True Then
                drwTemp.Item("SSH_SMSG") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SNS_MSG")) = True Then
                drwTemp.Item("SSH_SNS_MSG") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SHT_DT")) = True Then
                drwTemp.Item("SSH_SHT_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_HAT_DT")) = True Then
                drwTemp.Item("SSH_HAT_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_NOU_DT")) = True Then
                drwTemp.Item("SSH_NOU_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_TCY_DT")) = True Then
                drwTemp.Item("SSH_TCY_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SJU_DT")) = True Then
                drwTemp.Item("SSH_SJU_DT") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_NGK_GOU")) = True Then
                drwTemp.Item("SSH_NGK_GOU") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SNG_GOU")) = True Then
                drwTemp.Item("SSH_SNG_GOU") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_DEN_NO")) = True Then
                drwTemp.Item("SSH_DEN_NO") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_REN_NO")) = True Then
                drwTemp.Item("SSH_REN_NO") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_FIL_CHR1")) = True Then
                drwTemp.Item("SSH_FIL_CHR1") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SKD_NO")) = True Then
                drwTemp.Item("SSH_SKD_NO") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_STE_KBN")) = True Then
                drwTemp.Item("SSH_STE_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSH_SHO_KBN")) = True Then
                drwTemp.Item("SSH_SHO_KBN") = ""
            End If

            txtHatJigyoCD.Text = drwTemp.Item("SSH_MSE_CD")
            ' Dates are shown as eight zero-padded digits, or blank when the stored value is 0;
            ' for example 1234 shows as "00001234". IIf evaluates both of its arguments, so Format
            ' runs even when the blank is chosen.
            txtSiteiNouhinbi.Text = IIf(drwTemp.Item("SSH_NOU_DT") = 0, "", Format(drwTemp.Item("SSH_NOU_DT"), "00000000"))
            lblSNouhinbi1.Text = IIf(drwTemp.Item("SSH_TCY_DT") = 0, "", Format(drwTemp.Item("SSH_TCY_DT"), "00000000"))
            '2018/03/02 ADD---------------------------------------------------↓↓
            '                                             納品後訂正または商品検収訂正の場合
            If drwTemp.Item("SSH_SHU_DT") = 0 Then
                ' The header total stays blank while SSH_SHU_DT is 0.
                lblSGoukei1.Text = ""
            Else
                ' The "###,###,##0" pattern groups digits with commas and keeps one zero, so
                ' 1234567 shows as "1,234,567" and 0 as "0".
                lblSGoukei1.Text = Format(drwTemp.Item("SSH_NGK_GOU"), "###,###,##0")
            End If
            '2018/03/02 ADD---------------------------------------------------↑↑
            txtDenpyoNO.Text = drwTemp.Item("SSH_DEN_NO")
            txtKaiinJigyoCD.Text = drwTemp.Item("SSH_SEI_CD")
            ' SSH_SHO_KBN "0" maps to c_STRSHOUNIN2; every other value, including the ""
            ' substituted for null, maps to c_STRSHOUNIN1.
            If drwTemp.Item("SSH_SHO_KBN") = "0" Then
                txtShounin.Text = c_STRSHOUNIN2
            Else
                txtShounin.Text = c_STRSHOUNIN1
            End If

            ' A null SSH_SJN_DT selects the first layout. It shows values from SSH_HSI_CD,
            ' SSH_NOS_* and SSH_HAT_DT, clears the fields that the other branch fills, fixes the
            ' status to c_STRJOUKYO4 and takes the sequence number from SSH_REN_NO.
            If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                txtHatCD.Text = drwTemp.Item("SSH_HSI_CD")
                txtKaiinNM.Text = drwTemp.Item("SSH_SSI_NM")
                txtNounyuNM.Text = drwTemp.Item("SSH_NOS_NM")
                txtNounyuCD.Text = drwTemp.Item("SSH_NOS_CD")
                txtSimebi.Text = ""
                txtTokubai.Text = ""
                txtKikaku.Text = ""
                txtDenpyoKBN.Text = drwTemp.Item("SSH_NDN_KBN")
                txtMsg.Text = ""
                txtNMsg.Text = ""
                txtHattyubi.Text = IIf(drwTemp.Item("SSH_HAT_DT") = 0, "", Format(drwTemp.Item("SSH_HAT_DT"), "00000000"))
                lblKNouhinbi1.Text = ""
                lblKGoukei1.Text = ""
                txtKDenpyoNO.Text = ""
                txtTeisei.Text = ""
                txtJokyo.Text = c_STRJOUKYO4
                txtRenNO.Text = drwTemp.Item("SSH_REN_NO")
            Else
                ' With SSH_SJN_DT present, the code and name come from the SSH_SSI_* columns. The
                ' delivery name and code fall back to SSH_SSE_NM and SSH_SEI_CD when their
                ' SSH_SNS_* values are empty, and the sequence number comes from SSH_FIL_CHR1
                ' instead of SSH_REN_NO.
                txtKaiinNM.Text = drwTemp.Item("SSH_SSI_NM")
                txtHatCD.Text = drwTemp.Item("SSH_SSI_CD")
                If drwTemp.Item("SSH_SNS_NM") = "" Then
                    txtNounyuNM.Text = drwTemp.Item("SSH_SSE_NM")
                Else
                    txtNounyuNM.Text = drwTemp.Item("SSH_SNS_NM")
                End If
                If drwTemp.Item("SSH_SNS_CD") = "" Then
                    txtNounyuCD.Text = drwTemp.Item("SSH_SEI_CD")
                Else
                    txtNounyuCD.Text = drwTemp.Item("SSH_SNS_CD")
                End If
                txtSimebi.Text = IIf(drwTemp.Item("SSH_SSI_DT") = 0, "", Format(drwTemp.Item("SSH_SSI_DT"), "00000000"))
                ' SSH_STO_KBN "0" shows c_STRTUJONM; any other value shows c_STRTOKBAINM.
                If drwTemp.Item("SSH_STO_KBN") = "0" Then
                    txtTokubai.Text = c_STRTUJONM
                Else
                    txtTokubai.Text = c_STRTOKBAINM
                End If
                txtKikaku.Text = drwTemp.Item("SSH_SKI_CD")
                txtDenpyoKBN.Text = drwTemp.Item("SSH_SND_KBN")
                txtMsg.Text = drwTemp.Item("SSH_SMSG")
                txtNMsg.Text = drwTemp.Item("SSH_SNS_MSG")
                ' Unlike the other dates here, SSH_SHT_DT is formatted without a zero check, so a
                ' 0 shows as "00000000".
                txtHattyubi.Text = Format(drwTemp.Item("SSH_SHT_DT"), "00000000")
                lblKNouhinbi1.Text = IIf(drwTemp.Item("SSH_SJU_DT") = 0, "", Format(drwTemp.Item("SSH_SJU_DT"), "00000000"))
                If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                    lblKGoukei1.Text = ""
                Else
                    lblKGoukei1.Text = Format(drwTemp.Item("SSH_SNG_GOU"), "###,###,##0")
                End If
                txtKDenpyoNO.Text = drwTemp.Item("SSH_SKD_NO")
                ' Only "0", "1" and "2" are mapped. Any other SSH_STE_KBN leaves txtTeisei with
                ' the text it had before this call.
                Select Case drwTemp.Item("SSH_STE_KBN")
                    Case "0"
                        txtTeisei.Text = c_STRTEINM1
                    Case "1"
                        txtTeisei.Text = c_STRTEINM2
                    Case "2"
                        txtTeisei.Text = c_STRTEINM3
                End Select

                ' With SSH_STE_KBN "0", SSH_JYO_KBN picks the status. When SSH_JYO_KBN is not "0",
                ' the two delivery dates and the two totals are compared, and a mismatch is
                ' painted red; for example totals of 1000 and 980 turn both total labels red.
                If drwTemp.Item("SSH_STE_KBN") = "0" Then
                    If drwTemp.Item("SSH_JYO_KBN") = "0" Then
                        txtJokyo.Text = c_STRJOUKYO5
                    Else
                        txtJokyo.Text = c_STRJOUKYO2
                        If drwTemp.Item("SSH_TCY_DT") <> drwTemp.Item("SSH_SJU_DT") Then
                            lblSNouhinbi1.ForeColor = Color.Red
                            lblKNouhinbi1.ForeColor = Color.Red
                        Else
                            lblSNouhinbi1.ForeColor = Color.Black
                            lblKNouhinbi1.ForeColor = Color.Black
                        End If
                        If drwTemp.Item("SSH_NGK_GOU") <> drwTemp.Item("SSH_SNG_GOU") Then
                            lblSGoukei1.ForeColor = Color.Red
                            lblKGoukei1.ForeColor = Color.Red
                        End If
                    End If
                Else
                    ' Any SSH_STE_KBN other than "0" shows c_STRJOUKYO3 and blanks the delivery
                    ' date and total that were set on lblSNouhinbi1 and lblSGoukei1 above.
                    txtJokyo.Text = c_STRJOUKYO3
                    lblSNouhinbi1.Text = ""
                    lblSGoukei1.Text = ""
                End If

                txtRenNO.Text = drwTemp.Item("SSH_FIL_CHR1")
            End If

        End If

        For intRowCnt = 1 To G_intDataCount
        
            CType(clcDetail("txtJANCD" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("txtNShoCD" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("txtShoNM" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("numIrisu" + intRowCnt.ToString()), ClsITY012).Visible = True
            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("lblSTanisu" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKTanisu" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).Visible = True
            CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).Visible = True
            CType(clcDetail("numNGentanka" + intRowCnt.ToString()), ClsITY012).Visible = True
            CType(clcDetail("numSite" + intRowCnt.ToString()), ClsITY012).Visible = True
            CType(clcDetail("txtYoteibi" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("txtNouhinCD" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("txtNouhinkekka" + intRowCnt.ToString()), ClsITY011).Visible = True
            CType(clcDetail("txtFree" + intRowCnt.ToString()), ClsITY011).Visible = True
            '納品結果,2011/11/28 ADD End---------------------------------------------------------------------------

            'テンポラリ更新
            drwTemp = drcDenTemp(intRowCnt - 1 + (intStartRow - 1))

            '<<2018/02/15 未来№512 納品訂正 nullチェック追加ここから>>
            If IsDBNull(drwTemp.Item("SSH_STE_KBN")) = True Then
                drwTemp.Item("SSH_STE_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SJA_CD")) = True Then
                drwTemp.Item("SSM_SJA_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_JAN_CD")) = True Then
                drwTemp.Item("SSM_JAN_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SSH_CD")) = True Then
                drwTemp.Item("SSM_SSH_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SHO_CD")) = True Then
                drwTemp.Item("SSM_SHO_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SSH_KANA")) = True Then
                drwTemp.Item("SSM_SSH_KANA") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SHO_KANA")) = True Then
                drwTemp.Item("SSM_SHO_KANA") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SHT_IRI")) = True Then
                drwTemp.Item("SSM_SHT_IRI") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_IRISU")) = True Then
                drwTemp.Item("SSM_IRISU") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_STN_KBN")) = True Then
                drwTemp.Item("SSM_STN_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_HTN_KBN")) = True Then
                drwTemp.Item("SSM_HTN_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_HTN_SU")) = True Then
                drwTemp.Item("SSM_HTN_SU") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_STN_SU")) = True Then
                drwTemp.Item("SSM_STN_SU") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SU")) = True Then
                drwTemp.Item("SSM_SU") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SIR_SU")) = True Then
                drwTemp.Item("SSM_SIR_SU") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_GEN_GAK")) = True Then
                drwTemp.Item("SSM_GEN_GAK") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SNS_GAK")) = True Then
                drwTemp.Item("SSM_SNS_GAK") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SZI_KBN")) = True Then
                drwTemp.Item("SSM_SZI_KBN") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SZI_RIT")) = True Then
                drwTemp.Item("SSM_SZI_RIT") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SNS_GEN")) = True Then
                drwTemp.Item("SSM_SNS_GEN") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_GEN_TAN")) = True Then
                drwTemp.Item("SSM_GEN_TAN") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SSI_SIT")) = True Then
                drwTemp.Item("SSM_SSI_SIT") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SSI_DT")) = True Then
                drwTemp.Item("SSM_SSI_DT") = 0
            End If
            If IsDBNull(drwTemp.Item("SSM_SNO_CD")) = True Then
                drwTemp.Item("SSM_SNO_CD") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_SNO_NM")) = True Then
                drwTemp.Item("SSM_SNO_NM") = ""
            End If
            If IsDBNull(drwTemp.Item("SSM_HTK_KBN")) = True Then
                drwTemp.Item("SSM_HTK_KBN") = ""
            End If
            '<<2018/02/15 未来№512 納品訂正 nullチェック追加ここまで>>


            If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                ' With a null SSH_SJN_DT, the product fields come from SSM_JAN_CD, SSM_SHO_CD,
                ' SSM_SHO_KANA, SSM_IRISU and SSM_HTN_KBN, and every lblK* field is blanked.
                ' numZeirit gets its format pattern reset before it is cleared.
                CType(clcDetail("txtJANCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_JAN_CD")
                CType(clcDetail("txtNShoCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SHO_CD")
                CType(clcDetail("txtShoNM" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SHO_KANA")
                CType(clcDetail("numIrisu" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_IRISU")
                ' HTN_KBN values "1" to "4" map to the four unit names. Any other value leaves
                ' txtTani showing the text of whichever row this line showed before.
                Select Case drwTemp.Item("SSM_HTN_KBN")
                    Case "1"
                        CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM1
                    Case "2"
                        CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM2
                    Case "3"
                        CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM3
                    Case "4"
                        CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM4
                End Select
                CType(clcDetail("lblKTanisu" + intRowCnt.ToString()), Label).Text = ""
                CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = ""
                CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).Text = ""
                CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Text = ""
                CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).FormatText = "###.###"
                CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).Text = ""
                CType(clcDetail("numNGentanka" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_GEN_TAN")
                CType(clcDetail("numSite" + intRowCnt.ToString()), ClsITY012).Text = ""
                CType(clcDetail("txtYoteibi" + intRowCnt.ToString()), ClsITY011).Text = ""
                CType(clcDetail("txtNouhinCD" + intRowCnt.ToString()), ClsITY011).Text = ""
                CType(clcDetail("txtNouhinkekka" + intRowCnt.ToString()), ClsITY011).Text = ""

            '２００３．０８．２５　Ｇ＆Ｇ市販分
            Else
                ' With SSH_SJN_DT present, an empty SSM_SSH_CD selects the same columns as the
                ' null branch. Otherwise SSM_SJA_CD, SSM_SSH_CD, SSM_SSH_KANA, SSM_SHT_IRI,
                ' SSM_STN_KBN and SSM_SNS_GEN are used in their place.
                If drwTemp.Item("SSM_SSH_CD") = "" Then
                    CType(clcDetail("txtJANCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_JAN_CD")
                    CType(clcDetail("txtNShoCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SHO_CD")
                    CType(clcDetail("txtShoNM" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SHO_KANA")
                    CType(clcDetail("numIrisu" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_IRISU")
                    Select Case drwTemp.Item("SSM_HTN_KBN")
                        Case "1"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM1
                        Case "2"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM2
                        Case "3"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM3
                        Case "4"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM4
                    End Select
                    CType(clcDetail("numNGentanka" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_GEN_TAN")

                Else

                    CType(clcDetail("txtJANCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SJA_CD")
                    CType(clcDetail("txtNShoCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SSH_CD")
                    CType(clcDetail("txtShoNM" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SSH_KANA")
                    CType(clcDetail("numIrisu" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_SHT_IRI")
                    Select Case drwTemp.Item("SSM_STN_KBN")
                        Case "1"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM1
                        Case "2"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM2
                        Case "3"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM3
                        Case "4"
                            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Text = c_STRTANINM4
                    End Select

                    CType(clcDetail("numNGentanka" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_SNS_GEN")
                End If

                If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                    CType(clcDetail("lblKTanisu" + intRowCnt.ToString()), Label).Text = ""
                Else
                    ' The unit count is grouped with commas; 0 shows as "0".
                    CType(clcDetail("lblKTanisu" + intRowCnt.ToString()), Label).Text = Format(drwTemp.Item("SSM_STN_SU"), "###,###,##0")
                End If

                ' When SSM_HTK_KBN is "1", the quantity always shows two decimals; for example
                ' 12.5 shows as "12.50".
                If drwTemp.Item("SSM_HTK_KBN") = "1" Then
                    ' SSM_SIR_SU is read into dblSiireSuryo in both branches; only its formatting
                    ' differs.
                    dblSiireSuryo = drwTemp.Item("SSM_SIR_SU")

                    If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                        CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = ""
                    Else
                        CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = Format(dblSiireSuryo, "###,###,##0.00")
                    End If

                Else
                    dblSiireSuryo = drwTemp.Item("SSM_SIR_SU")

                    If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                        CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = ""
                    Else
                        ' For other rows, while SSH_SHU_DT is 0 the quantity keeps up to two
                        ' decimals with no trailing zeros, so 12.5 shows as "12.5". Once
                        ' SSH_SHU_DT is set, the quantity is reduced to a whole number.
                        If drwTemp.Item("SSH_SHU_DT") = 0 Then  '数量小数点第二位まで表示
                            CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = Format(dblSiireSuryo, "##,###,###,##0.##")
                        Else
                            ' Negative quantities are negated, passed to RoundDown with 0 digits
                            ' and negated back, so rounding works on the magnitude. For example,
                            ' -3.7 is handled as RoundDown(3.7, 0) and the result is made
                            ' negative.
                            If dblSiireSuryo < 0 Then
                                dblAmari = dblSiireSuryo * (-1)
                                dblAmari = RoundDown(dblAmari, 0)
                                dblSiireSuryo = dblAmari * (-1)
                            Else
                                dblSiireSuryo = RoundDown(dblSiireSuryo, 0)
                            End If
                            CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Text = Format(dblSiireSuryo, "#,###,###,##0")
                        End If
                    End If
                End If
                If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                    CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).Text = ""
                Else
                    CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).Text = Format(drwTemp.Item("SSM_SNS_GAK"), "###,###,##0")
                End If
                ' Tax divisions "1" to "4" pick the tax names, and other values leave the previous
                ' text. The rate uses "##0.000", so 8 shows as "8.000".
                Select Case drwTemp.Item("SSM_SZI_KBN")
                    Case "1"
                        CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Text = c_STRZEINM1
                    Case "2"
                        CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Text = c_STRZEINM2
                    Case "3"
                        CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Text = c_STRZEINM3
                    Case "4"
                        CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Text = c_STRZEINM4
                End Select
                If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = True Then
                    CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).FormatText = "###.###"
                    CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).Text = ""
                Else
                    CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).Text = Format(drwTemp.Item("SSM_SZI_RIT"), "##0.000")
                End If

                ' numSite is filled even when its value is zero. txtYoteibi is blank for an
                ' SSM_SSI_DT of 0 and shows eight zero-padded digits otherwise.
                CType(clcDetail("numSite" + intRowCnt.ToString()), ClsITY012).Text = drwTemp.Item("SSM_SSI_SIT")
                If drwTemp.Item("SSM_SSI_DT") = 0 Then
                    CType(clcDetail("txtYoteibi" + intRowCnt.ToString()), ClsITY011).Text = ""
                Else
                    CType(clcDetail("txtYoteibi" + intRowCnt.ToString()), ClsITY011).Text = _
                                              Format(drwTemp.Item("SSM_SSI_DT"), "00000000")
                End If

                ' The delivery code and result name are copied as stored, which is "" after the
                ' null substitution above.
                CType(clcDetail("txtNouhinCD" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SNO_CD")
                CType(clcDetail("txtNouhinkekka" + intRowCnt.ToString()), ClsITY011).Text = drwTemp.Item("SSM_SNO_NM")

                '２０１１／１月度改正対応　ＡＤＤ Start----------------------------------------------------------------
                If ITZ99Z.p_strChainCD = "4902220000005" Then
                    ' The flag is raised only for the chain code compared above, and only when
                    ' SSM_FIL_CHR5 is not null and equals "1". The check sits in the non-null
                    ' SSH_SJN_DT branch, so rows without SSH_SJN_DT never raise it.
                    If IsDBNull(drwTemp.Item("SSM_FIL_CHR5")) = False Then
                        '原料支給ﾌﾗｸﾞが１の場合、原料支給欄をに文言を表示
                        If drwTemp.Item("SSM_FIL_CHR5") = "1" Then

                            blnKensyu = True

                        End If
                    End If

                End If
                '２０１１／１月度改正対応　ＡＤＤ End------------------------------------------------------------------

            End If

            ' txtFree is filled from LPstrGetBindTrnValue for every displayed row, whichever
            ' branch was taken.
            CType(clcDetail("txtFree" + intRowCnt.ToString()), ClsITY011).Text = LPstrGetBindTrnValue("txtFree", drwTemp)


            'Add Start------------------------------------------------------------------------------------------------
            '納品処理の場合
            If drwTemp.Item("SSH_STE_KBN") <> "0" And drwTemp.Item("SSH_SJN_DT") & "" <> "" Then
                ' Concatenating SSH_SJN_DT with "" turns DBNull into "", so this test holds only
                ' for rows that have an SSH_SJN_DT and an SSH_STE_KBN other than "0". Those rows
                ' show no lblS* unit count, quantity or cost. VB's And evaluates both sides.
                CType(clcDetail("lblSTanisu" + intRowCnt.ToString()), Label).Text = ""
                CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Text = ""
                CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).Text = ""

            Else
                'Add End--------------------------------------------------------------------------------------------------

                If drwTemp.Item("SSM_HTK_KBN") = "1" Then
                    ' Every other row depends on SSH_SHU_DT: while it is 0, the quantity, unit
                    ' count and cost are blank. With SSM_HTK_KBN "1" the quantity shows two
                    ' decimals; other rows are reduced to a whole number, with the same sign
                    ' handling as dblSiireSuryo.
                    dblSuryo = drwTemp.Item("SSM_SU")
                    If drwTemp.Item("SSH_SHU_DT") = 0 Then
                        CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Text = ""
                    Else
                        CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Text = Format(dblSuryo, "###,###,##0.00")
                    End If
                Else
                    dblSuryo = drwTemp.Item("SSM_SU")
                    If drwTemp.Item("SSH_SHU_DT") = 0 Then '商品検収処理でない場合
                        CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Text = ""
                    Else
                        If dblSuryo < 0 Then
                            dblAmari = dblSuryo * (-1)
                            dblAmari = RoundDown(dblAmari, 0)
                            dblSuryo = dblAmari * (-1)
                        Else
                            dblSuryo = RoundDown(dblSuryo, 0)
                        End If
                        CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Text = Format(dblSuryo, "#,###,###,##0")
                    End If
                End If

                ' The unit count and cost use the same comma grouping, so 1500 shows as "1,500".
                If drwTemp.Item("SSH_SHU_DT") = 0 Then      '商品検収日がない場合
                    CType(clcDetail("lblSTanisu" + intRowCnt.ToString()), Label).Text = ""
                Else
                    CType(clcDetail("lblSTanisu" + intRowCnt.ToString()), Label).Text = Format(drwTemp.Item("SSM_HTN_SU"), "###,###,##0")
                End If

                If drwTemp.Item("SSH_SHU_DT") = 0 Then      '商品検収改正日がない場合
                    CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).Text = ""
                Else
                    CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).Text = Format(drwTemp.Item("SSM_GEN_GAK"), "###,###,##0")
                End If
                'Add Start------------------------------------------------------------------------------------------------
            End If
            'Add End--------------------------------------------------------------------------------------------------

            '訂正時の表示文字色設定　訂正項目が異なる場合、赤色表示
            If IsDBNull(drwTemp.Item("SSH_SJN_DT")) = False Then
                ' Colours are set to either red or black on each pass, because the same nine
                ' controls show other rows whenever intStartRow changes. A 0 SSH_SHU_DT also
                ' forces red: SSM_SU 5 against SSM_SIR_SU 5 still shows red in that case. Rows
                ' with a null SSH_SJN_DT keep whatever colour the line already had.
                If drwTemp.Item("SSM_SU") <> drwTemp.Item("SSM_SIR_SU") Or drwTemp.Item("SSH_SHU_DT") = 0 Then
                    CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).ForeColor = Color.Red
                    CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).ForeColor = Color.Red
                Else
                    CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).ForeColor = Color.Black
                    CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).ForeColor = Color.Black
                End If
                If drwTemp.Item("SSM_GEN_GAK") <> drwTemp.Item("SSM_SNS_GAK") Or drwTemp.Item("SSH_SHU_DT") = 0 Then
                    CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).ForeColor = Color.Red
                    CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).ForeColor = Color.Red
                Else
                    CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).ForeColor = Color.Black
                    CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).ForeColor = Color.Black
                End If
            End If

        Next intRowCnt

        '未使用行を消去
        '行数 >= G_intDataCount+1 から最終行に対し以下の表示物を消去
        For intRowCnt = G_intDataCount + 1 To 9
            
            ' Lines after G_intDataCount, up to 9, are hidden. With nine rows or more this range
            ' is empty and nothing is hidden.
            CType(clcDetail("txtJANCD" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("txtNShoCD" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("txtShoNM" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("numIrisu" + intRowCnt.ToString()), ClsITY012).Visible = False
            CType(clcDetail("txtTani" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("lblSTanisu" + intRowCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKTanisu" + intRowCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblSSuryo" + intRowCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKSuryo" + intRowCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblSGenka" + intRowCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKGenka" + intRowCnt.ToString()), Label).Visible = False
            '納品結果,2011/11/28 ADD Start-------------------------------------------------------------------------
            CType(clcDetail("txtZeiKBN" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("numZeirit" + intRowCnt.ToString()), ClsITY012).Visible = False
            CType(clcDetail("numNGentanka" + intRowCnt.ToString()), ClsITY012).Visible = False
            CType(clcDetail("numSite" + intRowCnt.ToString()), ClsITY012).Visible = False
            CType(clcDetail("txtYoteibi" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("txtNouhinCD" + intRowCnt.ToString()), ClsITY011).Visible = False
            CType(clcDetail("txtNouhinkekka" + intRowCnt.ToString()), ClsITY011).Visible = False

            CType(clcDetail("txtFree" + intRowCnt.ToString()), ClsITY011).Visible = False
            '納品結果,2011/11/28 ADD End---------------------------------------------------------------------------

        Next intRowCnt

        ' At this point drwTemp is the last detail row processed, or the header row when no detail
        ' line was filled. The column checks come first because reading a column missing from the
        ' table throws. When either column is absent, Label1 to Label3 keep their previous
        ' visibility.
        If drwTemp.Table.Columns.Contains("SSH_FIL_CHR4") = True And drwTemp.Table.Columns.Contains("SSH_FIL_CHR5") = True Then
            If drwTemp.Item("SSH_FIL_CHR5") Is DBNull.Value = False And drwTemp.Item("SSH_FIL_CHR4") Is DBNull.Value = False Then
                '電子発注の場合１１／５月度改正文言を表示
                If IsNumeric(drwTemp.Item("SSH_FIL_CHR5")) And drwTemp.Item("SSH_FIL_CHR4") = "1'1'1'1" Then
                    ' The notices appear only when SSH_FIL_CHR5 is numeric and SSH_FIL_CHR4 equals
                    ' the literal compared here. CInt turns SSH_FIL_CHR5 into the day count in the
                    ' sentence, so "30" ends the text with "納品日の  30日以内です。".
                    Me.Label2.Text = "支払期日は、現行の商品取引契約書及び商品取引契約書に関する覚書によります。原料の発注の場" + vbCrLf _
                               + "合、支払期日、方法等は原料の売買に関する契約書によります。支払方法は、現行の商品取引契約書" + vbCrLf _
                               + "及び商品取引契約書に関する覚書によります。原料の発注の場合、支払期日、方法等は原料の売買に" + vbCrLf _
                               + "関する契約書によります。商品受入検査終了日は、納品日の  " & CInt(drwTemp.Item("SSH_FIL_CHR5")) & "日以内です。"
                    ' Label3's text does not depend on the row; only its visibility follows the
                    ' same test as Label2, and Label1 to Label3 are shown or hidden together.
                    Me.Label3.Text = "電子記録債権サービスでのお支払の場合、電子記録債権金額は、日生協原価金額に同じで" + vbCrLf _
                               + "す。電子記録債権満期日は、左記記載の覚書によります。"
                    Me.Label1.Visible = True
                    Me.Label2.Visible = True
                    Me.Label3.Visible = True
                    '２０１１／１月度改正対応　ＡＤＤ End----------------------------------------------------------------
                Else
                    Me.Label1.Visible = False
                    Me.Label2.Visible = False
                    Me.Label3.Visible = False
                End If
            Else
                ' A null in either column hides all three notices.
                Me.Label1.Visible = False
                Me.Label2.Visible = False
                Me.Label3.Visible = False
            End If
        End If

        '２０１１／１月度改正対応　ＡＤＤ Start----------------------------------------------------------------
        '用途　：原料支給欄に文言を表示する　（チェーンコード　４９０２２２０００００５の場合はココに設定）
        If blnKensyu = True Then
            '表示項目の設定
            Me.Label4.Text = "原料支給欄 １：支給する原材料の品名、数量、引渡期日、対価、決裁期日、決裁方法等" + vbCrLf _
                           + "は、別途交付する「支給原材料明細書」及び「納品明細書」によります。"

            ' Label4's text is assigned only when it is shown; when hidden, it keeps whatever text
            ' it had.
            Me.Label4.Visible = True
        Else
            Me.Label4.Visible = False
        End If
        '２０１１／１月度改正対応　ＡＤＤ End------------------------------------------------------------------

    End Sub
#End Region

End Class
