' Loads one billing slip (header table ITTKSH, detail table ITTKSM) for the slip and store chosen
' in the form's combos, and shows it in a header area plus a six-row detail grid with a scrollbar.
' Control runs LPblnCheckDenNo → CboCheck → LPblnReadDB → LPsubDisplay → LPsubSum, with
' LPsubSetEvent detaching and reattaching handlers around the display. The working copies
' drcDNH/drcDNHTemp, drcDNM/drcDNMTemp, dsDenpyo, intStartRow and the clcDetail control collection
' are shared form state filled by the read and consumed by display and totals. The bind helpers
' map a control name to a column name through configuration rows found by GetConfInfo with keys
' "CONTROL", the form name, the control name and an option (BINDTRN, BINDMST or any other), and
' then read values from a row or reader, or write them back.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms
Imports System.drawing
Imports ITYP

Partial Public Class ClsITOPJP011
    Inherits System.Windows.Forms.Form

    '-- 定数宣言

    '-- Object

    '-- collection

    '-- private

    '-----------------------------------------------------------------------------------------------------------------------
    '機能：データのチェックを行う
    '
    '戻値：True  - データOK
    '　　　False - データNG
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function LPblnCheckDenNo() As Boolean

        ' CboCheck only checks that the combos are filled, so it runs before the date check and
        ' before any database access; incomplete input stops here without a query.
        If CboCheck() = False Then
            LPblnCheckDenNo = False
            Exit Function
        End If
        ' The delivery-date text must parse as a date, because it is later passed through CDate
        ' and formatted as eight digits (year, month, day) for the numeric KSH_FIL_NUM2
        ' comparison; a non-date would throw in CDate.
        If IsDate(cboNouhin.Text) = False Then
            ' メッセージを表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            LPblnCheckDenNo = False
            Exit Function
        End If

        ''対象データ読込
        If LPblnReadDB(cboDen.Text, Format(CDate(cboNouhin.Text), "yyyyMMdd")) = False Then
            LPblnCheckDenNo = False
            Exit Function
        End If
        '-- 表示
        LPsubSetEvent(False)
        ' Handlers are detached while LPsubDisplay writes into the controls, so handlers hooked by
        ' LPsubSetEvent are not raised by these programmatic writes; they are reattached before
        ' returning True.
        LPsubDisplay(True)
        LPsubSetEvent(True)         ' イベント追加
        LPblnCheckDenNo = True

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '機能：伝票,見世コンボのチェックを行う
    '　　　実際にDBアクセスすると時間がかかるので、まずはチェックのみ
    '戻値：True  - OK
    '　　　False - NG
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function CboCheck() As Boolean

        '-- ローカル変数の定義
        Dim cl As New Collection            'エラーコントロール格納
        '-- データのチェック
        '----------------------------------------------------------
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboDen)                 ' コントロールのバックカラーをもとに戻す
        ' Earlier error highlights are cleared first, so a combo the user has since filled does
        ' not stay marked after the next check.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMse)                 ' コントロールのバックカラーをもとに戻す
        '----------------------------------------------------------

        If cboNouhin.Text.Trim = String.Empty Then
            ' An empty delivery-date combo fails at once, before the slip and store combos are
            ' checked or highlighted.
            MsgBox("未確定の請求データがありません")
            Return False
        End If

        If cboDen.Text.Trim = String.Empty Then
            ' Each empty combo is collected, so SetCtlError marks every missing field in one pass
            ' instead of stopping at the first.
            cl.Add(cboDen)
        End If
        If cboMse.Text.Trim = String.Empty Then
            cl.Add(cboMse)
        End If
        ' "検索条件を全て選択してください"
        If cl.Count > 0 Then
            ITZ99Z.p_ITZ09C.SetCtlError(cl)
            MsgBox("検索条件を全て選択して下さい")
            CboCheck = False
            Exit Function
        End If

        CboCheck = True

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '機能：伝票データの読込
    '戻値：True  - OK
    '　　　False - NG
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function LPblnReadDB(ByVal strDenNo As String, ByVal strNouhin As String) As Boolean

        Dim i As Integer
        Dim strSQL As String
        Dim drDNH As DataRow

        ' Clearing is wrapped in an empty Try, so any exception from these clears (for example a
        ' field that still holds Nothing) is ignored and loading continues.
        Try
            drcDNH.Clear()
            drcDNHTemp.Clear()
            drcDNM.Clear()
            drcDNMTemp.Clear()
            dtDNH.Clear()
            dtDNM.Clear()
            dsDenpyo.Clear()
        Catch

        End Try

        '追加 2008.02.14 Start
        '-- ヘッダデータの読み込み
        Dim ShoI As Integer
        Dim ShoD As Integer
        Dim SeiD As Integer
        ' The store combo text is parsed by position: ShoI is the index just after the first "-",
        ' ShoD is the character count from there up to the half-width ":", and SeiD is the length
        ' before the full-width "：". For "AB：X-123:Name", "-" is at 5 so ShoI=6, ":" is at 9 so
        ' ShoD=3, giving store code "123", and "：" is at 3 so SeiD=2, giving "AB".
        ShoI = (InStr(cboMse.Text, "-")) + 1
        ShoD = InStr(cboMse.Text, ":") - ShoI
        SeiD = (InStr(cboMse.Text, "：")) - 1

        strSQL = "SELECT * " & vbCrLf
        strSQL = strSQL & "FROM ITTKSH" & vbCrLf
        ' Chain and vendor codes come from shared ITZ99Z values; the delivery date is compared
        ' unquoted as a number, which is why strNouhin is the eight-digit text built by Format.
        strSQL = strSQL & "WHERE KSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & "AND   KSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' Single quotes in the slip number are doubled so the value stays inside its SQL string
        ' literal.
        strSQL = strSQL & "AND   KSH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   KSH_FIL_NUM2 = " & strNouhin & vbCrLf

        ' Header rows whose KSH_FIL_NUM1 equals 2 are excluded from the search.
        strSQL = strSQL & "AND   KSH_FIL_NUM1 <> " & 2 & vbCrLf

        ' The store-code filter is added whenever the text before the first half-width colon is
        ' not blank, using the ShoI/ShoD substring with quotes doubled.
        If Trim(cboMse.Text.Split(":")(0)) <> String.Empty Then
            '追加 2008.02.14 Start
            strSQL = strSQL & "AND   KSH_MSE_CD = '" & Replace(Mid$(cboMse.Text, ShoI, ShoD), "'", "''") & "'" & vbCrLf
        End If
        ' Likewise the KSH_SEI_CD filter is added when the text before the first full-width colon
        ' is not blank, using the first SeiD characters.
        If Trim(cboMse.Text.Split("：")(0)) <> String.Empty Then
            strSQL = strSQL & "AND   KSH_SEI_CD = '" & Replace(Mid$(cboMse.Text, 1, SeiD), "'", "''") & "'" & vbCrLf

            '追加 2008.02.14 End
        End If

        ''削除されていない行が対象
        strSQL = strSQL & "AND   KSH_DEL_F = 0" & vbCrLf

        ' The header query fills table ITTKSH in dsDenpyo; it is copied twice so dtDNH and
        ' dtDNHTemp are separate tables, and their Rows collections become drcDNH and drcDNHTemp
        ' for the rest of the form.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTKSH", strSQL)
        ' ヘッダ部取得
        dtDNH = dsDenpyo.Tables("ITTKSH").Copy
        dtDNHTemp = dsDenpyo.Tables("ITTKSH").Copy
        drcDNH = dtDNH.Rows
        drcDNHTemp = dtDNHTemp.Rows

        ''対象データなし
        If drcDNH.Count = 0 Then
            ' "伝票は存在しません"
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
            ' No matching header gives a "slip does not exist" message and False; the header
            ' tables stay cleared but empty.
            LPblnReadDB = False
            Exit Function
        End If

        ''削除された伝票
        For Each drDNH In drcDNH
            If drDNH("KSH_DEL_F") = "1" Then
                drcDNH.Remove(drDNH)
                drcDNHTemp.Remove(drDNH)
            End If
        Next
        ' A separate "slip has been deleted" message is shown when every matched header carried
        ' the deletion flag.
        If drcDNH.Count = 0 Then
            ' "伝票は存在しません"
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
            LPblnReadDB = False
            Exit Function
        End If

        ''複数該当データは１件のみ表示する
        For i = drcDNH.Count - 1 To 1 Step -1
            ' Only the first header is kept. The loop walks down from the last index to 1 so
            ' earlier indexes stay valid after each RemoveAt; with three rows it removes index 2,
            ' then 1, leaving index 0.
            drcDNH.RemoveAt(i)
            drcDNHTemp.RemoveAt(i)
        Next i

        ' キー部編集
        drDNH = drcDNH.Item(0)
        ''=====================================================================
        ''伝票 明細部の検索
        strSQL = "SELECT * " & vbCrLf
        strSQL = strSQL & "FROM ITTKSM" & vbCrLf
        ' The detail query is keyed by the chosen header's company, store, vendor, delivery date,
        ' slip number and SEI code, and ordered by KSM_GYO_NO; LPsubDisplay and the scrollbar rely
        ' on this order as line order.
        strSQL = strSQL & "WHERE KSM_SYA_CD = '" & drDNH("KSH_SYA_CD") & "'" & vbCrLf
        strSQL = strSQL & "AND   KSM_MSE_CD = '" & drDNH("KSH_MSE_CD") & "'" & vbCrLf
        strSQL = strSQL & "AND   KSM_TRI_CD = '" & drDNH("KSH_TRI_CD") & "'" & vbCrLf
        strSQL = strSQL & "AND   KSM_NOU_DT =  " & drDNH("KSH_NOU_DT") & vbCrLf
        strSQL = strSQL & "AND   KSM_DEN_NO = '" & drDNH("KSH_DEN_NO") & "'" & vbCrLf
        strSQL = strSQL & "AND   KSM_SEI_CD = '" & drDNH("KSH_SEI_CD") & "'" & vbCrLf
        strSQL = strSQL & "ORDER BY KSM_GYO_NO" & vbCrLf
        ' The detail rows go into the same dataset under table ITTKSM and are copied twice like
        ' the header, giving dtDNM/drcDNM and dtDNMTemp/drcDNMTemp.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTKSM", strSQL)
        ' 明細部取得
        dtDNM = dsDenpyo.Tables("ITTKSM").Copy
        dtDNMTemp = dsDenpyo.Tables("ITTKSM").Copy
        drcDNM = dtDNM.Rows
        drcDNMTemp = dtDNMTemp.Rows
        ''=====================================================================
        '' レコードがない場合、いったん戻る
        If drcDNM.Count = 0 Then
            ' メッセージを表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
            ' A header without detail rows counts as a broken header/detail relation and returns
            ' False, although the header tables remain filled.
            LPblnReadDB = False
            Exit Function
        End If

        LPblnReadDB = True

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '機能：伝票データを表示する
    '引数：blnInit - 画面初期処理フラグ - True:初期処理, False:初期処理でない
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)
        Dim dr As DataRow
        Dim i As Integer
        Dim j As Integer

        ' blnInit True fills the header area and resets scrolling; False refreshes only the detail
        ' rows from the current intStartRow.
        If blnInit Then
            '-- ヘッダー部表示
            ctlVScrollBar.Maximum = drcDNMTemp.Count  	' スクロールバー最大数=伝票数
            ctlVScrollBar.Value = 1
            intStartRow = 1                             '最初に表示される行数

            dr = drcDNHTemp.Item(0)

            ' The store text joins the first 13 characters of KSH_SEI_NM and KSH_MSE_NM with "／";
            ' a null part is left out but the separator stays, and both null gives an empty box.
            ' The 13-character cut applies only when both names are present.
            If Not IsDBNull(dr("KSH_MSE_NM")) Then
                If Not IsDBNull(dr("KSH_SEI_NM")) Then
                    txtMise.Text = Mid(dr("KSH_SEI_NM"), 1, 13) & "／" & dr("KSH_MSE_NM")
                Else
                    txtMise.Text = "／" & dr("KSH_MSE_NM")
                End If
            Else
                If Not IsDBNull(dr("KSH_SEI_NM")) Then
                    txtMise.Text = dr("KSH_SEI_NM") & "／"
                Else
                    txtMise.Text = String.Empty
                End If
            End If

            If IsDBNull(dr("KSH_HSI_CD")) Then
                txtDenKbn.Text = ""
            Else
                txtDenKbn.Text = dr("KSH_HSI_CD")
            End If
            If IsDBNull(dr("KSH_MSE_CD")) Then
                txtBunCD.Text = ""
            Else
                txtBunCD.Text = dr("KSH_MSE_CD")
            End If
            ' KSH_NOU_DT is read as eight characters and split into 4-2-2 pieces joined with
            ' slashes.
            txtBin.Text = Mid$(dr("KSH_NOU_DT"), 1, 4) & "/" & Mid$(dr("KSH_NOU_DT"), 5, 2) & "/" & Mid$(dr("KSH_NOU_DT"), 7, 2)
            txtHattyubi.Text = ITZ99Z.p_ITZ09B.EditDateSrash(dr("KSH_HAT_DT"))            '発注日
            ' The date picker shows KSH_FIL_NUM2, the same column the header query filtered on,
            ' converted by EditDateSrash and then CDate.
            dtpNouhinbi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(dr("KSH_FIL_NUM2")))    '納品日
            txtGroup.Text = String.Empty
            txtBusiten.Text = String.Empty
            ' Free fields show whatever column the BINDTRN configuration names; with no binding or
            ' a null value they are blank.
            txtFree1.Text = LPstrGetBindTrnValue("txtFree1", dr)
            txtFree2.Text = LPstrGetBindTrnValue("txtFree2", dr)
            txtFree3.Text = LPstrGetBindTrnValue("txtFree3", dr)
            txtFree4.Text = LPstrGetBindTrnValue("txtFree4", dr)
        End If

        '-- 明細部表示
        If drcDNMTemp.Count > 6 Then
            i = 6
        Else
            i = drcDNMTemp.Count
        End If
        Dim strCode As String
        For j = 1 To i
            dr = drcDNMTemp.Item(j - 1 + (intStartRow - 1))

            ' A configured binding supplies the product code; otherwise KSM_SHO_CD is used, and
            ' either is joined to KSM_SHO_NM with ":".
            strCode = LPstrGetBindTrnValue("txtShoCD", dr)

            If strCode = String.Empty Then
                CType(clcDetail("txtShoCD" & j.ToString), ClsITY011).Text = dr("KSM_SHO_CD") & ":" & dr("KSM_SHO_NM")      'SHO_CD' SHO_NM"))
            Else
                CType(clcDetail("txtShoCD" & j.ToString), ClsITY011).Text = strCode & ":" & dr("KSM_SHO_NM")      'SHO_CD' SHO_NM"))
            End If
            ' When code and name are both empty the join leaves only ":", which is cleared so the
            ' line looks blank.
            If CType(clcDetail("txtShoCD" & j.ToString), ClsITY011).Text = ":" Then
                CType(clcDetail("txtShoCD" & j.ToString), ClsITY011).Text = String.Empty
            End If
            CType(clcDetail("txtFreeA" & j.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", dr)
            CType(clcDetail("txtFreeB" & j.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", dr)
            CType(clcDetail("txtFreeC" & j.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", dr)
            ' Numeric boxes take raw column values; Val is used where the value may be text, and
            ' Fix on KSM_FIL_NUM5 drops the fraction toward zero (123.9 → 123, -123.9 → -123).
            ' Selling price and amount are fixed at 0, and unit and reason are blanked.
            CType(clcDetail("numIrisu" & j.ToString), ClsITY012).ValueText = dr("KSM_IRISU")        '発注入数     2008.02.15 追加
            CType(clcDetail("txtTani" & j.ToString), ClsITY011).Text = String.Empty
            CType(clcDetail("txtLine" & j.ToString), ClsITY011).Text = Val(dr("KSM_GYO_NO"))        '行NO
            CType(clcDetail("numSuryo" & j.ToString), ClsITY012).ValueText = dr("KSM_FIL_NUM3")     '数量
            CType(clcDetail("numFreeD" & j.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeD", dr))
            CType(clcDetail("numFreeE" & j.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeE", dr))
            CType(clcDetail("numGentan" & j.ToString), ClsITY012).ValueText = Val(dr("KSM_FIL_NUM4"))       '原単価
            CType(clcDetail("numBaitan" & j.ToString), ClsITY012).ValueText = 0
            CType(clcDetail("numGenkin" & j.ToString), ClsITY012).ValueText = Fix(dr("KSM_FIL_NUM5"))       '原金額
            CType(clcDetail("numBaikin" & j.ToString), ClsITY012).ValueText = 0
            CType(clcDetail("cboReason" & j.ToString), ComboBox).Text = String.Empty
            CType(clcDetail("numSuryoBF" & j.ToString), ClsITY012).ValueText = dr("KSM_SU")         '数量(訂正前)
            CType(clcDetail("numTanisu" & j.ToString), ClsITY012).ValueText = dr("KSM_JTN_SU")      '単位数     2008.02.15 追加
            CType(clcDetail("numFreeF" & j.ToString), ClsITY012).ValueText = dr("KSM_NSK_GAK")      '通信欄金額  2008.02.15 追加

            '-- PictureBoxのサイズ決定
            With CType(clcDetail("txtLine" & j.ToString), ClsITY011)
                ' The picture box is resized to end 2 pixels below this line's txtLine control, so
                ' after the loop it reaches the bottom of the last shown line.
                ctlPictureBox.Height = .Top - ctlPictureBox.Top + .Height + 2
            End With
        Next

        '-- 該当データ数が6件未満の場合、残りを隠す
        If blnInit Then
            For j = i + 1 To 6
                CType(clcDetail("txtShoCD" & j.ToString), ClsITY011).Visible = False        'SHO_CD
                CType(clcDetail("txtFreeA" & j.ToString), ClsITY011).Visible = False        'FreeA
                CType(clcDetail("txtFreeB" & j.ToString), ClsITY011).Visible = False        'FreeB
                CType(clcDetail("txtFreeC" & j.ToString), ClsITY011).Visible = False        'FreeC
                CType(clcDetail("numIrisu" & j.ToString), ClsITY012).Visible = False        '発注入数
                CType(clcDetail("txtTani" & j.ToString), ClsITY011).Visible = False         '単位
                CType(clcDetail("txtLine" & j.ToString), ClsITY011).Visible = False         '行NO
                CType(clcDetail("numTanisu" & j.ToString), ClsITY012).Visible = False      '単位数     2008.02.15 追加
                CType(clcDetail("numSuryo" & j.ToString), ClsITY012).Visible = False        '数量
                CType(clcDetail("numSuryoBF" & j.ToString), ClsITY012).Visible = False      '訂正前数量
                CType(clcDetail("numFreeD" & j.ToString), ClsITY012).Visible = False        'FreeD
                CType(clcDetail("numFreeE" & j.ToString), ClsITY012).Visible = False        'FreeE
                CType(clcDetail("numGentan" & j.ToString), ClsITY012).Visible = False       '原単価
                CType(clcDetail("numBaitan" & j.ToString), ClsITY012).Visible = False       '売単価
                CType(clcDetail("numGenkin" & j.ToString), ClsITY012).Visible = False       '原金額
                CType(clcDetail("numBaikin" & j.ToString), ClsITY012).Visible = False       '売金額
                CType(clcDetail("cboReason" & j.ToString), ComboBox).Visible = False        '訂正理由1
                CType(clcDetail("numFreeF" & j.ToString), ClsITY012).Visible = False        '通信欄金額 2008.02.15 追加
                CType(clcDetail("numFreeG" & j.ToString), ClsITY012).Visible = False        'FreeG
            Next
            ' Totals are recomputed only on initial display, from every detail row rather than
            ' just the visible six.
            LPsubSum()          '-- 訂正後数量,被請求額の算出
        End If
    End Sub

    '---------------------------------------------------------------------------------------
    '機能：コードから名称を求める
    '引数：なし
    '戻値：コード / 名称（名称はコード登録されていないときは、あらかじめ空文字`）
    '---------------------------------------------------------------------------------------
    Private Function LPstrGetName(ByVal strKubun As String, ByVal strKey1 As String, ByVal strKey2 As String) As String

        Dim drWrite() As DataRow

        ' An empty second key returns an empty name without any lookup.
        If strKey2 = String.Empty Then
            Return String.Empty
        End If

        '-- マスタの読込
        If ITZ99Z.p_ITZ09E.GetConfInfo(strKubun, strKey1, strKey2, ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drWrite) = False Then
            Return String.Empty
        End If

        '-- データがない場合
        If drWrite.GetLength(0) = 0 Then
            Return String.Empty
        End If

        '-- 値なし
        If IsDBNull(drWrite(0).Item("VALUE")) = True Then
            Return String.Empty
        End If

        Return strKey2 & ":" & drWrite(0).Item("VALUE")

    End Function

    '---------------------------------------------------------------------------------------
    '機能：コントロールのバインド情報から, コントロールにセットする値を取得する
    '引数：strName   - コントロール名
    '　　　drCurrent - カレントのデータレコード
    '戻値：コントロールにセットする値
    '---------------------------------------------------------------------------------------
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        Dim drWrite() As DataRow
        Dim dtConf As DataTable
        Dim dcDataColumn As DataColumn
        Dim strBindField As String

        '-- 個別情報に規定されたマスタテーブル読み込み
        dtConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ' The first configuration row matching this form, control name and "BINDTRN" holds in
        ' VALUE the column name to read from drCurrent.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtConf, drWrite)

        '-- データがない場合
        If drWrite.GetLength(0) = 0 Then
            Return String.Empty
        End If

        strBindField = drWrite(0).Item("VALUE")

        '-- マスタ読み込み
        For Each dcDataColumn In drCurrent.Table.Columns
            If dcDataColumn.ColumnName = strBindField Then
                '-- 値なし
                If IsDBNull(drCurrent.Item(strBindField)) = True Then
                    Return String.Empty
                End If

                ' データ返す
                Return drCurrent.Item(strBindField)
            End If
        Next

        '-- ここまで来る = マスタ読み込みに失敗したとき
        Return String.Empty

    End Function

    '---------------------------------------------------------------------------------------
    '機能：コントロールのバインド情報から, コントロールにセットする値を取得する
    '引数：strName   - コントロール名
    '　　　oleRdr - オープンしているデータリーダー
    '戻値：コントロールにセットする値
    '---------------------------------------------------------------------------------------
    Private Function LPstrGetBindMstValue(ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader) As String

        Dim drWrite() As DataRow
        Dim dtConf As DataTable
        Dim intDataIdx As Integer
        Dim strBindField As String

        '-- 個別情報に規定されたマスタテーブル読み込み
        dtConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ' For the reader version the option is "BINDMST", and vbNullChar is returned for "no
        ' binding or no such field", a sentinel distinct from a real empty value.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDMST", dtConf, drWrite)

        '-- データがない場合
        If drWrite.GetLength(0) = 0 Then
            Return vbNullChar
        End If

        strBindField = drWrite(0).Item("VALUE")

        '-- マスタ読み込み
        For intDataIdx = 0 To oleRdr.FieldCount - 1
            If oleRdr.GetName(intDataIdx) = strBindField Then
                ' データ返す
                Return ITZ99Z.p_ITZ09D.GetString(oleRdr, strBindField)
            End If
        Next

        '-- ここまで来る = マスタ読み込みに失敗したとき
        Return vbNullChar

    End Function

    '---------------------------------------------------------------------------------------
    '機能：コントロールのバインド情報から, コントロールにセットする値を取得する
    '引数：strName   - コントロール名
    '　　　oleRdr - オープンしているデータリーダー
    '戻値：コントロールにセットする値
    '---------------------------------------------------------------------------------------
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY011, _
                                        ByVal strName As String, _
                                        ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strValue As String
        strValue = LPstrGetBindMstValue(strName, oleRdr)
        ' The control is written only when a binding produced a value, so an unbound control keeps
        ' its current text, while a bound but empty field still overwrites it.
        If strValue <> vbNullChar Then
            ctlPara.Text = strValue
        End If
    End Sub
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY012, _
                                        ByVal strName As String, _
                                        ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strValue As String
        strValue = LPstrGetBindMstValue(strName, oleRdr)
        If strValue <> vbNullChar Then
            ' Val turns the text into a number, reading only its leading numeric part: "12abc"
            ' becomes 12 and "abc" becomes 0.
            ctlPara.ValueText = Val(strValue)
        End If
    End Sub
    '---------------------------------------------------------------------------------------
    '機能：コントロールのバインド情報から, コントロールにセットする値を取得する
    '引数：strName   - コントロール名
    '　　　ctlTarget - 値セット先のコントロール
    '　　　drCurrent - カレントのデータレコード
    '戻値：コントロールにセットする値
    '---------------------------------------------------------------------------------------
    Private Sub LPsubSetBindTrnValue(ByVal strName As String, ByRef ctlTarget As Control, ByRef drCurrent As DataRow)

        Dim drWrite() As DataRow
        Dim dtConf As DataTable
        Dim dcDataColumn As DataColumn
        Dim strBindField As String

        '-- 個別情報に規定されたマスタテーブル読み込み
        dtConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ' This runs the opposite way from LPstrGetBindTrnValue, writing the control's value into
        ' the drCurrent column named by the same BINDTRN configuration.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtConf, drWrite)

        ' マスタ読み込み指定がない場合
        If drWrite.GetLength(0) = 0 Then Exit Sub

        strBindField = drWrite(0).Item("VALUE")

        '-- マスタ読み込み
        For Each dcDataColumn In drCurrent.Table.Columns
            If dcDataColumn.ColumnName = strBindField Then
                '-- コントロール元のデータクラスの判別
                Select Case True
                    ' Types are compared exactly, with a new instance built only to obtain its
                    ' type, so a class derived from ClsITY011 or ClsITY012 matches no case and
                    ' nothing is written.
                    Case ctlTarget.GetType Is New ClsITY011().GetType     ' 文字型  
                        ' 修正 20040205
                        ' もし修正前原単価がnullだったら
                        '   原単価は0
                        ' そうでなければ 現在の値を代入
                        If ITZ99Z.p_intChainMod = 8 Then
                            If CType(ctlTarget, ClsITY011).Text = String.Empty Then drCurrent.Item(strBindField) = 0 Else drCurrent.Item(strBindField) = CType(ctlTarget, ClsITY011).Text
                        Else
                            drCurrent.Item(strBindField) = CType(ctlTarget, ClsITY011).Text
                        End If

                    ' Numeric controls store their ValueText; the ComboBox case writes nothing.
                    Case ctlTarget.GetType Is New ClsITY012().GetType     ' 数値型  
                        ' 修正 2006.10.31 Start
                        drCurrent.Item(strBindField) = CType(ctlTarget, ClsITY012).ValueText
                        ' 修正 2006.10.31 End
                    Case ctlTarget.GetType Is New ComboBox().GetType

                End Select
            End If
        Next

    End Sub

    '---------------------------------------------------------------------------------------
    '機能：コントロールの情報から, コントロールにセットする値を取得する
    '引数：strName - 制御情報の検索用コントロール名
    '　　　strOptionName - 制御情報の検索用オブション名
    '戻値：コントロールにセットする値
    '---------------------------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        Dim drWrite() As DataRow
        Dim dtConf As DataTable

        '-- 個別情報に規定されたマスタテーブル読み込み
        dtConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ' A generic lookup for any option name of a control: it returns the first matching row's
        ' VALUE, or an empty string when none is configured.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtConf, drWrite)

        ' マスタ読み込み指定がない場合
        If drWrite.GetLength(0) = 0 Then
            Return String.Empty
        End If

        Return drWrite(0).Item("VALUE")

    End Function

    '---------------------------------------------------------------------------------------
    '機能：訂正後数量・被請求額の算出
    '引数：なし
    '戻値：なし
    '---------------------------------------------------------------------------------------
    Private Sub LPsubSum()
        Dim dr As DataRow
        Dim decSuryou As Decimal
        Dim decGenkin As Decimal

        ' Every detail row is summed and null cells are skipped; quantities 3, null and 5 total 8.
        ' Decimal locals start at 0, so no rows show 0.
        For Each dr In drcDNMTemp
            If Not IsDBNull(dr("KSM_FIL_NUM3")) Then        '訂正後数量
                decSuryou = decSuryou + dr("KSM_FIL_NUM3")
            End If
            If Not IsDBNull(dr("KSM_FIL_NUM5")) Then        '被請求額
                decGenkin = decGenkin + dr("KSM_FIL_NUM5")
            End If
        Next
        '-- 訂正後数量, 被請求額をセット
        numSuryoSum.ValueText = decSuryou
        ' The amount total sums KSM_FIL_NUM5 without the Fix truncation used per line, so it can
        ' differ from adding the displayed line amounts.
        numGenkinSum.ValueText = decGenkin
    End Sub

End Class
