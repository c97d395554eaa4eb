' Keeps an in-memory slip header row (always the first row of drcDNHTemp) and its detail rows
' (drcDNMTemp) in step with the form's date pickers and code fields, and builds SQL text to insert
' or update the ITTDNH header. Date and code edits write into those rows, and the date edits also
' set blnChange. The scroll handler checks the current detail through LPblnCheckDetail before
' moving intStartRow, and it turns events off through LPsubSetEvent while it changes controls
' itself. The insert builder fills blank key columns in the row before composing VALUES. The
' update builder sets fixed columns, adds column clauses through LPstrEditUpdSQL, and matches the
' stored row by the original row's key values.
Imports ITAP.ClsComFnc
Imports ITZP.ClsComFnc
Imports ITBP.ClsComFnc
Imports ITOP.ClsComFnc
Imports ITYP.ClsComFnc
Imports ITEP.ClsComFnc

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region "コントロール"

#End Region

#Region "プライベート変数"

#End Region

    ''' <summary>
    ''' 発注日更新（ITTDNH）
    ''' </summary>
    Private Sub dtpHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender must be a DateTimePicker; the DirectCast throws for any other control.
        Dim dtpTempesp As DateTimePicker = DirectCast(sender, DateTimePicker)

        ' A disabled picker is ignored only for ordinary events; passing EventArgs.Empty still
        ' forces the update, so code can push a disabled picker's value into the header row.
        If Not dtpTempesp.Enabled AndAlso e IsNot EventArgs.Empty Then
            Exit Sub
        End If

        Dim intCnt As Integer = 0
        ' Index 0 is fixed, so both picker cases edit only the first header row.
        Dim drTemp As DataRow = drcDNHTemp(intCnt)
        Dim strTemp As String

        Select Case dtpTempesp.Name
            Case "dtpNouhinbi"
                ' The picker value is formatted as eight digits (yyyyMMdd), turned into a number
                ' by Val, and stored back as a string; the time of day is dropped.
                strTemp = Val(Format(dtpTempesp.Value, "yyyyMMdd"))
                drTemp.Item("DNH_NOU_DT") = strTemp

                '納品日は伝票日付を同じ値にする
                drTemp.Item("DNH_TNH_DT") = strTemp

                ' 納品日が変わったらデータセットの納品日を書き換える
                For Each dr As DataRow In drcDNMTemp
                    ' Every detail row gets the same delivery date as the header, so header and
                    ' details cannot disagree after this edit.
                    dr.Item("DNM_NOU_DT") = strTemp
                Next dr
            Case "dtpHattyubi"
                ' The order date is stored only on the header; detail rows are not touched.
                strTemp = Val(Format(dtpTempesp.Value, "yyyyMMdd"))
                drTemp.Item("DNH_HAT_DT") = strTemp
            ' Pickers with any other name leave the rows as they are and do not set blnChange.
            Case Else
                Exit Sub
        End Select

        ' Reached only after one of the two named pickers has written its date.
        blnChange = True

    End Sub

    ''' <summary>
    '''  行移動
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        '行移動チェック
        If LPblnCheckDetail(intKinouMode) = False Then

            '例外を回避するため、イベントのみ停止
            LPsubSetEvent(False)
            ' A rejected move puts the scroll bar back on the row that is still shown. Events are
            ' off so this assignment does not raise ValueChanged again and re-run the check.
            ctlVScrollBar.Value = intStartRow
            ' Events are turned back on before the early exit as well, so a rejected move leaves
            ' the form in the same event state as an accepted one.
            LPsubSetEvent(True)

            ' intStartRow and the display stay unchanged when the detail check fails.
            Exit Sub
        End If

        '行移動先を確定
        intStartRow = ctlVScrollBar.Value

        '行制御のため一度イベント停止
        LPsubSetEvent(False)

        '行移動の場合は汎用項目を含めた画面のクリアはしない
        LPsubDisplay(intKinouMode, False)

        'イベント再開
        LPsubSetEvent(True)

    End Sub

    ''' <summary>
    ''' 商品コード（表）
    ''' 各テーブルの商品コードを更新する
    ''' </summary>
    Private Sub num_SEI_CD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_SEI_CD.Leave
        ' Index 0 selects the single header row held in drcDNHTemp.
        Dim intCnt As Integer = 0

        ' The same variable is reused first for the header row and then as the loop variable over
        ' the detail rows.
        Dim drTemp As DataRow

        'ITTDNH（伝票ヘッダー）
        drTemp = drcDNHTemp.Item(intCnt)

        ' Both the MSE and GRP columns get one combined value: the SEI field formatted with 0000
        ' followed by the MSE field formatted with 00000. Both leave handlers build it from both
        ' fields, so it stays current whichever field was edited last.
        drTemp.Item("DNH_MSE_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
        drTemp.Item("DNH_GRP_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")

        '伝票明細テーブル更新
        For Each drTemp In drcDNMTemp
            ' Every detail row gets the same combined code as the header, keeping the header and
            ' detail keys equal.
            drTemp.Item("DNM_MSE_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
            drTemp.Item("DNM_GRP_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
        Next

    End Sub

    ''' <summary>
    ''' 商品コード（裏）
    ''' 各テーブルの商品コードを更新する
    ''' </summary>
    Private Sub num_MSE_CD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_MSE_CD.Leave

        ' Index 0 selects the single header row held in drcDNHTemp.
        Dim intCnt As Integer = 0

        Dim drTemp As DataRow

        'ITTDNH（伝票ヘッダー）
        drTemp = drcDNHTemp.Item(intCnt)

        ' Same combined code as the SEI field's leave handler: the SEI value with pattern 0000 and
        ' then the MSE value with pattern 00000.
        drTemp.Item("DNH_MSE_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
        drTemp.Item("DNH_GRP_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")

        '伝票明細テーブル更新
        For Each drTemp In drcDNMTemp
            ' Every detail row gets the combined code too, so a change made in either field
            ' reaches all rows.
            drTemp.Item("DNM_MSE_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
            drTemp.Item("DNM_GRP_CD") = Format(num_SEI_CD.ValueText, "0000") & Format(num_MSE_CD.ValueText, "00000")
        Next

    End Sub

    ''' <summary>
    ''' INSERT文作成
    ''' </summary>
    ''' <remarks>SQL文を作成する</remarks>
    Private Function LPstrSQLDNHIns(ByRef drUpdated As DataRow) As String

        ' The column list and the VALUES list are built in matching order; any column added or
        ' moved must change both lists at the same position.
        Dim strInsSQL As String

        strInsSQL = ""
        strInsSQL = strInsSQL & "INSERT INTO ITTDNH("
        strInsSQL = strInsSQL & vbNewLine & " DNH_SYA_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_BST_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_GRP_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_MSE_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TRI_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_NOU_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DEN_NO"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DEN_EDA"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_CMH_NO"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DAT_KBN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SYA_NM"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_BST_NM"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_GRP_NM"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_MSE_NM"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_BUN_CD"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DEN_KBN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TRI_NM1"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TRI_NM2"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TRI_NM3"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_HAT_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_BIN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_URI_KBN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_BIKO"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_CHR1"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_CHR2"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_CHR3"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_CHR4"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_CHR5"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_NUM1"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_NUM2"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_NUM3"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_NUM4"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_FIL_NUM5"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TNH_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_RCV_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_TEL_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_JTS_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_PCK_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DHK_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SHK_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SHH_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SHS_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SES_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SEL_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SED_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_SEI_ID"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_ADD_KBN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_ADD_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_UPD_KBN"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_UPD_DT"
        strInsSQL = strInsSQL & vbNewLine & ",DNH_DEL_F"
        strInsSQL = strInsSQL & vbNewLine & ") VALUES ("
        ' Appending String.Empty makes a DBNull cell an empty string before Trim, so a null or
        ' all-blank department code is treated as missing. The fill-in is written into the
        ' caller's row, not just into the SQL.
        If Trim(drUpdated("DNH_BST_CD") & String.Empty) = String.Empty Then
            drUpdated("DNH_BST_CD") = ITZ99Z.p_strChainCD
        End If
        '20110202
        If Trim(drUpdated("DNH_GRP_CD") & String.Empty) = String.Empty Then
            ' A missing group code takes the MSE code, so the GRP column is never left blank when
            ' the MSE column has a value.
            drUpdated("DNH_GRP_CD") = drUpdated("DNH_MSE_CD")
        End If
        ' The company code comes from ITZ99Z rather than the row, with single quotes doubled so
        ' the literal stays closed.
        strInsSQL = strInsSQL & vbNewLine & " '" & Replace(ITZ99Z.p_strChainCD & String.Empty, "'", "''") & "'"
        ' Flag pairs passed to LPstrEditSQL follow the column kind: True,False for character
        ' columns, False,False for the date columns taken from the row, and False,True only for
        ' the five FIL_NUM columns.
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_BST_CD"), True, False, "") '部署コードが存在する時だけ
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_GRP_CD"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_MSE_CD"), True, False, "")
        ' The trading-partner code is the vendor code from ITZ99Z, not a value from the row.
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(ITZ99Z.p_strVenderCD & String.Empty, "'", "''") & "'"
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        ' The slip number is taken from the combo box text as typed, with quotes doubled.
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(cboDen.Text, "'", "''") & "'"
        strInsSQL = strInsSQL & vbNewLine & ", " & "0" '伝票枝番は新規で採番するため枝番は０固定(登録時には使用されない)
        strInsSQL = strInsSQL & vbNewLine & ", " & "0" '臨時次数０
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(strDNH_DAT_KBN & String.Empty, "'", "''") & "'" 'データ区分(定数値)
        ' The company name also comes from ITZ99Z, matching the company code above.
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(ITZ99Z.p_strChainNM & String.Empty, "'", "''") & "'"
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_BST_NM"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_GRP_NM"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_MSE_NM"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_BUN_CD"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_DEN_KBN"), True, False, "")
        ' The first trading-partner name column is filled from strDNH_TRI_KANA, a form-level value
        ' rather than a row value.
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(strDNH_TRI_KANA & String.Empty, "'", "''") & "'" '取引先名称は定数値
        ' The second trading-partner name also comes from a form-level value; only the third is
        ' read from the row.
        strInsSQL = strInsSQL & vbNewLine & ",'" & Replace(strDNH_TRI_NM2 & String.Empty, "'", "''") & "'"
        strInsSQL = strInsSQL & vbNewLine & "," & LPstrEditSQL(drUpdated("DNH_TRI_NM3"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_HAT_DT"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_BIN"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_URI_KBN"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_BIKO"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR1"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR2"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR3"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR4"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR5"), True, False, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM1"), False, True, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM2"), False, True, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM3"), False, True, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM4"), False, True, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM5"), False, True, "")
        strInsSQL = strInsSQL & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNH_TNH_DT"), False, False, "")
        ' RCV_DT starts as NULL.
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        ' TEL_DT is set to strNow, the same timestamp later used for ADD_DT and UPD_DT.
        strInsSQL = strInsSQL & vbNewLine & ",'" & strNow & "'"
        ' The ten NULLs from here through the next ten lines fill JTS_DT through SEI_ID in column
        ' order.
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        strInsSQL = strInsSQL & vbNewLine & ", NULL"
        ' ADD_KBN and UPD_KBN are both 1 and DEL_F is 0 on a new row.
        strInsSQL = strInsSQL & vbNewLine & ", 1"
        strInsSQL = strInsSQL & vbNewLine & ",'" & strNow & "'"
        strInsSQL = strInsSQL & vbNewLine & ", 1"
        strInsSQL = strInsSQL & vbNewLine & ",'" & strNow & "'"
        strInsSQL = strInsSQL & vbNewLine & ", 0"
        strInsSQL = strInsSQL & vbNewLine & ") "

        ' Only the SQL text is returned; running it is left to the caller.
        Return strInsSQL

    End Function

    ''' <summary>
    ''' 伝票を更新する
    ''' </summary>
    ''' <remarks>SQL文を作成する</remarks>
    Private Function LPstrSQLDNHUpd(ByRef blnUpdated As Boolean _
                                  , ByRef drOrigin As DataRow _
                                  , ByRef drUpdated As DataRow _
                                   ) As String

        ' The statement is built as text; running it is left to the caller.
        Dim strUpdSQL As String
        ' Passed ByRef to every LPstrEditUpdSQL call, so the value returned through blnUpdated is
        ' whatever those calls leave in it.
        Dim blnUpdFlg As Boolean = False

        strUpdSQL = ""
        strUpdSQL = strUpdSQL & "UPDATE ITTDNH SET"
        strUpdSQL = strUpdSQL & vbNewLine & " DNH_JTS_DT  = '" & strNow & "'"   'DNH_JTS_DTが１度でも設定されていると伝票の更新はできなくする
        ' Clearing these four dates together with stamping JTS_DT happens on every update,
        ' whatever columns changed.
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_PCK_DT  = NULL"
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_DHK_DT  = NULL"
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_SHK_DT  = NULL"
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_SHH_DT  = NULL"
        ' UPD_KBN is set to 1, the same value the insert uses for both ADD_KBN and UPD_KBN.
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_UPD_KBN = 1"
        strUpdSQL = strUpdSQL & vbNewLine & ",DNH_UPD_DT  = '" & strNow & "'"     '処理日付
        '会社コード
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_SYA_CD", drOrigin, drUpdated, True, False, True)
        '部署コード
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BST_CD", drOrigin, drUpdated, True, False, True)
        'グループコード
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_GRP_CD", drOrigin, drUpdated, True, False, True)
        '商品コード
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_MSE_CD", drOrigin, drUpdated, True, False, True)
        '取引先コード
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_CD", drOrigin, drUpdated, True, False, True)
        '納品日
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_NOU_DT", drOrigin, drUpdated, False, False, True)
        '伝票№
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_NO", drOrigin, drUpdated, True, False, True)
        '行番
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_EDA", drOrigin, drUpdated, False, False, True)
        'コメントNo
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_CMH_NO", drOrigin, drUpdated, False, False, True)
        'データ区分
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DAT_KBN", drOrigin, drUpdated, True, False, True)
        '仕入先名称
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_SYA_NM", drOrigin, drUpdated, True, False, True)
        '部署名称
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BST_NM", drOrigin, drUpdated, True, False, True)
        'グループ名称
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_GRP_NM", drOrigin, drUpdated, True, False, True)
        '商品名称
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_MSE_NM", drOrigin, drUpdated, True, False, True)
        '文書
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BUN_CD", drOrigin, drUpdated, True, False, True)
        '伝票区分
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_KBN", drOrigin, drUpdated, True, False, True)
        '取引先名(漢字)
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM1", drOrigin, drUpdated, True, False, True)
        '取引先名(カナ)
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM2", drOrigin, drUpdated, True, False, True)
        '取引先名２
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM3", drOrigin, drUpdated, True, False, True)
        '発注日
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_HAT_DT", drOrigin, drUpdated, False, False, True)
        'ピン
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BIN", drOrigin, drUpdated, True, False, True)
        '売上区分
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_URI_KBN", drOrigin, drUpdated, True, False, True)
        '備考
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BIKO", drOrigin, drUpdated, True, False, True)
        '汎用文字１
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR1", drOrigin, drUpdated, True, False, True)
        '汎用文字２
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR2", drOrigin, drUpdated, True, False, True)
        '汎用文字３
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR3", drOrigin, drUpdated, True, False, True)
        '汎用文字４
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR4", drOrigin, drUpdated, True, False, True)
        '汎用文字５
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR5", drOrigin, drUpdated, True, False, True)
        '汎用数値１
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM1", drOrigin, drUpdated, False, False, True)
        '汎用数値２
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM2", drOrigin, drUpdated, False, False, True)
        '汎用数値３
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM3", drOrigin, drUpdated, False, False, True)
        '汎用数値４
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM4", drOrigin, drUpdated, False, False, True)
        '汎用数値５
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM5", drOrigin, drUpdated, False, False, True)
        '訂正日付
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True)
        '削除日付
        strUpdSQL = strUpdSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEL_F", drOrigin, drUpdated, False, False, True)
        ' The WHERE clause reads the original row, so when a key column (such as the MSE code set
        ' by the leave handlers) was changed in drUpdated, the stored row is still found under its
        ' old key while the SET list carries the new value.
        strUpdSQL = strUpdSQL & vbNewLine & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
        ' The date and branch-number keys use the False,False flag pair, the same pair the insert
        ' uses for the delivery date.
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
        strUpdSQL = strUpdSQL & vbNewLine & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")
        ' The returned text always holds the fixed SET assignments even when this flag is False.
        blnUpdated = blnUpdFlg
        Return strUpdSQL

    End Function

End Class
