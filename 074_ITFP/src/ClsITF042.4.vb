' Edits and validates a list of record field definitions. The definitions live in the clcLine
' array, and a window of seven of them, starting at intTopRow, is shown through clcControl(1) to
' clcControl(7). The toolbar drives the flow. Reload redraws from the first row, and the run
' button calls LP_SaveToArray, then LP_DataCheckProc, and saves only when the check passes and the
' user confirms. LP_DataCheckProc sets per-field error flags on clcLine, scrolls intTopRow to the
' first bad row through LP_Page and LP_Row, and calls LP_DataSetProc to redraw with those flags
' marked. Combo boxes hold "code:label" items, and the two Cmb helpers convert between the stored
' code and the displayed item.
Imports ITBP.Com.Cls
Imports ITBP.Com.Con
Imports ITBP.Com.Frm

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '""ITZ09_----------------------------------------------------------------------
    '""ITZ09_----------------------------------------------------------------------


    'コントロール配列
#End Region


    ''' <summary>
    ''' Fills the seven detail rows from clcLine starting at intTopRow and marks each control whose
    ''' matching flag is set. With intFlg 0 it first clears the error mark on every non-label
    ''' control in grpMeisai. Any other value, such as the 99 that LP_DataCheckProc passes, keeps
    ''' existing marks, because that check has already cleared them itself.
    ''' </summary>
    Private Sub LP_DataSetProc(Optional ByVal intFlg As Integer = 0)
        '概要:コントロールに値セット

        Dim Index As Integer
        Dim Seq As Integer
        Dim wkctlName As System.Windows.Forms.Control

        If intFlg = 0 Then
            For Each wkctlName In Me.grpMeisai.Controls
                If Mid(wkctlName.Name, 1, 3) <> "lbl" Then
                    Call ITZ99Z.p_ITZ09C.ReleaseCtlError(wkctlName)
                End If
            Next
        End If

        'Dataセット
        Seq = 0
        For Index = intTopRow To intTopRow + 6
            Seq = Seq + 1
            If Index > intMAXRow Then
                Exit For
            End If
            With clcControl(Seq)
                .ctl_NameID.Text = clcLine(Index).wk_NAMEID
                If clcLine(Index).wk_NAMEIDFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_NameID)
                End If
                .ctl_Name.Text = clcLine(Index).wk_NAME
                If clcLine(Index).wk_NAMEFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_Name)
                End If
                .ctl_Pos.ValueText = CDec((clcLine(Index).wk_POS))
                If clcLine(Index).wk_POSFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_Pos)
                End If
                ' Length and decimal places are written only in FIXED format, so otherwise those
                ' controls keep their prior content. Their error marks are still applied from the
                ' flags.
                If strFormat = "FIXED" Then
                    .ctl_LEN.ValueText = CDec((clcLine(Index).wk_LEN))
                End If
                If clcLine(Index).wk_LENFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_LEN)
                End If
                ' The stored type code is turned back into its full "code:label" combo item, and a
                ' code with no matching item is shown as is.
                .ctl_TYPE.Text = LP_Clc_CmbGetProc(.ctl_TYPE, clcLine(Index).wk_TYPE)
                If clcLine(Index).wk_TYPEFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_TYPE)
                End If
                If strFormat = "FIXED" Then
                    .ctl_DECIMAL.ValueText = CDec((clcLine(Index).wk_DECIMAL.ToString))
                End If
                If clcLine(Index).wk_DECIMALFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_DECIMAL)
                End If
                .ctl_FORMAT.Text = LP_Clc_CmbGetProc(.ctl_FORMAT, clcLine(Index).wk_FORMAT)
                If clcLine(Index).wk_FORMATFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_FORMAT)
                End If
                .ctl_DEFAULT.Text = clcLine(Index).wk_DEFAULT
                If clcLine(Index).wk_DEFAULTFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_DEFAULT)
                End If
                ' An empty joined column is displayed as the literal 固定値 entry rather than being
                ' looked up in the combo.
                If clcLine(Index).wk_BINCOL = String.Empty Then
                    .ctl_BINCOL.Text = "固定値"
                Else
                    .ctl_BINCOL.Text = LP_Clc_CmbGetProc(.ctl_BINCOL, clcLine(Index).wk_BINCOL)
                End If
                If clcLine(Index).wk_BINCOLFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_BINCOL)
                End If
                .ctl_STATIC.Text = clcLine(Index).wk_STATIC
                If clcLine(Index).wk_STATICFLG = True Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(.ctl_STATIC)
                End If
            End With
        Next
    End Sub

#Region " FunctionKey(WindowsForm) "
    ''' <summary>
    ''' Both toolbars are handled here and told apart by the sender's control name.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                ' Button 0 reloads the data and redraws from the first row with error marks
                ' cleared. Button 1 copies the screen into clcLine and validates it. It saves and
                ' closes only when the check returns True and the user answers Yes; otherwise the
                ' form stays open with the errors marked.
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0
                        Call LP_InitForm()
                        Call LP_DataReadProc()
                        ' intTopRow must be reset before LP_DataSetProc, which reads it to choose
                        ' the first displayed line.
                        intTopRow = 1
                        Call LP_DataSetProc(0)
                    Case 1 '実行ボタン
                        Call LP_SaveToArray()
                        If LP_DataCheckProc() = True Then
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                                Call LP_DataSaveProc()
                                Me.Close()
                            End If
                        End If
                End Select
        End Select
    End Sub
#End Region

#Region " FunctionKey(Process) "

    ''' <summary>
    ''' Returns the code part of a "code:label" combo text, meaning everything before the first
    ''' colon after trimming. For example, " X:文字 " gives "X", and text with no colon gives an empty
    ''' string.
    ''' </summary>
    Private Function LP_Cmb_ClcGetProc(ByVal cboCmbBox As ComboBox) As String
        LP_Cmb_ClcGetProc = ""
        Dim Text As Integer
        Text = InStr(1, Trim(cboCmbBox.Text), ":")
        If Text > 0 Then
            LP_Cmb_ClcGetProc = Mid(Trim(cboCmbBox.Text), 1, Text - 1)
        End If
    End Function

    ''' <summary>
    ''' Does the reverse of LP_Cmb_ClcGetProc: it finds the item whose part before the first colon
    ''' equals strCntain and returns the whole item. If nothing matches, strCntain itself is
    ''' returned. The search starts at item 1, so item 0 is never matched.
    ''' </summary>
    Private Function LP_Clc_CmbGetProc(ByVal cboCmbBox As ComboBox, ByVal strCntain As String) As String
        Dim Text As Integer
        Dim Index As Integer
        LP_Clc_CmbGetProc = strCntain
        With cboCmbBox
            For Index = 1 To .Items.Count - 1
                Text = InStr(1, Trim(CType(.Items.Item(Index), String)), ":")
                If strCntain = Mid(CType(.Items.Item(Index), String), 1, Text - 1) Then
                    LP_Clc_CmbGetProc = CType(.Items.Item(Index), String)
                    Exit For
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Validates every clcLine entry, not just the visible ones. Each row's ten flags are reset and
    ''' set anew. Error text goes into each failing control's Tag, and the controls are collected in
    ''' FocusCol. Returns True only when no row is flagged and, in FIXED format, an identifier row
    ''' exists and the fields fit within the record length.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        '概要:チェック処理

        Dim Index As Integer
        ' IndexD is the visible control row, 1 to 7, of the row being flagged.
        Dim IndexD As Integer
        Dim IndexF As Integer
        ' IndexPos is the character position checked for a sign in S9 and 9S values.
        Dim IndexPos As Integer
        ' blnIdt becomes True once a FIXED row at the identifier position and length has a fixed
        ' value.
        Dim blnIdt As Boolean = False
        Dim wkEnd As Integer
        Dim wkctlName As System.Windows.Forms.Control
        ' wkRecLen holds the largest pos + len seen, which is compared with intRecLen after the
        ' loop.
        Dim wkRecLen As Integer = 0
        ' FocusCol collects the controls to mark; only controls on the page scrolled to the first
        ' error are added.
        Dim FocusCol As New Collection
        ' Page is 0 until the first error and then 1. It becomes 2 once an error lies beyond the
        ' displayed seven rows and never drops back.
        Dim Page As Integer = 0

        For Each wkctlName In Me.grpMeisai.Controls
            If Mid(wkctlName.Name, 1, 3) <> "lbl" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(wkctlName)
            End If
        Next


        'Dataチェック
        For Index = 1 To UBound(clcLine)
            ' Flags are cleared so that a row corrected since the last check is no longer shown as
            ' bad.
            With clcLine(Index)
                .wk_BINCOLFLG = False
                .wk_DECIMALFLG = False
                .wk_DEFAULTFLG = False
                .wk_FORMATFLG = False
                .wk_LENFLG = False
                .wk_NAMEFLG = False
                .wk_NAMEIDFLG = False
                .wk_POSFLG = False
                .wk_STATICFLG = False
                .wk_TYPEFLG = False
                '空白チェック
                If .wk_NAME = String.Empty And .wk_NAMEID = String.Empty And _
                    .wk_LEN = 0 And .wk_TYPE = String.Empty Then
                Else
                    ' Only the first missing required value is flagged, checked in the order name,
                    ' ID, length (FIXED only), type. For example, a row with neither name nor type
                    ' is flagged for the name alone.
                    If .wk_NAME = String.Empty Then
                        ' The LP_Page and LP_Row pair recurs for every error. The first error
                        ' scrolls intTopRow to its row, and later errors get a Tag and a FocusCol
                        ' entry only if they fall within those seven rows (Page <> 2). The clcLine
                        ' flag is set either way, and LP_DataSetProc marks controls from those
                        ' flags.
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_Name.Tag = "項目名が入力されていません"
                            FocusCol.Add(clcControl(IndexD).ctl_Name)
                        End If
                        .wk_NAMEFLG = True
                    ElseIf .wk_NAMEID = String.Empty Then
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_NameID.Tag = "項目IDが入力されていません"
                            FocusCol.Add(clcControl(IndexD).ctl_NameID)
                        End If
                        .wk_NAMEIDFLG = True
                    ElseIf .wk_LEN = 0 And strFormat = "FIXED" Then
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_LEN.Tag = "項目長が入力されていません"
                            FocusCol.Add(clcControl(IndexD).ctl_LEN)
                        End If
                        .wk_LENFLG = True
                    ElseIf .wk_TYPE = String.Empty Then
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_TYPE.Tag = "データ型が入力されていません"
                            FocusCol.Add(clcControl(IndexD).ctl_TYPE)
                        End If
                        .wk_TYPEFLG = True
                    End If
                    '開始識別項目の存在チェック
                    If strFormat = "FIXED" Then
                        ' The row whose position and length match the identifier must carry a
                        ' fixed value. One that has a value satisfies the blnIdt check made after
                        ' the loop.
                        If .wk_POS = intIdtPos And .wk_LEN = intIdtLen Then
                            If .wk_STATIC = String.Empty Then
                                Page = LP_Page(Index, Page)
                                IndexD = LP_Row(Index, Page)
                                If Page <> 2 Then
                                    clcControl(IndexD).ctl_STATIC.Tag = "開始識別項目は固定値が必須です"
                                    FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                                End If
                                .wk_STATICFLG = True
                            Else
                                blnIdt = True
                            End If
                        End If
                    End If
                    '規定値
                    If .wk_DEFAULT <> String.Empty And .wk_STATIC <> String.Empty Then
                        ' A default and a fixed value exclude each other. Both controls go into
                        ' FocusCol, but only the default flag is set.
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_DEFAULT.Tag = "規定値か固定値どちらか一方を入力して下さい"
                            FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                            FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                        End If
                        .wk_DEFAULTFLG = True
                    End If
                    '書式
                    If .wk_FORMAT <> String.Empty And .wk_DECIMAL > 0 Then
                        ' A format together with decimal places above zero is rejected. Both
                        ' controls are focused, but only the format flag is set.
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_FORMAT.Tag = "書式と小数点以下両方入力はエラーです"
                            FocusCol.Add(clcControl(IndexD).ctl_FORMAT)
                            FocusCol.Add(clcControl(IndexD).ctl_DECIMAL)
                        End If
                        .wk_FORMATFLG = True
                    End If
                    '結合列
                    If .wk_BINCOL <> String.Empty And .wk_STATIC <> String.Empty Then
                        ' A joined column and a fixed value exclude each other. Both are focused,
                        ' and the join column is flagged.
                        Page = LP_Page(Index, Page)
                        IndexD = LP_Row(Index, Page)
                        If Page <> 2 Then
                            clcControl(IndexD).ctl_BINCOL.Tag = "結合列か固定値どちらか一方を入力して下さい"
                            FocusCol.Add(clcControl(IndexD).ctl_BINCOL)
                            FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                        End If
                        .wk_BINCOLFLG = True
                    End If
                    '規定値の特殊文字以外に桁数に応じた文字数判断
                    If .wk_DEFAULT <> "SYSDATE" And .wk_DEFAULT <> "SYSYMD" And .wk_DEFAULT <> "SYSTIME" And _
                       .wk_DEFAULT <> String.Empty Then
                        ' In FIXED format the default, measured by LenB, must not exceed the field
                        ' length. The keywords SYSDATE, SYSYMD and SYSTIME skip this check.
                        If strFormat = "FIXED" Then
                            If ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT) > .wk_LEN Then
                                Page = LP_Page(Index, Page)
                                IndexD = LP_Row(Index, Page)
                                If Page <> 2 Then
                                    clcControl(IndexD).ctl_DEFAULT.Tag = "規定値は項目長以下の桁数で入力して下さい"
                                    FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                                End If
                                .wk_DEFAULTFLG = True
                            End If
                        End If
                    End If
                    '固定値の特殊文字以外に桁数に応じた文字数判断
                    If .wk_STATIC <> String.Empty And strFormat = "FIXED" Then
                        ' The same LenB length limit applies to a fixed value, with no keyword
                        ' exemption.
                        If ITZ99Z.p_ITZ09A.LenB(.wk_STATIC) > .wk_LEN Then
                            Page = LP_Page(Index, Page)
                            IndexD = LP_Row(Index, Page)
                            If Page <> 2 Then
                                clcControl(IndexD).ctl_STATIC.Tag = "固定値は項目長以下の桁数で入力して下さい"
                                FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                            End If
                            .wk_STATICFLG = True
                        End If
                    End If
                    '各型のチェック
                    Select Case .wk_TYPE
                        ' For type X, a default other than NULL and any fixed value must have LenB
                        ' equal to Len; the message calls a mismatch a half-width/full-width
                        ' error. Both X and N forbid decimal places.
                        Case "X", "N"
                            '規定値
                            If .wk_DEFAULT <> String.Empty And .wk_TYPE = "X" Then
                                If .wk_DEFAULT <> "NULL" Then
                                    If ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT) <> Len(.wk_DEFAULT) Then
                                        Page = LP_Page(Index, Page)
                                        IndexD = LP_Row(Index, Page)
                                        If Page <> 2 Then
                                            clcControl(IndexD).ctl_DEFAULT.Tag = "規定値の半角・全角エラーです。"
                                            FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                                        End If
                                        .wk_DEFAULTFLG = True
                                    End If
                                End If
                            End If
                            '固定値
                            If .wk_STATIC <> String.Empty And .wk_TYPE = "X" Then
                                If ITZ99Z.p_ITZ09A.LenB(.wk_STATIC) <> Len(.wk_STATIC) Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_STATIC.Tag = "固定値の半角・全角エラーです。"
                                        FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                                    End If
                                    .wk_STATICFLG = True
                                End If
                            End If
                            If .wk_DECIMAL <> 0 Then
                                Page = LP_Page(Index, Page)
                                IndexD = LP_Row(Index, Page)
                                If Page <> 2 Then
                                    clcControl(IndexD).ctl_DECIMAL.Tag = "小数点以下は指定できません"
                                    FocusCol.Add(clcControl(IndexD).ctl_DECIMAL)
                                End If
                                .wk_DECIMALFLG = True
                            End If
                        ' For 9 and S9E in FIXED format, the length must exceed the decimal
                        ' places, so length 5 with 5 decimals fails. The default must be numeric
                        ' unless it is one of the SYS keywords, and a fixed value must be numeric.
                        Case "9", "S9E"
                            '項目長 <= 小数点以下桁数はエラーであることのチェック処理
                            If .wk_LEN <= .wk_DECIMAL And Me.strFormat = "FIXED" Then
                                Page = LP_Page(Index, Page)
                                IndexD = LP_Row(Index, Page)
                                If Page <> 2 Then
                                    clcControl(IndexD).ctl_LEN.Tag = "項目長≦小数点以下桁数はエラーです"
                                    FocusCol.Add(clcControl(IndexD).ctl_LEN)
                                    FocusCol.Add(clcControl(IndexD).ctl_DECIMAL)
                                End If
                                .wk_LENFLG = True
                            End If
                            If .wk_DEFAULT <> "SYSDATE" And .wk_DEFAULT <> "SYSYMD" And .wk_DEFAULT <> "SYSTIME" And _
                               .wk_DEFAULT <> String.Empty Then
                                If IsNumeric(.wk_DEFAULT) = False Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_DEFAULT.Tag = "規定値に数値以外は指定できません"
                                        FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                                    End If
                                    .wk_DEFAULTFLG = True
                                End If
                            End If
                            '固定値
                            If .wk_STATIC <> String.Empty Then
                                If (IsNumeric(.wk_STATIC) = False) Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_STATIC.Tag = "固定値に数値以外は指定できません"
                                        FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                                    End If
                                    .wk_STATICFLG = True
                                End If
                            End If
                        ' For S9 and 9S, only the length control is focused on a length error,
                        ' unlike the 9/S9E branch, which also focuses the decimal control.
                        Case "S9", "9S"
                            If .wk_LEN <= .wk_DECIMAL And Me.strFormat = "FIXED" Then
                                Page = LP_Page(Index, Page)
                                IndexD = LP_Row(Index, Page)
                                If Page <> 2 Then
                                    clcControl(IndexD).ctl_LEN.Tag = "項目長≦小数点以下桁数はエラーです"
                                    FocusCol.Add(clcControl(IndexD).ctl_LEN)
                                End If
                                .wk_LENFLG = True
                            End If
                            '規定値
                            If .wk_DEFAULT <> String.Empty Then
                                ' S9 tests the character at position LenB of the value and 9S
                                ' tests the first character; a + or - there is flagged. For
                                ' example, 9S with "-12" is flagged. These defaults have no SYS
                                ' keyword exemption, so SYSDATE fails IsNumeric here.
                                If .wk_TYPE = "S9" Then
                                    IndexPos = ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT)
                                End If
                                If .wk_TYPE = "9S" Then
                                    IndexPos = 1
                                End If
                                If Mid(.wk_DEFAULT, IndexPos, 1) = "-" Or Mid(.wk_DEFAULT, IndexPos, 1) = "+" Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_DEFAULT.Tag = "規定値の符号位置が書式と異なります"
                                        FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                                    End If
                                    .wk_DEFAULTFLG = True
                                End If
                                If Not (IsNumeric(.wk_DEFAULT)) Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_DEFAULT.Tag = "規定値に数値以外は指定できません"
                                        FocusCol.Add(clcControl(IndexD).ctl_DEFAULT)
                                    End If
                                    .wk_DEFAULTFLG = True
                                End If
                            End If
                            '固定値
                            If .wk_STATIC <> String.Empty Then
                                If .wk_TYPE = "S9" Then
                                    IndexPos = ITZ99Z.p_ITZ09A.LenB(.wk_STATIC)
                                End If
                                If .wk_TYPE = "9S" Then
                                    IndexPos = 1
                                End If
                                If Mid(.wk_STATIC, IndexPos, 1) = "-" Or Mid(.wk_STATIC, IndexPos, 1) = "+" Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_STATIC.Tag = "固定値の符号位置が書式と異なります"
                                        FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                                    End If
                                    .wk_STATICFLG = True
                                End If
                                If Not (IsNumeric(.wk_STATIC)) Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_STATIC.Tag = "固定値に数値以外は指定できません"
                                        FocusCol.Add(clcControl(IndexD).ctl_STATIC)
                                    End If
                                    .wk_STATICFLG = True
                                End If
                            End If
                    End Select
                    ' A length of 1 is rejected for 9S and S9 whatever the format.
                    If .wk_TYPE = "9S" Or .wk_TYPE = "S9" Then
                        If .wk_LEN = 1 Then
                            Page = LP_Page(Index, Page)
                            IndexD = LP_Row(Index, Page)
                            If Page <> 2 Then
                                clcControl(IndexD).ctl_LEN.Tag = "データ型が9S・S9の場合、項目長1は指定できません"
                                FocusCol.Add(clcControl(IndexD).ctl_LEN)
                            End If
                            .wk_LENFLG = True
                        End If
                    End If
                    '項目の重複チェック
                    wkEnd = .wk_POS + .wk_LEN
                    For IndexF = 1 To UBound(clcLine)
                        If clcLine(IndexF).wk_NAMEID <> String.Empty Then
                            If Index <> IndexF Then
                                If .wk_POS = clcLine(IndexF).wk_POS Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_Pos.Tag = "開始位置が重複しています"
                                        FocusCol.Add(clcControl(IndexD).ctl_Pos)
                                    End If
                                    .wk_POSFLG = True
                                End If
                                If clcLine(IndexF).wk_POS > .wk_POS And clcLine(IndexF).wk_POS < wkEnd Then
                                    Page = LP_Page(Index, Page)
                                    IndexD = LP_Row(Index, Page)
                                    If Page <> 2 Then
                                        clcControl(IndexD).ctl_Pos.Tag = "開始位置が重複しています"
                                        FocusCol.Add(clcControl(IndexD).ctl_Pos)
                                    End If
                                    .wk_POSFLG = True
                                End If
                            End If
                        End If
                    Next

                    '項目長の算出
                    If wkRecLen < .wk_POS + .wk_LEN Then
                        wkRecLen = .wk_POS + .wk_LEN
                    End If
                End If
            End With
        Next

        'エラー項目にフォーカスするため再表示
        Call LP_DataSetProc(99)

        ' The redisplay with 99 keeps the marks and shows rows from the intTopRow that the first
        ' error scrolled to. The collected controls are then passed to SetCtlError.
        Call ITZ99Z.p_ITZ09C.SetCtlError(FocusCol)

        'エラーが無い場合
        If FocusCol.Count = 0 Then
            ' FocusCol is non-empty whenever any row failed, because the first error always gets
            ' Page 1 and adds its control. A count of 0 therefore means no flags were set.
            If strFormat = "FIXED" Then
                '固定長形式の場合のデータチェック
                If blnIdt = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "レコード識別項目が見つかりません", Me.Text)
                    Return False
                End If
                ' The limit allows wkRecLen up to intRecLen + 1. With intRecLen 20, pos 11 with
                ' len 10 gives 21 and passes, while pos 12 with len 10 gives 22 and fails.
                If wkRecLen > intRecLen + 1 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "項目長の合計がレコード長を超えました", Me.Text)
                    Return False
                End If

            End If
            Return True
            'エラーがあれば終了
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' intFlg is the caller's current Page. With 0, meaning the first error, it makes row intCnt
    ''' the top, or shows the last seven rows when intCnt is within six of intMAXRow, and returns 1.
    ''' For example, intMAXRow 30 and intCnt 27 give intTopRow 24. With 1 it returns 2 once intCnt
    ''' &gt; intTopRow + 6, else 1. An input of 2 stays 2.
    ''' </summary>
    Private Function LP_Page(ByVal intCnt As Integer, ByVal intFlg As Integer) As Integer
        LP_Page = Nothing
        Dim Page As Integer = 0
        Select Case intFlg
            Case 0
                If intCnt + 6 > intMAXRow Then
                    intTopRow = intMAXRow - 6
                    Page = 1
                Else
                    intTopRow = intCnt
                    Page = 1
                End If
            Case 1
                If intTopRow + 6 < intCnt Then
                    Page = 2
                Else
                    Page = 1
                End If
            Case 2
                Page = 2
        End Select
        LP_Page = Page

    End Function

    ''' <summary>
    ''' Converts a clcLine index to its visible control row as intCnt - intTopRow + 1; for example,
    ''' intTopRow 24 and intCnt 27 give 4. Callers pass LP_Page's result of 1 or 2. For 2 no case
    ''' matches and 0 is returned, which callers ignore because they skip Page 2.
    ''' </summary>
    Private Function LP_Row(ByVal intCnt As Integer, ByVal intFlg As Integer) As Integer
        LP_Row = Nothing
        Dim Row As Integer
        Select Case intFlg
            Case 0
                If intCnt + 6 > intMAXRow Then
                    Row = intCnt - intTopRow + 1
                Else
                    Row = 1
                End If
            Case 1
                Row = intCnt - intTopRow + 1
        End Select
        LP_Row = Row
    End Function

#End Region

End Class
