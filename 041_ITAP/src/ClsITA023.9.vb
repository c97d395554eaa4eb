' This part of the form validates and recalculates a grid of detail controls held in clcDetail,
' laid out as up to four rows by six columns, and writes changed slip data back to the database.
' Edits in a numeric control are priced by numCalc_TextChanged and copied into the working rows of
' drcDenTemp by numDetail_TextChanged, which also keep blnChange and the totals current. The
' Update button runs LPblnCheck and then LPblnUpdateDB. LPblnUpdateDB compares each working row
' with its original in drcDen at the same index, builds UPDATE statements that share the timestamp
' in strNow, and runs them in one transaction. intStartRow holds the scroll offset, and it links
' the displayed rows to the data rows through LPintGetDataIndex and lstMap.
Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

    '==============================================================================
    '   プロパティ
    '==============================================================================

    '==============================================================================
    '   インスタンス変数
    '==============================================================================

#Region " Windows フォーム デザイナで必要です。 "

#End Region

    '==============================================================================
    '   共通サブルーチン
    '==============================================================================
#Region "■■■共通サブルーチン■■■"

    '==============================================================================
    '機能: 入力チェック処理
    '引数: 無し
    '戻値: True=正常、False=異常
    '説明: 各項目の入力チェックを行う
    '      エラーが発生した項目のエラーメッセージを表示
    '==============================================================================
    Private Function LPblnCheck() As Boolean

        Dim blnCheck As Boolean = True
        Dim intCnt_R As Integer
        Dim intCnt_C As Integer
        Dim lstNoInput As New SortedList
        Dim lstError As New SortedList
        Dim strList As String
        Dim strMember As String
        Dim strEditMsg(4) As String
        Dim strIndex As String

        ' Error marks from the previous check are cleared first, so that only the problems found
        ' in this pass stay flagged.
        Call LPsubReleaseAllError()

        '1．入力チェック

        '受注数
        For intCnt_R = 1 To 4
            ' Rows are checked from the top, and the check stops at the first row whose txtKKK is
            ' blank, so rows below that row are never validated.
            If DirectCast(clcDetail("txtKKK" & intCnt_R.ToString()), ITYP.ClsITY011).Text.TrimEnd = String.Empty Then Exit For
            For intCnt_C = 1 To 6
                ' Only cells that have a shop code are checked; empty cells pass whatever their
                ' numeric fields hold.
                If DirectCast(clcDetail("txtMiseCD" & intCnt_C.ToString() & intCnt_R.ToString()), ITYP.ClsITY011).Text.TrimEnd <> String.Empty Then
                    If Not LPblnCheckInput(clcDetail("numSuryoAF" & intCnt_C.ToString() & intCnt_R.ToString()),
                                           True, True) Then
                        ' Keys are the control names, which are unique per cell, so SortedList.Add
                        ' does not meet a duplicate key; entries come back in key order when the
                        ' messages are built.
                        lstNoInput.Add("numSuryoAF" & intCnt_C.ToString() & intCnt_R.ToString(), lblSuryoAF1.Text)
                        blnCheck = False
                    End If

                    ' The quantity, cost amount, retail amount and order-unit count are checked
                    ' separately, so one cell can add up to four entries to lstError, one under
                    ' each name prefix.
                    If Not LPblnCheckRound("numSuryoAF", clcDetail("numSuryoAF" & intCnt_C.ToString() & intCnt_R.ToString()), 1) Then
                        lstError.Add("numSuryoAF" & intCnt_C.ToString() & intCnt_R.ToString(), lblSuryoAF1.Text)
                        blnCheck = False
                    End If

                    If Not LPblnCheckRound("numGenkin", clcDetail("numGenkin" & intCnt_C.ToString() & intCnt_R.ToString()), 1) Then
                        lstError.Add("numGenkin" & intCnt_C.ToString() & intCnt_R.ToString(), "原価金額")
                        blnCheck = False
                    End If

                    If Not LPblnCheckRound("numBaikin", clcDetail("numBaikin" & intCnt_C.ToString() & intCnt_R.ToString()), 1) Then
                        lstError.Add("numBaikin" & intCnt_C.ToString() & intCnt_R.ToString(), "売価金額")
                        blnCheck = False
                    End If

                    If Not LPblnCheckRound("numTanisu", clcDetail("numTanisu" & intCnt_C.ToString() & intCnt_R.ToString()), 1) Then
                        lstError.Add("numTanisu" & intCnt_C.ToString() & intCnt_R.ToString(), "発注単位数")
                        blnCheck = False
                    End If
                End If
            Next intCnt_C
        Next intCnt_R

        ' The messages are only assembled when something failed; a clean pass returns at once
        ' without any dialog.
        If blnCheck Then Return True

        strList = String.Empty
        ' The buffer is reset to five empty slots, indexes 0 to 4, one per row, before the
        ' required-input entries are grouped into it.
        ReDim strEditMsg(4)

        For Each strMember In lstNoInput.Keys
            intCnt_R = LPintGetDisplayIndex(strMember)
            strIndex = intCnt_R.ToString
            ' The display index of a name such as numSuryoAF23 is 23: the second digit (3) picks
            ' the row slot, 3 - 1 = 2, and the first digit (2) is the column shown in brackets,
            ' giving ",label(2)" appended to that row's text.
            strEditMsg(Val(Mid(strIndex, 2, 1)) - 1) &= "," & lstNoInput(strMember) &
                                                        "(" & Mid(strIndex, 1, 1) & ")"
        Next strMember

        For intCnt_R = 0 To strEditMsg.GetUpperBound(0)
            If strEditMsg(intCnt_R) <> String.Empty Then
                ' The row number is turned into full-width digits, and Substring(1) drops the
                ' leading comma that each appended entry carries.
                strList &= vbCrLf & StrConv((intCnt_R + 1).ToString, VbStrConv.Wide) & "行目目:" &
                           strEditMsg(intCnt_R).Substring(1)
            End If
        Next intCnt_R

        If strList <> String.Empty Then
            strList = "以下の項目で必須入力エラーが発生しました。" & strList
            ' Required-input errors and fraction errors are reported in two separate dialogs, the
            ' required-input dialog first.
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strList, Me.Text)
        End If

        strList = String.Empty
        ' The buffer is cleared again so the fraction-error listing does not repeat the
        ' required-input entries.
        ReDim strEditMsg(4)

        For Each strMember In lstError.Keys
            intCnt_C = LPintGetDisplayIndex(strMember)
            strIndex = intCnt_C.ToString
            strEditMsg(Val(Mid(strIndex, 2, 1)) - 1) &= "," & lstError(strMember) &
                                                        "(" & Mid(strIndex, 1, 1) & ")"
        Next strMember

        For intCnt_R = 0 To strEditMsg.GetUpperBound(0)
            If strEditMsg(intCnt_R) <> String.Empty Then
                strList &= vbCrLf & StrConv((intCnt_R + 1).ToString, VbStrConv.Wide) & "行目目:" &
                           strEditMsg(intCnt_R).Substring(1)
            End If
        Next intCnt_R

        If strList <> String.Empty Then
            strList = "以下の項目で端数エラーが発生しました。" & strList
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strList, Me.Text)
        End If

        ' Reaching this line means at least one check failed, so False is returned even after the
        ' dialogs are shown.
        Return False
    End Function

    '==============================================================================
    '機能: コントロールの値の中で合計値を求める(レスポンス向上の為)
    '引数: Row:数量を合計する行
    '戻値: 無し
    '==============================================================================
    Private Sub LPsubSumSub(ByVal strRow As String)

        Dim intColCnt As Integer  '列用カウンタ
        Dim strClmName As String '計算する行のコントロール名
        Dim douSumSuryo As Double

        ' The quantities of all six columns of the given row are added, for example 3 + 0 + 5 + 0
        ' + 0 + 2 = 10, and the result is written to that row's numSubTotal. No data rows are read
        ' here.
        For intColCnt = 1 To 6
            strClmName = "numSuryoAF" & intColCnt.ToString() & strRow
            douSumSuryo += Convert.ToDouble(DirectCast(clcDetail(strClmName), ITYP.ClsITY012).ValueText)
        Next intColCnt
        DirectCast(clcDetail("numSubTotal" & strRow), ITYP.ClsITY012).ValueText = douSumSuryo

    End Sub

    '==============================================================================
    '機能: データテーブルTempの値の中で合計値を求める
    '引数: 無し
    '戻値: 無し
    '==============================================================================
    Private Sub LPsubSum()

        Dim drnDen As DataRow
        Dim decSuryo As Decimal
        Dim decGenKin As Decimal
        Dim decBaiKin As Decimal

        ' Rows whose DNM_SU is DBNull are skipped completely, so their cost and retail amounts
        ' also stay out of the totals.
        For Each drnDen In drcDenTemp
            If Not IsDBNull(drnDen.Item("DNM_SU")) Then
                decSuryo += drnDen.Item("DNM_SU")
                decGenKin += drnDen.Item("DNM_GEN_GAK")
                decBaiKin += drnDen.Item("DNM_BAI_GAK")
            End If
        Next drnDen
        ' The three footer totals come from the working rows, not from the controls, so they
        ' include rows scrolled out of view.
        numSuryoSumAF.ValueText = decSuryo
        numGenkinSumAF.ValueText = decGenKin
        numBaikinSumAF.ValueText = decBaiKin

    End Sub

    Private Function LPblnUpdateDB() As Boolean

        Dim strSQL As String
        Dim colSQL As New Collection
        Dim intCnt As Integer
        Dim drnDen As DataRow
        Dim blnDNHUpdNeed As Boolean = False
        Dim blnDNMUpd As Boolean
        Dim blnShukkaUpd As Boolean = False

        '現在日時が西暦で4桁年でない場合は生成
        If Format$(Date.Now, "yyyy").Length < 4 Then
            ' When the year formatted with yyyy is shorter than four characters, the date is
            ' rebuilt from the two-digit-year form through GetSeireki and the configuration table.
            ' strNow must be set here, before any SQL is built, because LPstrSQLDNHUpd puts it
            ' into every header statement.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid$(ITZ99Z.p_ITZ09B.GetSeireki(Format$(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) &
                     " " & Format$(Date.Now, "HH:mm:ss")
        Else
            strNow = Format$(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' drcDenTemp and drcDen are walked in step by index, with drcDen giving the original
        ' values that each edited row is compared against.
        For intCnt = 0 To drcDenTemp.Count - 1

            drnDen = drcDenTemp(intCnt)

            ' LPstrSQLDNMUpd sets blnDNMUpd by reference to report whether the detail row changed.
            strSQL = LPstrSQLDNMUpd(blnDNMUpd, drcDen(intCnt), drnDen)
            If blnDNMUpd Then
                colSQL.Add(strSQL)
                ' When the detail changed, the header statement is queued no matter what
                ' LPstrSQLDNHUpd reports, because it also stamps strNow and clears the picking and
                ' shipping dates.
                strSQL = LPstrSQLDNHUpd(blnDNHUpdNeed, drcDen(intCnt), drnDen)
                colSQL.Add(strSQL)
            Else

                '伝票明細項目が変更されていなくても、ヘッダーの項目が修正されたため
                '更新する必要がある場合
                strSQL = LPstrSQLDNHUpd(blnDNMUpd, drcDen(intCnt), drnDen)
                ' Here the flag is overwritten with the result of the header comparison, which
                ' covers only DNH_TNH_DT, so the header is queued only when that column differs.
                If blnDNMUpd Then colSQL.Add(strSQL)

            End If

            '出荷確定後に更新しているかどうか
            If (blnDNMUpd AndAlso Not IsDBNull(drnDen.Item("DNH_SHK_DT"))) Then
                blnShukkaUpd = True
            End If

        Next intCnt

        '伝票データが更新されていないかどうか
        If colSQL.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
            Return False
        End If

        '出荷確定後に更新しているかどうか
        If blnShukkaUpd Then
            ' The prompt comes before the transaction opens, so choosing Cancel leaves the
            ' database untouched.
            If MsgBox("出荷確定済の伝票データが変更されています。" & vbCrLf &
                      "更新すると出荷確定は解除されます。", vbInformation Or vbOKCancel, Me.Text.Split("(")(0)) =
                    MsgBoxResult.Cancel Then
                Return False
            End If
        End If

        '登録処理
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' Collection indexes start at 1. The first statement that fails rolls back every statement
        ' before it in this transaction and ends the update with False.
        For intCnt = 1 To colSQL.Count
            strSQL = colSQL(intCnt)
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
        Next intCnt
        ITZ99Z.p_ITZ09D.CommitTrans()

        Return True

    End Function

    '==============================================================================
    '機能: SQL文で使用される文字列を作成
    '引数: objCol=文字列に変換するオブジェクト
    '      blnString=文字列タイプか数値タイプかを指定する
    '                False = 数値タイプ
    '                True  = 文字列タイプ
    '            blnReplace=NULLをどう扱うか
    '                False = DBNullはNULLとして扱う
    '                True  = DBNullは初期値として扱う
    '戻値: 文字列
    '説明: objColをSQL文で使用する文字列に変換する。
    '      変換規則は以下の通り
    '      DBNullは"NULL"とする
    '      数値形はそのまま
    '      文字列タイプはシングルクォート「'」で括る
    '      文字列タイプの場合、シングルクォートはシングルクォート2個に変換される
    '==============================================================================
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean,
                                  Optional ByVal blnReplace As Boolean = False) As String

        ' For DBNull, blnReplace picks the result: "NULL" when it is False, otherwise "''" for
        ' text or "0" for numbers.
        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    Return "''"
                Else
                    Return "0"
                End If
            Else
                Return "NULL"
            End If
        Else
            Dim strWork As String = CStr(objCol)
            If blnString Then
                ' Each single quote in text is doubled before the text is wrapped in quotes, so
                ' A'B becomes 'A''B'.
                Return "'" & strWork.Replace("'", "''") & "'"
            Else
                ' Numeric values are inserted unquoted exactly as CStr formats them.
                Return strWork
            End If
        End If

    End Function

    '==============================================================================
    '機能: 更新用SET句用文字列生成関数
    '引数: ※=参照渡し
    '   ①blnUpdated：更新が発生したかを設定するためのフラグ
    '                ※更新がなかったことを設定せず、更新があったことだけを設定する
    '                   ※False=未更新、True=更新あり として扱う
    '      既に更新が発生していた場合は、後続処理で更新がなにもなかった場合は None
    '      扱いにされてしまう為、戻り値での戻しではなく設定する形をとっている。
    '   ②strColName：カラム名(SQL中で指定するカラム名と同じであること)
    '   ③drOrigin：変更前データが格納されているDataRow
    '        (そのテーブル中のカラム名が指定されるので、テーブルとともにそのままの名前で)
    '   ④drUpdated：変更後データが格納されているDataRow
    '   ⑤blnString：動的にSQL化する値のタイプ(文字列or数値)
    '                False = 数値タイプ
    '                True  = 文字列タイプ
    '   ⑥blnReplace：動的にSQL化する値がDBNullだった場合の扱い
    '                False = DBNullのまま
    '                True  = 初期値に切り替える
    '   ⑦blnComma：このフレーズの後に更に進む場合、後続にカンマがあるため
    '               改行後にカンマを付与するかどうか
    '                False = 付与なし
    '                True  = 付与あり
    '戻り値：String=SET句用文字列のパーツ
    '説明：SQLで更新処理を行う場合に指定する
    '      SET句を作成するための関数
    '      あくまでSET句部分だけを行う。SQL自体の変換は行わない
    '==============================================================================
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String,
                                     ByRef drOrigin As DataRow, ByRef drUpdated As DataRow,
                                     ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False,
                                     Optional ByVal blnComma As Boolean = True
                                ) As String

        '未更新
        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then Return String.Empty

        '未更新
        If Not IsDBNull(drOrigin(strColName)) And
           Not IsDBNull(drUpdated(strColName)) AndAlso
           drOrigin(strColName) = drUpdated(strColName) Then Return String.Empty

        '更新あり
        Dim strSQL As String = vbCrLf
        ' The leading comma lets this fragment follow the fixed SET items in LPstrSQLDNHUpd.
        If blnComma Then strSQL &= ","
        ' For example, an original 5 and an updated 7 in column X with blnComma True produce a
        ' line break followed by ",X = 7".
        strSQL &= strColName & " = " & LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
        ' The flag is only ever set to True here, so a flag raised by an earlier fragment is never
        ' cleared by a later unchanged one.
        blnUpdated = True
        Return strSQL
    End Function

    '==============================================================================
    '機能: コントロール名より表示順を取得
    '引数: コントロール名
    '戻値: 表示順
    '説明: コントロール名に含まれる数字をつなげて、表示上の順番とする
    '==============================================================================
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer

        Dim strIndex As String
        Dim intCnt As Integer

        ' Every digit in the name is joined in order, so numSuryoAF23 gives 23 and txtMiseCD41
        ' gives 41: the first digit is the column and the second is the row.
        For intCnt = 0 To strName.Length - 1
            If IsNumeric(strName(intCnt)) Then
                strIndex &= strName(intCnt)
            End If
        Next intCnt

        Return Val(strIndex)
    End Function

    '==============================================================================
    '機能: データソースのインデックスを求める
    '引数: コントロール名
    '戻値: データソースでのインデックス
    '説明: 表示順からデータソースのインデックスを算出する
    '==============================================================================
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer

        ' For numSuryoAF23 with intStartRow at 5, the display index 23 is cut by RightB to its
        ' last character, 3, reduced to the zero-based 2, and shifted by the scroll offset to 2 +
        ' 4 = 6.
        LPintGetDataIndex = LPintGetDisplayIndex(strName)
        LPintGetDataIndex = Val(ITZ99Z.p_ITZ09A.RightB(LPintGetDataIndex.ToString, 1))
        LPintGetDataIndex -= 1
        LPintGetDataIndex += (intStartRow - 1)

    End Function

#End Region

    '==============================================================================
    '   Handleサブルーチン
    '==============================================================================

    '==============================================================================
    '機能: ツールバーのボタンがクリックされた
    '戻値: 無し
    '説明:   「更新」ボタン：入力項目の内容を見て、データベースの更新を行う
    '        「戻る」ボタン：前の画面を表示する
    '==============================================================================
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object,
                                       ByVal e As ToolBarButtonClickEventArgs) _
                                   Handles ctlToolBar.ButtonClick, ctlToolBar5xit.ButtonClick

        ' The handler serves two toolbars, told apart by control name; the second one only closes
        ' the form.
        Select Case DirectCast(sender, Control).Name
            Case "ctlToolBar5xit"
                Call Me.Close()
                Exit Sub
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0  '戻る
                        ' Unsaved edits (blnChange) need an OK before leaving; Cancel exits the
                        ' Select and leaves the mode unchanged.
                        If blnChange Then
                            If MsgBox("内容が変更されています。",
                              vbInformation Or vbOKCancel,
                              Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then Exit Select
                        End If
                        Call LPsubChangeMode(0, 0)

                    Case 1  '表示
                        ' The map and the display mode are only set up after a successful read.
                        If LPblnReadDB() Then
                            Call LPsubMakeMap()
                            Call LPsubChangeMode(1, 0)
                        End If

                    Case 2  '更新
                        ' Validation must pass before any SQL is built, and the mode is switched
                        ' back only after a successful commit.
                        If LPblnCheck() Then
                            If LPblnUpdateDB() Then
                                Call LPsubChangeMode(0, 0)
                            End If
                        End If

                End Select
            Case Else
                Exit Sub
        End Select

    End Sub

    '==============================================================================
    '機能: コンボボックスのインデックスが変わった
    '戻値: 無し
    '説明: 各行の商品コンボボックスの内容を作り直す
    '==============================================================================
    Private Sub cboNouhin_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' A change of delivery selection rebuilds every row's product list through
        ' LPsubSetcboShohin.
        Call LPsubSetcboShohin()

    End Sub

    '==============================================================================
    '機能: 原価金額・売価金額の計算を行う
    '戻値: 無し
    '==============================================================================
    Private Sub numCalc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim numTmp As ITYP.ClsITY012
        Dim intTmp As Integer
        Dim intIrisu As Double
        Dim intSuryo As Double
        Dim intGentanka As Double
        Dim intBaitanka As Double

        Dim douGenkinWk As Double
        Dim douBaikinWk As Double
        Dim douTanisuWk As Double

        numTmp = DirectCast(sender, ITYP.ClsITY012)

        ' The sender's name gives the two-digit suffix shared by its row and column siblings, such
        ' as 23 for numIrisu23 and numGenkin23.
        intTmp = LPintGetDisplayIndex(DirectCast(numTmp, Control).Name)

        '1.必要なデータを抽出
        '依頼入数
        intIrisu = Convert.ToDouble(DirectCast(clcDetail("numIrisu" & intTmp.ToString), ITYP.ClsITY012).ValueText)

        '受注数
        intSuryo = Convert.ToDouble(DirectCast(clcDetail("numSuryoAF" & intTmp.ToString), ITYP.ClsITY012).ValueText)

        '原単価
        intGentanka = Convert.ToDouble(DirectCast(clcDetail("numGentan" & intTmp.ToString), ITYP.ClsITY012).ValueText)

        '売単価
        intBaitanka = Convert.ToDouble(DirectCast(clcDetail("numBaitan" & intTmp.ToString), ITYP.ClsITY012).ValueText)

        '2.ワークに計算を行う(原価金額、売価金額を求める)
        douGenkinWk = intGentanka * intSuryo
        douBaikinWk = intBaitanka * intSuryo
        ' A pack quantity of 0 gives 0 order units instead of dividing by zero; otherwise 5 / 12
        ' gives about 0.4167 before rounding.
        If intIrisu = 0 Then
            douTanisuWk = 0
        Else
            '3.発注単位数を求める
            douTanisuWk = intSuryo / intIrisu
        End If

        '4.端数誤差吸収(計算項目すべてを対象)
        douGenkinWk = LPdecOpeRound("numGenkin", douGenkinWk, numGenkin11.DecimalPlace, 1)
        douBaikinWk = LPdecOpeRound("numBaikin", douBaikinWk, numBaikin11.DecimalPlace, 1)
        douTanisuWk = LPdecOpeRound("numTanisu", douTanisuWk, numTanisu11.DecimalPlace, 1)

        '5.求められた数字を表示
        DirectCast(clcDetail("numGenkin" & intTmp.ToString), ITYP.ClsITY012).ValueText = douGenkinWk
        DirectCast(clcDetail("numBaikin" & intTmp.ToString), ITYP.ClsITY012).ValueText = douBaikinWk
        DirectCast(clcDetail("numTanisu" & intTmp.ToString), ITYP.ClsITY012).ValueText = douTanisuWk

        '6.行の合計を計算する
        Call LPsubSumSub(ITZ99Z.p_ITZ09A.RightB(intTmp.ToString, 1))

    End Sub

    '==============================================================================
    '機能: 数量を変更する
    '戻値: 無し
    '説明: 1.対象の行のデータを取得
    '      2.データテーブルTempを計算
    '      3.合計を計算
    '==============================================================================
    Private Sub numDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim drnTarget As DataRow
        Dim strColName As String

        Dim numTmp As ITYP.ClsITY012
        Dim intTmp As Integer
        Dim intDataSourceIndex As Integer

        numTmp = DirectCast(sender, ITYP.ClsITY012)

        ' Read-only controls never write back to the data rows.
        If numTmp.ReadOnly Then Exit Sub

        '1.対象の行のDRTargetを取得
        intTmp = LPintGetDisplayIndex(DirectCast(numTmp, Control).Name)
        intDataSourceIndex = LPintGetDataIndex(DirectCast(numTmp, Control).Name)

        ' The data index is checked against lstMap's first dimension, and the cell is ignored when
        ' it has no mapped row or lies beyond the mapped range.
        If intDataSourceIndex <= lstMap.GetLength(0) - 1 Then
            ' The first digit of the display index, as text, picks the column entry within that
            ' row of lstMap.
            drnTarget = lstMap(intDataSourceIndex)(intTmp.ToString.Substring(0, 1))
            If IsNothing(drnTarget) Then Exit Sub
        Else
            Exit Sub
        End If

        '2.データテーブルTempを計算
        '変更前相違を比較するためのストリングをコントロール名より得る
        strColName = DirectCast(numTmp, Control).Name.Replace(intTmp.ToString, String.Empty)

        Select Case strColName
            Case "numSuryoAF"

                '数量
                If IsDBNull(drnTarget("DNM_SU")) OrElse drnTarget("DNM_SU") <> numTmp.ValueText Then blnChange = True
                ' blnChange is raised only when the stored value differs or was DBNull; the new
                ' value is written in either case.
                drnTarget("DNM_SU") = numTmp.ValueText

                '発注単位数
                drnTarget("DNM_HTN_SU") = DirectCast(clcDetail("numTanisu" & intTmp.ToString), ITYP.ClsITY012).ValueText

                '原価金額
                drnTarget("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & intTmp.ToString), ITYP.ClsITY012).ValueText

                '売価金額
                drnTarget("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & intTmp.ToString), ITYP.ClsITY012).ValueText

                '3.合計を計算する
                Call LPsubSum()

            ' A cost unit price change updates only the cost side of the row; the quantity and
            ' retail fields stay as they are.
            Case "numGentan"

                '原単価
                If drnTarget("DNM_GEN_TAN") <> numTmp.ValueText Then blnChange = True
                drnTarget("DNM_GEN_TAN") = numTmp.ValueText

                '原価金額
                drnTarget("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & intTmp.ToString), ITYP.ClsITY012).ValueText

                '3.合計を計算する
                Call LPsubSum()

            ' A retail unit price change updates only the retail side of the row.
            Case "numBaitan"

                '売単価
                If drnTarget("DNM_BAI_TAN") <> numTmp.ValueText Then blnChange = True
                drnTarget("DNM_BAI_TAN") = numTmp.ValueText

                '売価金額
                drnTarget("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & intTmp.ToString), ITYP.ClsITY012).ValueText

                '3.合計を計算する
                Call LPsubSum()

            ' Other prefixes, such as the derived amount fields, are not written back from here.
            Case Else
                Exit Sub

        End Select

    End Sub

    '==============================================================================
    '機能: スクロールバーにてセグメントをスクロールする
    '引数: 
    '    Sender　　：スクロールボタンコントロール
    '    e         ：イベントパラメタ
    '戻り値: 無し
    '機能説明: セグメントをスクロールする
    '==============================================================================
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object,
                                           ByVal e As System.EventArgs) _
                                   Handles ctlVScrollBar.ValueChanged

        '入力チェック
        If Not LPblnCheck() Then

            '入力エラー有り
            Call LPsubSetEvent(False)
            ' When validation fails, the bar is put back to intStartRow so that the rows with
            ' errors stay on screen; the events managed by LPsubSetEvent are off while it is
            ' reset.
            ctlVScrollBar.Value = intStartRow
            Call LPsubSetEvent(True)
            Exit Sub
        End If

        ' intStartRow must change before LPsubDisplay runs, because the display and
        ' LPintGetDataIndex both use this offset.
        intStartRow = ctlVScrollBar.Value       'スクロールエリア開始
        Call LPsubSetEvent(False)
        Call LPsubDisplay(False)
        Call LPsubSetEvent(True)

    End Sub

    '==============================================================================
    '機能: 伝票ヘッダーの Update SQL
    '引数: ※=参照渡し
    '      ①blnUpdated：SET句の項目に更新が発生したか(False=なし True=更新発生)
    '      ②drOrigin：原本（比較元DBに最初に格納されていた値)
    '      ③drUpdated：更新（現在の値)
    '戻り: String：構築文字列(更新SQL本体）
    '==============================================================================
    Private Function LPstrSQLDNHUpd(ByRef blnUpdated As Boolean,
                                    ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim blnUpd As Boolean = False

        ' Every header update stamps strNow and clears the four process dates, which undoes any
        ' shipment confirmation already recorded. The WHERE keys come from the DNM_ columns of the
        ' original row, and only DNH_TNH_DT is compared against the edited row.
        Dim strSQL As String = "UPDATE ITTDNH SET" &
               vbCrLf & " DNH_JTS_DT  = '" & strNow & "'" &
               vbCrLf & ",DNH_PCK_DT  = NULL" &
               vbCrLf & ",DNH_DHK_DT  = NULL" &
               vbCrLf & ",DNH_SHK_DT  = NULL" &
               vbCrLf & ",DNH_SHH_DT  = NULL" &
               vbCrLf & ",DNH_UPD_KBN = 2" &
               vbCrLf & ",DNH_UPD_DT  = '" & strNow & "'" &
               LPstrEditUpdSQL(blnUpd, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True) &
               vbCrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True) &
               vbCrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True) &
               vbCrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True) &
               vbCrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True) &
               vbCrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True) &
               vbCrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False) &
               vbCrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True) &
               vbCrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False)

        ' The caller's flag shows only whether DNH_TNH_DT differed, because blnUpd starts as False
        ' for each call.
        blnUpdated = blnUpd
        Return strSQL

    End Function

End Class
