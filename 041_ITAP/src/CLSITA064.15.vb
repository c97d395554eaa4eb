' Builds and runs the SQL for the ITTDNM line table, the ITTDNH header table and the ITMSHO
' product table, and reads form settings from the function-config table. LPstrSQLDNMUpd and
' LPstrSQLDNMDel only return UPDATE and DELETE text for one line or a whole slip; the caller runs
' it. print_denUpdate sets the shared strNow field. LPstrSQLDNMUpd reads strNow, so it holds
' whatever value strNow last had. Check_ShoCD tests whether a product exists and leaves its
' SHO_BUN_CD in the shared strBunCD field. Check_MUST_BunCD decides from the config whether
' cboBunCD must be filled.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ITZP.CLSITZ09A

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an UPDATE for one ITTDNM line, comparing drOrigin with drUpdated column by column
    ''' through LPstrEditUpdSQL. blnUpdated receives the flag that was passed to every one of those
    ''' calls.
    ''' </summary>
    Private Function LPstrSQLDNMUpd(ByRef blnUpdated As Boolean, _
                                   ByRef drOrigin As DataRow, _
                                   ByRef drUpdated As DataRow) As String
        ' Starts False and is passed to every LPstrEditUpdSQL call. If none of them sets it, the
        ' caller gets False through blnUpdated.
        Dim d_u As Boolean = False

        ' The audit columns and DNM_UPD_KBN = 1 are always written, whether or not any data column
        ' changed. Each later fragment, including the hand-written ones, starts with a comma so
        ' that it can follow these.
        LPstrSQLDNMUpd = "UPDATE ITTDNM SET "
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & " DNM_JTS_DT  = '" & strNow & "'"
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & ",DNM_UPD_KBN = 1"
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & ",DNM_UPD_DT  = '" & strNow & "'" '<V3.01.003>

        'UPDATE時にセットされる値は下でセットしなおす<V3.01.003>
        'セットしている項目で固定のものがある(ITA003,ITA007)

        'SYA_CD,BST_CD,TRI_CD,NOU_DTは変更の可能性あり
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SYA_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_BST_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_GRP_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_MSE_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TRI_CD", drOrigin, drUpdated, True, False, True)
        ' DNM_NOU_DT and the numeric columns pass False as the first flag, unlike the code
        ' columns. The WHERE clause below uses the same flag for each key column, so both halves
        ' of the statement treat a column alike.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_NOU_DT", drOrigin, drUpdated, False, False, True)

        '全部
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_DEN_NO", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_DEN_EDA", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_GYO_NO", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_CMH_NO", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_DAT_KBN", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_JAN_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SHO_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_HSH_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SHO_NM", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SHO_KKK", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SHO_IRO", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SHO_SIZ", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_IRISU", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TANI", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_SU", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True)

        'DNM_TEI_SU,DNM_TEI_HTNは部門配分情報の場合個別で設定する<V3.01.006>
        'それ以外は標準の設定値を設定する
        Select Case ITZ99Z.p_intChainMod
            '<V3.01.006> ADD STR
            Case 2
                ' In chain mode 2, DNM_TEI_SU and DNM_TEI_HTN are copied from the updated DNM_SU
                ' and DNM_HTN_SU on every save, even when nothing changed. The values are inserted
                ' without quotes.
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & ",DNM_TEI_SU=" & drUpdated("DNM_SU")
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & ",DNM_TEI_HTN=" & drUpdated("DNM_HTN_SU")
            Case Else 'それ以外
                '<V3.01.006> ADD END
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_SU", drOrigin, drUpdated, False, False, True)
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_HTN", drOrigin, drUpdated, False, False, True)
        End Select

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_GEN", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_BAI", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_GNK", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_TEI_BIK", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_CHR1", drOrigin, drUpdated, True, False, True)

        Select Case ITZ99Z.p_intChainMod
            '<V3.01.008> ADD STR
            Case 8
                ' In chain mode 8, DNM_FIL_CHR2 is rebuilt from the line number with a leading "0"
                ' before it goes through ReSNGL. For example, a DNM_GYO_NO of 5 gives '05' and 12
                ' gives '012'.
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & ",DNM_FIL_CHR2 = '" & ITZ99Z.p_ITZ09A.ReSNGL("0" & drUpdated("DNM_GYO_NO")) & "'"
                '<V3.01.008> ADD END
            Case Else
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_CHR2", drOrigin, drUpdated, True, False, True)
        End Select

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_CHR3", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_CHR4", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_CHR5", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM1", drOrigin, drUpdated, False, False, True)
        Select Case ITZ99Z.p_intChainMod
            '<V3.01.003> ADD STR
            Case 3
                ' In chain mode 3, strTA_KBN "1" forces DNM_FIL_NUM2 to 0, and "3" uses the normal
                ' comparison. Any other value leaves DNM_FIL_NUM2 out of the statement, so the
                ' stored value stays as it is.
                If strTA_KBN = "1" Then
                    '返品時返品理由クリア
                    LPstrSQLDNMUpd = LPstrSQLDNMUpd & ",DNM_FIL_NUM2=" & CStr(0)
                ElseIf strTA_KBN = "3" Then
                    LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)
                End If
                '<V3.01.003> ADD END
            Case Else
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)
        End Select

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM3", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM4", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_FIL_NUM5", drOrigin, drUpdated, False, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(d_u, "DNM_DEL_F", drOrigin, drUpdated, False, False, True)

        ' The key comes from drOrigin, not drUpdated, so the row is still found when the code,
        ' date or slip columns were changed in the SET part above.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & "" & vbCrLf & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False, "")
        ' The returned SQL is complete either way. The caller must use blnUpdated to decide
        ' whether running it is worthwhile.
        blnUpdated = d_u

    End Function

    ''' <summary>
    ''' Returns a DELETE for ITTDNM. When blnAll is False, one line is deleted, keyed by the DNM_
    ''' columns of drOrigin including DNM_GYO_NO.
    ''' </summary>
    Private Function LPstrSQLDNMDel(ByRef drOrigin As DataRow, _
                                  Optional ByVal blnAll As Boolean = False) As String

        ' With blnAll, drOrigin must be a header row, because the key is read from its DNH_
        ' columns. DNM_GYO_NO is left out, so every line of that slip matches.
        If blnAll Then
            LPstrSQLDNMDel = "DELETE FROM ITTDNM"
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")
        Else
            ' The per-line key is the same nine columns, with the same flags, as the WHERE clause
            ' built in LPstrSQLDNMUpd. Both statements therefore target the same row.
            LPstrSQLDNMDel = "DELETE FROM ITTDNM"
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & "" & vbCrLf & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False, "")
        End If

    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'Name       : print_denUpdate
    'FUNCTION   : 仮伝票を実伝票に更新
    'Argument   : 
    'Return     : (True):成功(False):失敗
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function print_denUpdate() As Boolean

        Dim strSQL As String

        ' Today's date as yyMMdd goes through GetSeireki with the first config table. Six
        ' characters from position 3 are kept and passed to EditDateSrash, and then the time is
        ' appended. The result is stored in the shared strNow field, which is also used as the
        ' timestamp in LPstrSQLDNMUpd.
        strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")

        ' Stamps DNH_DHK_DT on the non-deleted header rows matching the current chain, vendor and
        ' the slip number typed in cboDen. No row is touched if the slip number does not match.
        strSQL = "UPDATE ITTDNH SET"
        strSQL = strSQL & " DNH_DHK_DT='" & strNow & "'"
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboDen.Text) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        ' The single UPDATE runs in its own transaction. A False from Execute rolls back and
        ' returns False without a message, while an exception rolls back and shows the error text.
        Try
            '更新開始
            ITZ99Z.p_ITZ09D.BeginTrans()

            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                print_denUpdate = False
                Exit Function
            End If

            ' A statement that matched no rows still reaches the commit, so a True result does not
            ' prove that a header was stamped.
            ITZ99Z.p_ITZ09D.CommitTrans()

        Catch Exc As Exception
            ITZ99Z.p_ITZ09D.RollbackTrans()
            MsgBox("更新処理に失敗しました。" & Exc.ToString())
            Return False
        End Try

        Return True

    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'Name       : Check_ShoCD
    'FUNCTION   : 商品マスタ存在チェック
    'Argument   : strsho_cd-商品コード、strindex
    'Return     : (True):success(False):error
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Check_ShoCD(ByVal strsho_cd As String _
                               , ByVal strindex As String) As Boolean

        Dim strSQL As String
        Dim intCnt As Integer

        '初期化
        intCnt = 0
        ' The lookup is limited to the current chain and vendor and to undeleted products. This
        ' matches the scope used for the slip header in print_denUpdate.
        strSQL = "SELECT * FROM ITMSHO "
        strSQL = strSQL & " WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & " AND SHO_DEL_F = 0" & vbCrLf
        ' The column that the entered code is matched against follows the BINDMST setting of
        ' cboShoCD. A blank or unknown setting falls back to the JAN code.
        Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
            Case "SHO_JAN_CD"
                strSQL = strSQL & " AND   SHO_JAN_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbCrLf
            Case "SHO_SHO_CD"
                strSQL = strSQL & " AND   SHO_SHO_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbCrLf
            Case "SHO_HSH_CD"
                strSQL = strSQL & " AND   SHO_HSH_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbCrLf
            Case Else
                strSQL = strSQL & " AND   SHO_JAN_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbCrLf
        End Select

        ' strBunCD is cleared first, so a failed lookup leaves it empty rather than holding the
        ' previous product's value.
        strBunCD = String.Empty

        ' Every matching row is read. When several match, strBunCD ends up with the SHO_BUN_CD of
        ' the last row read, and intCnt is still 1.
        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            Do While .p_oleRdr.Read

                strBunCD = .GetString(.p_oleRdr, "SHO_BUN_CD")
                intCnt = 1

            Loop
            .p_oleRdr.Close()
        End With

        ' True means at least one product row was found, whatever the count.
        If intCnt = 1 Then
            Check_ShoCD = True
            Exit Function
        End If

        Check_ShoCD = False

    End Function

    '***************************************************************
    ' 機能      : 部門が必須かをチェックする
    ' 返り値    : 成功(True)/失敗(False)
    ' 機能説明  : EXCELコントロールマスタのType装束がMustInputならTrue
    '***************************************************************
    Private Function Check_MUST_BunCD() As Boolean

        Dim intcnt As Integer
        Dim strKey As String
        Dim v_check_Al_cult As String
        Dim validate_r_Row() As DataRow

        ' Selects this form's config rows for the cboBunCD control. Name is the form's own name,
        ' so the rows are per screen.
        strKey = "Key1 = '" & Name & "' and "
        strKey = strKey & "Key2 = 'cboBunCD' "

        validate_r_Row = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF).Select(strKey)

        ' Only rows whose Key3 is MUSTINPUT, compared in upper case, are used. When several exist,
        ' the last one read decides.
        For intcnt = validate_r_Row.GetLowerBound(0) To validate_r_Row.GetUpperBound(0)

            Select Case UCase(Format(validate_r_Row(intcnt).Item("Key3"), ""))

                Case "MUSTINPUT" ' 必須チェックの場合

                    Try
                        ' With Option Strict Off, the Boolean is stored as the text "True" or
                        ' "False". A Value that cannot be converted throws, and the exception is
                        ' swallowed, so the variable keeps its earlier content.
                        v_check_Al_cult = CBool(validate_r_Row(intcnt).Item("Value"))

                    Catch ex As Exception

                    End Try

            End Select

        Next

        ' The variable is Nothing when no MUSTINPUT row exists or conversion failed, and VB string
        ' equality treats Nothing as equal to String.Empty. In those cases the department counts
        ' as required, and only an explicit false value returns False.
        If v_check_Al_cult = "True" Or v_check_Al_cult = String.Empty Then
            Check_MUST_BunCD = True
        Else
            Check_MUST_BunCD = False
        End If

    End Function

End Class
