' Clears the slip screen, finds which list entry a typed slip number refers to, and loads that
' slip's header, detail and summary rows from the database. LPblnCheckDenNo picks an entry in
' myList and stores its one-based position in intDataPos. LPblnReadDB then uses that position to
' narrow the header query, and the header row it keeps supplies the keys for the detail and
' summary queries. Each result table is held twice, as a working copy and a Temp copy, together
' with their row collections. After a successful read the slip is shown through LPsubDisplay;
' after a failed read LPsubInitForm resets the form and empties myList, so the next check calls
' LPsubSetcboDen2 again.
Imports ITYP

Partial Public Class ClsPRISATRO061
    Inherits System.Windows.Forms.Form

#Region " フィールド定義 "

#End Region

#Region " グローバル宣言 "
#Region " フォームの初期設定 "
    ''' <summary>
    ''' Puts the screen back in its empty state: it hides every control of the six detail rows,
    ''' blanks the text boxes, zeroes the numeric controls in both groups, and hides the scroll bar.
    ''' </summary>
    Private Sub LPsubInitForm()

        Dim cntControl As Control                   'ループカウンタ用
        Dim intCnt1 As Integer                      'ループカウンタ用
        ' This instance exists only so its GetType can be compared below; the comparison is by
        ' exact type, so a control of a class derived from ClsITY011 is not cleared.
        Dim txtTextBox As ClsITY011                 '名称用テキストボックス
        ' Used the same way for ClsITY012 controls, whose ValueText is set to 0; derived types are
        ' again skipped by the exact type match.
        Dim numNumCtl As ClsITY012                  '数量用ニューメリックコントロール

        cboDen.Text = ""

        '大分類1コードを初期状態（非表示）にする
        ctlPictureBox.Visible = False

        '各伝票行目情報を初期化するためにコレクションをクリア
        myList.Clear()

        '伝票行数分ループ
        For intCnt1 = 1 To 6
            '伝票明細行のコントロールを非表示にする
            CType(clcDetail.Item("txtSeizoubi" & intCnt1.ToString), ClsITY011).Visible = False       '製造日
            ' Each detail control is looked up by a name prefix plus the row number, for example
            ' "txtShoCD3" for row 3, so renaming a detail control means changing its string here.
            CType(clcDetail.Item("lblJanCD" & intCnt1.ToString), Label).Visible = False                  'lblJANコード
            CType(clcDetail.Item("txtNaibuCD" & intCnt1.ToString), ClsITY011).Visible = False      '商品内部コード
            CType(clcDetail.Item("txtShoCD" & intCnt1.ToString), ClsITY011).Visible = False         '商品コード
            CType(clcDetail.Item("numIrisu" & intCnt1.ToString), ClsITY012).Visible = False         '入数
            CType(clcDetail.Item("txtLine" & intCnt1.ToString), ClsITY011).Visible = False          'LINE商品コード
            CType(clcDetail.Item("numTanisuBF" & intCnt1.ToString), ClsITY012).Visible = False       '単位数量(訂正前)        クリア用
            CType(clcDetail.Item("numGentan" & intCnt1.ToString), ClsITY012).Visible = False         '原単価
            CType(clcDetail.Item("numTanisu" & intCnt1.ToString), ClsITY012).Visible = False         'ケース本数
            CType(clcDetail.Item("txtReason" & intCnt1.ToString), ClsITY011).Visible = False         '理由
            CType(clcDetail.Item("numFreeA" & intCnt1.ToString), ClsITY011).Visible = False      'フリーA
            CType(clcDetail.Item("txtFreeC" & intCnt1.ToString), ClsITY011).Visible = False          'フリーC
            CType(clcDetail.Item("txtShoNM" & intCnt1.ToString), ClsITY011).Visible = False          '商品名=カナ商品名
            CType(clcDetail.Item("numBandor" & intCnt1.ToString), ClsITY012).Visible = False         'バンドル
            CType(clcDetail.Item("txtTani" & intCnt1.ToString), ClsITY011).Visible = False             '単位名称
            CType(clcDetail.Item("numSuryoBF" & intCnt1.ToString), ClsITY012).Visible = False        '数量訂正前　クリア用
            CType(clcDetail.Item("numGenkinBF" & intCnt1.ToString), ClsITY012).Visible = False       '原価金額（訂正前）
            CType(clcDetail.Item("numSuryo" & intCnt1.ToString), ClsITY012).Visible = False          '数量(ケース+バラ　表示）
            CType(clcDetail.Item("numGenkin" & intCnt1.ToString), ClsITY012).Visible = False         '原価金額
            CType(clcDetail.Item("numFreeB" & intCnt1.ToString), ClsITY011).Visible = False          'フリーB
        Next

        '各コントロールを初期化する
        '名称用テキストボックスを初期化する
        txtTextBox = New ClsITY011

        '伝票ヘッダのコントロールをクリアする
        For Each cntControl In grpHeader.Controls

            'テキストボックスを発見した場合
            If cntControl.GetType Is txtTextBox.GetType Then
                '値をクリアする
                CType(cntControl, ClsITY011).Text = String.Empty
            End If
        Next

        '伝票明細のコントロールをクリアする
        For Each cntControl In grpDetail.Controls

            'テキストボックスを発見した場合
            If cntControl.GetType Is txtTextBox.GetType Then
                '値をクリアする
                CType(cntControl, ClsITY011).Text = String.Empty
            End If
        Next

        '数量用ニューメリックコントロールを初期化する
        numNumCtl = New ClsITY012

        '伝票ヘッダのコントロールをクリアする
        For Each cntControl In grpHeader.Controls

            '数量用ニューメリックコントロールを発見した場合
            If cntControl.GetType Is numNumCtl.GetType Then
                '値をクリアする
                CType(cntControl, ClsITY012).ValueText = 0
            End If

        Next

        '伝票明細のコントロールをクリアする
        For Each cntControl In grpDetail.Controls

            '数量用ニューメリックコントロールを発見した場合
            If cntControl.GetType Is numNumCtl.GetType Then
                '値をクリアする
                CType(cntControl, ClsITY012).ValueText = 0
            End If
        Next

        'スクロールバーの設定を行う
        ctlVScrollBar.Maximum = 6          '最大値
        ' In WinForms the highest value a user can scroll to is Maximum − LargeChange + 1, here 6
        ' − 6 + 1 = 1, which equals the Value set next, so the bar cannot move past the first six
        ' rows.
        ctlVScrollBar.LargeChange = 6  '移動量
        ctlVScrollBar.Value = 1                 '現在値を設定

        'スクロールバー非表示
        ctlVScrollBar.Visible = False

    End Sub

#End Region

#Region " 伝票NOチェック処理 "
    '****************************************************
    ' 機能      : 伝票NOチェック処理
    ' 返り値    : True/False
    '****************************************************
    Private Function LPblnCheckDenNo() As Boolean

        Dim intLoopCnt As Integer            '汎用ループカウンタ
        ' -1 means no entry with this slip number has been seen yet; it then becomes the index of
        ' the first entry that has the number.
        Dim intPageCnt As Integer = -1       '該当指定伝票ページカウンタ
        Dim strDenno As String               '当伝票の伝票NO

        '当伝票の伝票NOを取得
        strDenno = cboDen.Text

        ' An empty myList, for example right after LPsubInitForm, would leave the search loop with
        ' nothing to scan, so LPsubSetcboDen2 is called first.
        If myList.Count = 0 Then

            Call LPsubSetcboDen2()

        End If

        ' The search runs only when intDataPos_T is 0. After a successful load intDataPos is 0 but
        ' intDataPos_T still holds the position, so it is cleared here before the next search.
        If intDataPos = 0 Then intDataPos_T = 0
        ' Each myList value is split on colons: field 0 is compared with the slip number, and
        ' fields 1, 2 and 3 with txtRenDen, txtKaiinjigyo and txtSNouhinbi. LPblnReadDB later uses
        ' fields 1 to 3 of the chosen entry as SSH_REN_NO, SSH_SEI_CD and SSH_NOU_DT; intDataPos
        ' is the entry index plus one, so 0 means no entry.
        If intDataPos_T = 0 Then
            '当伝票NOが見つかるまでループ
            For intLoopCnt = 0 To myList.Count - 1

                '伝票NOが等しい場合
                If strDenno = myList.GetByIndex(intLoopCnt).Split(":")(0) Then

                    '該当伝票の先頭データの位置を設定
                    If intPageCnt = -1 Then intPageCnt = intLoopCnt

                    '連伝・会員事業所・送品日が入力された場合
                    If Not txtRenDen.Text.Trim = String.Empty Then

                        '条件に該当すれば該当伝票の先頭データの位置を設定
                        If txtRenDen.Text.Trim = myList.GetByIndex(intLoopCnt).Split(":")(1) _
                        And txtKaiinjigyo.Text.Trim = myList.GetByIndex(intLoopCnt).Split(":")(2) _
                        And txtSNouhinbi.Text.Trim = myList.GetByIndex(intLoopCnt).Split(":")(3) _
                        Then
                            'データ位置を変数に控える
                            intDataPos = intLoopCnt + 1
                            ' When txtRenDen is filled, an entry is chosen only if all three
                            ' fields match; entries with the same slip number but other field
                            ' values are passed over.
                            intDataPos_T = intDataPos

                            '該当条件が見つかったためループを終了
                            Exit For
                        End If

                        '連伝・会員事業所・送品日が入力されていない場合
                    Else
                        '繰り返し条件に合致した伝票の先頭データの位置を設定
                        intDataPos = intLoopCnt + 1
                        ' When txtRenDen is blank, the first entry with the slip number wins; for
                        ' example, if entries 2 and 3 carry the number, intDataPos becomes 3.
                        intDataPos_T = intDataPos

                        '該当条件が見つかったためループを終了
                        Exit For
                    End If
                End If
            Next
            ' If no entry met the three conditions, intPageCnt + 1 points at the first entry with
            ' the slip number. If the number is absent, intPageCnt is still -1, so intDataPos
            ' becomes 0 and LPblnReadDB searches by slip number alone.
            If intDataPos_T = 0 Then
                '該当条件が見つかっていない場合、繰り返し条件に合致した伝票の最終データの次に設定
                intDataPos = intPageCnt + 1
                intDataPos_T = intDataPos
            End If
        End If

        'データの読込処理へ
        Call LPsubSetEvent(False)
        ' LPsubSetEvent(False) comes before the read, and both branches end with
        ' LPsubSetEvent(True), so every exit restores the same setting.
        If Not LPblnReadDB(strDenno) Then
            blnEdit = False
            ' On failure both positions drop to 0, so the next check searches from scratch;
            ' LPsubInitForm then empties the screen, cboDen's text and myList.
            intDataPos = 0
            intDataPos_T = 0
            Call LPsubInitForm()
            Call LPsubSetEvent(True)
            Return False
        Else
            ' blnEdit True with intDataPos 0 marks a loaded slip; LPsubDisplay(True) then shows
            ' the tables LPblnReadDB filled.
            blnEdit = True
            intDataPos = 0
            Call LPsubDisplay(True)
            Call LPsubSetEvent(True)
            Return True
        End If

    End Function
#End Region

#Region " データベースから情報を読込む "
    '****************************************************
    ' 機能      : データベースから情報を読込む
    ' 返り値    : True/False
    '****************************************************
    Private Function LPblnReadDB(ByVal strDenNo As String) As Boolean

        Dim strSQL As String                    'SQL文字列
        Dim drwSSH As DataRow                   '仕入ヘッダ情報行
        Dim intCnt As Integer                   '汎用カウンタ

        '伝票データセットを初期化する
        Try
            ' These clears run inside an empty Catch, so any exception, such as one from a
            ' collection field that is still Nothing on the first read, is discarded and the read
            ' carries on.
            drcSSH.Clear()
            drcSSHTemp.Clear()
            drcSSM.Clear()
            drcSSMTemp.Clear()

            dtSSH.Clear()
            dtSSM.Clear()

            Call dsDenpyo.Clear()

        Catch
        End Try

        '******************************************************
        '伝票データセットへデータを読込む
        '******************************************************

        '仕入ヘッダ情報取得SQL文の設定
        strSQL = "SELECT DISTINCT ITTSSH.*, ITTDSH.DSH_SSG_KBN " & vbCrLf
        ' Joining ITTSSM repeats each header once per detail row; DISTINCT folds those copies back
        ' to one row per header unless DSH_SSG_KBN differs between them.
        strSQL += "FROM (ITTSSH" & vbCrLf
        strSQL += " LEFT JOIN ITTSSM ON"
        strSQL += "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf
        strSQL += " ) "
        strSQL += " LEFT JOIN ITTDSH ON "
        strSQL += "      (ITTSSH.SSH_SYA_CD = ITTDSH.DSH_SYA_CD) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_TRI_CD = ITTDSH.DSH_TRI_CD) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_BST_CD = ITTDSH.DSH_BST_CD) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_SEI_CD = ITTDSH.DSH_SEI_CD) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_MSE_CD = ITTDSH.DSH_MSE_CD) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_DEN_NO = ITTDSH.DSH_DEN_NO) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_REN_NO = ITTDSH.DSH_REN_NO) " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_NOU_DT = ITTDSH.DSH_NOU_DT) " & vbCrLf
        ' Headers are limited to the chain and vendor codes held in ITZ99Z, to the slip number
        ' after it passes through ReSNGL, and to a nonzero SSH_SHU_DT.
        strSQL += "WHERE SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += "AND   SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL += "AND   SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strDenNo) & "'" & vbCrLf
        strSQL += "AND   SSH_SHU_DT <> 0       "


        '伝票の行数が0以外（明細がある）場合
        If intDataPos <> 0 Then
            ' Applies only when LPblnCheckDenNo found an entry (intDataPos ≥ 1): fields 1 to 3 of
            ' entry intDataPos − 1 narrow the header, and the date field is inlined without quotes
            ' through LPstrNumLiteral.
            strSQL += "AND   SSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(myList.GetByIndex(intDataPos - 1).Split(":")(1)) & "'" & vbCrLf
            strSQL += "AND   SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(myList.GetByIndex(intDataPos - 1).Split(":")(2)) & "'" & vbCrLf
            strSQL += "AND   SSH_NOU_DT = " & LPstrNumLiteral(myList.GetByIndex(intDataPos - 1).Split(":")(3)) & vbCrLf

        End If

        ' These conditions on ITTSSM columns drop every header that has no detail with both a
        ' product code and a JAN code, so the LEFT JOIN to ITTSSM acts as an inner join here.
        strSQL += " AND   (ITTSSM.SSM_SHO_CD <> '' AND NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += " AND   (ITTSSM.SSM_JAN_CD <> '' AND NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        '読込処理
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTSSH", strSQL)

        ' Each table is copied twice, and the two copies start with the same rows; every removal
        ' below is applied to both at the same index, so they stay aligned row for row.
        dtSSH = dsDenpyo.Tables("ITTSSH").Copy()
        dtSSHTemp = dsDenpyo.Tables("ITTSSH").Copy()
        drcSSH = dtSSH.Rows
        drcSSHTemp = dtSSHTemp.Rows

        If drcSSH.Count = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
            Return False
        End If

        For intCnt = drcSSH.Count - 1 To 0 Step -1
            ' Removal runs from the last index down, so RemoveAt never shifts a row that has not
            ' been checked yet; a row with SSH_DEL_F "1" counts as deleted.
            If drcSSH(intCnt)("SSH_DEL_F") = "1" Then
                drcSSH.RemoveAt(intCnt)
                drcSSHTemp.RemoveAt(intCnt)
            End If
        Next

        If drcSSH.Count = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
            Return False
        End If

        ' Only index 0 survives, and it is simply the first row in query order because the header
        ' query has no ORDER BY; with three live rows, indices 2 and 1 are removed.
        For intCnt = drcSSH.Count - 1 To 1 Step -1
            drcSSH.RemoveAt(intCnt)
            drcSSHTemp.RemoveAt(intCnt)
        Next

        ' The key columns of this row drive the detail and summary queries, so both load only the
        ' rows of this one header.
        drwSSH = drcSSH(0)

        '仕入明細情報取得SQL文の設定
        strSQL = "SELECT ITTSSM.*, ITTDSM.DSM_SHI_KBN, ITTDSM.DSM_THA_KBN " & vbCrLf
        strSQL += "FROM ITTSSM" & vbCrLf
        strSQL += "LEFT JOIN ITTDSM ON"
        strSQL += "  (ITTSSM.SSM_SYA_CD = ITTDSM.DSM_SYA_CD)               " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_BST_CD = ITTDSM.DSM_BST_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_MSE_CD = ITTDSM.DSM_MSE_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_SEI_CD = ITTDSM.DSM_SEI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_TRI_CD = ITTDSM.DSM_TRI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_NOU_DT = ITTDSM.DSM_NOU_DT)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_DEN_NO = ITTDSM.DSM_DEN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_REN_NO = ITTDSM.DSM_REN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_GYO_NO = ITTDSM.DSM_GYO_NO)           " & vbCrLf


        ' Detail rows match the header on eight key columns, keep the same product and JAN code
        ' filters, and come back ordered by SSM_GYO_NO, which sets the display order.
        strSQL += "WHERE SSM_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_SYA_CD")) & "'" & vbCrLf
        strSQL += "AND   SSM_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_BST_CD")) & "'" & vbCrLf
        strSQL += "AND   SSM_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_MSE_CD")) & "'" & vbCrLf
        strSQL += "AND   SSM_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_SEI_CD")) & "'" & vbCrLf
        strSQL += "AND   SSM_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_TRI_CD")) & "'" & vbCrLf
        strSQL += "AND   SSM_NOU_DT = " & LPstrNumLiteral(drwSSH("SSH_NOU_DT")) & vbCrLf
        strSQL += "AND   SSM_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_DEN_NO")) & "'" & vbCrLf
        strSQL += "AND   SSM_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_REN_NO")) & "'" & vbCrLf

        strSQL += " AND   (ITTSSM.SSM_SHO_CD <> '' AND NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += " AND   (ITTSSM.SSM_JAN_CD <> '' AND NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL += "ORDER BY SSM_GYO_NO" & vbCrLf

        '読込処理
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTSSM", strSQL)

        dtSSM = dsDenpyo.Tables("ITTSSM").Copy()
        dtSSMTemp = dsDenpyo.Tables("ITTSSM").Copy()
        drcSSM = dtSSM.Rows
        drcSSMTemp = dtSSMTemp.Rows

        ' An empty detail result is reported as a header and detail mismatch (message 91), not as
        ' a missing slip.
        If drcSSM.Count = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
            Return False
        End If


        '仕入集計情報取得SQL文の設定
        strSQL = "SELECT * " & vbCrLf
        strSQL += "FROM ITTSSS" & vbCrLf
        ' Summary rows use the same eight keys; unlike the header and detail reads, an empty
        ' ITTSSS result is accepted.
        strSQL += "WHERE SSS_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_SYA_CD")) & "'" & vbCrLf
        strSQL += "AND   SSS_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_BST_CD")) & "'" & vbCrLf
        strSQL += "AND   SSS_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_MSE_CD")) & "'" & vbCrLf
        strSQL += "AND   SSS_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_SEI_CD")) & "'" & vbCrLf
        strSQL += "AND   SSS_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_TRI_CD")) & "'" & vbCrLf
        strSQL += "AND   SSS_NOU_DT = " & LPstrNumLiteral(drwSSH("SSH_NOU_DT")) & vbCrLf
        strSQL += "AND   SSS_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_DEN_NO")) & "'" & vbCrLf
        strSQL += "AND   SSS_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwSSH("SSH_REN_NO")) & "'" & vbCrLf
        strSQL += "ORDER BY SSS_GYO_NO,SSS_SEI_GYO " & vbCrLf

        '読込処理
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTSSS", strSQL)

        dtSSS = dsDenpyo.Tables("ITTSSS").Copy()
        dtSSSTemp = dsDenpyo.Tables("ITTSSS").Copy()
        drcSSS = dtSSS.Rows
        drcSSSTemp = dtSSSTemp.Rows

        ' A fresh read sets blnChange to False, so the loaded data starts out as unchanged.
        blnChange = False
        Return True

    End Function

    '****************************************************
    ' 機能      : 数値をSQLの数値リテラル文字列に変換する
    ' 返り値    : 数値文字列
    '****************************************************
    Private Function LPstrNumLiteral(ByVal objValue As Object) As String
        ' Parses with the invariant culture and NumberStyles.Number, which allows surrounding
        ' whitespace, a sign, a decimal point and thousands separators, then prints the Decimal
        ' back in invariant form. The result holds only digits, an optional minus and an optional
        ' point, so it can go into the SQL without quotes; " 1,234.50 " becomes "1234.50". Text
        ' that is not a number, including the empty string from DBNull, throws FormatException.
        Return Decimal.Parse(objValue.ToString(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更してください。  
    ' コード エディタを使って変更しないでください。
#End Region

End Class
