' Helper routines for the ITOPEP022 form: looking up per-control configuration values keyed by the
' form's name, turning the digits in a control's name into a data row index shifted by the current
' scroll position, and reading a row's bound column value, with one code column turned into its
' name. They also build UPDATE SET fragments by comparing an original and an updated DataRow,
' close the form from the exit toolbar button, and redraw the rows when the vertical scroll bar
' moves. The scroll handler sets intStartRow, and LPintGetDataIndex reads it, so data indexes
' follow the visible window.
Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

#Region "固定処理定義"
    '================================================================================
    '   固定処理
    '================================================================================

    '------------------------------------------------------------------------------------
    '   データコントロール定義
    '------------------------------------------------------------------------------------

    '排他制御用宣言

#End Region

#Region "var定義"
    '================================================================================
    '   変数定義
    '================================================================================

#End Region

#Region "コンフィグファイル情報取得処理 "

    ''' <summary>
    ''' Databaseテーブル情報取得
    ''' </summary>
    ''' <param name="strName">情報名称</param>
    ''' <param name="strOptionName">付加オプション名</param>
    ''' <returns>取得情報</returns>
    ''' <remarks></remarks>
    Private Function LPstrGetFuncInfo( _
                              ByVal strName As String, _
                              ByVal strOptionName As String) _
                              As String
        '宣言
        Dim sSubConf As DataTable   '検索対象DataTable
        ' Holds the rows that match after the lookup; only the first row's VALUE column is used,
        ' and both a failed lookup and zero rows give String.Empty.
        Dim drInfo() As DataRow     '取得情報

        '対象DataTable設定
        sSubConf = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(Me.Name)

        '対象情報取得
        If Not ITZ99Z.p_ITZ09E.GetConfInfo _
               ("CONTROL", _
                Me.Name, _
                strName, _
                strOptionName, _
                sSubConf, _
                drInfo _
                ) Then
            '*****異常終了*****

            '検索失敗
            Return String.Empty

            '*******************
        Else
            '対象存在チェック
            If drInfo.GetLength(0) = 0 Then
                '検索失敗
                Return String.Empty

            Else
                '情報返却
                Return CType(drInfo(0)("VALUE"), String)

            End If
        End If
    End Function

    ''' <summary>
    ''' DisplayNumber取得
    ''' </summary>
    ''' <param name="strName">コントロール名</param>
    ''' <returns>表示列=コントロールNo.</returns>
    ''' <remarks></remarks>
    Private Function LPintGetDisplayIndex( _
                              ByVal strName As String) _
                              As Integer

        '宣言
        Dim strIndex As String

        Dim ctlControl As Control
        ' Walks every character position, so digits anywhere in the name are joined in order:
        ' "txt1Row2" collects "12", not only the trailing number.
        Dim intLp As Integer

        'コントロールからIndex取得
        For intLp = 0 To strName.Length - 1
            '取得文字が数値か判定
            If IsNumeric(strName.Chars(intLp)) Then
                '箇所がNumericならIndexを更新
                strIndex = strIndex & CType(strName.Chars(intLp), String)
            End If
        Next intLp

        ' Val turns the collected digit string into a number, e.g. "lblData03" gives "03" and then
        ' 3. Leading zeros therefore do not change the index.
        Return CType(Val(strIndex), Integer)
    End Function

    ''' <summary>
    ''' DataIndex取得
    ''' </summary>
    ''' <param name="strName">コントロール名</param>
    ''' <returns>表示列=コントロールNo.</returns>
    ''' <remarks></remarks>
    Private Function LPintGetDataIndex( _
                              ByVal strName As String) _
                              As Integer

        '宣言
        Dim intDateIndex As Integer
        ' Example: control "txtData3" gives display index 3; with intStartRow = 5 the data index
        ' is (3 - 1) + (5 - 1) = 6, a zero-based row offset by the scroll position.
        Dim intDisplayIndex As Integer

        '表示列を取得
        intDisplayIndex = LPintGetDisplayIndex(strName)

        'Indexは表示Index - 1で取得
        intDateIndex = intDisplayIndex - 1

        ''開始行を加算
        intDateIndex = intDateIndex + (intStartRow - 1)

        'DataIndex返却
        Return intDateIndex

    End Function

    ''' <summary>
    ''' 紐ついているカラムの値を返します。
    ''' </summary>
    ''' <param name="strName">コントロール名</param>
    ''' <param name="drCurrent">対象行</param>
    ''' <returns>紐ついている値　無ければNull</returns>
    ''' <remarks></remarks>
    Private Function LPstrGetBindTrnValue( _
                              ByVal strName As String, _
                              ByRef drCurrent As DataRow) _
                              As String

        '宣言
        Dim sSubConf As DataTable   '検索対象DataTable
        Dim drInfo() As DataRow     '取得情報
        ' Column name taken from this control's BINDTRN entry. This lookup uses p_dsModConf, while
        ' LPstrGetFuncInfo uses p_dsFuncConf.
        Dim strBindColumn As String
        ' Used to confirm that the bound column exists in the row's table before
        ' Item(strBindColumn) is read, because reading a missing column name would throw instead
        ' of returning String.Empty.
        Dim dcCol As DataColumn

        '対象DataTable設定
        sSubConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(Me.Name)

        '対象情報取得
        If Not ITZ99Z.p_ITZ09E.GetConfInfo _
               ("CONTROL", _
                Me.Name, _
                strName, _
                "BINDTRN", _
                sSubConf, _
                drInfo _
                ) Then
            '*****異常終了*****

            '検索失敗
            Return String.Empty

            '*******************
        Else
            '対象存在チェック
            If drInfo.GetLength(0) = 0 Then
                '検索失敗
                Return String.Empty

            Else
                '紐付カラム名退避
                strBindColumn = CType(drInfo(0)("VALUE"), String)

                ' Searches the columns of the row's own table; if no column name matches the
                ' configured name, the loop ends and String.Empty is returned.
                For Each dcCol In drCurrent.Table.Columns
                    If dcCol.ColumnName = strBindColumn Then

                        'NULLチェック
                        If IsDBNull(drCurrent.Item(strBindColumn)) Then
                            ' DBNull becomes String.Empty, so callers see a null column and an
                            ' empty string the same way.
                            Return String.Empty
                        End If

                        '区分の場合の処理
                        If strBindColumn = "DSM_SHI_KBN" Then
                            ' The DSM_SHI_KBN code is replaced by its name from the
                            ' ITTDSM/SAMPLEKBN lookup. bolKubun False returns the name alone,
                            ' without the "code:" prefix.
                            Return LPstrGetName("ITTDSM", _
                                                "SAMPLEKBN", _
                                                CType(drCurrent.Item(strBindColumn), String), _
                                                False)
                        End If

                        '紐付カラムが一致した場合値を返す
                        Return CType(drCurrent.Item(strBindColumn), String)
                    End If
                Next
                '入らないと思われるルート
                Return String.Empty
            End If

        End If

    End Function

    ''' <summary>
    ''' ※請求書区分の名称を取得します。
    ''' </summary>
    ''' <param name="strKubun">取得区分</param>
    ''' <param name="strKey1">キー項目1</param>
    ''' <param name="strKey2">キー項目2</param>
    ''' <param name="bolKubun">区分出力フラグ</param>
    ''' <returns>名称</returns>
    ''' <remarks></remarks>
    Private Function LPstrGetName( _
                            ByVal strKubun As String, _
                            ByVal strKey1 As String, _
                            ByVal strKey2 As String, _
                            Optional ByVal bolKubun As Boolean = True) _
                            As String

        '宣言
        Dim drEDIT() As DataRow     '取得情報

        '名称設定
        If strKey2 = String.Empty Then
            ' An empty key returns String.Empty at once, with no lookup, so blank codes show as
            ' blank rather than as a failed search.
            Return String.Empty
        End If

        '対象DataTable設定
        If Not ITZ99Z.p_ITZ09E.GetConfInfo _
               (ITZ99Z.p_ITZ09A.ReSNGL(strKubun), _
                ITZ99Z.p_ITZ09A.ReSNGL(strKey1), _
                ITZ99Z.p_ITZ09A.ReSNGL(strKey2), _
                ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), _
                drEDIT _
                ) Then
            '*****異常終了*****

            '検索失敗
            Return String.Empty

            '*******************
        Else
            '対象データ存在チェック()
            If drEDIT.GetLength(0) = 0 Then
                '対象データチェック
                Return String.Empty
            Else
                'NULLチェック
                If IsDBNull(drEDIT(0)("VALUE")) Then
                    ' A null VALUE in the matched entry is treated the same as a missing entry.
                    Return String.Empty
                End If

                '区分出力
                If bolKubun Then
                    ' Prefixes the code, e.g. key "01" with VALUE "Sample" gives "01:Sample".
                    Return strKey2 & ":" & drEDIT(0)("VALUE")
                    '区分非出力
                Else
                    ' Returns only the looked-up VALUE, converted to String through the function's
                    ' return type.
                    Return drEDIT(0)("VALUE")
                End If
            End If
        End If

    End Function


#End Region

#Region "コントロールイベント処理"

    '------------------------------------------------------------------------------------
    '   ToolBarイベント処理
    '------------------------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        '宣言
        Dim intIndex As Integer '配列Index

        'Nameから選択されたコントロールを判定
        Select Case CType(sender, Control).Name
            ' Only the exit button is bound to this handler through its Handles clause, so this is
            ' the only case acted on.
            Case "ctlToolBar_Exit"

                ' Closing the form is the whole response to the exit button.
                Close()
        End Select

    End Sub

    '------------------------------------------------------------------------------------
    '   ctlVScrollBarイベント処理
    '------------------------------------------------------------------------------------
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        '通常処理
        If c_STRSCROLLFLG = 0 Then

            ' Scroll bar value 0 maps to start row 1, and any other value is used directly. Values
            ' 0 and 1 therefore both show from row 1, which keeps intStartRow 1-based for
            ' LPintGetDataIndex.
            If ctlVScrollBar.Value = 0 Then
                intStartRow = 1
            Else
                ' The redisplay below runs only when c_STRSCROLLFLG is 0. LPsubDisplay(1) is
                ' placed between LPsubSetEvent(False) and LPsubSetEvent(True), and that order must
                ' be kept.
                intStartRow = ctlVScrollBar.Value
            End If

            'イベント停止
            LPsubSetEvent(False)

            '表示
            LPsubDisplay(1)

            'イベント再設定
            LPsubSetEvent(True)

        End If

    End Sub

#End Region

#Region "データ更新時処理"

    ''' <summary>
    ''' SQL編集(更新データ全ておくり用)
    ''' </summary>
    ''' <param name="objCol">処理対象列</param>
    ''' <param name="blnString">文字列判定フラグ</param>
    ''' <param name="blnReplace">Null変換処理判定フラグ　True＝NULL変換行う</param>
    ''' <param name="txtDefault">Null変換条件　blnReplaceがTrueの場合必須　Null変換キー文字列</param>
    ''' <returns>更新SQL</returns>
    ''' <remarks></remarks>
    Private Function LPstrEditSQL( _
                            ByRef objCol As Object, _
                            ByVal blnString As Boolean, _
                            Optional ByVal blnReplace As Boolean = False, _
                            Optional ByVal txtDefault As String = "") _
                            As String

        'NULL判定
        If IsDBNull(objCol) Then
            ' A null value is replaced only when blnReplace is True; otherwise the SQL keyword
            ' NULL is emitted.
            If blnReplace Then
                If blnString Then
                    ' A string column gets the default quoted, so an empty default yields ''.
                    Return "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        ' A numeric column with no default becomes 0.
                        Return "0"
                    Else
                        ' A numeric default is inserted as given, unquoted.
                        Return txtDefault
                    End If
                End If
            Else
                Return "NULL"
            End If
        Else
            '文字列判定
            Dim txtData As Object
            txtData = CType(objCol, String)
            If blnString Then
                ' Single quotes are doubled for the SQL literal, e.g. O'Neil becomes 'O''Neil'.
                Return "'" & Replace(txtData, "'", "''") & "'"
            Else
                ' Non-string values are inserted as their string form without quotes.
                Return txtData
            End If
        End If

    End Function
    ''' <summary>
    ''' SQL編集
    ''' </summary>
    ''' <param name="blnUpdated">データ更新判定フラグ</param>
    ''' <param name="strColName">カラム名</param>
    ''' <param name="drOrigin">更新前データ</param>
    ''' <param name="drUpdated">更新後データ</param>
    ''' <param name="blnString">文字列判定フラグ　True＝文字列</param>
    ''' <param name="blnReplace">Null変換処理判定フラグ　True＝NULL変換行う</param>
    ''' <param name="blnComma">カンマ出力フラグ　True＝カンマ有　省略可</param>
    ''' <returns>更新SQL文</returns>
    ''' <remarks></remarks>
    Private Function LPstrEditUpdSQL( _
                            ByRef blnUpdated As Boolean, _
                            ByVal strColName As String, _
                            ByRef drOrigin As DataRow, _
                            ByRef drUpdated As DataRow, _
                            ByVal blnString As Boolean, _
                            Optional ByVal blnReplace As Boolean = False, _
                            Optional ByVal blnComma As Boolean = True) _
                            As String

        '宣言
        Dim txtSQL As String

        '事前判定
        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
            ' Both values null counts as unchanged, so no fragment is produced.
            Return String.Empty
        ElseIf Not _
            IsDBNull(drOrigin(strColName)) And _
            Not IsDBNull(drUpdated(strColName)) Then
            ' Compared only when both values are non-null. When exactly one side is null, neither
            ' branch returns, and the column is always written.
            If drOrigin(strColName) = drUpdated(strColName) Then
                Return String.Empty
            End If
        End If

        'SQL文生成
        txtSQL = vbNewLine
        ' The fragment starts on a new line; the leading comma lets it follow an earlier column in
        ' the SET list. Pass False for the first column.
        If blnComma Then
            txtSQL = txtSQL & ","
        End If
        ' Example: NAME changed to A with blnString True gives a new line plus ",NAME = 'A'". No
        ' default is passed, so with blnReplace a null becomes '' or 0.
        txtSQL = txtSQL & strColName & " = " & _
                 LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)

        ' Set only to True here and never cleared, so a caller can reuse one flag across many
        ' columns to learn whether any column changed.
        blnUpdated = True
        Return txtSQL

    End Function

#End Region

#Region "delete"

    ''' <summary>
    ''' These handlers have empty bodies, so the events bound below on txtTokubai and the total
    ''' labels cause no action.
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

#End Region

End Class
