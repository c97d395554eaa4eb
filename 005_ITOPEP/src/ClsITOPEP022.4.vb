' Shows one order slip next to its matching receipt data, marks differences in red and derives a
' delivery status for the slip. OnLoad applies the screen settings and runs LPblnInitSec, which
' calls LPblnReadDB to fill dtDen and dtDenTemp with one row per order line. LPsubDisplay then
' fills the header from the first row and up to nine detail rows from the window that starts at
' intStartRow. Detail controls are found by name plus a row number from 1 to 9 through clcDetail,
' which OnLoad must fill before any display. The settings loaded in OnLoad are dropped in
' OnClosed, and the two write the start and end entries of the operation history.
Imports ITZP
Imports ITYP
Imports ITYP.clsITY
Imports ITYP.clsITY011
Imports ITOP.ITO99Z

Partial Public Class ClsITOPEP022


    Inherits System.Windows.Forms.Form


    '******************************************************************************
    '*                          OVERRIDE
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim strJokyoDen As String = "NO"
        Dim strJokyoNou As String = "NO"

        ' Raises the Load event before any settings are applied or data is read.
        MyBase.OnLoad(e)

        'コントロールを配列に格納
        Dim ctForm As Control
        ' Each control in grpDetail is keyed by its own name, so LPsubDisplay can find, for
        ' example, lblKSuryo3 by joining a prefix and a row number.
        For Each ctForm In Me.grpDetail.Controls
            clcDetail.Add(ctForm, ctForm.Name)
        Next

        '初期値
        c_STRSCROLLFLG = 99

        With CType(ITO99Z, ClsITZ99Z).p_ITZ09E
            ' If the settings for ITOPEP022 cannot be read, loading stops here: no data is read
            ' and no start entry is written to the history.
            If Not .GetConfFile("ITOPEP", "ITOPEP022", "ITOPEP022") Then '個ユ設定の
                Return
            End If
            ' The same settings table is applied to the form, the two groups and each label in
            ' turn, keyed by this form's name.
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.grpHeader, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKaiinNM, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblHatJigyoCD, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblSGoukei, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKGoukei, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblDenpyoNO, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKDenpyoNO, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblJokyo, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblSimebi, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblTokubai, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblDenpyoKBN, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblJANCD, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblNShoCD, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblSTanisu, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblSSuryo, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblSGenka, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblNouhinkekkaCD, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblShoNM, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKTanisu, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKSuryo, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblKGenka, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理
            .SetCtlProp(Me.Name, Me.lblFree, .p_dsModConf.Tables("ITOPEP022")) '項目属性取得処理

        End With

        ' The bar starts at position 1 and visible; LPsubDisplay hides it again when the slip has
        ' nine rows or fewer.
        ctlVScrollBar.Value = 1
        ctlVScrollBar.Visible = True

        ' Repaints so the applied settings show before the database read.
        Me.Refresh()

        ' Logs the start of this screen with the current chain and vendor; OnClosed logs the
        ' matching end entry.
        p_ITZ09F.WriteOPHistory(2, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, p_ITZ09C.GetFormName(Me), p_ITZ09C.GetFormName(Me) & "開始")

        ' When the slip has no rows, LPblnReadDB has already shown a message, so the form just
        ' closes.
        If Not LPblnInitSec Then '初期処理
            Me.Close()
        End If

        ' c_STRSCROLLFLG is held at 99 from before the settings are applied until here, so it
        ' covers the first drawing of the rows and the scroll bar changes made in LPsubDisplay; it
        ' is reset even when the form is closing.
        c_STRSCROLLFLG = 0

    End Sub

    Private Sub LPsubSetDebugInfo()
        ' Replaces the shared chain and vendor codes that the query in LPblnReadDB filters on with
        ' fixed values.
        p_strChainCD = "4902220000005"
        p_strVenderCD = "999999"
    End Sub

    '******************************************************************************
    '*	処理名  ｜初期処理
    '*	機能	｜
    '******************************************************************************
    Private Function LPblnInitSec() As Boolean
        '初期設定

        If Not LPblnReadDB() Then '伝票検索
            ' No rows were found; the caller closes the form.
            Return False
        End If

        ' Mode 0 sets the row count, scroll bar and header, then draws detail rows 1 to 9 from the
        ' first data row.
        LPsubDisplay(0)
        ' The status is judged row by row as rows are drawn, so the rows past the first nine are
        ' drawn once as well before the first nine are shown again.
        For intStartRow = 2 To drcDenTemp.Count - 8
            ' For 12 rows intStartRow runs 2 to 4, and at 4 the last drawn row is index 8 + 3 =
            ' 11, the last row, so every row is judged; with nine rows or fewer the loop body
            ' never runs.
            LPsubDisplay(1)
        Next
        ' Resets the window to the top so the form opens on the first nine rows.
        intStartRow = 1
        LPsubDisplay(1)

        LPblnInitSec = True

    End Function

    '******************************************************************************
    '*	処理名  ｜プロパティイベント・ハンドラの追加／削除
    '*	機能	｜
    '******************************************************************************
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        ' Each AddHandler registers one more call, so on and off calls must be paired or
        ' ValueChanged runs the handler more than once.
        If blnOn Then
            AddHandler Me.ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            RemoveHandler Me.ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If

    End Sub


    '******************************************************************************
    '*                         FormClosing
    '******************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim intYesNo As MsgBoxResult

        MyBase.OnClosing(e)
    End Sub

    '******************************************************************************
    '*                         FormClosed
    '******************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        MyBase.OnClosed(e)

        ' Releases the settings that GetConfFile loaded in OnLoad under the same two keys.
        p_ITZ09E.DropConfData("ITOPEP", "ITOPEP022")

        ' Writes the end entry that pairs with the start entry from OnLoad.
        p_ITZ09F.WriteOPHistory(2, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, p_ITZ09C.GetFormName(Me), p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Reads one slip for the shared chain and vendor codes, DEN_NO and MSE_CD into dsDen and gives
    ''' the form two separate copies of the result; returns False, after showing message 10, when
    ''' nothing matches.
    ''' </summary>
    Private Function LPblnReadDB() As Boolean
        '未確定伝票表取得処理

        Dim strSQL As String

        '伝票データセット２のクリア
        Try
            ' An exception from any of these clears is swallowed, and the clears after it in the
            ' block are then skipped.
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch ex As Exception
            'NOP
        End Try

        ' Each result row is one order line (SJM) carrying its order header (SJH) values, plus the
        ' receipt header (NYH) and receipt line (NYM) values that match it.
        strSQL = "SELECT " & vbCrLf
        strSQL += "  ITTSJH.SJH_SYA_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_GEN_KEI " & vbCrLf
        strSQL += " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_URI_KBN  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_BUMON_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_KOU_CD  " & vbCrLf
        strSQL += " ,ITTSJM.SJM_SU      " & vbCrLf
        strSQL += " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
        strSQL += " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
        strSQL += " ,ITTSJM.SJM_JAN_CD " & vbCrLf
        strSQL += " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
        strSQL += " ,ITTSJM.SJM_GYO_NO " & vbCrLf
        strSQL += " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
        strSQL += " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
        strSQL += " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
        strSQL += " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
        strSQL += " ,ITTNYH.NYH_GEN_KEI " & vbCrLf
        strSQL += " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
        strSQL += " ,ITTNYH.NYH_FIL_CHR1  " & vbCrLf
        strSQL += " ,ITTNYM.NYM_SU      " & vbCrLf
        strSQL += " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
        strSQL += " ,ITTNYM.NYM_GEN_GAK " & vbCrLf
        strSQL += " ,ITTNYM.NYM_SHO_KKK " & vbCrLf
        strSQL += " ,ITTNYM.NYM_SHO_NM  " & vbCrLf
        ' Lines join their header on company, store, vendor, slip number and FIL_CHR1; being left
        ' joins, a header with no lines still yields one row, and an order with no receipt yields
        ' null receipt columns, which LPsubDisplay reads as not delivered.
        strSQL += "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSQL += "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL += "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSQL += "LEFT JOIN ITTNYH" & vbCrLf
        strSQL += "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL += "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL += "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL += "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL += "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        ' Receipt lines also match on the line number, so each order line is paired with receipt
        ' lines of the same number.
        strSQL += "LEFT JOIN ITTNYM" & vbCrLf
        strSQL += "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
        strSQL += "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
        strSQL += "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
        strSQL += "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
        strSQL += "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
        strSQL += "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf

        ' Single quotes in each value are doubled so the value stays inside its SQL string
        ' literal.
        strSQL += "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL += "AND    ITTSJH.SJH_TRI_CD = '" & Replace(p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL += "AND    ITTSJH.SJH_DEN_NO ='" & Replace(DEN_NO, "'", "''") & "'" & vbCrLf
        strSQL += "AND    ITTSJH.SJH_MSE_CD ='" & Replace(MSE_CD, "'", "''") & "'" & vbCrLf
        strSQL += "AND    ITTSJH.SJH_DEL_F  = 0   " & vbCrLf
        ' The null case keeps order lines that have no receipt header at all; without it the left
        ' join to ITTNYH would act as an inner join.
        strSQL += "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf

        ' Rows come back in line-number order, which is the order the detail rows are drawn in.
        strSQL += "ORDER BY ITTSJM.SJM_GYO_NO ASC " & vbCrLf

        ' 共通クラスのメソッド"データセットオープン”をコールする。

        CType(ITO99Z, ClsITZ99Z).p_ITZ09D.OpenDataSet(dsDen, C_STRSSH, strSQL)

        'データグリッドテーブルピクのカウント

        dtDen = dsDen.Tables(C_STRSSH).Copy

        

        ' Copy gives dtDenTemp its own rows, so the null replacements LPsubDisplay writes into
        ' drcDenTemp leave dtDen as read.
        dtDenTemp = dsDen.Tables(C_STRSSH).Copy

        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows


        If drcDen.Count = 0 Then '取得データ数が０なら



            p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' intShoriMode 0 sets the row count, the scroll bar and the header from the first row, then
    ''' draws; any other value only redraws the detail rows at the current intStartRow, reusing
    ''' G_intDataCount from the last mode 0 call.
    ''' </summary>
    Private Sub LPsubDisplay(ByVal intShoriMode As Integer)

        Dim drcDenA As DataRow
        Dim intI As Integer
        Dim dblTaniGet As Double

        Dim dblTanPri As Double
        Dim intPriKei As Integer
        Dim intTaniTemp As Double


        'それぞれの項目に値を設定
        If intShoriMode = 0 Then

            'データ数分表示
            If drcDenTemp.Count > 9 Then
                ' For example, 15 rows show 9 at a time with a scroll Maximum of 10.
                G_intDataCount = 9
                ctlVScrollBar.Maximum = drcDenTemp.Count - 5
            Else
                ' With nine rows or fewer every row fits, so the bar is hidden and the detail rows
                ' past G_intDataCount are hidden at the end.
                G_intDataCount = drcDenTemp.Count
                ctlVScrollBar.Visible = False
            End If

            'スクロールバーの初期化
            ctlVScrollBar.Value = 1
            ' intStartRow is the 1-based data row shown in detail row 1.
            intStartRow = 1

            ''''''ヘッダー部の表示

            'データセット内容コピー

            drcDenA = drcDenTemp(0)

            'データセット内容コピー

            '　2009/01/18　追加　 >>>>>>>>>>>>>>>>>>>
            If IsDBNull(drcDenA("SJH_DEN_NO")) Then
                ' DBNull values are replaced in the row itself, so the text assignments and Format
                ' calls below get a string or a number for these columns.
                drcDenA("SJH_DEN_NO") = ""
            End If
            '　2009/01/18　追加　 <<<<<<<<<<<<<<<<<<<

            If IsDBNull(drcDenA("SJH_KEN_DT")) Then
                ' A missing date becomes 0 before EditDateSrash formats it.
                drcDenA("SJH_KEN_DT") = 0
            End If

            If IsDBNull(drcDenA("SJH_MSE_CD")) Then
                drcDenA("SJH_MSE_CD") = ""
            End If

            If IsDBNull(drcDenA("SJH_MSE_NM")) Then
                drcDenA("SJH_MSE_NM") = ""
            End If

            If IsDBNull(drcDenA("SJH_URI_KBN")) Then
                drcDenA("SJH_URI_KBN") = ""
            End If

            If IsDBNull(drcDenA("SJH_BUMON_CD")) Then
                drcDenA("SJH_BUMON_CD") = ""
            End If

            If IsDBNull(drcDenA("SJH_KOU_CD")) Then
                drcDenA("SJH_KOU_CD") = ""
            End If

            If IsDBNull(drcDenA("SJH_FIL_CHR1")) Then
                drcDenA("SJH_FIL_CHR1") = ""
            End If

            If IsDBNull(drcDenA("SJH_GEN_KEI")) Then
                ' Zeroing SJH_GEN_KEI keeps the total comparison and Format below from meeting
                ' DBNull.
                drcDenA("SJH_GEN_KEI") = 0
            End If

            '発操作会社名の表示

            Me.txtHatJigyoCD.Text = drcDenA("SJH_BUMON_CD")

            ' With no receipt total the receipt total label is left blank and no comparison is
            ' made.
            If IsDBNull(drcDenA("NYH_GEN_KEI")) Then
                Me.lblSGoukei1.Text = ""

            Else
                ' Fix drops the fraction before formatting, so 1234.7 shows as 1,234 and 0 shows
                ' as 0.
                Me.lblSGoukei1.Text = Format(Fix(drcDenA("NYH_GEN_KEI")), "###,###,##0")

                ' The order total label turns red when the two totals differ; nothing in this
                ' method sets its color back.
                If drcDenA("SJH_GEN_KEI") <> drcDenA("NYH_GEN_KEI") Then
                    Me.lblKGoukei1.ForeColor = Color.Red

                End If

            End If

            Me.txtDenpyoNO.Text = drcDenA("SJH_DEN_NO")

            ' Shows store code and store name joined by a colon.
            Me.txtKaiinNM.Text = drcDenA("SJH_MSE_CD") & ":" & drcDenA("SJH_MSE_NM")


            Me.txtSimebi.Text = p_ITZ09B.EditDateSrash(drcDenA("SJH_KEN_DT"))
            Me.txtTokubai.Text = drcDenA("SJH_URI_KBN")
            Me.txtDenpyoKBN.Text = drcDenA("SJH_KOU_CD")


            Me.lblKGoukei1.Text = Format(Fix(drcDenA("SJH_GEN_KEI")), "###,###,##0")


            Me.txtKDenpyoNO.Text = drcDenA("SJH_FIL_CHR1")

        Else
            '再表示処理（取引先発注変更サイン入力受信時）

        End If

        ' Detail row intI shows data row intI - 1 + (intStartRow - 1); with intStartRow 3, detail
        ' row 1 shows index 2 and detail row 9 shows index 10.
        For intI = 1 To G_intDataCount

            CType(clcDetail.Item("txtJANCD" & intI.ToString), ClsITY011).Visible = True
            CType(clcDetail.Item("txtNShoCD" & intI.ToString), ClsITY011).Visible = True
            CType(clcDetail.Item("txtShoNM" & intI.ToString), ClsITY011).Visible = True
            CType(clcDetail.Item("lblSTanisu" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("lblSSuryo" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("lblSGenka" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).Visible = True
            CType(clcDetail.Item("txtNouhinCD" & intI.ToString), ClsITY011).Visible = True
            CType(clcDetail.Item("txtFree" & intI.ToString), ClsITY011).Visible = True

            ' The order-side labels first take the receipt-side label colors, so red left from an
            ' earlier window is cleared before this row's comparisons run.
            CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).ForeColor = CType(clcDetail.Item("lblSSuryo" & intI.ToString), Label).ForeColor
            CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).ForeColor = CType(clcDetail.Item("lblSTanisu" & intI.ToString), Label).ForeColor
            CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).ForeColor = CType(clcDetail.Item("lblSGenka" & intI.ToString), Label).ForeColor

            drcDenA = drcDenTemp(intI - 1 + (intStartRow - 1))

            '　2009/01/18　追加　 >>>>>>>>>>>>>>>>>>>
            If IsDBNull(drcDenA("SJM_JAN_CD")) Then
                ' Null order-line values are replaced in the row itself, so a later redraw of this
                ' row finds values instead of DBNull.
                drcDenA("SJM_JAN_CD") = ""
            End If
            If IsDBNull(drcDenA("NYM_SHO_NM")) Then
                drcDenA("NYM_SHO_NM") = ""
            End If
            If IsDBNull(drcDenA("SJM_SHO_KBN")) Then
                drcDenA("SJM_SHO_KBN") = ""
            End If
            If IsDBNull(drcDenA("NYM_SHO_KKK")) Then
                drcDenA("NYM_SHO_KKK") = ""
            End If

            If IsDBNull(drcDenA("SJM_GYO_NO")) Then
                drcDenA("SJM_GYO_NO") = ""
            End If
            If IsDBNull(drcDenA("SJM_SU")) Then
                drcDenA("SJM_SU") = 0
            End If
            If IsDBNull(drcDenA("SJM_GEN_TAN")) Then
                drcDenA("SJM_GEN_TAN") = 0
            End If
            If IsDBNull(drcDenA("SJM_GEN_GAK")) Then
                drcDenA("SJM_GEN_GAK") = 0
            End If

            '　2009/01/18　追加　 <<<<<<<<<<<<<<<<<<<
            If drcDenA("NYM_SHO_NM") = "" Then
                ' Without a receipt item name only SJM_JAN_CD is shown; otherwise the two are
                ' joined with a colon.
                CType(clcDetail.Item("txtSHONM" & intI.ToString), ClsITY011).Text = drcDenA("SJM_JAN_CD")
            Else
                CType(clcDetail.Item("txtSHONM" & intI.ToString), ClsITY011).Text = drcDenA("SJM_JAN_CD") & ":" & drcDenA("NYM_SHO_NM")
            End If

            CType(clcDetail.Item("txtJANCD" & intI.ToString), ClsITY011).Text = drcDenA("SJM_SHO_KBN")
            CType(clcDetail.Item("txtNShoCD" & intI.ToString), ClsITY011).Text = drcDenA("NYM_SHO_KKK")
            CType(clcDetail.Item("txtNouhinCD" & intI.ToString), ClsITY011).Text = drcDenA("SJM_GYO_NO")


            ' A missing receipt quantity leaves its label blank and skips the comparison; the
            ' status block below then handles the missing value.
            If IsDBNull(drcDenA("NYM_SU")) Then
                CType(clcDetail.Item("lblSSuryo" & intI.ToString), Label).Text = ""

            Else
                ' Two decimals are kept: 1234.5 shows as 1,234.50.
                CType(clcDetail.Item("lblSSuryo" & intI.ToString), Label).Text = Format(drcDenA("NYM_SU"), "###,###,##0.00")

                If drcDenA("NYM_SU") <> drcDenA("SJM_SU") Then
                    CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).ForeColor = Color.Red

                End If

            End If

            ' The order quantity is shown in every case, since a null SJM_SU was zeroed above.
            CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).Text = Format(drcDenA("SJM_SU"), "###,###,##0.00")

            If IsDBNull(drcDenA("NYM_GEN_TAN")) Then
                CType(clcDetail.Item("lblSTanisu" & intI.ToString), Label).Text = ""
            Else
                CType(clcDetail.Item("lblSTanisu" & intI.ToString), Label).Text = Format(drcDenA("NYM_GEN_TAN"), "###,###,##0.00")

                If drcDenA("NYM_GEN_TAN") <> drcDenA("SJM_GEN_TAN") Then
                    CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).ForeColor = Color.Red

                End If

            End If
            CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).Text = Format(drcDenA("SJM_GEN_TAN"), "###,###,##0.00")

            If IsDBNull(drcDenA("NYM_GEN_GAK")) Then
                CType(clcDetail.Item("lblSGenka" & intI.ToString), Label).Text = ""

            Else
                ' Amounts drop their fraction like the totals: 980.6 shows as 980.
                CType(clcDetail.Item("lblSGenka" & intI.ToString), Label).Text = Format(Fix(drcDenA("NYM_GEN_GAK")), "###,###,##0")

                If drcDenA("NYM_GEN_GAK") <> drcDenA("SJM_GEN_GAK") Then
                    CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).ForeColor = Color.Red

                End If
            End If

            CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).Text = Format(Fix(drcDenA("SJM_GEN_GAK")), "###,###,##0")
            ' The free-entry box is emptied on every draw.
            CType(clcDetail.Item("txtFree" & intI.ToString), ClsITY011).Text = ""

            '無処理の判断など（上書き禁止) 2009/09/22
            If Me.txtJokyo.Text = C_STRJOKYO2 Or Me.txtJokyo.Text = C_STRJOKYO3 Then
            Else
                ' Once txtJokyo holds C_STRJOKYO2 or C_STRJOKYO3 no later row may change it;
                ' otherwise a missing receipt header on this row gives C_STRJOKYO3.
                If IsDBNull(drcDenA("NYH_DEN_NO")) Then
                    Me.txtJokyo.Text = C_STRJOKYO3
                Else
                    ' A receipt header with any receipt value missing on this line gives
                    ' C_STRJOKYO2.
                    If IsDBNull(drcDenA("NYH_GEN_KEI")) Or _
                       IsDBNull(drcDenA("NYM_GEN_TAN")) Or _
                       IsDBNull(drcDenA("NYM_GEN_GAK")) Or _
                       IsDBNull(drcDenA("NYM_SU")) Then
                        Me.txtJokyo.Text = C_STRJOKYO2

                    Else

                        '完納の判断 2009/09/22
                        If (drcDenA("SJM_SU") = drcDenA("NYM_SU")) And _
                           (drcDenA("SJM_GEN_GAK") = drcDenA("NYM_GEN_GAK")) And _
                           (drcDenA("SJH_GEN_KEI") = drcDenA("NYH_GEN_KEI")) And _
                               (drcDenA("SJM_GEN_TAN") = drcDenA("NYM_GEN_TAN")) Then

                            ' C_STRJOKYO1 needs quantity, line amount, unit price and header total
                            ' all equal; a later row can still replace it with C_STRJOKYO2 or
                            ' C_STRJOKYO3.
                            Me.txtJokyo.Text = C_STRJOKYO1

                        Else
                            ' Any single difference, such as quantity 10 against 8, gives
                            ' C_STRJOKYO2.
                            Me.txtJokyo.Text = C_STRJOKYO2
                        End If
                    End If

                    '無処理の判断など（上書き禁止) 2009/09/22
                End If
            End If

            '状況が「２：未納」の場合、視認性を良くするためフォント色を変更する。【上書き禁止】2009/09/28
            If Me.txtJokyo.Text = C_STRJOKYO2 Then

                ' Under C_STRJOKYO2, order values whose receipt value is missing are also shown in
                ' red, besides those that differ; the status may come from an earlier row, so this
                ' check runs for every row drawn after it.
                If IsDBNull(drcDenA("NYM_SU")) Then
                    CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).ForeColor = Color.Red

                End If

                If IsDBNull(drcDenA("NYM_GEN_TAN")) Then
                    CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).ForeColor = Color.Red
                End If

                If IsDBNull(drcDenA("NYM_GEN_GAK")) Then
                    CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).ForeColor = Color.Red

                End If
            End If

        Next

        'データがない部分の明細行はクリア

        For intI = G_intDataCount + 1 To 9

            ' Detail rows past G_intDataCount are hidden; with nine or more data rows this loop
            ' does not run.
            CType(clcDetail.Item("txtJANCD" & intI.ToString), ClsITY011).Visible = False
            CType(clcDetail.Item("txtNShoCD" & intI.ToString), ClsITY011).Visible = False
            CType(clcDetail.Item("txtShoNM" & intI.ToString), ClsITY011).Visible = False
            CType(clcDetail.Item("lblSTanisu" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("lblKTanisu" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("lblSSuryo" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("lblKSuryo" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("lblSGenka" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("lblKGenka" & intI.ToString), Label).Visible = False
            CType(clcDetail.Item("txtNouhinCD" & intI.ToString), ClsITY011).Visible = False
            CType(clcDetail.Item("txtFree" & intI.ToString), ClsITY011).Visible = False

        Next


    End Sub

End Class
