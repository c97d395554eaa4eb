' Fills the form's working DataSet from a query result, one schema-defined row per reader record,
' and writes changed approval flags from the clcLine array back to the database inside one
' transaction. Pressing Enter in any of three search combo boxes reruns LPblnMeisaiDisp. The
' vertical scroll bar sets intStartRow, the clcLine index shown in the first of ten on-screen
' slots, and then redraws. The ChkShounin1 to ChkShounin10 handlers map slot n to
' clcLine(intStartRow + n - 1), so intStartRow must be current before they fire. LPblnCheck later
' compares each line's wk_blnShounin with wk_blnchkShounin to decide which lines to write.
Imports ITYP

Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

    '************************************************
    '*  ｸﾗｽ       : ClsITI021
    '*  処理概要   : 仕入計上一致確認処理
    '************************************************

#Region "定数定義"

#End Region

#Region "変数宣言"

    '----------------------
    ' スクロールフラグ
    '----------------------

    '----------------------------------------------------------------------
    ' 時間
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    ' ラインデータ保持
    '----------------------------------------------------------------------


    '----------------------------------------------------------------------
    ' データ件数
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    ' ファイル名
    '----------------------------------------------------------------------


#End Region

#Region "明細行情報作成処理"

    '********************************************************************************
    '*  機能      : 対象となる行情報を取得する
    '********************************************************************************
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' Counts the rows added. After the loop it tells an empty result, which returns False,
        ' apart from a filled one.
        Dim i As Integer = 0

        ' A new DataSet is built on every call, so rows from an earlier search never carry over
        ' into this one.
        dsTemp = Nothing
        dsTemp = New DataSet

        ' The schema at strSchemaPath defines Tables(0) and every RI013_ column assigned below. A
        ' column name missing from it throws, and the Catch block then returns False.
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' データベースインスタンス取得

        Dim ITZ09DClass As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        Try
            ' When OpenReader returns False, the Else branch only closes the reader, and the
            ' function still returns True with an empty dsTemp.
            If ITZ09DClass.OpenReader(ITZ09DClass.p_oleRdr, strSQL) = True Then
                Do Until ITZ09DClass.p_oleRdr.Read() = False

                    ' データ行を作成
                    tempDR = dsTemp.Tables(0).NewRow()

                    Dim strRENNO As String
                    Dim strDENNO As String
                    Dim intSJNDT As Integer

                    strRENNO = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_REN_NO")
                    strDENNO = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_DEN_NO")
                    ' intSJNDT picks the header source. A value of 0 fills only the number, code,
                    ' name and two date columns and sets status 4. Any other value copies the full
                    ' header set and sets status 5 or 2.
                    intSJNDT = ITZ09DClass.GetInt(ITZ09DClass.p_oleRdr, "SSH_SJN_DT")

                    If intSJNDT = 0 Then            'データセットへの移し変え

                        tempDR("RI013_SSI_DT") = ""
                        tempDR("RI013_STO_KBN") = ""
                        tempDR("RI013_SKI_CD") = ""
                        tempDR("RI013_REN_NO") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_REN_NO")
                        tempDR("RI013_DEN_NO") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_DEN_NO")
                        tempDR("RI013_STE_KBN") = ""
                        tempDR("RI013_HSI_CD") = ""

                        ' NOU_CD takes SSH_NOS_CD and falls back to SSH_SEI_CD when it is an empty
                        ' string. The other branch uses SSH_SNS_CD in the same way.
                        If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_NOS_CD") = "" Then
                            tempDR("RI013_NOU_CD") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SEI_CD")
                        Else
                            tempDR("RI013_NOU_CD") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_NOS_CD")
                        End If

                        tempDR("RI013_SEI_NM") = ""
                        tempDR("RI013_NOU_NM") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_NOS_NM")
                        tempDR("RI013_SJU_DT") = ""
                        tempDR("RI013_SRO_KBN") = ""
                        tempDR("RI013_SNG_GOU") = 0
                        tempDR("RI013_SKD_NO") = ""
                        tempDR("RI013_SMSG") = ""
                        tempDR("RI013_SNS_MSG") = ""
                        ' Format pads the numeric date to eight digits before EditDateSrash
                        ' receives it, so 1234 becomes "00001234". Every date column in this
                        ' method is handled the same way.
                        tempDR("RI013_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_HAT_DT"), "00000000"))
                        tempDR("RI013_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_NOU_DT"), "00000000"))
                        ' JOK_KBN gets the display constant and JOK_HNT the matching digit. Both
                        ' are overwritten with status 3 further down when SSH_STE_KBN is neither
                        ' "0" nor empty.
                        tempDR("RI013_JOK_KBN") = c_STRJOUKYO4   ' 状況
                        tempDR("RI013_JOK_HNT") = "4"

                        tempDR("RI013_SHO_KBN") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SHO_KBN")

                    Else
                        ' This branch reads most fields with Item instead of GetString, so each
                        ' value goes into the row as the reader types it.
                        tempDR("RI013_SSI_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_SSI_DT"), "00000000"))
                        tempDR("RI013_STO_KBN") = ITZ09DClass.p_oleRdr.Item("SSH_STO_KBN")
                        tempDR("RI013_SKI_CD") = ITZ09DClass.p_oleRdr.Item("SSH_SKI_CD")
                        ' In this branch REN_NO comes from SSH_FIL_CHR1, not from SSH_REN_NO as in
                        ' the zero-date branch.
                        tempDR("RI013_REN_NO") = ITZ09DClass.p_oleRdr.Item("SSH_FIL_CHR1")
                        tempDR("RI013_DEN_NO") = ITZ09DClass.p_oleRdr.Item("SSH_DEN_NO")
                        tempDR("RI013_STE_KBN") = ITZ09DClass.p_oleRdr.Item("SSH_STE_KBN")
                        tempDR("RI013_HSI_CD") = ITZ09DClass.p_oleRdr.Item("SSH_HSI_CD")
                        If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SNS_CD") = "" Then
                            tempDR("RI013_NOU_CD") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SEI_CD")
                        Else
                            tempDR("RI013_NOU_CD") = ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SNS_CD")
                        End If
                        tempDR("RI013_SEI_NM") = ITZ09DClass.p_oleRdr.Item("SSH_SSI_NM")
                        ' NOU_NM prefers SSH_SNS_NM and falls back to SSH_SSE_NM when that is an
                        ' empty string.
                        If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SNS_NM") = "" Then
                            tempDR("RI013_NOU_NM") = ITZ09DClass.p_oleRdr.Item("SSH_SSE_NM")
                        Else
                            tempDR("RI013_NOU_NM") = ITZ09DClass.p_oleRdr.Item("SSH_SNS_NM")
                        End If
                        tempDR("RI013_SJU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_SJU_DT"), "00000000"))
                        tempDR("RI013_SRO_KBN") = ITZ09DClass.p_oleRdr.Item("SSH_SRO_KBN")
                        tempDR("RI013_SNG_GOU") = ITZ09DClass.p_oleRdr.Item("SSH_SNG_GOU")
                        tempDR("RI013_SKD_NO") = ITZ09DClass.p_oleRdr.Item("SSH_SKD_NO")
                        tempDR("RI013_SMSG") = ITZ09DClass.p_oleRdr.Item("SSH_SMSG")
                        tempDR("RI013_SNS_MSG") = ITZ09DClass.p_oleRdr.Item("SSH_SNS_MSG")
                        ' In this branch HAT_DT is taken from SSH_SHT_DT instead of SSH_HAT_DT.
                        tempDR("RI013_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_SHT_DT"), "00000000"))

                        tempDR("RI013_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_NOU_DT"), "00000000"))
                        ' SSH_JYO_KBN equal to "0" gives status 5. Any other value, including
                        ' empty, gives status 2.
                        If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_JYO_KBN") = "0" Then
                            tempDR("RI013_JOK_KBN") = c_STRJOUKYO5   ' 状況
                            tempDR("RI013_JOK_HNT") = "5"
                        Else
                            tempDR("RI013_JOK_KBN") = c_STRJOUKYO2   ' 状況
                            tempDR("RI013_JOK_HNT") = "2"
                        End If

                        tempDR("RI013_SHO_KBN") = ITZ09DClass.p_oleRdr.Item("SSH_SHO_KBN")

                    End If

                    '諸伝票（諸伝票分)のときは、仕入金額を表示しない
                    'キーが一致している行で差異がないとき（一致している行)は、仕入金額を表示しない
                    'キーが一致している行で差異があるとき（不一致の行)は、仕入金額を表示する
                    'キーが一致しているときは、差異があろうとなかろうと、必ず仕入金額と納品金額を両方表示する

                    If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_STE_KBN") <> "0" And ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_STE_KBN") <> "" Then
                        ' This runs when SSH_STE_KBN is non-empty and not "0". TCY_DT and NGK_GOU
                        ' are blanked, and status 3 replaces whichever of 4, 5 or 2 was set above,
                        ' so this test has the last word on the status.
                        tempDR("RI013_TCY_DT") = ""
                        tempDR("RI013_NGK_GOU") = 0
                        tempDR("RI013_JOK_KBN") = c_STRJOUKYO3   ' 状況
                        tempDR("RI013_JOK_HNT") = "3"
                    Else

                        ' SSH_STE_KBN "0" or empty keeps the real TCY_DT, padded like the other
                        ' dates, and the NGK_GOU amount.
                        tempDR("RI013_TCY_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSH_TCY_DT"), "00000000"))
                        tempDR("RI013_NGK_GOU") = ITZ09DClass.p_oleRdr.Item("SSH_NGK_GOU")

                    End If

                    If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_SJN_DT") = "" Then

                        ' This branch runs when SSH_SJN_DT reads as an empty string. Item columns
                        ' come from the SSM_ base fields, while quantity, amount, difference and
                        ' the SIT/SNO columns are zeroed or blanked.
                        tempDR("RI013_JAN_CD") = ITZ09DClass.p_oleRdr.Item("SSM_JAN_CD")
                        tempDR("RI013_SHO_CD") = ITZ09DClass.p_oleRdr.Item("SSM_SHO_CD")
                        tempDR("RI013_SHO_NM") = ITZ09DClass.p_oleRdr.Item("SSM_SHO_KANA")
                        tempDR("RI013_IRISU") = ITZ09DClass.p_oleRdr.Item("SSM_IRISU")
                        tempDR("RI013_SHI_KBN") = ITZ09DClass.p_oleRdr.Item("DSM_SHI_KBN")
                        tempDR("RI013_TANI") = ITZ09DClass.p_oleRdr.Item("SSM_HTN_KBN")
                        tempDR("RI013_STN_SU") = 0
                        tempDR("RI013_SIR_SU") = 0
                        tempDR("RI013_SNS_GAK") = 0
                        tempDR("RI013_SZI_KBN") = ""
                        tempDR("RI013_SZI_RIT") = 0
                        tempDR("RI013_SNS_GEN") = ITZ09DClass.p_oleRdr.Item("SSM_GEN_TAN")
                        tempDR("RI013_SSI_SIT") = 0
                        tempDR("RI013_SIT_DT") = ""
                        tempDR("RI013_SNO_CD") = ""
                        tempDR("RI013_SNO_NM") = ""
                        ' YOBI1 holds SSH_SHU_DT padded to eight digits and YOBI2 the raw
                        ' SSH_SJN_DT. Both branches set them the same way and leave YOBI3 empty.
                        tempDR("RI013_YOBI1") = Format(ITZ09DClass.p_oleRdr.Item("SSH_SHU_DT"), "00000000")
                        tempDR("RI013_YOBI2") = ITZ09DClass.p_oleRdr.Item("SSH_SJN_DT")
                        tempDR("RI013_YOBI3") = ""

                    Else

                        ' An empty SSM_SSH_CD takes code, name, pack count, unit and SNS_GEN from
                        ' the SSM_ base columns. Otherwise the matching SSM_SJA_CD and SSM_SSH_
                        ' set is used, and SNS_GEN comes from SSM_SNS_GEN.
                        If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSM_SSH_CD") = "" Then
                            tempDR("RI013_JAN_CD") = ITZ09DClass.p_oleRdr.Item("SSM_JAN_CD")
                            tempDR("RI013_SHO_CD") = ITZ09DClass.p_oleRdr.Item("SSM_SHO_CD")
                            tempDR("RI013_SHO_NM") = ITZ09DClass.p_oleRdr.Item("SSM_SHO_KANA")
                            tempDR("RI013_IRISU") = ITZ09DClass.p_oleRdr.Item("SSM_IRISU")
                            tempDR("RI013_TANI") = ITZ09DClass.p_oleRdr.Item("SSM_HTN_KBN")
                            tempDR("RI013_SNS_GEN") = ITZ09DClass.p_oleRdr.Item("SSM_GEN_TAN")
                        Else
                            tempDR("RI013_JAN_CD") = ITZ09DClass.p_oleRdr.Item("SSM_SJA_CD")
                            tempDR("RI013_SHO_CD") = ITZ09DClass.p_oleRdr.Item("SSM_SSH_CD")
                            tempDR("RI013_SHO_NM") = ITZ09DClass.p_oleRdr.Item("SSM_SSH_KANA")
                            tempDR("RI013_IRISU") = ITZ09DClass.p_oleRdr.Item("SSM_SHT_IRI")
                            tempDR("RI013_TANI") = ITZ09DClass.p_oleRdr.Item("SSM_STN_KBN")
                            tempDR("RI013_SNS_GEN") = ITZ09DClass.p_oleRdr.Item("SSM_SNS_GEN")
                        End If
                        tempDR("RI013_SHI_KBN") = ITZ09DClass.p_oleRdr.Item("DSM_SHI_KBN")

                        ' Quantity, amount and difference columns are copied as read here, unlike
                        ' the zeroed values in the branch above.
                        tempDR("RI013_STN_SU") = ITZ09DClass.p_oleRdr.Item("SSM_STN_SU")
                        tempDR("RI013_SIR_SU") = ITZ09DClass.p_oleRdr.Item("SSM_SIR_SU")
                        tempDR("RI013_SNS_GAK") = ITZ09DClass.p_oleRdr.Item("SSM_SNS_GAK")

                        tempDR("RI013_SZI_KBN") = ITZ09DClass.p_oleRdr.Item("SSM_SZI_KBN")
                        tempDR("RI013_SZI_RIT") = ITZ09DClass.p_oleRdr.Item("SSM_SZI_RIT")
                        tempDR("RI013_SSI_SIT") = ITZ09DClass.p_oleRdr.Item("SSM_SSI_SIT")
                        tempDR("RI013_SIT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITZ09DClass.p_oleRdr.Item("SSM_SSI_DT"), "00000000"))
                        tempDR("RI013_SNO_CD") = ITZ09DClass.p_oleRdr.Item("SSM_SNO_CD")
                        tempDR("RI013_SNO_NM") = ITZ09DClass.p_oleRdr.Item("SSM_SNO_NM")
                        tempDR("RI013_YOBI1") = Format(ITZ09DClass.p_oleRdr.Item("SSH_SHU_DT"), "00000000")
                        tempDR("RI013_YOBI2") = ITZ09DClass.p_oleRdr.Item("SSH_SJN_DT")
                        tempDR("RI013_YOBI3") = ""

                    End If

                    ' This repeats the SSH_STE_KBN test used for status 3. The same rows get
                    ' HTN_SU, SU and GEN_GAK zeroed, and every other row keeps the SSM_ values.
                    If ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_STE_KBN") <> "0" And ITZ09DClass.GetString(ITZ09DClass.p_oleRdr, "SSH_STE_KBN") <> "" Then
                        tempDR("RI013_HTN_SU") = 0
                        tempDR("RI013_SU") = 0
                        tempDR("RI013_GEN_GAK") = 0
                    Else
                        tempDR("RI013_HTN_SU") = ITZ09DClass.p_oleRdr.Item("SSM_HTN_SU")
                        tempDR("RI013_SU") = ITZ09DClass.p_oleRdr.Item("SSM_SU")
                        tempDR("RI013_GEN_GAK") = ITZ09DClass.p_oleRdr.Item("SSM_GEN_GAK")
                    End If

                    ' HTK_KBN and GYO_NO are filled the same way for every row, whichever branches
                    ' were taken above.
                    tempDR("RI013_HTK_KBN") = ITZ09DClass.p_oleRdr.Item("SSM_HTK_KBN")

                    tempDR("RI013_GYO_NO") = ITZ09DClass.p_oleRdr.Item("SSM_GYO_NO")

                    i = i + 1
                    ' The row joins Tables(0) only after every column is set, so a failed read
                    ' leaves no half-filled row in the table.
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop
                ' The reader held in p_oleRdr is closed and set to Nothing on each exit path:
                ' here, in the Else branch and in the Catch block.
                ITZ09DClass.p_oleRdr.Close()
                ITZ09DClass.p_oleRdr = Nothing
                ' A successful read that produced no rows shows message 10 and returns False.
                If i = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, "", Me.Text)
                    Return False
                End If
            Else
                ITZ09DClass.p_oleRdr.Close()
                ITZ09DClass.p_oleRdr = Nothing
            End If
        Catch ex As Exception
            ' Because the reader may never have opened, it is closed only when set. The full
            ' exception text is shown, the message is logged under the method name, and the method
            ' returns False.
            If ITZ09DClass.p_oleRdr IsNot Nothing Then
                ITZ09DClass.p_oleRdr.Close()
                ITZ09DClass.p_oleRdr = Nothing
            End If
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
            Return False
        End Try
        ' The success path clears the local reference and returns True, including the case where
        ' OpenReader returned False.
        ITZ09DClass = Nothing
        Return True

    End Function

#End Region

#Region "チェック処理"

    '********************************************************************************
    '*  機能      : 更新を行う
    '********************************************************************************
    Private Function LPblnCheck() As Boolean

        ' intSyouninCnt counts lines skipped without an update. blnShoninChk records whether any
        ' skipped line with an empty wk_strSiire was approved.
        Dim intCnt As Integer
        Dim strSQL As String
        Dim intSyouninCnt As Integer = 0
        Dim blnShoninChk As Boolean = False

        'SQL初期化
        strSQL = ""

        '**************入力チェック完了後、更新処理を行う

        ' 更新日時設定
        p_STRUpdateTime = System.DateTime.Now.ToString

        ' When the formatted year is shorter than four characters, GetSeireki converts the date
        ' against the first table of p_dsiTeranConf. The time is then appended, and slashes go in
        ' by position: characters 1-4, 5-6 and 7-8, then from 9 the space and time. A "YYYYMMDD
        ' hh:mm:ss" string becomes "YYYY/MM/DD hh:mm:ss".
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), _
                                            "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
        Else
            ' Otherwise the current time is formatted directly. Either path leaves p_STRUpdateTime
            ' in the same slash-and-colon layout.
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        ' フォーマット制訂
        p_STRUpdateTime = strTime

        '---------------------------------------
        ITZ99Z.p_ITZ09D.BeginTrans()        'トランザクション開始

        ' 承認済み件数数え
        For intCnt = 1 To G_intSQLCount

            'システム日付とシステム時間を取得してUPDATE処理を行う

            If clcLine(intCnt).wk_strSiire = "" Then
                ' A line with an empty wk_strSiire is never written. It is counted as skipped, and
                ' if it is approved, blnShoninChk selects the first message below.
                If clcLine(intCnt).wk_blnShounin = True Then
                    blnShoninChk = True
                End If
                intSyouninCnt = intSyouninCnt + 1
                Continue For
            End If

            ' A line whose approval flag still equals its original value is skipped and counted,
            ' so only toggled lines reach the two updates.
            If clcLine(intCnt).wk_blnchkShounin = clcLine(intCnt).wk_blnShounin Then       'blnchkShouninとblnShouninが同じ場合は対象外
                intSyouninCnt = intSyouninCnt + 1
                Continue For
            End If

            ' Each changed line runs the LPstrSQLSSHUpd statement and then the LPstrSQLKSHUpd
            ' statement. If either fails, the whole transaction rolls back, including lines
            ' already written in this loop.
            strSQL = LPstrSQLSSHUpd(intCnt)
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()        'トランザクション終了(ABORT)
                Return False
            End If

            strSQL = LPstrSQLKSHUpd(intCnt)

            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()        'トランザクション終了(ABORT)
                Return False
            End If

        Next


        '該当行の計上が行われていない
        If intSyouninCnt = G_intSQLCount Then
            ' All lines skipped means nothing was updated, so the transaction is rolled back and
            ' message 93 is shown. For example, with G_intSQLCount 3, two unchanged lines and one
            ' approved line with empty wk_strSiire give intSyouninCnt 3 and blnShoninChk True,
            ' which selects the first text.
            If blnShoninChk = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "該当データは仕入計上無のため変更できません", Me.Text)
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
            End If
            ITZ99Z.p_ITZ09D.RollbackTrans()        'トランザクション終了(ABORT)

            Return False
        End If

        ' Message 12 is shown before CommitTrans runs, so the commit follows the user's dismissal
        ' of the box.
        ITZ99Z.p_ITZ09C.ShowMsgBox(12, "", Me.Text)
        '*****************************************************************
        '   トランザクション終了(COMMIT)                          *
        '*****************************************************************
        ITZ99Z.p_ITZ09D.CommitTrans()
        '------------------------------------

        Return True

    End Function


    ''' <summary>
    ''' strChkKBN is converted with CBool. "True", "False" and numeric strings such as "1" or "0"
    ''' convert, and any other text throws InvalidCastException.
    ''' </summary>
    Private Sub LPsubAllCheck(ByVal strChkKBN As String)
        Dim intCnt As Integer

        '全行の印刷チェック設定

        For intCnt = 1 To G_intSQLCount                 '制御行有効レコード回数

            ' The print flag is set on every data line, 1 to G_intSQLCount, including lines not
            ' currently on screen.
            clcLine(intCnt).wk_blnPrint = CBool(strChkKBN)

        Next intCnt

        ' Only the G_intDataCount checkboxes on screen are updated. They are found in clcDetail by
        ' the names ChkPrint1, ChkPrint2 and so on, and the CType cast needs each entry to be a
        ' CheckBox.
        For intCnt = 1 To G_intDataCount

            CType(clcDetail("ChkPrint" & intCnt.ToString), CheckBox).Checked = CBool(strChkKBN)

        Next

        Exit Sub

    End Sub


#End Region

    ''' <summary>
    ''' The pressed character is compared by its Asc code with c_INTENTKEY, and a match reruns the
    ''' detail search. Any other key is left to normal handling.
    ''' </summary>
    Private Sub cboKaiinJigyo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboKaiinJigyo.KeyPress
        Dim W_KeyAsc As Integer
        W_KeyAsc = Asc(e.KeyChar)
        If W_KeyAsc = c_INTENTKEY Then
            '検索処理
            LPblnMeisaiDisp()
        End If
    End Sub

    ''' <summary>
    ''' The same Enter-key search runs from the slip number combo box.
    ''' </summary>
    Private Sub cboDenpyoNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboDenpyoNO.KeyPress
        Dim W_KeyAsc As Integer
        W_KeyAsc = Asc(e.KeyChar)
        If W_KeyAsc = c_INTENTKEY Then
            '検索処理
            LPblnMeisaiDisp()
        End If
    End Sub

    ''' <summary>
    ''' The same Enter-key search runs from the third search combo box.
    ''' </summary>
    Private Sub cboRengo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboRengo.KeyPress
        Dim W_KeyAsc As Integer
        W_KeyAsc = Asc(e.KeyChar)
        If W_KeyAsc = c_INTENTKEY Then
            '検索処理
            LPblnMeisaiDisp()
        End If

    End Sub


    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        ' P_strScrollFLG stays "1" only while the redraw below runs, and is cleared once events
        ' are attached again.
        P_strScrollFLG = "1"

        ' clcLine is indexed from 1, so scroll value 0 maps to row 1. Values 0 and 1 therefore
        ' both show the first line in slot 1.
        If ctlVScrollBar.Value = 0 Then
            intStartRow = 1
        Else
            intStartRow = ctlVScrollBar.Value
        End If

        'イベントの定義抹消
        LPsubSetEvent(False)

        ' LPblnDisplay(False) runs between LPsubSetEvent(False) and LPsubSetEvent(True), with the
        ' flag set, so the slots are refilled for the new intStartRow before events return.
        LPblnDisplay(False)

        'イベントの定義追加
        LPsubSetEvent(True)

        P_strScrollFLG = ""

    End Sub

    Private Sub ChkShounin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShounin1.CheckedChanged, ChkShounin2.CheckedChanged, ChkShounin3.CheckedChanged, ChkShounin4.CheckedChanged, ChkShounin5.CheckedChanged, ChkShounin6.CheckedChanged, ChkShounin7.CheckedChanged, ChkShounin8.CheckedChanged, ChkShounin9.CheckedChanged, ChkShounin10.CheckedChanged

        ' Any slot change marks blnChange. LPblnCheck later finds the lines to write by comparing
        ' wk_blnShounin with wk_blnchkShounin.
        blnChange = True

        ' The sender's control name picks the slot, and slot n updates clcLine(intStartRow + n -
        ' 1). With intStartRow 6, ChkShounin3 changes clcLine(8).
        Select Case CType(sender, System.Windows.Forms.Control).Name

            Case "ChkShounin1"

                ' Checked shows c_STRSHOUNIN1 in the matching text box and sets the line's flag
                ' True. Unchecked shows c_STRSHOUNIN2 and sets it False. Slots 2 to 10 below
                ' repeat this with their offsets.
                If ChkShounin1.Checked = True Then
                    txtMShounin1.Text = c_STRSHOUNIN1
                    clcLine(intStartRow).wk_blnShounin = True
                Else
                    txtMShounin1.Text = c_STRSHOUNIN2
                    clcLine(intStartRow).wk_blnShounin = False
                End If

            Case "ChkShounin2"

                If ChkShounin2.Checked = True Then
                    txtMShounin2.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 1).wk_blnShounin = True
                Else
                    txtMShounin2.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 1).wk_blnShounin = False
                End If

            Case "ChkShounin3"

                If ChkShounin3.Checked = True Then
                    txtMShounin3.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 2).wk_blnShounin = True
                Else
                    txtMShounin3.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 2).wk_blnShounin = False
                End If

            Case "ChkShounin4"

                If ChkShounin4.Checked = True Then
                    txtMShounin4.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 3).wk_blnShounin = True
                Else
                    txtMShounin4.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 3).wk_blnShounin = False
                End If

            Case "ChkShounin5"

                If ChkShounin5.Checked = True Then
                    txtMShounin5.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 4).wk_blnShounin = True
                Else
                    txtMShounin5.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 4).wk_blnShounin = False
                End If

            Case "ChkShounin6"

                If ChkShounin6.Checked = True Then
                    txtMShounin6.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 5).wk_blnShounin = True
                Else
                    txtMShounin6.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 5).wk_blnShounin = False
                End If

            Case "ChkShounin7"

                If ChkShounin7.Checked = True Then
                    txtMShounin7.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 6).wk_blnShounin = True
                Else
                    txtMShounin7.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 6).wk_blnShounin = False
                End If

            Case "ChkShounin8"

                If ChkShounin8.Checked = True Then
                    txtMShounin8.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 7).wk_blnShounin = True
                Else
                    txtMShounin8.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 7).wk_blnShounin = False
                End If

            Case "ChkShounin9"

                If ChkShounin9.Checked = True Then
                    txtMShounin9.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 8).wk_blnShounin = True
                Else
                    txtMShounin9.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 8).wk_blnShounin = False
                End If

            Case "ChkShounin10"

                If ChkShounin10.Checked = True Then
                    txtMShounin10.Text = c_STRSHOUNIN1
                    clcLine(intStartRow + 9).wk_blnShounin = True
                Else
                    txtMShounin10.Text = c_STRSHOUNIN2
                    clcLine(intStartRow + 9).wk_blnShounin = False
                End If

        End Select

    End Sub

End Class
