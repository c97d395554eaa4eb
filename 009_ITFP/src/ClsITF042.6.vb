Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form
    '-------IT-Navigatorで提供するクラスの宣言------------

    '---------------------------------------------------

    '-------変数定義----------------------------------------
    ' レイアウト形式
    ' 開始位置指定
    ' 項目長指定
    ' レコード長指定
    ' トップ行

    '------------------------------------------------------


    '**************************
    '*　画面制御部             *
    '**************************
    Private Sub LP_DataSetProc(Optional ByVal intFlg As Integer = 0)

        ' Paints up to seven lines of clcLine, starting at intTopRow, into the display slots
        ' clcControl(1) to clcControl(7), and marks each field whose error flag is set.
        Dim intLP As Integer
        Dim intKeepCnt As Integer
        Dim ctlControl As System.Windows.Forms.Control

        ' With intFlg 0 every non-label control in grpMeisai first loses its highlight;
        ' LP_DataCheckProc passes 99 because it has already cleared the highlights itself and
        ' wants the flagged fields marked.
        If intFlg = 0 Then
            For Each ctlControl In grpMeisai.Controls
                If Mid(ctlControl.Name, 1, 3) <> "lbl" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)
                End If
            Next
        End If

        intKeepCnt = 0

        For intLP = intTopRow To intTopRow + 6
            intKeepCnt = intKeepCnt + 1

            ' Past the last data line the sub returns, so slots beyond the end keep what they
            ' showed before; for example intMAXRow 9 with intTopRow 5 fills only slots 1 to 5.
            If intLP > intMAXRow Then
                Exit Sub
            End If

            With clcControl(intKeepCnt)
                .ctl_NameID.Text = clcLine(intLP).wk_NAMEID
                If clcLine(intLP).wk_NAMEIDFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_NameID)
                End If

                .ctl_Name.Text = clcLine(intLP).wk_NAME
                If clcLine(intLP).wk_NAMEFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_Name)
                End If

                .ctl_Pos.ValueText = clcLine(intLP).wk_POS
                If clcLine(intLP).wk_POSFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_Pos)
                End If

                ' Length and decimals are written only in FIXED layout; in other layouts these
                ' controls keep their content, but their error flags are still applied below.
                If strFormat = "FIXED" Then
                    .ctl_LEN.ValueText = clcLine(intLP).wk_LEN
                End If
                If clcLine(intLP).wk_LENFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_LEN)
                End If

                ' The stored type code is turned back into the full combo entry, or left as the
                ' raw code when no entry matches.
                .ctl_TYPE.Text = LP_Clc_CmbGetProc(.ctl_TYPE, clcLine(intLP).wk_TYPE)
                If clcLine(intLP).wk_TYPEFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_TYPE)
                End If

                If strFormat = "FIXED" Then
                    .ctl_DECIMAL.ValueText = clcLine(intLP).wk_DECIMAL.ToString
                End If
                If clcLine(intLP).wk_DECIMALFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_DECIMAL)
                End If

                .ctl_FORMAT.Text = LP_Clc_CmbGetProc(.ctl_FORMAT, clcLine(intLP).wk_FORMAT)
                If clcLine(intLP).wk_FORMATFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_FORMAT)
                End If

                .ctl_DEFAULT.Text = clcLine(intLP).wk_DEFAULT
                If clcLine(intLP).wk_DEFAULTFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_DEFAULT)
                End If

                ' An empty join column is shown as the 固定値 entry instead of being looked up in the
                ' combo.
                If clcLine(intLP).wk_BINCOL = String.Empty Then
                    .ctl_BINCOL.Text = "固定値"
                Else
                    .ctl_BINCOL.Text = LP_Clc_CmbGetProc(.ctl_BINCOL, clcLine(intLP).wk_BINCOL)
                End If
                If clcLine(intLP).wk_BINCOLFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_BINCOL)
                End If

                .ctl_STATIC.Text = clcLine(intLP).wk_STATIC
                If clcLine(intLP).wk_STATICFLG = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(.ctl_STATIC)
                End If

            End With
        Next intLP
    End Sub
    '**************************
    '*　コントロール制御部     *
    '**************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars share this handler, so the sender's control name decides which toolbar was
        ' clicked.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"                   'アイコン：終了
                Call Me.Close()
            Case "ctlToolBar"
                ' Within the main toolbar the button's index selects the action, so changing the
                ' button order changes the behaviour.
                Select Case (ctlToolBar.Buttons.IndexOf(e.Button))
                    Case 0                          'アイコン：初期化
                        ' Reinitialise: reset the form, reload the data, then show from the first
                        ' line; intTopRow must be set before LP_DataSetProc because that sub
                        ' paints from it.
                        Call LP_InitForm()
                        Call LP_DataReadProc()
                        intTopRow = 1
                        Call LP_DataSetProc()

                    Case 1                          'アイコン：登録
                        ' LP_SaveToArray runs before the check because LP_DataCheckProc reads only
                        ' clcLine and never the controls.
                        Call LP_SaveToArray()
                        ' データチェック処理
                        If LP_DataCheckProc() = False Then
                            ' On a failed check nothing is saved and the form stays open with the
                            ' faulty fields highlighted.
                            GoTo ExitSub
                        End If

                        ' Saving and closing happen only on a Yes answer; any other answer leaves
                        ' the form open.
                        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Text) = MsgBoxResult.Yes Then
                            ' データ保存処理
                            Call LP_DataSaveProc()
                            Me.Close()
                        End If
                    Case Else
                        '処理なし
                End Select
        End Select

ExitSub:

    End Sub
    '***********************************
    '*　コンボボックス制御部     
    '*　コンボボックス文字列先頭出力     
    '***********************************
    Private Function LP_Cmb_ClcGetProc(ByVal cboCmbBox As System.Windows.Forms.ComboBox) As String

        ' Returns the code part of the combo's trimmed text, the characters before the first
        ' colon; "X:abc" gives "X", and text without a colon gives an empty string.
        Dim intKEY As Integer

        LP_Cmb_ClcGetProc = ""
        intKEY = InStr(1, Trim(cboCmbBox.Text), ":")

        If intKEY > 0 Then
            LP_Cmb_ClcGetProc = Mid(Trim(cboCmbBox.Text), 1, intKEY - 1)
        End If

    End Function

    '***********************************
    '*　コンボボックス制御部     
    '*　コンボボックス文字列選択処理     
    '***********************************
    Private Function LP_Clc_CmbGetProc(ByVal cboCmbBox As System.Windows.Forms.ComboBox, ByVal strCntain As String) As String

        ' Reverse of LP_Cmb_ClcGetProc: looks for a combo item whose text before the colon equals
        ' strCntain and returns that whole item; if none matches, strCntain itself is returned.
        Dim intKEY As Integer
        Dim intCntCombo As Integer

        LP_Clc_CmbGetProc = strCntain
        ' The loop starts at index 1, so item 0 is never matched, and it stops at the first
        ' matching item.
        For intCntCombo = 1 To cboCmbBox.Items.Count - 1
            intKEY = InStr(1, Trim(cboCmbBox.Items(intCntCombo)), ":")
            If strCntain = Mid(cboCmbBox.Items(intCntCombo), 1, intKEY - 1) Then
                LP_Clc_CmbGetProc = cboCmbBox.Items(intCntCombo)
                Exit For
            End If
        Next

    End Function

    '**************************
    '*　データチェック処理     *
    '**************************
    Private Function LP_DataCheckProc() As Boolean
        ' Validates every line of clcLine and returns True only when no field is flagged and, in
        ' FIXED layout, a record identifier exists and the fields fit the record length. Each
        ' broken rule sets that line's flag; if the line lies on the page chosen for display, the
        ' rule also tags the control with its message and adds it to CollectionC for highlighting.
        Dim wkPos As Integer     ' 項目長の演算用
        Dim blnREC As Boolean   ' レコード識別項目チェック
        Dim intLP As Integer
        Dim intLP2 As Integer
        Dim intLen As Integer
        Dim ctlControl As System.Windows.Forms.Control

        Dim intSignPos As Integer       ' 符号位置
        Dim CollectionC As Collection

        Dim intRow As Integer
        Dim intPgChk As Integer

        LP_DataCheckProc = False
        blnREC = False

        intLen = 0
        CollectionC = New Collection
        ' intPgChk carries the paging state through the loop: 0 before the first error, 1 once the
        ' page around the first faulty line is chosen, and 2 once a faulty line falls below that
        ' page, after which only flags are set.
        intPgChk = 0

        For Each ctlControl In grpMeisai.Controls
            If Mid(ctlControl.Name, 1, 3) <> "lbl" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)
            End If
        Next

        For intLP = 1 To UBound(clcLine)
            With clcLine(intLP)
                ' All ten flags are cleared on every check so that errors fixed since the last
                ' check no longer show.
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

                ' A line with no name, ID, length or type counts as unused and skips every later
                ' rule, including the overlap test and the total-length count.
                If .wk_NAME = String.Empty And _
                    .wk_NAMEID = String.Empty And _
                    .wk_LEN = 0 And _
                    .wk_TYPE = String.Empty Then

                    GoTo Continue_Renamed

                ' Only the first missing required item among name, ID, length (FIXED only) and
                ' type is reported for a line, because these tests form one ElseIf chain.
                ElseIf .wk_NAME = String.Empty Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_Name.Tag = "項目名が入力されていません"
                        CollectionC.Add(clcControl(intRow).ctl_Name)
                    End If

                    .wk_NAMEFLG = True

                ElseIf .wk_NAMEID = String.Empty Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_NameID.Tag = "項目IDが入力されていません"
                        CollectionC.Add(clcControl(intRow).ctl_NameID)
                    End If

                    .wk_NAMEIDFLG = True

                ElseIf .wk_LEN = 0 And strFormat = "FIXED" Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_LEN.Tag = "項目長が入力されていません"
                        CollectionC.Add(clcControl(intRow).ctl_LEN)
                    End If

                    .wk_LENFLG = True

                ElseIf .wk_TYPE = String.Empty Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_TYPE.Tag = "データ型が入力されていません"
                        CollectionC.Add(clcControl(intRow).ctl_TYPE)
                    End If

                    .wk_TYPEFLG = True

                End If


                If strFormat = "FIXED" Then
                    ' A line whose position and length equal intIdtPos and intIdtLen is the record
                    ' identifier; it must carry a fixed value, and any such line that has one sets
                    ' blnREC.
                    If .wk_POS = intIdtPos And .wk_LEN = intIdtLen Then
                        ' 静的項目
                        If .wk_STATIC = String.Empty Then
                            intPgChk = LP_Page(intLP, intPgChk)
                            intRow = LP_Row(intLP, intPgChk)

                            If intPgChk <> 2 Then
                                clcControl(intRow).ctl_STATIC.Tag = "開始識別項目は固定値が必須です"
                                CollectionC.Add(clcControl(intRow).ctl_STATIC)
                            End If

                            .wk_STATICFLG = True
                        Else
                            blnREC = True
                        End If
                    End If
                End If

                ' Default value and fixed value exclude each other; both controls are highlighted,
                ' but only the default control gets the message tag.
                If .wk_DEFAULT <> String.Empty And .wk_STATIC <> String.Empty Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_DEFAULT.Tag = "規定値か固定値どちらか一方を入力して下さい"
                        CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                        CollectionC.Add(clcControl(intRow).ctl_STATIC)
                    End If

                    .wk_DEFAULTFLG = True
                End If

                ' A display format and a positive decimal count cannot be combined on one line.
                If .wk_FORMAT <> String.Empty And .wk_DECIMAL > 0 Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_FORMAT.Tag = "書式と小数点以下両方入力はエラーです"
                        CollectionC.Add(clcControl(intRow).ctl_FORMAT)
                        CollectionC.Add(clcControl(intRow).ctl_DECIMAL)
                    End If

                    .wk_FORMATFLG = True
                End If

                ' Join column and fixed value exclude each other, in the same way as default and
                ' fixed value.
                If .wk_BINCOL <> String.Empty And .wk_STATIC <> String.Empty Then
                    intPgChk = LP_Page(intLP, intPgChk)
                    intRow = LP_Row(intLP, intPgChk)

                    If intPgChk <> 2 Then
                        clcControl(intRow).ctl_BINCOL.Tag = "結合列か固定値どちらか一方を入力して下さい"
                        CollectionC.Add(clcControl(intRow).ctl_BINCOL)
                        CollectionC.Add(clcControl(intRow).ctl_STATIC)
                    End If

                    .wk_BINCOLFLG = True
                End If


                ' The keywords SYSDATE, SYSYMD and SYSTIME are exempt; any other default must fit
                ' the field length as measured by LenB, so a 5-byte default in a 4-byte field is
                ' rejected.
                If .wk_DEFAULT <> "SYSDATE" And _
                   .wk_DEFAULT <> "SYSYMD" And _
                   .wk_DEFAULT <> "SYSTIME" And _
                   .wk_DEFAULT <> String.Empty And _
                   strFormat = "FIXED" Then

                    If ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT) > .wk_LEN Then
                        intPgChk = LP_Page(intLP, intPgChk)
                        intRow = LP_Row(intLP, intPgChk)

                        If intPgChk <> 2 Then
                            clcControl(intRow).ctl_DEFAULT.Tag = "規定値は項目長以下の桁数で入力して下さい"
                            CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                        End If

                        .wk_DEFAULTFLG = True
                    End If
                End If

                If .wk_STATIC <> String.Empty And strFormat = "FIXED" Then
                    ' The same byte-length limit applies to the fixed value, with no keyword
                    ' exemption.
                    If ITZ99Z.p_ITZ09A.LenB(.wk_STATIC) > .wk_LEN Then
                        intPgChk = LP_Page(intLP, intPgChk)
                        intRow = LP_Row(intLP, intPgChk)

                        If intPgChk <> 2 Then
                            clcControl(intRow).ctl_STATIC.Tag = "固定値は項目長以下の桁数で入力して下さい"
                            CollectionC.Add(clcControl(intRow).ctl_STATIC)
                        End If
                        .wk_STATICFLG = True
                    End If
                End If


                Select Case .wk_TYPE
                    Case "X", "N"
                        If .wk_DEFAULT <> String.Empty And _
                           .wk_TYPE = "X" Then
                            If .wk_DEFAULT <> "NULL" Then
                                ' For type X the default must be single-byte only, because LenB
                                ' differs from Len as soon as a double-byte character is present;
                                ' the literal NULL is exempt.
                                If ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT) <> Len(.wk_DEFAULT) Then
                                    intPgChk = LP_Page(intLP, intPgChk)
                                    intRow = LP_Row(intLP, intPgChk)

                                    If intPgChk <> 2 Then
                                        clcControl(intRow).ctl_DEFAULT.Tag = "規定値の半角・全角エラーです。"
                                        CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                                    End If

                                    .wk_DEFAULTFLG = True
                                End If
                            End If
                        End If

                        If .wk_STATIC <> String.Empty And _
                            .wk_TYPE = "X" Then
                            ' The same single-byte rule applies to an X fixed value, with no NULL
                            ' exemption.
                            If ITZ99Z.p_ITZ09A.LenB(.wk_STATIC) <> Len(.wk_STATIC) Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_STATIC.Tag = "固定値の半角・全角エラーです。"
                                    CollectionC.Add(clcControl(intRow).ctl_STATIC)
                                End If

                                .wk_STATICFLG = True
                            End If
                        End If

                        ' Neither X nor N may have decimal places.
                        If .wk_DECIMAL <> 0 Then
                            intPgChk = LP_Page(intLP, intPgChk)
                            intRow = LP_Row(intLP, intPgChk)

                            If intPgChk <> 2 Then
                                clcControl(intRow).ctl_DECIMAL.Tag = "小数点以下は指定できません"
                                CollectionC.Add(clcControl(intRow).ctl_DECIMAL)
                            End If

                            .wk_DECIMALFLG = True
                        End If

                    Case "9", "S9E"
                        ' The field length must exceed the decimal count: length 5 with 2 decimals
                        ' passes, while length 2 with 2 decimals fails and highlights both
                        ' controls.
                        If .wk_LEN <= .wk_DECIMAL And strFormat = "FIXED" Then
                            intPgChk = LP_Page(intLP, intPgChk)
                            intRow = LP_Row(intLP, intPgChk)

                            If intPgChk <> 2 Then
                                clcControl(intRow).ctl_LEN.Tag = "項目長≦小数点以下桁数はエラーです"
                                CollectionC.Add(clcControl(intRow).ctl_LEN)
                                CollectionC.Add(clcControl(intRow).ctl_DECIMAL)
                            End If

                            .wk_LENFLG = True
                        End If

                        If .wk_DEFAULT <> "SYSDATE" And _
                           .wk_DEFAULT <> "SYSYMD" And _
                           .wk_DEFAULT <> "SYSTIME" And _
                           .wk_DEFAULT <> String.Empty Then
                            ' Apart from the date keywords, a default for these numeric types must
                            ' pass IsNumeric.
                            If Not IsNumeric(.wk_DEFAULT) Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_DEFAULT.Tag = "規定値に数値以外は指定できません"
                                    CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                                End If

                                .wk_DEFAULTFLG = True
                            End If
                        End If

                        If .wk_STATIC <> String.Empty Then
                            If Not IsNumeric(.wk_STATIC) Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_STATIC.Tag = "固定値に数値以外は指定できません"
                                    CollectionC.Add(clcControl(intRow).ctl_STATIC)
                                End If

                                .wk_STATICFLG = True
                            End If
                        End If

                    Case "S9", "9S"
                        ' Same length-versus-decimals rule as for 9 and S9E, but only the length
                        ' control is highlighted.
                        If .wk_LEN <= .wk_DECIMAL And strFormat = "FIXED" Then
                            intPgChk = LP_Page(intLP, intPgChk)
                            intRow = LP_Row(intLP, intPgChk)

                            If intPgChk <> 2 Then
                                clcControl(intRow).ctl_LEN.Tag = "項目長≦小数点以下桁数はエラーです"
                                CollectionC.Add(clcControl(intRow).ctl_LEN)
                            End If

                            .wk_LENFLG = True
                        End If

                        If .wk_DEFAULT <> String.Empty Then
                            ' S9 tests the character at position LenB of the value, which is the
                            ' last character of a single-byte value, and 9S tests the first
                            ' character; a + or - found there is reported as a misplaced sign. For
                            ' S9, 12- is rejected while -12 passes.
                            If .wk_TYPE = "S9" Then intSignPos = ITZ99Z.p_ITZ09A.LenB(.wk_DEFAULT)
                            If .wk_TYPE = "9S" Then intSignPos = 1

                            If Mid(.wk_DEFAULT, intSignPos, 1) = "-" Or _
                                Mid(.wk_DEFAULT, intSignPos, 1) = "+" Then

                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_DEFAULT.Tag = "規定値の符号位置が書式と異なります"
                                    CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                                End If

                                .wk_DEFAULTFLG = True
                            End If

                            ' The sign test does not replace the numeric test, so one default can
                            ' trip both messages.
                            If Not IsNumeric(.wk_DEFAULT) Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_DEFAULT.Tag = "規定値に数値以外は指定できません"
                                    CollectionC.Add(clcControl(intRow).ctl_DEFAULT)
                                End If

                                .wk_DEFAULTFLG = True
                            End If
                        End If

                        ' The fixed value gets the same sign-position and numeric rules as the
                        ' default.
                        If .wk_STATIC <> String.Empty Then
                            If .wk_TYPE = "S9" Then intSignPos = ITZ99Z.p_ITZ09A.LenB(.wk_STATIC)
                            If .wk_TYPE = "9S" Then intSignPos = 1

                            If Mid(.wk_STATIC, intSignPos, 1) = "-" Or _
                                Mid(.wk_STATIC, intSignPos, 1) = "+" Then

                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_STATIC.Tag = "固定値の符号位置が書式と異なります"
                                    CollectionC.Add(clcControl(intRow).ctl_STATIC)
                                End If

                                .wk_STATICFLG = True

                            End If

                            If Not IsNumeric(.wk_STATIC) Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_STATIC.Tag = "固定値に数値以外は指定できません"
                                    CollectionC.Add(clcControl(intRow).ctl_STATIC)
                                End If

                                .wk_STATICFLG = True
                            End If
                        End If

                End Select

                ' A signed type needs at least two positions, so a length of 1 is refused.
                If .wk_TYPE = "9S" Or .wk_TYPE = "S9" Then
                    If .wk_LEN = 1 Then
                        intPgChk = LP_Page(intLP, intPgChk)
                        intRow = LP_Row(intLP, intPgChk)

                        If intPgChk <> 2 Then
                            clcControl(intRow).ctl_LEN.Tag = "データ型が9S・S9の場合、項目長1は指定できません"
                            CollectionC.Add(clcControl(intRow).ctl_LEN)
                        End If

                        .wk_LENFLG = True
                    End If
                End If

                ' wkPos is the first position after this field; with position 5 and length 3 it is
                ' 8.
                wkPos = .wk_POS + .wk_LEN

                For intLP2 = 1 To UBound(clcLine)
                    ' Only other lines that have an ID are compared. With the example above,
                    ' another line starting at 5, 6 or 7 flags this line, while one starting at 8
                    ' does not; a line that starts earlier and reaches into this one is flagged
                    ' when the loop checks that line.
                    If clcLine(intLP2).wk_NAMEID <> String.Empty Then
                        If Not intLP = intLP2 Then
                            If .wk_POS = clcLine(intLP2).wk_POS Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_Pos.Tag = "開始位置が重複しています"
                                    CollectionC.Add(clcControl(intRow).ctl_Pos)
                                End If

                                .wk_POSFLG = True
                            End If
                            If clcLine(intLP2).wk_POS > .wk_POS And clcLine(intLP2).wk_POS < wkPos Then
                                intPgChk = LP_Page(intLP, intPgChk)
                                intRow = LP_Row(intLP, intPgChk)

                                If intPgChk <> 2 Then
                                    clcControl(intRow).ctl_Pos.Tag = "開始位置が重複しています"
                                    CollectionC.Add(clcControl(intRow).ctl_Pos)
                                End If
                                .wk_POSFLG = True
                            End If
                        End If
                    End If
                Next intLP2

                ' intLen keeps the largest position plus length over all checked lines, one past
                ' the last used position.
                If intLen < .wk_POS + .wk_LEN Then
                    intLen = .wk_POS + .wk_LEN
                End If
Continue_Renamed:
            End With
        Next intLP

        ' Repaint the current page without clearing highlights so every flagged field on it is
        ' marked, then highlight the collected controls.
        Call LP_DataSetProc(99)

        Call ITZ99Z.p_ITZ09C.SetCtlError(CollectionC)

        ' The first error always lands on the displayed page and is collected, so an empty
        ' collection means no line was flagged.
        If CollectionC.Count = 0 Then
            If strFormat = "FIXED" Then
                If blnREC = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "レコード識別項目が見つかりません", Me.Text)
                    Exit Function
                End If

                ' Because intLen is one past the last position and positions start at 1, a record
                ' length of 100 allows intLen up to 101 and rejects 102.
                If intLen > intRecLen + 1 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "項目長の合計がレコード長を超えました", Me.Text)
                    Exit Function
                End If
            End If
            LP_DataCheckProc = True
        End If

    End Function

    ''' <summary>
    ''' Chooses the page that shows the errors and reports whether a faulty line is on it (1) or
    ''' below it (2). With intFlg 0 (first error) it scrolls so line intCnt is the top row, or shows
    ''' the last seven lines when fewer than seven would remain. For example, intMAXRow 20 and
    ''' intCnt 17 give intTopRow 14.
    ''' </summary>
    Private Function LP_Page(ByVal intCnt As Integer, ByVal intFlg As Integer) As Integer

        Select Case intFlg
            Case 0
                ' 初期表示
                If intCnt + 6 > intMAXRow Then
                    intTopRow = intMAXRow - 6
                    LP_Page = 1
                Else
                    intTopRow = intCnt
                    LP_Page = 1
                End If
            Case 1
                ' 表示済みデータ内のチェック
                If intTopRow + 6 < intCnt Then
                    LP_Page = 2
                Else
                    LP_Page = 1
                End If
            Case 2
                ' それ以外はデータチェックのみ
                LP_Page = 2
        End Select

    End Function

    Private Function LP_Row(ByVal intCnt As Integer, ByVal intFlg As Integer) As Integer

        Select Case intFlg
            Case 0
                ' 初期表示
                If intCnt + 6 > intMAXRow Then
                    LP_Row = intCnt - intTopRow + 1
                Else
                    LP_Row = 1
                End If
            ' Callers pass the state returned by LP_Page; for 2 no case matches and 0 is returned,
            ' which the callers ignore because they touch no control then.
            Case 1
                LP_Row = intCnt - intTopRow + 1
        End Select

    End Function

End Class
