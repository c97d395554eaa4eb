' Belongs to the ClsITA023 form. One function turns an original and an edited DataRow of table
' ITTDNM into an UPDATE statement, and one sub pushes per-control settings from a key/value
' DataTable onto a grid of detail-line controls. The function writes the form's strNow value into
' two date columns and gets one SET fragment per editable column from LPstrEditUpdSQL. Its WHERE
' clause uses the original row's key values, and a ByRef flag reports whether any column changed.
' The sub finds controls in a Collection by composed names and sets their properties through late
' binding, which compiles only because Option Strict is Off here. Almost every per-control
' assignment is wrapped so that a missing control or unsupported property is skipped without
' stopping the remaining settings.
Option Strict Off
Option Explicit On

Imports ITAP.ClsITA000CMN
Imports ITBP.ClsITB000

Partial Public Class ClsITA023
	Inherits System.Windows.Forms.Form
	
    '------------------------------------------------------------------------------------------------
    'メソッド名             : DB更新用SQL
    'メソッド説明           : 売上伝票明細の更新SQL
    'パラメタ１(引 数 名)   : blnUpdated As Boolean     : 更新した時True、しないときFalse
    'パラメタ２(引 数 名)   : drOrigin As DataRow       : 更新前のデータセットテーブル行
    'パラメタ３(引 数 名)   : drUpdated As DataRow      : 更新後のデータセットテーブル行
    'パラメタ４(引 数 名)   : ExeSQL : string           : 生成したSQL
    '------------------------------------------------------------------------------------------------
    '
    Private Function LPstrSQLDNMUpd(ByRef blnUpdated As Boolean, _
                                    ByRef drOrigin As DataRow, _
                                    ByRef drUpdated As DataRow) As String
        ' Passed to each of the seven LPstrEditUpdSQL calls below in turn. Its value after the
        ' last call is what the caller receives in blnUpdated, so it must start False for an
        ' untouched row to report no update.
        Dim blnChanged As Boolean = False
        ' DNM_JTS_DT and DNM_UPD_DT both take the same quoted strNow value, and DNM_UPD_KBN is
        ' fixed at 2. Only DNM_KPN_RYU passes True as the first flag to LPstrEditUpdSQL, while the
        ' other six columns pass False, False, True. The WHERE clause reads all nine key columns
        ' from drOrigin, not drUpdated, so the statement targets the row as loaded. DNM_NOU_DT and
        ' DNM_DEN_EDA pass False as the second LPstrEditSQL argument where the other keys pass
        ' True.
        Dim ExeSQL As String
        '★★★2006/03/27 DNM_HTN_SUで更新処理
        ExeSQL = "UPDATE ITTDNM SET " & ControlChars.CrLf & " DNM_JTS_DT  = '" & strNow & "'" & _
        ControlChars.CrLf & ",DNM_UPD_KBN = 2" & _
        ControlChars.CrLf & ",DNM_UPD_DT  = '" & strNow & "'" & _
                                LPstrEditUpdSQL(blnChanged, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_SU", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True) & _
                                LPstrEditUpdSQL(blnChanged, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True) & _
                                ControlChars.CrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False) & _
                                ControlChars.CrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False) & _
                                ControlChars.CrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False) & _
                                ControlChars.CrLf & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False)

        ' Only the seven column comparisons decide this flag; the three fixed SET items never
        ' affect it.
        blnUpdated = blnChanged
        ' The SQL text is returned even when blnUpdated is False. Its fixed SET items are always
        ' present, so running it without checking the flag would still rewrite both date columns
        ' and DNM_UPD_KBN.
        Return ExeSQL
    End Function

    '------------------------------------------------------------------------------------------------
    'メソッド名             : 一般画面明細部詳細設定
    'メソッド説明           : テーブルの詳細情報によるコントロールの設定
    'パラメタ１(引 数 名)   : clsPara As String     : テーブルのクラス名
    'パラメタ２(引 数 名)   : ctlPara As String     : テーブルのコントロール名
    'パラメタ３(引 数 名)   : dtPara As DataTable   : テーブルの内容
    'パラメタ４(引 数 名)   : clcPara As Collection : テーブルのコレクション
    'パラメタ５(引 数 名)   : intL As Integer       : 行位置の始まり
    'パラメタ６(引 数 名)   : intU As Integer       : 行位置の終わり
    '------------------------------------------------------------------------------------------------

    Friend Sub SetDetailProp( _
                    ByVal clsPara As String, _
                    ByVal ctlPara As String, _
                    ByRef dtPara As DataTable, _
                    ByRef clcPara As Collection, _
                    ByVal intL As Integer, _
                    ByVal intU As Integer _
                    )
        ' intR walks the matching setting rows. intColNo covers detail columns 1 to 6 and intRowNo
        ' covers lines intL to intU, and the two numbers are combined into each control's key.
        Dim intR As Integer
        Dim intColNo, intRowNo As Integer

        ' Only setting rows whose Key1 equals clsPara and Key2 equals ctlPara apply. Both values
        ' are placed between single quotes in the filter expression, so neither may contain a
        ' quote of its own or the expression no longer parses.
        Dim strKey As String = "Key1 = '" & clsPara & "' and "
        strKey = strKey & "Key2 = '" & ctlPara & "'"

        Dim drSels As DataRow()
        ' Select returns an empty array when nothing matches. Its bounds are then 0 and -1, so the
        ' loop below never runs and no control is touched.
        drSels = dtPara.Select(strKey)

        ' Setting rows are applied in the order Select returns them. If two rows carry the same
        ' Key3, each control keeps the later row's value.
        For intR = drSels.GetLowerBound(0) To drSels.GetUpperBound(0)

            ' Key3 is converted to its default string form and upper-cased, so "Enabled",
            ' "enabled" and "ENABLED" select the same branch. A Key3 that matches no case is
            ' ignored, since there is no Case Else.
            Select Case UCase(Format(drSels(intR).Item("Key3"), ""))

                Case "ENABLED"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 使用可否設定    key3 = Enabled
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' ReadOnly gets the inverse of the setting and TabStop follows it.
                                ' An enabled cell is therefore editable and reachable by Tab,
                                ' while a disabled one stays shown but read-only.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).ReadOnly = Not CType(drSels(intR).Item("Value"), Boolean)
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).TabStop = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                                ' Fallback for controls lacking ReadOnly or TabStop. If ReadOnly
                                ' succeeded before TabStop failed, Enabled is set as well. This
                                ' line sits outside any Try, so a key absent from clcPara or a
                                ' non-Boolean Value raises out of SetDetailProp here, unlike every
                                ' other case.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).Enabled = CType(drSels(intR).Item("Value"), Boolean)
                            End Try
                        Next
                    Next


                Case "TEXT"
                    '-----------------------------------------------------------------------------------
                    ' key3 : コントロールの表示用文字列を設定    key3 = Text
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' A DBNull Value clears the text rather than attempting the
                                ' assignment. Any other Value is assigned late-bound in the form
                                ' it is stored.
                                If IsDBNull(drSels(intR).Item("Value")) = True Then
                                    clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).Text = ""
                                Else
                                    clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).Text = drSels(intR).Item("Value")
                                End If
                            Catch
                                'クラス認識できない場合
                            End Try
                        Next
                    Next

                Case "VISIBLE"
                    '-----------------------------------------------------------------------------------
                    ' key3 : コントロールの表示・非表示を設定    key3 = Visible
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' A Value that does not convert to Boolean, or a control that is
                                ' missing, leaves visibility as it was for that cell only. The
                                ' remaining cells are still processed.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).Visible = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "MUSTINPUT"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 必須入力項目を設定    key3 = IsMustInput
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' The flag is kept in Tag as the string "True" or "False",
                                ' replacing whatever Tag held before. Code reading it back must
                                ' therefore compare strings.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).Tag = CType(drSels(intR).Item("Value"), Boolean).ToString
                            Catch
                            End Try
                        Next
                    Next

                Case "HIGHLIGHTTEXT"
                    '-----------------------------------------------------------------------------------
                    ' key3 : コントロールの文字列選択可否を設定    key3 = HighlightText
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' Only controls exposing HighlightText are changed; for any other
                                ' control the late-bound call fails and the empty Catch skips it.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).HighlightText = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "MAXLENGTH"
                    '-----------------------------------------------------------------------------------
                    ' key3 : テキストボックスの最大入力桁数    key3 = MaxLength
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' Unlike the other cases, this one converts the control to
                                ' ITYP.ClsITY011 first. A control of any other type fails the cast
                                ' and is skipped, and the Value must convert to Integer.
                                CType(clcPara(ctlPara & intColNo.ToString & intRowNo.ToString), ITYP.ClsITY011).MaxLength = CType(drSels(intR).Item("Value"), Integer)
                            Catch
                            End Try
                        Next
                    Next

                Case "HANKAKUONLY"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 半角のみ入力可能    key3 = HankakuOnly
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' HankakuOnly and ZenkakuOnly arrive in separate setting rows and
                                ' are applied independently. Nothing in this method keeps the two
                                ' exclusive.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).HankakuOnly = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "ZENKAKUONLY"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 全角のみ入力可能    key3 = ZenkakuOnly
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).ZenkakuOnly = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "ALLOWLOWER"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 小文字使用可否設定    key3 = AllowLower
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' AllowLower, AllowUpper and AllowNumber each come from their own
                                ' Key3 row. A control receives only those present for it in
                                ' dtPara, and the rest keep their current values.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).AllowLower = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "ALLOWUPPER"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 大文字使用可否設定    key3 = AllowUpper
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).AllowUpper = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "ALLOWNUMBER"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 数字使用可否設定    key3 = AllowNumber
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).AllowNumber = CType(drSels(intR).Item("Value"), Boolean)
                            Catch
                            End Try
                        Next
                    Next

                Case "CHARACTERCASING"
                    '-----------------------------------------------------------------------------------
                    ' key3 : ケーシングの設定    key3 = CharacterCasing
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                Dim intCasing As Object = drSels(intR).Item("Value")
                                ' Value is compared with "UPPER" and "LOWER" without being
                                ' upper-cased first, unlike Key3. Any other value leaves
                                ' CharacterCasing unchanged.
                                If intCasing = "UPPER" Then
                                    clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).CharacterCasing = CharacterCasing.Upper
                                ElseIf intCasing = "LOWER" Then
                                    clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).CharacterCasing = CharacterCasing.Lower
                                End If
                            Catch
                            End Try
                        Next
                    Next

                Case "DECIMALPLACE"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 小数点以下桁数    key3 = DecimalPlace
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' Value is converted to Integer, so a stored "2" becomes 2. A
                                ' non-numeric string fails the conversion and that control is
                                ' skipped.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).DecimalPlace = CType(drSels(intR).Item("Value"), Integer)
                            Catch
                            End Try
                        Next
                    Next

                Case "FORMATTEXT"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 数値フォーマット形式    key3 = FormatText
                    '-----------------------------------------------------------------------------------
                    For intRowNo = intL To intU
                        For intColNo = 1 To 6
                            Try
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).FormatText = CType(drSels(intR).Item("Value"), String)
                            Catch
                            End Try
                        Next
                    Next

                Case "MAXVALUE"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 最大値    key3 = MaxValue
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' The bound is converted to Decimal. MaxValue and MinValue come
                                ' from separate rows, and this method does not check that the
                                ' minimum lies below the maximum.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).MaxValue = CType(drSels(intR).Item("Value"), Decimal)
                            Catch
                            End Try
                        Next
                    Next

                Case "MINVALUE"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 最小値    key3 = MinValue
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' A Value that cannot become a Decimal leaves that control's
                                ' previous minimum in place.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).MinValue = CType(drSels(intR).Item("Value"), Decimal)
                            Catch
                            End Try
                        Next
                    Next

                Case "VALUETEXT"
                    '-----------------------------------------------------------------------------------
                    ' key3 : 数値フォーマットで表示するテキスト    key3 = ValueText
                    '-----------------------------------------------------------------------------------
                    For intColNo = 1 To 6
                        For intRowNo = intL To intU
                            Try
                                ' ValueText receives a Decimal conversion of Value, not the raw
                                ' text. A non-numeric Value therefore leaves the control
                                ' unchanged.
                                clcPara(ctlPara & intColNo.ToString & intRowNo.ToString).ValueText = CType(drSels(intR).Item("Value"), Decimal)
                            Catch
                            End Try
                        Next
                    Next

            End Select
        Next

    End Sub
End Class
