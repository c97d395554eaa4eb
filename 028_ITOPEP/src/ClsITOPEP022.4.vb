' Compares the values in each data row of drcDenTemp with the NYH_/NYM_ columns of that same row.
' It shows the row-0 header and up to nine detail slots, marks differing values in red and sums up
' the result in txtJokyo. LPsubDisplay(0) sets the row count, the scroll bar and the header, and
' resets the shared offset intStartRow. The scroll bar handler then moves intStartRow and redraws
' only the detail slots through LPsubDisplay(1). Detail controls are fetched from clcDetail by a
' base name plus a slot number from 1 to 9, and LPintGetDataIndex turns such a name back into a
' row index using the same offset. The remaining functions read control settings and master names
' from configuration tables, and build SQL value and "column = value" fragments from DataRow
' columns.
Imports System.Math

Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

#Region " 変数／定数定義 "

    '---------------------------------------------------------
    '定数定義
    '---------------------------------------------------------
    '状況
    Private Const c_STRJOKYO1 As String = "一致"
    ''' <summary>
    ''' This status also drives highlighting: while txtJokyo holds it, a detail row whose NYM_SU,
    ''' NYM_GEN_TAN or NYM_GEN_GAK is null has the matching K label drawn red.
    ''' </summary>
    Private Const c_STRJOKYO2 As String = "差異有り"
    ''' <summary>
    ''' Set when a row has a null NYH_DEN_NO; with this status the red marking of null inbound
    ''' values further down is not applied.
    ''' </summary>
    Private Const c_STRJOKYO3 As String = "比較対象無し"

    '---------------------------------------------------------
    '変数定義
    '---------------------------------------------------------

    'シースルー制御フラグ

    '一覧表示オブジェクトコレクション
    '一覧表示カウンタ

    '不一致チェック用対象伝票情報

#End Region

#Region " Windows コード "
    '---------------------------------------------------------
    '表示関数群(表示＆キー入力関数群)
    '---------------------------------------------------------
    'データを表示する
    Private Sub LPsubDisplay(ByVal intShoriMode As Integer)

        '表示モードによる分岐
        If intShoriMode = 0 Then

            ' With 15 rows, for example, nine slots are used and the scroll bar maximum becomes
            ' 10; with nine rows or fewer every row fits and the bar is hidden.
            If drcDenTemp.Count > 9 Then
                G_intDataCount = 9
                ctlVScrollBar.Maximum = drcDenTemp.Count - 5
            Else
                G_intDataCount = drcDenTemp.Count
                ctlVScrollBar.Visible = False
            End If

            ' Changing Value raises ValueChanged, which redraws the details through
            ' ctlVScrollBar_ValueChanged when c_STRSCROLLFLG is 0.
            ctlVScrollBar.Value = 1
            '一覧表示カウンタ
            intStartRow = 1

            '1行目表示====================================================================
            With drcDenTemp.Item(0)

                ' Null columns are overwritten in the DataRow itself, not only for display, so
                ' later reads of drcDenTemp see "" or 0 instead of DBNull.
                If IsDBNull(.Item("SJH_DEN_NO")) Then
                    .Item("SJH_DEN_NO") = ""
                End If
                If IsDBNull(.Item("SJH_KEN_DT")) Then
                    .Item("SJH_KEN_DT") = 0
                End If
                If IsDBNull(.Item("SJH_MSE_CD")) Then
                    .Item("SJH_MSE_CD") = ""
                End If
                If IsDBNull(.Item("SJH_MSE_NM")) Then
                    .Item("SJH_MSE_NM") = ""
                End If
                If IsDBNull(.Item("SJH_URI_KBN")) Then
                    .Item("SJH_URI_KBN") = ""
                End If
                If IsDBNull(.Item("SJH_BUMON_CD")) Then
                    .Item("SJH_BUMON_CD") = ""
                End If
                If IsDBNull(.Item("SJH_KOU_CD")) Then
                    .Item("SJH_KOU_CD") = ""
                End If
                If IsDBNull(.Item("SJH_FIL_CHR1")) Then
                    .Item("SJH_FIL_CHR1") = ""
                End If
                If IsDBNull(.Item("SJH_GEN_KEI")) Then
                    .Item("SJH_GEN_KEI") = 0
                End If

                txtHatJigyoCD.Text = .Item("SJH_BUMON_CD")

                If IsDBNull(.Item("NYH_GEN_KEI")) Then
                    lblSGoukei1.Text = ""
                Else
                    lblSGoukei1.Text = Format(Fix(.Item("NYH_GEN_KEI")), "###,###,##0")
                    ' SJH_GEN_KEI has already been turned from null into 0 above, so a null own
                    ' total compared with a non-null inbound total counts as a difference.
                    If .Item("SJH_GEN_KEI") <> .Item("NYH_GEN_KEI") Then
                        lblKGoukei1.ForeColor = Color.Red
                    End If
                End If

                txtDenpyoNO.Text = .Item("SJH_DEN_NO")
                txtKaiinNM.Text = .Item("SJH_MSE_CD") & ":" & .Item("SJH_MSE_NM")
                txtSimebi.Text = ITZ99Z.p_ITZ09B.EditDateSrash(.Item("SJH_KEN_DT"))

                txtTokubai.Text = .Item("SJH_URI_KBN")
                txtDenpyoKBN.Text = .Item("SJH_KOU_CD")

                ' Fix drops the fraction before formatting, so 1234.9 is shown as "1,234".
                lblKGoukei1.Text = Format(Fix(.Item("SJH_GEN_KEI")), "###,###,##0")

                txtKDenpyoNO.Text = .Item("SJH_FIL_CHR1")
            End With
            '=================================================================

        End If

        ' Mode 1 skips the block above and reuses G_intDataCount and the header from the last mode
        ' 0 call, so LPsubDisplay(0) must run before any scroll redraw.
        For intLoopCnt As Integer = 1 To G_intDataCount

            CType(clcDetail("txtJANCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = True
            CType(clcDetail("txtNShoCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = True
            CType(clcDetail("txtShoNM" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = True


            CType(clcDetail("lblSTanisu" & intLoopCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).Visible = True

            CType(clcDetail("lblSSuryo" & intLoopCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).Visible = True

            CType(clcDetail("lblSGenka" & intLoopCnt.ToString()), Label).Visible = True
            CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).Visible = True

            CType(clcDetail("txtNouhinCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = True
            CType(clcDetail("txtFree" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = True

            ' Copying the S label colour onto the K label clears any red left by the row
            ' previously drawn in this slot, before the new comparison below may set it again.
            CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).ForeColor = CType(clcDetail("lblSSuryo" & intLoopCnt.ToString()), Label).ForeColor
            CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).ForeColor = CType(clcDetail("lblSTanisu" & intLoopCnt.ToString()), Label).ForeColor
            CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).ForeColor = CType(clcDetail("lblSGenka" & intLoopCnt.ToString()), Label).ForeColor

            'テーブルバインド
            With drcDenTemp.Item(intLoopCnt - 1 + (intStartRow - 1))


                ' The slot maps to a row with the same offset as LPintGetDataIndex: slot 1 with
                ' intStartRow 3 binds row index 2.
                If IsDBNull(.Item("SJM_JAN_CD")) Then
                    .Item("SJM_JAN_CD") = ""
                End If

                If IsDBNull(.Item("NYM_SHO_NM")) Then
                    .Item("NYM_SHO_NM") = ""
                End If

                If IsDBNull(.Item("SJM_SHO_KBN")) Then
                    .Item("SJM_SHO_KBN") = ""
                End If

                If IsDBNull(.Item("NYM_SHO_KKK")) Then
                    .Item("NYM_SHO_KKK") = ""
                End If

                If IsDBNull(.Item("SJM_GYO_NO")) Then
                    .Item("SJM_GYO_NO") = ""
                End If

                If IsDBNull(.Item("SJM_SU")) Then
                    .Item("SJM_SU") = 0
                End If

                If IsDBNull(.Item("SJM_GEN_TAN")) Then
                    .Item("SJM_GEN_TAN") = 0
                End If

                If IsDBNull(.Item("SJM_GEN_GAK")) Then
                    .Item("SJM_GEN_GAK") = 0
                End If

                ' The product text is the JAN code alone when there is no NYM name, otherwise
                ' "code:name".
                If .Item("NYM_SHO_NM") = "" Then
                    CType(clcDetail("txtSHONM" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = .Item("SJM_JAN_CD")
                Else
                    CType(clcDetail("txtSHONM" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = .Item("SJM_JAN_CD") & ":" & .Item("NYM_SHO_NM")
                End If

                ' These three controls show SJM_SHO_KBN, NYM_SHO_KKK and SJM_GYO_NO, as bound
                ' here.
                CType(clcDetail("txtJANCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = .Item("SJM_SHO_KBN")
                CType(clcDetail("txtNShoCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = .Item("NYM_SHO_KKK")
                CType(clcDetail("txtNouhinCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = .Item("SJM_GYO_NO")

                If IsDBNull(.Item("NYM_SU")) Then
                    CType(clcDetail("lblSSuryo" & intLoopCnt.ToString()), Label).Text = ""
                Else
                    ' Quantity and unit cost keep two decimals, e.g. 1234.5 becomes "1,234.50";
                    ' the amount labels below use Fix and show no decimals.
                    CType(clcDetail("lblSSuryo" & intLoopCnt.ToString()), Label).Text = Format(.Item("NYM_SU"), "###,###,##0.00")
                    ' S labels show the inbound NYM value and K labels show the SJM value; only
                    ' the K label turns red when they differ, and a null inbound value leaves the
                    ' S label empty.
                    If .Item("NYM_SU") <> .Item("SJM_SU") Then
                        CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                End If
                CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).Text = Format(.Item("SJM_SU"), "###,###,##0.00")

                If IsDBNull(.Item("NYM_GEN_TAN")) Then
                    CType(clcDetail("lblSTanisu" & intLoopCnt.ToString()), Label).Text = ""
                Else
                    CType(clcDetail("lblSTanisu" & intLoopCnt.ToString()), Label).Text = Format(.Item("NYM_GEN_TAN"), "###,###,##0.00")
                    If .Item("NYM_GEN_TAN") <> .Item("SJM_GEN_TAN") Then
                        CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                End If
                CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).Text = Format(.Item("SJM_GEN_TAN"), "###,###,##0.00")

                If IsDBNull(.Item("NYM_GEN_GAK")) Then
                    CType(clcDetail("lblSGenka" & intLoopCnt.ToString()), Label).Text = ""
                Else
                    CType(clcDetail("lblSGenka" & intLoopCnt.ToString()), Label).Text = Format(Fix(.Item("NYM_GEN_GAK")), "###,###,##0")
                    If .Item("NYM_GEN_GAK") <> .Item("SJM_GEN_GAK") Then
                        CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                End If
                CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).Text = Format(Fix(.Item("SJM_GEN_GAK")), "###,###,##0")

                CType(clcDetail("txtFree" & intLoopCnt.ToString()), ITYP.ClsITY011).Text = ""

                '状態
                If txtJokyo.Text = c_STRJOKYO2 Or txtJokyo.Text = c_STRJOKYO3 Then
                    '前回取込されていない明細なので無視する
                Else
                    ' Reached only while the status is empty or match. Once it becomes differences
                    ' or no counterpart it stays so for later rows. It is not cleared here, so it
                    ' builds up over the rows drawn so far; LPblnInitSec draws every row once at load.
                    If IsDBNull(.Item("NYH_DEN_NO")) Then
                        '入荷伝票がない
                        txtJokyo.Text = c_STRJOKYO3
                    Else
                        ' An inbound slip that exists but has any of these four values null is
                        ' treated as differing rather than as missing.
                        If IsDBNull(.Item("NYH_GEN_KEI")) Or _
                            IsDBNull(.Item("NYM_GEN_TAN")) Or _
                            IsDBNull(.Item("NYM_GEN_GAK")) Or _
                            IsDBNull(.Item("NYM_SU")) Then

                            txtJokyo.Text = c_STRJOKYO2
                        Else
                            ' A row matches only when all four pairs are equal, and the header
                            ' totals are checked again for every row, so a header total mismatch
                            ' marks every drawn row as differing.
                            If .Item("SJM_SU") = .Item("NYM_SU") And _
                            .Item("SJM_GEN_GAK") = .Item("NYM_GEN_GAK") And _
                            .Item("SJH_GEN_KEI") = .Item("NYH_GEN_KEI") And _
                            .Item("SJM_GEN_TAN") = .Item("NYM_GEN_TAN") Then
                                txtJokyo.Text = c_STRJOKYO1
                            Else
                                txtJokyo.Text = c_STRJOKYO2
                            End If
                        End If
                    End If

                End If

                ' A null inbound value produced no colour in the comparison above, so under a
                ' difference status it is marked red here as well.
                If txtJokyo.Text = c_STRJOKYO2 Then
                    If IsDBNull(.Item("NYM_SU")) Then
                        CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                    If IsDBNull(.Item("NYM_GEN_TAN")) Then
                        CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                    If IsDBNull(.Item("NYM_GEN_GAK")) Then
                        CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).ForeColor = Color.Red
                    End If
                End If

            End With

        Next

        ' When all nine slots are used, this loop does not run; otherwise it hides the slots above
        ' the row count so no stale values from an earlier draw stay visible.
        For intLoopCnt As Integer = G_intDataCount + 1 To 9

            CType(clcDetail("txtJANCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = False
            CType(clcDetail("txtNShoCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = False
            CType(clcDetail("txtShoNM" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = False
            CType(clcDetail("lblSTanisu" & intLoopCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKTanisu" & intLoopCnt.ToString()), Label).Visible = False

            CType(clcDetail("lblSSuryo" & intLoopCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKSuryo" & intLoopCnt.ToString()), Label).Visible = False

            CType(clcDetail("lblSGenka" & intLoopCnt.ToString()), Label).Visible = False
            CType(clcDetail("lblKGenka" & intLoopCnt.ToString()), Label).Visible = False

            CType(clcDetail("txtNouhinCD" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = False
            CType(clcDetail("txtFree" & intLoopCnt.ToString()), ITYP.ClsITY011).Visible = False
        Next

    End Sub

    'ファンクション情報を取得する
    Private Function LPstrGetFuncInfo(ByVal strName As String, _
                                      ByVal strOptionName As String) As String

        Dim drTemp() As DataRow


        ' The lookup uses the "CONTROL" section, this form's name and the given control and option
        ' names against the ITOPEP022 table of p_dsFuncConf, and fills drTemp with the matching
        ' rows.
        Call ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, _
                                         ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITOPEP022"), drTemp)

        ' When several rows match, only the first VALUE is used.
        If drTemp.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Return drTemp(0).Item("VALUE")
        End If

    End Function
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer

        Dim strNumTemp As String
        Dim intLp As Integer

        ' Every digit in the name is collected in order, so "txtFree7" gives 7 and "lblKSuryo12"
        ' gives 12; digits in separate places are joined, so "a2b5" gives 25.
        For intLp = 0 To strName.Length - 1
            If IsNumeric(strName(intLp)) Then
                strNumTemp = strNumTemp & strName(intLp)
            End If
        Next

        Return Val(strNumTemp)

    End Function

    Private Function LPintGetDataIndex(ByVal strName As String) As Integer

        ' For example, "txtJANCD4" with intStartRow 3 gives 4 - 1 + 2 = 5, the same row that
        ' LPsubDisplay binds to slot 4.
        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)

    End Function
    'コントロールに対応するmtbQTYFile情報を取得する
    Private Function LPstrGetBindTrnValue(ByVal strName As String, _
                                          ByRef drCurrent As DataRow) As String

        Dim drTemp() As DataRow
        Dim strColName As String
        Dim objCol As DataColumn

        '制御ファイルテーブルから対象コントロールの情報を取得する
        Call ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", _
                                         ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPEP022"), drTemp)

        '情報がない場合は終了
        If drTemp.GetLength(0) = 0 Then
            Return String.Empty
        End If

        '取得した列名の保存
        strColName = drTemp(0).Item("VALUE")

        'テーブル定義情報から対象データの型を取得する
        For Each objCol In drCurrent.Table.Columns
            ' The column name read from the BINDTRN setting must exactly equal a column of the
            ' row's table; otherwise the loop ends and an empty string is returned.
            If objCol.ColumnName = strColName Then
                If IsDBNull(drCurrent.Item(strColName)) Then
                    Return String.Empty
                End If
                ' Only DSM_SHI_KBN is turned into "code:name" through the master lookup; every
                ' other column returns its raw value converted to String.
                Select Case strColName
                    Case "DSM_SHI_KBN"
                        Return LPstrGetName("ITTDSM", "SAMPLEKBN", drCurrent.Item(strColName))
                    Case Else
                        Return drCurrent.Item(strColName)
                End Select
            End If
        Next

        Return String.Empty

    End Function
    '機能 : マスタテーブルから指定されたコードに対する名称を取得する
    Private Function LPstrGetName(ByVal strKubun As String, _
                                  ByVal strKey1 As String, _
                                  ByVal strKey2 As String, _
                                  Optional ByVal bolKubun As Boolean = True) As String

        Dim drTemp() As DataRow

        ' An empty code returns at once without a lookup.
        If strKey2 = String.Empty Then
            Return String.Empty
        End If

        ' The category, key and code each pass through ReSNGL before the lookup in the first table
        ' of p_dsSubConf, and a False result from GetConfInfo counts as not found.
        If ITZ99Z.p_ITZ09E.GetConfInfo(ITZ99Z.p_ITZ09A.ReSNGL(strKubun), _
                                       ITZ99Z.p_ITZ09A.ReSNGL(strKey1), _
                                       ITZ99Z.p_ITZ09A.ReSNGL(strKey2), _
                                       ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), _
                                       drTemp) = False Then
            Return String.Empty
        End If
        If drTemp.GetLength(0) = 0 Then
            Return String.Empty
        End If
        If IsDBNull(drTemp(0).Item("VALUE")) Then
            Return String.Empty
        End If

        ' With the default bolKubun the result is prefixed with the code, so code "1" and VALUE
        ' "X" give "1:X"; with False only "X" is returned.
        If bolKubun Then
            Return strKey2 & ":" & drTemp(0).Item("VALUE")
        Else
            Return drTemp(0).Item("VALUE")
        End If

    End Function

    'ボタンが押された
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' The name of the sender selects the action; only ctlToolBar_Exit is wired to this
        ' handler, and it closes the form.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                Call Me.Close()

        End Select

    End Sub

    '縦スクロールバー変更
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        '注意：下記、VBコード変更禁止
        'プログラムによる変更 場合 フラグを立てない()
        If c_STRSCROLLFLG = 0 Then

            ' A scroll value of 0 is treated as 1, so the top slot never binds row index -1;
            ' otherwise the top slot shows row Value - 1.
            If ctlVScrollBar.Value = 0 Then
                intStartRow = 1
            Else
                intStartRow = ctlVScrollBar.Value
            End If

            ' The redraw runs between LPsubSetEvent(False) and LPsubSetEvent(True), and mode 1
            ' redraws only the detail slots from the new intStartRow.
            Call LPsubSetEvent(False)
            Call LPsubDisplay(1)

            Call LPsubSetEvent(True)

        End If

    End Sub

    '機能 : (SQL構成のため) 列が NULL かを確認し、レプレースの有無に応じて変換する
    '        If NULL Then 0             | blnReplace:=True,  blnString:=False, txtDefault:=0 (default)
    '        If NULL Then Empty         | blnReplace:=True,  blnString:=True,  txtDefault:=Empty
    '        If NULL Then NULL          | blnReplace:=False, blnString:=False, txtDefault:=NULL (default)
    'blnString     | True : 返り値は文字列となる                   False : 返り値は数値となる
    'blnReplace    | True : NULL時に txtDefault を返り値とする     False : NULL時に NULL を返り値とする
    'txtDefault    | blnReplaceがTrueの場合に返り値とする数値(文字列) (blnStringの値が反映される)
    'blnReplaceを有効にし、blnStringをFalseとしてtxtDefaultを空白とした場合、0 を返す
    Private Function LPstrEditSQL(ByRef objCol As Object, _
            ByVal blnString As Boolean, _
            Optional ByVal blnReplace As Boolean = False, _
            Optional ByVal txtDefault As String = "") As String

        If IsDBNull(objCol) Then
            If blnReplace Then '指定されたレプレース値を返す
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
            '文字列を整形する場合
            Dim objColX As Object
            ' A non-null value is converted with CStr before the string or numeric branch, so a
            ' numeric column is returned as its text form.
            objColX = CStr(objCol)


            If blnString Then
                ' Single quotes are doubled before the value is wrapped in quotes, so O'Neil
                ' becomes 'O''Neil'.
                Return "'" & Replace(CStr(objColX), "'", "''") & "'"
            Else
                Return objColX
            End If
        End If
    End Function

    '機能 : (SQL構成のため) 列の見直し更(Update)処理
    ' = False  : 更新条件に違いが無かったため編集しなかった
    ' = True   : 更新条件編集を作成した
    'ByRef blnUpdated As Boolean     | 編集済みフラグ (直接編集)
    'ByVal strColName As String      | 編集する列名
    'ByRef drOrigin As DataRow       | 編集前の内容を示すデータロー
    'ByRef drUpdated As DataRow      | 編集後の結果を示すデータロー(直接編集します)
    'ByVal blnString As Boolean      | 列情報を文字データと見なすならTrueを指定する
    '                                | LPstrEditSQL::blnString パラメータと同じ
    'ByVal blnReplace As Boolean     | NULLが入力されていた場合に 0 に置き換えるか(False)、空データ(True)に置き換えるか
    '                                | LPstrEditSQL::blnReplace パラメータと同じ(制限あり)
    'ByVal blnComma As Boolean = True| コンマの有無  True : 区切りコンマを含める  False : 含めない
    '                                | (違いがあった場合、先頭もしくは後尾に改行を入れることに注意してください)
    '                                | (SQL上の複数行表現のため)
    'LPstrEditUpdSQL = Empty         | 差がなかった場合
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
            ByVal strColName As String, _
            ByRef drOrigin As DataRow, _
            ByRef drUpdated As DataRow, _
            ByVal blnString As Boolean, _
            Optional ByVal blnReplace As Boolean = False, _
            Optional ByVal blnComma As Boolean = True) As String

        ' A fragment is built only when exactly one side is null or when both are non-null and
        ' differ; the two values are compared with the late-bound "=".
        If IsDBNull(drOrigin.Item(strColName)) And IsDBNull(drUpdated.Item(strColName)) Then
            '初回登録前の状態
            Return String.Empty

        ElseIf (Not IsDBNull(drOrigin.Item(strColName))) And (Not IsDBNull(drUpdated.Item(strColName))) Then
            '変動あり

            If drOrigin.Item(strColName) = drUpdated.Item(strColName) Then
                '前後一致
                Return String.Empty
            End If
        End If

        'Updated 更新済みフラグを立てる
        'SQL文 構成
        Dim strColdata As String

        ' Each fragment starts on a new line and, when blnComma is True, with a leading comma. For
        ' example, origin 5 and updated 7 on a numeric column give a newline followed by ",COL =
        ' 7". Origin 5 and updated null with blnReplace False give ",COL = NULL".
        strColdata = vbNewLine                      'SQL文 (行編集時は適度に改行してください)

        If blnComma Then                            'SQL文 開始コンマ付加の条件判断
            strColdata = strColdata & ","
        End If

        'SQL文 旧基本情報 未入力時格納
        strColdata = strColdata & strColName & " = " & LPstrEditSQL(drUpdated.Item(strColName), blnString, blnReplace)
        ' The flag is only ever set to True here, never reset, so the caller must clear it before
        ' a series of calls; afterwards it is True if any column produced a fragment.
        blnUpdated = True                           '補足 SQL文が2行以上になる_
        '               場合があるので毎回チェック
        Return strColdata                           'SQL文 返却

    End Function

#End Region

    ''' <summary>
    ''' This handler and the label click handlers below are wired to their events but have empty
    ''' bodies, so those events do nothing on this form.
    ''' </summary>
    Private Sub txtTokubai_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTokubai.TextChanged

    End Sub

    Private Sub lblTokubai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTokubai.Click

    End Sub

    Private Sub lblKGoukei1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblKGoukei1.Click

    End Sub

    Private Sub lblKGoukei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblKGoukei.Click

    End Sub

    Private Sub lblSGoukei1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSGoukei1.Click

    End Sub

    Private Sub lblSGoukei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSGoukei.Click

    End Sub
End Class
