' Helpers for a slip-editing form that move values between master readers, configuration rows,
' on-screen controls and the slip tables, then build and run update SQL and print. Settings rows
' come from the module configuration table through GetConfInfo, and column 4 of the first matching
' row supplies the target column name or function value. The update path reads the form-level
' collections drcDNH, drcDNHTemp, drcDNM and drcDNMTemp, pairing original and edited rows by the
' same index. strNow is set at the start of LPblnUpdateDB, before its SQL builders are called.
Imports ITZP
Imports ITYP
Imports ITOP
Imports ITBP
Imports ITEP

Partial Public Class ClsITA022
    Inherits Form

    '-- 定数宣言 -------------------

    '内部メソッド
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY011, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)
        '機能      :ITY011コントロールに値を設定する
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim strMstValue As String

        'チェック
        'マスタから取得する
        strMstValue = LPstrGetBindMstValue(strName, oleRdr)

        'マスタにデータがない又はデータがNULLの場合はそのままコントロールの値を設定する
        If strMstValue <> vbNullChar Then ctlPara.Text = strMstValue
    End Sub

    ''' <summary>
    ''' Same as the ITY011 overload, except that the master text goes through Val, so a leading
    ''' numeric part is kept: "12.5kg" becomes 12.5, and text with no leading number becomes 0.
    ''' </summary>
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY012, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)
        '機能      :ITY012コントロールに値を設定する
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim strMstValue As String

        'チェック
        'マスタから取得する
        strMstValue = LPstrGetBindMstValue(strName, oleRdr)

        'マスタにデータがない又はデータがNULLの場合はそのままコントロールの値を設定する
        If strMstValue <> vbNullChar Then ctlPara.ValueText = Val(strMstValue)
    End Sub

    ''' <summary>
    ''' Looks up the control's BINDTRN setting, then writes the control's value into the current
    ''' row's column of that name.
    ''' </summary>
    Private Sub LPsubSetBindTrnValue(ByVal strName As String, _
                                     ByRef ctlTarget As Control, _
                                     ByRef drCurrent As DataRow)
        '機能      :取引テーブルにコントロールに設定した値を設定する
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim adoRsConf As DataTable
        Dim arrstrTarget As DataRow()

        Dim strTrnColNM As String
        Dim drColNM As DataColumn


        'チェック
        '該当するデータを取得する
        adoRsConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        '該当するデータを取得する
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, _
                                strName, "BINDTRN", _
                                adoRsConf, arrstrTarget)

        ' With no BINDTRN setting for this control, the row is left untouched.
        If arrstrTarget.GetLength(0) = 0 Then Exit Sub

        ' Column 4 of the first matching setting row holds the target column name. Any further
        ' matches are ignored.
        strTrnColNM = arrstrTarget(0).Item(4)
        ' The columns are scanned first, so a setting that names a column the table lacks writes
        ' nothing instead of failing on the indexer.
        For Each drColNM In drCurrent.Table.Columns()
            If drColNM.ColumnName = strTrnColNM Then
                '取引テーブルのカラム名と一致
                Select Case ctlTarget.GetType
                    ' Types are compared exactly, so a subclass of these controls matches no case
                    ' and writes nothing.
                    Case (New ClsITY011).GetType
                        ' In chain mode 8, an empty text is stored as 0 rather than as an empty
                        ' string. Other modes store the text as it is.
                        If ITZ99Z.p_intChainMod = 8 Then
                            '入荷券行データ取込の場合
                            If CType(ctlTarget, ClsITY011).Text = String.Empty Then
                                drCurrent(strTrnColNM) = 0
                            Else
                                drCurrent(strTrnColNM) = CType(ctlTarget, ClsITY011).Text
                            End If

                        Else

                            drCurrent(strTrnColNM) = CType(ctlTarget, ClsITY011).Text
                        End If


                    Case (New ClsITY012).GetType
                        drCurrent(strTrnColNM) = CType(ctlTarget, ClsITY012).ValueText

                    Case (New ComboBox).GetType


                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns column 4 of the first setting row matching this control name and option. When no row
    ''' matches it returns String.Empty, which callers cannot tell apart from a stored empty value.
    ''' </summary>
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        '機能      :指定した機能の機能情報を返す
        '
        '返り値    :値の文字列
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim adoRsConf As DataTable
        Dim strValue As String

        Dim arrstrTarget As DataRow()


        '該当するデータを取得する
        adoRsConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        '該当するデータを取得する
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, _
                                strName, strOptionName, _
                                adoRsConf, arrstrTarget)

        If arrstrTarget.GetLength(0) = 0 Then
            Return String.Empty
        End If
        strValue = arrstrTarget(0).Item(4)
        Return strValue
    End Function
    'データセット関連
    Private Sub LPblnSetcboDen()
        '機能      :cbo伝票番号に値をセットする
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim strSQL As String
        Dim vntColList As Object()

        'SQL文作成
        strSQL = "SELECT DISTINCT DNH_DEN_NO" & vbCrLf
        strSQL = strSQL & "FROM  ITTDNH" & vbCrLf
        strSQL = strSQL & "WHERE DNH_TEL_DT IS NOT NULL" & vbCrLf
        strSQL = strSQL & "AND   DNH_SHS_DT IS NULL" & vbCrLf
        strSQL = strSQL & "AND   DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_DEL_F = 0" & vbCrLf '論理削除フラグ

        'SQL文の実行
        ITZ99Z.p_ITZ09G.GetCboString(vntColList, 0, strSQL, True)

        ' When the query returns no numbers, the existing combo items are kept rather than
        ' cleared.
        If vntColList.GetLength(0) <> 0 Then
            'コンボボックスに追加
            cboDen.Items.Clear()
            cboDen.Items.AddRange(CType(vntColList.Clone, Object()))
        End If

    End Sub

    ''' <summary>
    ''' Counts header rows for the chain, vendor and slip number. The query does not filter on the
    ''' deletion flag or on the date columns, so any matching row makes the result True.
    ''' </summary>
    Private Function LPblnIsExistDenNo(ByVal strDenNo As String) As Boolean
        '機能      :指定した伝票番号の伝票が存在するかを調べる
        '
        '返り値    :True       :存在している
        '           False      :存在していない
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim strSQL As String
        Dim lngRecordCount As Long

        '該当するデータを取得する
        'SQL文の作成
        strSQL = "SELECT COUNT(*)" & vbCrLf
        strSQL = strSQL & "FROM  ITTDNH" & vbCrLf
        strSQL = strSQL & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
        'SQLの実行
        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            ' COUNT(*) always returns exactly one row, so Read is not checked before GetValue(0).
            .p_oleRdr.Read()

            lngRecordCount = CType(.p_oleRdr.GetValue(0), Long)

            .p_oleRdr.Close()
        End With
        If lngRecordCount = 0 Then Return False Else Return True
    End Function
    '集計関連
    Private Sub LPsubSum()

        '機能      :数量、原価金額、売価金額を集計する
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim drDNM As DataRow
        Dim decKei_Suryo As Decimal
        Dim decKei_Genkin_Gak As Decimal
        Dim decKei_Baikin_Gak As Decimal

        '該当するデータを処理する
        For Each drDNM In drcDNMTemp
            If Not IsDBNull(drDNM("DNM_SU")) Then decKei_Suryo = _
                                    decKei_Suryo + drDNM("DNM_SU")
            If Not IsDBNull(drDNM("DNM_GEN_GAK")) Then decKei_Genkin_Gak = _
                                decKei_Genkin_Gak + drDNM("DNM_GEN_GAK")
            If Not IsDBNull(drDNM("DNM_BAI_GAK")) Then decKei_Baikin_Gak = _
                                        decKei_Baikin_Gak + drDNM("DNM_BAI_GAK")
        Next

        numSuryoSum.ValueText = decKei_Suryo
        numGenkinSum.ValueText = decKei_Genkin_Gak
        numBaikinSum.ValueText = decKei_Baikin_Gak

    End Sub

    '更新関連
    Private Function LPblnUpdateDB() As Boolean
        '機能      :データベースを更新する（画面展開後追加・変更があった場合のみ)
        '
        '返り値    :True       :更新成功
        '           False      :更新失敗
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim drDNMTemp As DataRow 'drcDNMTemp行オブジェクト

        Dim strSQL As String

        ' Holds the statements in execution order: detail updates first, then the header update
        ' last.
        Dim colSQL As New Collection
        Dim blnUpdated As Boolean '更新フラグ


        Dim i As Integer

        Dim blnToSolid As Boolean


        ' When the current culture formats the year with fewer than four characters, the timestamp
        ' is built through GetSeireki and EditDateSrash instead of the direct "yyyy/MM/dd
        ' HH:mm:ss" format.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        'DNMのSQL文作成
        For i = 0 To drcDNMTemp.Count - 1
            drDNMTemp = drcDNMTemp(i)
            blnToSolid = False
            ' With blnString and blnReplace both True, a null column or an empty string both come
            ' back as "''". A detail row is therefore sent for update only if at least one of the
            ' JAN, product or DNM_HSH_CD codes holds text.
            If LPstrEditSQL(drDNMTemp("DNM_JAN_CD"), True, True) <> "''" Then blnToSolid = True
            If LPstrEditSQL(drDNMTemp("DNM_SHO_CD"), True, True) <> "''" Then blnToSolid = True
            If LPstrEditSQL(drDNMTemp("DNM_HSH_CD"), True, True) <> "''" Then blnToSolid = True

            If blnToSolid Then
                ' drcDNM(i) is the original row and drcDNMTemp(i) the edited row at the same
                ' position, so both collections must stay index-aligned.
                strSQL = LPstrSQLDNMUpd(blnUpdated, drcDNM(i), drDNMTemp)
                If blnUpdated Then colSQL.Add(strSQL)
            End If
        Next

        'DNHのUPDATE文の作成
        strSQL = LPstrSQLDNHUpd(blnUpdated, drcDNH(0), drcDNHTemp(0))

        ' Nothing to write: message 93 is shown and False is returned before any transaction
        ' starts.
        If colSQL.Count = 0 And blnUpdated = False Then
            '変更店舗なし
            'メッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
            Return False
        End If

        'DNHの更新 collection分割
        colSQL.Add(strSQL)

        'チェック
        If Not IsDBNull(drcDNH(0)("DNH_SHK_DT")) Then
            '出荷済の場合、メッセージを表示
            If MsgBox("出荷確定済の伝票データが変更されています。" & vbCrLf _
                    & "更新すると出荷確定は解除されます。", _
                                MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                Return False

            End If

        End If

        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        ' Collection indexes are 1-based.
        For i = 1 To colSQL.Count
            strSQL = CType(colSQL(i), String)
            'SQL文の実行
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                ' The first failing statement rolls back every statement already run in this
                ' transaction, and the method returns False.
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False

            End If
        Next

        'トランザクション終了
        ITZ99Z.p_ITZ09D.CommitTrans()


        '更新終了
        Return True
    End Function

    '汎用関数
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                             ByVal blnString As Boolean, _
                             Optional ByVal blnReplace As Boolean = False, _
                             Optional ByVal txtDefault As String = "") As String

        '機能      :空の場合の修正を行なう
        '           引数により対応を行なう
        '
        '返り値    :修正後のデータ
        '
        '機能説明  :
        '
        '備考      :値1(空)=値2の場合 0,'','NULL'を返す
        '               blnReplace=TRUEの場合 '',0を返す
        '            値1(空)<>値2の場合 値1を返す
        '作成      :2004.9.30
        '変更      :

        If IsDBNull(objCol) Then
            '文字の場合
            If blnReplace Then
                ' A null value with blnReplace becomes a quoted default for strings ("''" when the
                ' default is empty). For numbers it becomes "0", or the default text unquoted.
                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                ' A null value without blnReplace becomes the SQL literal NULL.
                LPstrEditSQL = "NULL"
            End If
        Else
            Dim strCol As Object
            strCol = CType(objCol, String)
            If blnString Then
                ' Single quotes are doubled for string literals, so O'Neil becomes 'O''Neil'.
                LPstrEditSQL = "'" & Replace(strCol, "'", "''") & "'"
            Else
                ' Non-string values are emitted unquoted in their string form.
                LPstrEditSQL = strCol
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string when the column is null in both rows or equal in both. Otherwise it
    ''' returns a line-break-prefixed "COL = value" fragment and sets blnUpdated to True. It never
    ''' sets blnUpdated back to False, so the flag gathers changes across calls. Example: original 5
    ''' and updated 7 for DNM_SU gives vbCrLf &amp; ",DNM_SU = 7".
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                            ByVal strColName As String, _
                            ByRef drOrigin As DataRow, _
                            ByRef drUpdated As DataRow, _
                            ByVal blnString As Boolean, _
                            Optional ByVal blnReplace As Boolean = False, _
                            Optional ByVal blnComma As Boolean = True) As String

        '機能      :SQL文を作成
        '
        '返り値    :作成したSQL文
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      :
        '
        '変更      :

        '内部変数定義
        Dim strRtn As String

        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
            Return String.Empty
        End If
        ' A null in only one of the two rows counts as a change and falls through to produce a
        ' fragment.
        If Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName)) Then

            If drOrigin(strColName) = drUpdated(strColName) Then
                Return String.Empty
            End If
        End If

        strRtn = vbCrLf

        ' Pass blnComma False for the first column of a SET list, so no leading comma is written.
        If blnComma Then strRtn = strRtn & ","

        strRtn = strRtn & strColName & " = " & _
                                LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
        blnUpdated = True

        Return strRtn

    End Function


    ''' <summary>
    ''' Joins every digit character in the name, wherever it appears, and converts the result.
    ''' "txtSu12" gives 12, and "a1b2" also gives 12.
    ''' </summary>
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        '機能      :DGRFDCコントロールのストリング配列に格納されている番号と対応する
        '           DGRの行番号を返す
        '返り値    :個数
        '
        '機能説明  :配列番号は０は指定できない
        '
        '備考      :
        '
        '作成      :2004.8.16
        '
        '変更      :

        '内部変数定義
        Dim i As Integer
        Dim strNO As String

        For i = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then strNO = strNO & CStr(strName.Chars(i))
        Next

        Return CInt(Val(strNO))
    End Function


    ''' <summary>
    ''' Turns the 1-based number in a control name into an index into the data source, shifted by
    ''' intStartRow. For example, name "x3" with intStartRow 11 gives 3 - 1 + 10 = 12.
    ''' </summary>
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        '機能      :引数に渡されたストリング配列に格納されている番号をDGRの
        '           dataSource(drc***)のインデックスとする値を返す
        '
        '返り値    :個数
        '
        '機能説明  :配列番号は０は指定できない
        '
        '備考      :
        '
        '作成      :2004.10.1
        '
        '変更      :

        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)


    End Function

    Private Sub LPsubPrint()
        '機能      :入荷実績一覧表をプレビュー、印刷する
        '
        '返り値    :なし
        '
        '機能説明  :
        '
        '備考      :
        '
        '作成      : 
        '
        '変更      :

        Dim dataPrint As DataSet

        '内部変数を定義する
        Dim frmITA051 As ClsITA051

        'データ取得SQL文の作成
        Select Case ITZ99Z.p_intChainMod
            ' Chain mode 7 builds the print data with the plant-specific builder. Every other mode
            ' uses the general builder. If the builder fails, the method returns before the
            ' toolbar is touched.
            Case 7      'プラント向のみ(掛物)
                If Not LPblnCreateDSDenpyo_PRANT(dataPrint) Then
                    Exit Sub
                End If
            Case Else            'プラント以外
                If Not LPblnCreateDSDenpyo(dataPrint) Then
                    Exit Sub
                End If
        End Select

        ' The toolbar stays disabled while printing. The Finally block re-enables it on every
        ' path, including the early exit and exceptions.
        ctlToolBar.Enabled = False
        Try
            'プレビュー画面を表示するクラスをインスタンス化する
            frmITA051 = New ClsITA051(ITZ99Z, ITA099)
            frmITA051.dsTemp = dataPrint


            ' If PrintReport returns False, print_denUpdate is skipped. The Finally block still
            ' disposes the preview form.
            If Not frmITA051.PrintReport() Then Exit Sub

            frmITA051.Dispose()
            '伝票印刷済Updateバッジ
            print_denUpdate()


        Catch ex As Exception

            'エラーログを出力する
            ITZ99Z.WriteLog(Me.Text, "LPsubPrint", ex.Message)

        Finally
            ' The IsDisposed check keeps the Finally block from disposing the form a second time
            ' after the normal path has already done so. Exceptions are written to the log and not
            ' raised again.
            If frmITA051 IsNot Nothing AndAlso Not frmITA051.IsDisposed Then frmITA051.Dispose()
            ctlToolBar.Enabled = True

        End Try
    End Sub

End Class
