' Builds SQL text for the ITTDNM table from DataRows, writes a DNH_DHK_DT timestamp into ITTDNH
' for the slip chosen in cboDen, validates a product code against ITMSHO, reads whether cboBunCD
' is required from the form's function configuration, and checks for a file named by
' strCheckCenter near the application folder. The form field strNow links two of these:
' print_denUpdate recomputes it, and LPstrSQLDNMUpd writes it into both of its timestamp columns,
' so update SQL built after print_denUpdate carries that call's time. Check_ShoCD leaves the
' matched product's SHO_BUN_CD in the shared field strBunCD. The two SQL builders only return
' text; print_denUpdate is the one method here that executes SQL, inside its own transaction.
Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region "メンバー定数・変数宣言"
    '★★★★　変更　20100604

    'ADD 2010/08/31 FOR 優先No3


    'ADD 2014/06/09 指定したディレクトリ・ファイル（納品センター別個別処理判断用・仮）の有無を確認----------START----------

    'ADD 2014/06/09 指定したディレクトリ・ファイル（納品センター別個別処理判断用・仮）の有無を確認---------- E N D ----------

#End Region

#Region "納品日別明細テーブル関連"

    ''------------------------------------------------------------------------------
    '' 納品予定日別コントロールより更新用SQL文字列作成 (2010.04.23 追加)
    '' 日付は数値として更新
    ''------------------------------------------------------------------------------
    Private Function LPstrSQLDNMUpd(ByRef blnUpdated As Boolean, _
                                    ByRef drOrigin As DataRow, _
                                    ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        ' Passed ByRef to every LPstrEditUpdSQL call so that each call can set it; its final value
        ' is what the caller receives in blnUpdated.
        Dim blnUpdItem As Boolean = False

        ' The SET list always begins with the two strNow timestamps and DNM_UPD_KBN = 1, so the
        ' returned statement is never empty even when no compared column differs; blnUpdated is
        ' this method's only report of whether anything changed.
        strSQL = "UPDATE ITTDNM SET "
        '明細更新日時は必ずセットする
        '2010.04.28 ADD
        strSQL &= vbNewLine & " DNM_JTS_DT  = '" & strNow & "'"

        '2010.1.26 ADD
        strSQL &= vbNewLine & ",DNM_UPD_KBN = 1"
        strSQL &= vbNewLine & ",DNM_UPD_DT  = '" & strNow & "'"

        ' One call per column, each comparing drOrigin with drUpdated. The fifth argument is True
        ' for code and name columns and False for quantities, prices and DNM_NOU_DT, which the
        ' header says is written as a number.
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SYA_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_BST_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_GRP_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_MSE_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TRI_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_NOU_DT", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_DEN_NO", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_DEN_EDA", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_GYO_NO", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_CMH_NO", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_DAT_KBN", drOrigin, drUpdated, True, False, True)    '2011/08/02 ADD 課題管理表[20110719]No14
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_JAN_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SHO_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_HSH_CD", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SHO_NM", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SHO_KKK", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SHO_IRO", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SHO_SIZ", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_IRISU", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TANI", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_SU", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True)

        ' In chain mode 2, DNM_TEI_SU and DNM_TEI_HTN are always rewritten from the edited DNM_SU
        ' and DNM_HTN_SU instead of being compared. These two assignments do not go through
        ' LPstrEditUpdSQL, so they never touch blnUpdItem.
        Select Case ITZ99Z.p_intChainMod
            Case 2    '20080129 選択されている小業態が対象の場合
                ' The fragment starts with a comma because the SET list already holds the
                ' timestamp columns.
                strSQL &= "," & "DNM_TEI_SU=" & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "")
                strSQL &= "," & "DNM_TEI_HTN=" & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "")
            Case Else
                strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_SU", drOrigin, drUpdated, False, False, True)
                strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_HTN", drOrigin, drUpdated, False, False, True)
        End Select

        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_GEN", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_BAI", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_GNK", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_TEI_BIK", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_CHR1", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_CHR2", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_CHR3", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_CHR4", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_CHR5", drOrigin, drUpdated, True, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM1", drOrigin, drUpdated, False, False, True)

        '★★★★　変更　20100720
        Select Case ITZ99Z.p_intChainMod
            ' In chain mode 3, strTA_KBN decides DNM_FIL_NUM2: "1" forces it to 0, "3" compares it
            ' like any other column, and any other value leaves the column out of the statement.
            Case 3
                If strTA_KBN = "1" Then
                    strSQL &= ",DNM_FIL_NUM2=" & 0 '0固定でセット
                ElseIf strTA_KBN = "3" Then
                    strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)
                End If
            Case Else
                strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)
        End Select

        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM3", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM4", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_FIL_NUM5", drOrigin, drUpdated, False, False, True)
        strSQL &= LPstrEditUpdSQL(blnUpdItem, "DNM_DEL_F", drOrigin, drUpdated, False, False, True)

        ' The key is taken from drOrigin, not drUpdated, so the statement still finds the stored
        ' row even when the SET list changes key columns such as DNM_DEN_NO or DNM_GYO_NO.
        strSQL &= vbNewLine & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_SYA_CD"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_BST_CD"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_GRP_CD"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_MSE_CD"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_TRI_CD"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin.Item("DNM_NOU_DT"), False, False, "")
        strSQL &= vbNewLine & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin.Item("DNM_DEN_NO"), True, False, "")
        strSQL &= vbNewLine & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin.Item("DNM_DEN_EDA"), False, False, "")
        strSQL &= vbNewLine & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin.Item("DNM_GYO_NO"), True, False, "")

        ' Copies the accumulated change flag out to the caller.
        blnUpdated = blnUpdItem
        Return strSQL

    End Function


    ''------------------------------------------------------------------------------
    '' 納品予定日別コントロールより削除用SQL文字列作成
    '' blnAll にTrue を渡すと行番を無視して同一伝票すべてを削除する
    ''------------------------------------------------------------------------------
    Private Function LPstrSQLDNMDel(ByRef drOrigin As DataRow, Optional ByVal blnAll As Boolean = False) As String

        Dim strSQL As String

        ' The two branches read different columns from drOrigin. With blnAll the row must carry
        ' DNH_ header columns, and without it the row must carry DNM_ columns; passing the wrong
        ' kind of row makes the Item lookup fail.
        If blnAll = True Then
            '同一伝票すべてを削除する場合は、行番は指定せず伝票番号まで
            strSQL = "DELETE FROM ITTDNM"
            ' DNM_GYO_NO is left out, so every detail line of the slip that matches these eight
            ' keys is deleted.
            strSQL &= vbNewLine & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_SYA_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_BST_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_GRP_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_MSE_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_TRI_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin.Item("DNH_NOU_DT"), False, False, "")
            strSQL &= vbNewLine & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_NO"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_EDA"), False, False, "")
        Else
            '行番も含めて１件削除
            strSQL = "DELETE FROM ITTDNM"
            strSQL &= vbNewLine & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_SYA_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_BST_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_GRP_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_MSE_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin.Item("DNM_TRI_CD"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin.Item("DNM_NOU_DT"), False, False, "")
            strSQL &= vbNewLine & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin.Item("DNM_DEN_NO"), True, False, "")
            strSQL &= vbNewLine & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin.Item("DNM_DEN_EDA"), False, False, "")
            ' Adding the line number narrows the delete to at most the single line identified by
            ' the full key.
            strSQL &= vbNewLine & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin.Item("DNM_GYO_NO"), True, False, "")
        End If
        Return strSQL

    End Function

#End Region

#Region "納品日伝票コントロール関連"
    ''--------------------------------------------------------------------------------------------
    '伝票の日付管理を行う
    ''--------------------------------------------------------------------------------------------
    Private Function print_denUpdate() As Boolean
        Dim strSQL As String
        ' Refreshes the shared strNow. It takes six characters from the third position of
        ' GetSeireki's result for today's yyMMdd, passes them to EditDateSrash, and appends the
        ' current HH:mm:ss. Later LPstrSQLDNMUpd calls reuse this value.
        strNow = ITZ99Z.p_ITZ09B.EditDateSrash( _
                    Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) _
                & " " & Format(DateTime.Now, "HH:mm:ss")

        strSQL = "UPDATE ITTDNH SET"
        strSQL = strSQL & " DNH_DHK_DT='" & strNow & "'"

        ' Only chain, vendor and slip number are matched, with no date or line key, so every
        ' non-deleted ITTDNH row sharing that slip number is stamped. Each value passes through
        ' ReSNGL before it is quoted.
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(Me.cboDen.Text) & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        'SQLの実行
        Try
            ' Execute returning False rolls the transaction back and reports False. Success
            ' commits and falls through to return True.
            ITZ99Z.p_ITZ09D.BeginTrans()
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            Else
                ITZ99Z.p_ITZ09D.CommitTrans()
            End If
        Catch oExcept As Exception
            ' Exceptions are reported to the user in full and the method reports failure.
            MsgBox("更新処理に失敗しました。" & oExcept.ToString)
            Return False
        End Try

        Return True
    End Function

    ''--------------------------------------------------------------------------------------------
    'ShoCDのチャックを行う
    '成功---True
    '失敗---False
    ''--------------------------------------------------------------------------------------------
    Private Function Check_ShoCD(ByVal strsho_cd As String, ByVal strindex As String) As Boolean
        Dim strSQL As String
        Dim intcnt As Integer = 0

        ' Restricts the lookup to the current chain and vendor and to rows whose SHO_DEL_F is 0.
        strSQL = "SELECT * FROM ITMSHO "
        strSQL = strSQL & " WHERE SHO_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQL = strSQL & " AND SHO_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQL = strSQL & " AND SHO_DEL_F = 0" & vbNewLine

        ' The product column matched against the input depends on the BINDMST setting for
        ' cboShoCD. A blank or unrecognised setting falls back to SHO_JAN_CD.
        Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
            Case "SHO_JAN_CD"
                strSQL = strSQL & " AND   SHO_JAN_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbNewLine
            Case "SHO_SHO_CD"
                strSQL = strSQL & " AND   SHO_SHO_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbNewLine
            Case "SHO_HSH_CD"
                strSQL = strSQL & " AND   SHO_HSH_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbNewLine
            Case Else
                strSQL = strSQL & " AND   SHO_JAN_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strsho_cd) & "'" & vbNewLine
        End Select

        ' Cleared before the query, so strBunCD stays empty when no product matches. When several
        ' rows match, it ends up holding the last row read.
        strBunCD = String.Empty '空白セット         'ADD 2010/08/31 FOR 優先No3

        'SQLの実行
        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            While .p_oleRdr.Read()
                strBunCD = .GetString(.p_oleRdr, "SHO_BUN_CD")   'ADD 2010/08/31 FOR 優先No3
                ' Any number of matching rows counts as found, so duplicates in the master still
                ' return True.
                intcnt = 1
            End While
            ' Closes the shared reader before returning so that the next OpenReader on p_oleRdr
            ' starts from a closed reader.
            .p_oleRdr.Close()
        End With


        If intcnt = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''--------------------------------------------------------------------------------------------
    'MUST入力であるか調査
    ''--------------------------------------------------------------------------------------------
    Private Function Check_MUST_BunCD() As Boolean
        Dim strSQL As String
        Dim strMUST As String
        Dim intcnt As Integer
        Dim dr As DataRow()

        ' Filter expression for DataTable.Select over the function configuration: rows for this
        ' form and the cboBunCD control.
        strSQL = "Key1 = '" & Me.Name & "' and "
        strSQL = strSQL & "Key2 = 'cboBunCD' "


        dr = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF).Select(strSQL)

        For intcnt = dr.GetLowerBound(0) To dr.GetUpperBound(0)
            With dr(intcnt)
                ' Key3 is upper-cased before the match, so "MustInput" in the configuration also
                ' matches.
                Select Case UCase(Format(.Item("Key3"), ""))
                    Case "MUSTINPUT"    '必須入力
                        Try
                            ' CBool turns the stored value into a Boolean, which is then held as
                            ' the string "True" or "False". A value CBool cannot convert throws,
                            ' and the empty Catch leaves strMUST unchanged.
                            strMUST = CBool(.Item("Value"))
                        Catch
                        End Try
                End Select
            End With
        Next


        ' strMUST starts as Nothing, which equals String.Empty here. So a missing MUSTINPUT row,
        ' or one whose value fails conversion, counts as required. Only a value that converts to
        ' False, such as "0", returns False.
        If strMUST = "True" Or strMUST = String.Empty Then             '要注意パラメータから取得した値の確認
            Return True 'MUST入力
        Else
            Return False 'MUST入力していない
        End If
    End Function
#End Region

#Region "指定したディレクトリ・ファイル（納品センター別個別処理判断用・仮）の有無を確認"
    ''' <summary>
    ''' 指定したディレクトリ・ファイル（納品センター別個別処理判断用・仮）の有無を確認
    ''' </summary>
    ''' <returns>判定結果</returns>
    ''' <remarks>判定結果がTrueの時、アプリケーションのある階層にファイルが存在する</remarks>
    Private Function checkCenterCorrespond() As Boolean

        Try

            ' Starts from the folder containing the calling assembly's file.
            Dim strCorrespondDir As String = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly().Location).FullName
            ' A path with no "bin" segment, or one where "bin" is at index 0, is treated as "file
            ' not present".
            If strCorrespondDir.LastIndexOf("bin") > 0 Then
                ' LastIndexOf is zero-based and Mid is one-based, so the length idx - 1 also drops
                ' the separator before "bin". For example, "C:\App\bin\Debug" has "bin" at index
                ' 7, and Mid(…, 1, 6) gives "C:\App".
                strCorrespondDir = Mid(strCorrespondDir, 1, strCorrespondDir.LastIndexOf("bin") - 1)

                ' The folder has no trailing separator, so strCheckCenter must begin with one for
                ' this to form the intended path.
                If System.IO.File.Exists(strCorrespondDir & strCheckCenter) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception

            ' Any failure while resolving the path or checking the file is shown to the user, and
            ' the check then answers False.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")

            Return False

        End Try

    End Function
#End Region

End Class
