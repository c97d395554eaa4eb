' Looks up names and bound column names from configuration tables, copies values between screen
' controls and data rows, totals and recalculates detail amounts, and writes edited slip data back
' to the database. Control-to-column mappings are found through ITZ99Z.p_ITZ09E.GetConfInfo with
' the form's own Name as a key, so they depend on that name. Updating compares working row sets
' (drcDSSTemp, drcDSMTemp, drcDSHTemp) with their originals, collects SQL statements in a fixed
' order and runs them in one transaction. Navigation and combo handlers disable their controls
' while data is reloaded, and navigation detaches the slip-number combo handlers while it sets
' that combo's text.
Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form

#Region "変数宣言"

#End Region

#Region "単位名取得(LPstrTANIName)"
    '   機能      :単位名関数
    '   返り値    :単位名(String)
    '   機能説明  :単位値に該当する単位名を戻す
    Private Function LPstrTANIName(ByVal strKubun As String) As String
        Dim drRc() As DataRow

        ' An empty unit code returns an empty name without querying the configuration.
        If strKubun = String.Empty Then Return String.Empty

        '単位区分マスタの取得
        If Not ITZ99Z.p_ITZ09E.GetConfInfo("COMBSET", "TANINM", ITZ99Z.p_ITZ09A.ReSNGL(strKubun), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drRc) Then Return String.Empty
        ' A lookup that succeeds but matches no row also gives an empty name, so callers cannot
        ' tell a missing code from a failed lookup.
        If drRc.GetLength(0) = 0 Then Return String.Empty
        If IsDBNull(drRc(0)("VALUE")) Then Return String.Empty

        ' Only the first matching row is used, so duplicate entries for the same code are ignored;
        ' the value is converted to String implicitly.
        Return drRc(0)("VALUE")
    End Function
#End Region

#Region "名称取得(LPstrGetName)"
    '   機能      :名称取得関数
    '   返り値    :名称(String)
    '   機能説明  :動的SQLの値に該当する名称を戻す
    Private Function LPstrGetName(ByVal strKubun As String, ByVal strKey1 As String, ByVal strKey2 As String, Optional ByVal bolKubun As Boolean = True) As String
        Dim drRc() As DataRow

        ' Only the code value is checked for empty; the table name and first key are passed on as
        ' given.
        If strKey2 = String.Empty Then Return String.Empty

        '名称マスタ(strKubun)の取得
        If Not ITZ99Z.p_ITZ09E.GetConfInfo(ITZ99Z.p_ITZ09A.ReSNGL(strKubun),
                                           ITZ99Z.p_ITZ09A.ReSNGL(strKey1), ITZ99Z.p_ITZ09A.ReSNGL(strKey2),
                                           ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drRc) Then Return String.Empty
        ' No match, like a failed lookup, returns an empty string rather than the raw code.
        If drRc.GetLength(0) = 0 Then Return String.Empty
        If IsDBNull(drRc(0)("VALUE")) Then Return String.Empty

        ' With the default bolKubun True the code and name are joined with a colon, for example
        ' strKey2 "01" and VALUE "ABC" give "01:ABC"; with False only "ABC" is returned.
        If bolKubun Then
            Return strKey2 & ":" & drRc(0)("VALUE")
        Else
            Return drRc(0)("VALUE")
        End If

    End Function
#End Region

#Region "OPtoCLS(コントロール　WIZính CLS)項目取得"
    '   機能      :OPtoCLS(コントロール　WIZính CLS)項目取得関数
    '   返り値    :項目名(String)
    '   機能説明  :コントロ－ル項目と対応する項目名を戻す
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        Dim drRc() As DataRow
        Dim dtTemp As DataTable
        ' The module configuration table holds the per-form control mappings that this lookup
        ' searches.
        dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        ' The Boolean result is not checked here; the code goes straight on to the row count of
        ' drRc.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtTemp, drRc)

        ' 対象項目名称の取得
        If drRc.GetLength(0) = 0 Then
            Return String.Empty
        Else
            ' The first matching VALUE names the column in drCurrent's table that is bound to this
            ' control.
            Dim strTarget As String = drRc(0)("VALUE")
            'テーブル内項目内容取得
            For Each objNsp As DataColumn In drCurrent.Table.Columns
                ' Columns are searched by exact name, so a mapped column that is not in this row's
                ' table falls through to the empty result at the end.
                If objNsp.ColumnName = strTarget Then
                    If IsDBNull(drCurrent.Item(strTarget)) Then
                        Return String.Empty
                    Else
                        ' The two kind columns are shown as names, not codes: LPstrGetName is
                        ' called with bolKubun False, so no "code:" prefix is added.
                        If strTarget = "DSM_SHI_KBN" Then
                            Return LPstrGetName("ITTDSM", "SAMPLEKBN", drCurrent.Item(strTarget), False)
                        ElseIf strTarget = "DSM_THA_KBN" Then
                            Return LPstrGetName("ITTDSM", "TUIKAKBN", drCurrent.Item(strTarget), False)
                        Else
                            ' Any other bound column is returned as stored, converted to String
                            ' implicitly.
                            Return drCurrent.Item(strTarget)
                        End If
                    End If
                End If
            Next
        End If
        ' Reached when the mapped column is not found in the row's table.
        Return String.Empty


    End Function

    '   機能      :OPtoCLS(コントロール　WIZính CLS)項目取得関数
    '   返り値    :項目名(String)
    '   機能説明  :コントロ－ル項目と対応する項目名を戻す
    Private Function LPstrGetBindMstValue(ByVal strname As String, ByRef oleRdr As OleDb.OleDbDataReader) As String
        Dim datarows() As DataRow
        Dim strTarget As String
        Dim i As Integer
        Dim dtTemp As DataTable
        dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ' Uses the BINDMST mapping, which names a field of the open data reader rather than a
        ' DataTable column.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strname, "BINDMST", dtTemp, datarows)

        ' 対象項目名称の取得
        If datarows.GetLength(0) = 0 Then
            ' Chr(0) marks "no mapping", distinct from an empty field value, so the
            ' LPsubGetBindMstValue overloads can leave the control untouched.
            Return Chr(0)
        Else
            strTarget = datarows(0)("VALUE")
            ' Reader fields are matched by exact name; the value is then read through
            ' ITZ09D.GetString by that same name.
            For i = 0 To oleRdr.FieldCount - 1
                If oleRdr.GetName(i) = strTarget Then
                    Return ITZ99Z.p_ITZ09D.GetString(oleRdr, strTarget)
                End If
            Next
        End If

        ' A mapped field that the reader does not return also yields the Chr(0) marker.
        Return Chr(0)

    End Function

    '   機能      :コントロール名OPtoCLS(コントロール　WIZính CLS)項目Set
    '   返り値    :項目名(String)
    '   機能説明  :コントロ－ル項目と対応する項目名を戻す
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY011, ByVal strname As String, ByRef oleRdr As OleDb.OleDbDataReader)
        Dim tmpstr As String
        tmpstr = LPstrGetBindMstValue(strname, oleRdr)
        ' The text is overwritten only when a mapped field was found, so an empty field value
        ' still clears the box while an unmapped control keeps its text.
        If tmpstr <> Chr(0) Then
            ctlPara.Text = tmpstr
        End If
    End Sub


    ''' <summary>
    ''' Numeric-box overload; the value is converted with Val, so "12.5" sets 12.5 and non-numeric
    ''' text such as "abc" sets 0.
    ''' </summary>
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY012, ByVal strname As String, ByRef oleRdr As OleDb.OleDbDataReader)
        Dim tmpstr As String

        tmpstr = LPstrGetBindMstValue(strname, oleRdr)
        If tmpstr <> Chr(0) Then
            ctlPara.ValueText = Val(tmpstr)
        End If
    End Sub


    '   機能      :コントロール名OPtoCLS(コントロール　WIZính CLS)項目Set
    '   返り値    :項目名(String)
    '   機能説明  :コントロ－ル項目と対応する項目名を戻す
    Private Sub LPsubSetBindTrnValue(ByVal strName As String, ByRef ctlTarget As Control, ByRef Currentrows As DataRow)

        Dim drRc() As DataRow
        Dim strTarget As String ' 書き込み対象項目

        '    ITZ09Mﾃｰﾌﾞﾙ(ｺﾝﾄﾛｰﾙ情報(ｻﾌﾞﾗﾝｸﾞｭｰｼﾞ))取得
        Dim dtTemp As DataTable
        dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        '引数(strName)を条件に、dtTemp(ITZ09M)の情報を取得し、drRc(抽出列)に保存
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtTemp, drRc)

        ' 対象項目名称の取得
        If drRc.GetLength(0) = 0 Then Exit Sub
        ' strTarget is the column of Currentrows that receives the control's value.
        strTarget = drRc(0)("VALUE")

        'テーブル内項目内容取得
        For Each objNsp As DataColumn In Currentrows.Table.Columns
            ' The value is written only if the mapped column exists in this row's table; otherwise
            ' the row is left as it was.
            If objNsp.ColumnName = strTarget Then
                ' Select Case True runs the first Case whose test is True; types are compared
                ' exactly with Is, so a control derived from one of these types matches no case.
                Select Case True

                  'ctlTargetのﾀｲﾌﾟが下記の型であった場合
                    Case ctlTarget.GetType Is (New ITYP.ClsITY011).GetType  'ﾃｷｽﾄﾎﾞｯｸｽ

                        'Currentrows(現在のﾃｰﾌﾞﾙ)のstrTarget(書込み先フィールド)にctrrTarget(画面)の値を
                        'テキストで代入する
                        Currentrows.Item(strTarget) = DirectCast(ctlTarget, ITYP.ClsITY011).Text

                    Case ctlTarget.GetType Is (New ITYP.ClsITY012).GetType  '数値ボックス

                        ' The numeric box's ValueText is stored as it is in the bound column.
                        Currentrows.Item(strTarget) = DirectCast(ctlTarget, ITYP.ClsITY012).ValueText

                    ' A ComboBox matches this case but no statement runs, and other control types
                    ' match no case, so in both the row is unchanged.
                    Case ctlTarget.GetType Is (New ComboBox).GetType        'コンボボックス

                End Select
            End If
        Next


    End Sub
#End Region

#Region "拡張機能取得(LPstrGetFuncInfo)"
    '   機能      :拡張機能取得関数
    '   返り値    :項目内容(String)
    '   機能説明  :項目内容を戻す
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        Dim drRc() As DataRow

        Dim dtTemp As DataTable
        dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtTemp, drRc)
        ' A control with no entry for the requested option gives an empty string.
        If drRc.GetLength(0) = 0 Then Return String.Empty

        ' When several entries match, only the first row's VALUE is returned.
        Return drRc(0)("VALUE")
    End Function
#End Region

#Region "明細合計(LPsubSum)"
    '   機能      :キー項目合計処理サブルーチン
    '   返り値    :なし
    '   機能説明  :明細テーブルからの現金、定金額を集計し表示
    Private Sub LPsubSum()
        Dim drTemp As DataRow
        Dim decGen As Decimal
        Dim decTei As Decimal

        ' Sums the working detail rows, not the originals, so the totals reflect unsaved edits.
        For Each drTemp In drcDSMTemp   'DataRowCollection
            If Not IsDBNull(drTemp.Item("DSM_GEN_GAK")) Then
                ' Null amounts are skipped, so rows with no amount add nothing and an all-null set
                ' totals 0.
                decGen += drTemp.Item("DSM_GEN_GAK")
            End If
            If Not IsDBNull(drTemp.Item("DSM_TEI_GNK")) Then
                decTei += drTemp.Item("DSM_TEI_GNK")
            End If
        Next

        ' The DSM_GEN_GAK total goes to numGenkinSum and the DSM_TEI_GNK total to numGenkinSumBF.
        numGenkinSum.ValueText = decGen
        numGenkinSumBF.ValueText = decTei

    End Sub

#End Region

#Region "更新処理(LPblnUpdateDB)"
    '   機能      :更新処理サブルーチン
    '   返り値    :TRUE  : 更新された
    '             :FALSE : 更新に失敗した
    Private Function LPblnUpdateDB() As Boolean
        Dim blnColChanged As Boolean  'SQL作成フラグ
        Dim strMessage As String      '更新確認メッセージ
        Dim blnDataChanged As Boolean '内容変更フラグ
        Dim strSQLTemp As String
        Dim colSQL As New Collection
        Dim i As Integer
        Dim drRow As DataRow

        '前処理
        '変更フラグ
        blnDataChanged = False
        ' The timestamp is rebuilt through GetSeireki and EditDateSrash whenever the four-digit
        ' year format gives fewer than four characters; strNow is a form field set here before any
        ' SQL is built.
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) + " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        'A.ﾃｰﾌﾞﾙが変更されているかをﾁｪｯｸする
        If dtDSS.Rows.Count <> dtDSSTemp.Rows.Count Then
            blnDataChanged = True
        Else
            ' Rows are paired by position, and only DSS_SU, DSS_SHO_DT and DSS_SEI_DT are
            ' compared, so edits to other DSS columns do not set the flag.
            For i = 0 To dtDSS.Rows.Count - 1
                If dtDSSTemp.Rows(i)("DSS_SU") <> dtDSS.Rows(i)("DSS_SU") Or
                   dtDSSTemp.Rows(i)("DSS_SHO_DT") <> dtDSS.Rows(i)("DSS_SHO_DT") Or
                   dtDSSTemp.Rows(i)("DSS_SEI_DT") <> dtDSS.Rows(i)("DSS_SEI_DT") Then
                    blnDataChanged = True
                End If
            Next
        End If

        'D.INSERT/UPDATE/DELETE：ﾃｰﾌﾞﾙが変更されている場合での処理
        '<ﾃｰﾌﾞﾙ削除SQL作成>
        If blnDataChanged = True Then
            '拡張ﾃｰﾌﾞﾙデータ:削除
            'INSERT前に該当する伝票データを丸々削除する。
            If drcDSSTemp.Count <> 0 Then
                ' The delete is keyed from the working header row and is queued when either the
                ' working or the original DSS set has rows, so every working row can then be
                ' inserted again.
                strSQLTemp = LPstrSQLDSSDel(drcDSHTemp(0))
                colSQL.Add(strSQLTemp)
            ElseIf drcDSS.Count <> 0 Then
                strSQLTemp = LPstrSQLDSSDel(drcDSHTemp(0))
                colSQL.Add(strSQLTemp)

            End If

            '<ﾃｰﾌﾞﾙinsertSQL作成>
            For i = 0 To drcDSSTemp.Count - 1
                drRow = drcDSSTemp(i)
                ' blnColChanged is passed by reference and decides whether this insert statement
                ' is queued.
                strSQLTemp = LPstrSQLDSSIns(blnColChanged, drRow)
                '追加行か変更があればSQLCollectionに加える
                If blnColChanged = True Then
                    colSQL.Add(strSQLTemp)
                End If
            Next
        End If

        '<ﾃｰﾌﾞﾙupdateSQL作成>
        For i = 0 To drcDSMTemp.Count - 1
            ' 2.項目を1項目ずつチェックする。
            '該当項目で変更されていた場合
            '<更新用SQL作成>
            '>1.コレクションの現在の列から1行抽出
            'SQLClsの項目の準備
            '   ・日付,文字列型の場合は'hoge'の形に、空白の場合NULLｾｯﾄ
            drRow = drcDSMTemp(i)

            'キー項目(JAN,商品cd,品cd)のいずれかが入力されている場合のみ更新
            If LPstrEditSQL(drRow.Item("DSM_JAN_CD"), True, True) <> "''" Or
               LPstrEditSQL(drRow.Item("DSM_SHO_CD"), True, True) <> "''" Or
               LPstrEditSQL(drRow.Item("DSM_HSH_CD"), True, True) <> "''" Then
                ' Reached only when at least one of DSM_JAN_CD, DSM_SHO_CD or DSM_HSH_CD holds
                ' text: with blnString and blnReplace both True, LPstrEditSQL turns DBNull and an
                ' empty string alike into ''. Original and working detail rows are paired by the
                ' same index i, so both collections must share an order.
                strSQLTemp = LPstrSQLDSMUpd(blnColChanged,
                                            drcDSM(i), drRow)

                '追加行か変更があればSQLCollectionに加える
                If blnColChanged = True Then
                    colSQL.Add(strSQLTemp)
                End If
            End If
        Next

        'ヘッダSQL作成
        strSQLTemp = LPstrSQLDSHUpd(blnColChanged,
                                    drcDSH(0), drcDSHTemp(0))

        ' 3.SQL文が作成されなかった場合以下を行う
        If colSQL.Count = 0 And blnColChanged = False Then
            ' Nothing queued and no header change gives message 93 and False, with no transaction
            ' started.
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
            Return False
        End If

        ' The header statement is always added last once the check above passes, so it runs after
        ' the DSS and detail statements.
        colSQL.Add(strSQLTemp)

        'A.出荷確定後変更のメッセージ
        If Not IsDBNull(drcDSH(0).Item("DSH_SHK_DT")) Then
            ' A header with a ship-confirmation date triggers a warning that the confirmation will
            ' be cleared, before any SQL runs.
            strMessage = "出荷確定済の伝票データが変更されています。" + vbCrLf
            strMessage = strMessage + "更新すると出荷確定は解除されます。"
            ' Cancel returns False with nothing executed; the dialog title is the form text up to
            ' its first "(".
            If MsgBox(strMessage, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                Return False
            End If
        End If

        ' All queued statements share one transaction, so the slip is written completely or not at
        ' all.
        Call ITZ99Z.p_ITZ09D.BeginTrans()
        ' Collection is 1-based, so the loop runs from 1 to Count.
        For i = 1 To colSQL.Count
            strSQLTemp = colSQL(i)
            ' The first statement that fails rolls back everything already run and returns False
            ' without a message here.
            If Not ITZ99Z.p_ITZ09D.Execute(strSQLTemp) Then
                Call ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
        Next

        Call ITZ99Z.p_ITZ09D.CommitTrans()

        ' When the ship-confirmation warning was shown, strMessage still holds it, so the
        ' completion message repeats that text; otherwise it starts from Nothing, which joins as
        ' empty.
        strMessage += "更新が完了しました。"
        ITZ99Z.p_ITZ09C.ShowMsgBox(12, strMessage, Me.Text)
        ' The change flag is cleared only after a successful commit, so a failed or cancelled
        ' update keeps the unsaved-change prompts active.
        blnChange = False
        Return True ' 成功処理

    End Function
#End Region

#Region "更新用SQL部編集(LPstrEditSQL)"
    '   機能      :更新用SQL部編集関数
    '   返り値    :更新用SQL内容(String)
    '   機能説明  :入力値を置き換えて更新内容を戻す
    Private Function LPstrEditSQL(ByRef objCol As Object,
                                  ByVal blnString As Boolean,
                                  Optional ByVal blnReplace As Boolean = False,
                                  Optional ByVal txtDefault As String = "") As String

        Dim strWrk As String

        ' For DBNull: blnReplace False gives NULL; blnReplace True gives 'txtDefault' for strings,
        ' or txtDefault for numbers, where an empty default becomes 0. So with no default the
        ' results are '' and 0.
        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    Return "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If
            Else
                Return "NULL"
            End If
        Else
            strWrk = CStr(objCol)
            If blnString Then
                ' String values are wrapped in single quotes after passing through ReSNGL.
                Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(strWrk) & "'"
            Else
                ' Non-string values are placed in the SQL unquoted, exactly as CStr renders them.
                Return strWrk
            End If
        End If
    End Function
#End Region

#Region "更新SET句(LPstrEditUpdSQL)"
    '   機能      :更新SET句編集関数
    '   返り値    :SET句内容(String)
    '   機能説明  :前後の内容を比較して、相違があればSET句を戻す
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean,
                                     ByVal strColName As String,
                                     ByRef drOrigin As DataRow,
                                     ByRef drUpdated As DataRow,
                                     ByVal blnString As Boolean,
                                     Optional ByVal blnReplace As Boolean = False,
                                     Optional ByVal blnComma As Boolean = True) As String

        Dim strSQL As String

        ' Null before and after counts as unchanged and gives no SET fragment.
        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
            Return String.Empty
        End If

        ' Two non-null values that compare equal also give no fragment; a change between null and
        ' a value always falls through to build one.
        If Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName)) Then
            If drOrigin(strColName) = drUpdated(strColName) Then
                Return String.Empty
            End If
        End If

        ' Each fragment starts with a line break and, by default, a leading comma, so fragments
        ' can be appended one after another; pass blnComma False for a fragment that must not
        ' start with a comma.
        strSQL = vbCrLf
        If blnComma Then
            strSQL += ","
        End If
        ' For example column DSM_SU changed to 5 with blnString False gives a line break followed
        ' by ",DSM_SU = 5".
        strSQL += strColName & " = " & LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
        ' blnUpdated is only ever set to True here, never reset, so a caller can pass one flag
        ' through many calls and learn whether any column changed.
        blnUpdated = True

        Return strSQL

    End Function
#End Region

#Region "行索引取得(LPintGetDisplayIndex)"
    '   機能      :行索引取得関数
    '   返り値    :項番(Integer)
    '   機能説明  :コントロール名から行番号を戻す
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strWrk As String
        Dim i As Integer

        ' Every digit anywhere in the name is collected in order, so "numSuryo3" gives "3" and
        ' "num1Suryo12" gives "112".
        For i = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then
                strWrk += strName.Chars(i)
            End If
        Next

        ' A name with no digits gives 0.
        Return CInt(Val(strWrk))
    End Function
#End Region

#Region "実データ位置取得(LPintGetDataIndex)"
    '   機能      :実データ位置取得関数
    '   返り値    :実データ位置(Integer)
    '   機能説明  :画面から、引数で渡されたコントロールに対する実データの位置を返す
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        Dim intWrk As Integer
        intWrk = LPintGetDisplayIndex(strName)
        ' Converts the 1-based screen row and the 1-based intStartRow to a 0-based data index; for
        ' example "numSuryo3" with intStartRow 5 gives 3 - 1 + 4 = 6.
        Return intWrk - 1 + (intStartRow - 1)
    End Function
#End Region

#Region "伝票番号チェック処理(LpsubDen)"
    '   機能      :伝票番号ﾁｪｯｸ処理サブルーチン
    '   返り値    :なし
    '   機能説明  :伝票番号の入力チェック、伝票番号の存在ﾁｪｯｸを行う
    Private Sub LpsubDen()

        ' 入力Denoのチェック
        If Trim(cboDen.Text) = String.Empty Then
            ' DenoがNULLの場合
            If blnChange Then
                ' Clearing the slip number with unsaved changes asks first; Cancel leaves the mode
                ' and the data as they are.
                If MsgBox("内容が変更されています。", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            'ToolBar再表示
            LPsubChangeMode(2)
            Exit Sub
        Else
            'Denoがﾃｰﾌﾞﾙ:DSHに存在するかを確認
            If LPblnCheckDenNo() Then
                '存在する場合
                blnEdit = True

                ' An existing slip switches to edit mode 1; blnEdit True is what enables updating
                ' and previous/next navigation.
                LPsubChangeMode(1)
            Else
                blnEdit = False

                ' A new slip resets both navigation positions to 0 before switching to new-entry
                ' mode 0.
                intDataPos = 0                  'ﾃﾞｰﾀ位置
                intDataPos_T = 0                'ﾃﾞｰﾀ位置(退避用)

                'レコードが無ければこの伝票No新規
                LPsubChangeMode(0)
            End If
        End If
    End Sub
#End Region

#Region "製造日付チェック処理(LPblnCheckSeiDate)"
    '   機能      :製造日付ﾁｪｯｸ処理ファンクション
    '   返り値    :TRUE: 出荷日付<=更新日 かつ 出荷日付>=製造日付
    '             :FALSE:それ以外
    '   機能説明  :出荷日付(最終値)と更新日付で大小比較、出荷日付と製造日付で大小比較
    Private Function LPblnCheckSeiDate(ByVal txtSDate As TextBox, ByRef txtUDate As TextBox) As Boolean

        ' The dates are compared as strings, so the order is correct only when both use the same
        ' fixed-width format as strNowYMD.
        If txtSDate.Text > strNowYMD Then
            Return False  '出荷日付(確定日)>=お客様出荷予定日
        ElseIf Val(txtUDate.Text) <> 0 Then
            ' This comparison runs only when txtUDate's value is non-zero, so an empty or zero
            ' second date skips it.
            If txtSDate.Text < txtUDate.Text Then
                Return False  '出荷日付(確定日)<=配達日付
            End If
        End If


        ' Returns True when neither date rule has failed.
        Return True '上記のいずれではない場合
    End Function
#End Region

#Region "ツールバークリック処理(ctlToolBar_ButtonClick)"
    '   機能      :ツールボタン処理サブルーチン
    '   返り値    :なし
    '   機能説明  :クリックされたツールボタンを判定し、該当する処理へシステム分岐する
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object,
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                        Handles ctlToolBar.ButtonClick,
                                                ctlToolBar_Exit.ButtonClick,
                                                ctlToolBar2.ButtonClick

        Dim strSelItem As String

        ' All three toolbars share this handler, and it branches on the sender control's Name.
        Select Case DirectCast(sender, Control).Name

            Case "ctlToolBar_Exit"
                Me.Close()
                Return

            Case "ctlToolBar2"
                ' The navigation toolbar is disabled during the move so repeated clicks cannot
                ' re-enter; Exit Select in the inner cases leaves only the inner Select, so it is
                ' always enabled again below.
                ctlToolBar2.Enabled = False

                Call LPsubReleaseAllError()
                ' Button 0 moves to the previous slip and button 1 to the next one.
                Dim intBtnId As Integer = ctlToolBar2.Buttons.IndexOf(e.Button)

                Select Case intBtnId
                    '前へ
                    Case 0
                        '内容に変更があるか
                        If blnChange Then
                            If MsgBox("内容が変更されています。", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                                Exit Select
                            End If
                        End If

                        '新規状態ならば対象データなし
                        If Not blnEdit Then Exit Select

                        '最初の行か
                        If intDataPos_T <= 1 Then
                            ' intDataPos_T is a 1-based position in myList, so 1 or less means the
                            ' first entry is already shown.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "先頭データです。", Me.Text)
                        Else
                            '一つ前のデータを表示する
                            intDataPos_T = intDataPos_T - 1
                            intDataPos = intDataPos_T

                            ' myList entries hold the slip number before the first colon; the
                            ' combo's text is replaced only when it differs from that number.
                            If myList.GetByIndex(intDataPos_T - 1).Split(":")(0) <> cboDen.Text Then
                                ' The combo handlers are detached while its Text is set so the
                                ' change does not start their own reload, then attached again.
                                RemoveHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
                                RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
                                strSelItem = myList.GetByIndex(intDataPos_T - 1)
                                cboDen.Text = strSelItem.Split(":")(0)
                                AddHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
                                AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
                            End If
                            ' Loads the slip now named in the combo; a lookup failure here shows
                            ' SYSTEM ERROR.
                            If Not LPblnCheckDenNo() Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "SYSTEM ERROR", Me.Text)
                            End If

                        End If
                    Case 1
                        '内容に変更があるか
                        If blnChange Then
                            If MsgBox("内容が変更されています。", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                                Exit Select
                            End If
                        End If

                        '新規状態ならば対象データなし
                        If Not blnEdit Then Exit Select

                        '最後の行か
                        If intDataPos_T = intDataMax Then
                            ' A position equal to intDataMax is the last entry, so moving further
                            ' is refused.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "最終データです。", Me.Text)
                        Else
                            'ﾃﾞｰﾀ位置+1
                            intDataPos_T = intDataPos_T + 1
                            ' The next entry is loaded the same way as in the previous-slip case
                            ' above.
                            intDataPos = intDataPos_T

                            If myList.GetByIndex(intDataPos_T - 1).Split(":")(0) <> cboDen.Text Then
                                RemoveHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
                                RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
                                strSelItem = myList.GetByIndex(intDataPos_T - 1)
                                cboDen.Text = strSelItem.Split(":")(0)
                                AddHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
                                AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
                            End If
                            If Not LPblnCheckDenNo() Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "SYSTEM ERROR", Me.Text)
                            End If

                        End If


                End Select

                ctlToolBar2.Enabled = True

            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    '更新
                    Case 0
                        '新規状態ならば処理終了
                        If Not blnEdit Then Exit Select
                        ' Header, detail and warning checks run in that order, and any failure
                        ' stops before the database is touched.
                        If Not LPblnCheckHeader() Then
                            Exit Select '再入力分岐（再入力しない場合は強制排除）
                        End If
                        If Not LPblnCheckDetail() Then
                            Exit Select '再入力分岐（再入力しない場合は強制排除）
                        End If
                        If Not LPblnCheckWarninng() Then
                            Exit Select '再入力分岐（再入力しない場合は強制排除）
                        End If
                        If Not LPblnUpdateDB() Then
                            Exit Select '再入力分岐（再入力しない場合は強制排除）
                        End If

                        '一覧クリア
                        LPsubSetcboSyukabi(False)
                        ' After a successful update the list is rebuilt empty, and the slip is
                        ' reloaded in edit mode.
                        myList.Clear()

                        '更新成功
                        If LPblnCheckDenNo() Then
                            LPsubChangeMode(1)
                        End If

                End Select
        End Select

    End Sub
#End Region

#Region "配達日付処理(配達,他場所(入力),状態,納入,出荷)"
    '   機能      :配達日付処理
    '   返り値    :なし
    '   機能説明  :なし
    Private Sub cboNouhin_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' These combo handlers have no Handles clause, so they run only when attached with
        ' AddHandler; each disables its combo and the navigation toolbar while
        ' LPsubSetcboDen(False) refreshes the slip list, then enables them again.
        cboNouhin.Enabled = False
        ctlToolBar2.Enabled = False

        LPsubSetcboDen(False)
        cboNouhin.Enabled = True
        ctlToolBar2.Enabled = True



    End Sub

    ''' <summary>
    ''' Same refresh pattern as the combo handler above.
    ''' </summary>
    Private Sub cboKSeikyo_SelectedIndexChanged(sender As Object, e As EventArgs)
        cboKSeikyo.Enabled = False
        ctlToolBar2.Enabled = False
        LPsubSetcboDen(False)
        cboKSeikyo.Enabled = True
        ctlToolBar2.Enabled = True
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs)
        cboStatus.Enabled = False
        ctlToolBar2.Enabled = False


        LPsubSetcboDen(False)
        cboStatus.Enabled = True
        ctlToolBar2.Enabled = True
    End Sub

    Private Sub cboNounyu_SelectedIndexChanged(sender As Object, e As EventArgs)
        cboNounyu.Enabled = False
        ctlToolBar2.Enabled = False
        LPsubSetcboDen(False)
        cboNounyu.Enabled = True
        ctlToolBar2.Enabled = True
    End Sub

    Private Sub cboSyukabi_SelectedIndexChanged(sender As Object, e As EventArgs)
        cboSyukabi.Enabled = False
        ctlToolBar2.Enabled = False
        LPsubSetcboDen(False)
        cboSyukabi.Enabled = True
        ctlToolBar2.Enabled = True
    End Sub
#End Region

#Region "テキストチェンジ処理(numCalc_TextChanged)"
    '   機能      :各ｺﾝﾄﾛｰﾙのTextChanged処理
    '   返り値    :なし
    '   機能説明  :なし
    Private Sub numCalc_TextChanged(sender As Object, e As EventArgs)
        ' The sender must be a ClsITY012 numeric box, because its Name supplies the row number for
        ' the calculation.
        Dim numAre As ITYP.ClsITY012 = sender
        Dim strCalcTarget As String
        Dim dblirisu, dblsu, dblgentan, dblgenkin, dblbaigak, dbltanisu As Double
        Dim strSSG_KBN As String

        'ｺﾝﾄﾛｰﾙ名から配列のindexへ
        Dim idxDisplay As Integer = 0

        '指定された行番号に現在指している行が存在する場合だけ計算
        strSSG_KBN = drcDSHTemp.Item(idxDisplay).Item("DSH_SSG_KBN")
        ' The screen row number, as text, is the suffix used to find the sibling controls of the
        ' same row; idxDisplay is still 0 above, so the sales-rounding kind comes from the first
        ' working header row.
        strCalcTarget = LPintGetDisplayIndex(numAre.Name).ToString    '目的の行番号を取得
        idxDisplay = LPintGetDataIndex(numAre.Name)    '目的の行番号を取得
        ' Screen rows with no working detail row behind them are not recalculated.
        If (idxDisplay <= drcDSMTemp.Count - 1) Then

            Dim drDSMTemp As DataRow
            drDSMTemp = drcDSMTemp(idxDisplay)

            ' For screen row 3 the inputs come from numIrisu3, numSuryo3 and numGentan3, while the
            ' selling price comes from the data row.
            dblirisu = CType(clcDetail("numIrisu" & strCalcTarget), ITYP.ClsITY012).ValueText
            dblsu = CType(clcDetail("numSuryo" & strCalcTarget), ITYP.ClsITY012).ValueText
            dblgentan = CType(clcDetail("numGentan" & strCalcTarget), ITYP.ClsITY012).ValueText
            Dim dblbaitan As Double = drDSMTemp("DSM_BAI_TAN")

            ' For example cost price 120, quantity 10 and units per case 4 give a cost amount of
            ' 1200 and 2.5 cases; units per case 0 gives 0 cases instead of a division by zero.
            dblgenkin = dblgentan * dblsu
            dblbaigak = dblbaitan * dblsu
            If dblirisu = 0 Then
                dbltanisu = 0
            Else
                dbltanisu = dblsu / dblirisu
            End If

            ' The cost amount and case count are rounded to the decimal places of the first row's
            ' numGenkin1 and numTanisu1; the selling amount is rounded with 0 places by
            ' LPdecSsgRound, according to the header's DSH_SSG_KBN.
            dblgenkin = LPdecOpeRound("numGenkin",
                                      dblgenkin,
                                      numGenkin1.DecimalPlace, 1)
            dblbaigak = LPdecSsgRound(strSSG_KBN,
                                      dblbaigak,
                                      0)
            dbltanisu = LPdecOpeRound("numTanisu",
                                      dbltanisu,
                                      numTanisu1.DecimalPlace, 1)

            ' The cost amount and case count go back to the screen, while the selling amount is
            ' written straight into the working detail row.
            CType(clcDetail("numGenkin" & strCalcTarget), ITYP.ClsITY012).ValueText = dblgenkin
            drDSMTemp.Item("DSM_BAI_GAK") = dblbaigak
            CType(clcDetail("numTanisu" & strCalcTarget), ITYP.ClsITY012).ValueText = dbltanisu
        End If

    End Sub
#End Region

End Class
