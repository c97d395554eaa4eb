' Refills the store-selection combo boxes of the form whenever the receive-date or delivery-date
' combo changes. Each handler builds two SELECT DISTINCT queries over ITTDNH for the chain and
' vendor codes held in ITZ99Z: one for group code and name, one for store code and name. Both are
' limited to rows where DNH_SHS_DT is null and DNH_DEL_F is zero. When grpMSESelect is visible,
' the MSEGRP setting read through ITZ99Z.p_ITZ09E decides whether cboKey1 lists groups and cboKey2
' lists stores, or cboKey1 lists stores alone. Each query runs through a fresh ITZP.ClsITZ09G kept
' in the shared ITZ99Z.p_ITZ09G.
Imports ITBP.GXDC.ACX
Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

    'テスト用自動比較用ダミー変数


#Region " PUBLIC CONST "

#End Region

#Region " PUBLIC ENUM "

#End Region

#Region " PUBLIC TYPE DEF "
    ''' <summary>
    ''' Holds references to the controls of one line: a check box for the confirmed state and
    ''' general controls for the other columns.
    ''' </summary>
    Structure strControl
        Dim ctl_KAKUTEI As System.Windows.Forms.CheckBox
        Dim ctl_NOU_DT As System.Windows.Forms.Control
        Dim ctl_DEN_NO As System.Windows.Forms.Control
        Dim ctl_SYA_CD As System.Windows.Forms.Control
        Dim ctl_MSE_CD As System.Windows.Forms.Control
        Dim ctl_MSE_NM As System.Windows.Forms.Control
        Dim ctl_SU As System.Windows.Forms.Control
        Dim ctl_GEN_GAK As System.Windows.Forms.Control
    End Structure

    ''' <summary>
    ''' Working values for one line; the confirmed flag is a Boolean, while every other field, the
    ''' delivery date included, is kept as a string.
    ''' </summary>
    Structure strLine
        Dim wk_KAKUTEI As Boolean   '確定フラグ
        Dim wk_KOUMOKU1 As String   '項目１
        Dim wk_KOUMOKU2 As String   '項目２
        Dim wk_KOUMOKU3 As String   '項目３
        Dim wk_KOUMOKU4 As String   '項目４
        Dim wk_KOUMOKU5 As String   '項目５
        Dim wk_MSE_CD As String     '店コード
        Dim wk_MSE_NM As String     '店名
        Dim wk_NOU_DT As String     '納品
        Dim wk_DEN_NO As String     '伝票No
        Dim wk_BUN_CD As String     '商品分類
    End Structure

#End Region

#Region " PUBLIC FUNCTION "

#End Region

#Region " PUBLIC SUB "

#Region " PRIVATE FUNCTION "

#End Region

#Region " PRIVATE SUB "
    Private Sub cboJushinDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJushinDate.SelectedIndexChanged
        'クエリのテキストを作成
        Dim wk_date As Date
        Dim wk_strSQL As String
        Dim wk_strSQL2 As String
        ' Single quotes in the chain and vendor codes are doubled so each value fits inside the
        ' single-quoted literals of the SQL text; the raw, undoubled codes are what ClsITZ09G
        ' receives below.
        Dim wk_strChainCD As String = Replace(ITZ99Z.p_strChainCD, "'", "''")
        Dim wk_strVenderCD As String = Replace(ITZ99Z.p_strVenderCD, "'", "''")
        ' Index 0 and -1 leave wk_date unset and skip the receive-date filter, so only a later
        ' entry of the combo narrows the lists by date.
        If Me.cboJushinDate.SelectedIndex > 0 Then
            wk_date = CDate(Me.cboJushinDate.Text)
        End If

        wk_strSQL = " SELECT DISTINCT DNH_GRP_CD,DNH_GRP_NM" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & " FROM ITTDNH " & ControlChars.CrLf
        wk_strSQL = wk_strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf
        If Me.cboJushinDate.SelectedIndex > 0 Then
            ' wk_date becomes text through the implicit Date-to-String conversion and is parsed
            ' back by CDATE inside the query. Both sides are then formatted as yyyy/MM/dd, so a
            ' row matches on the calendar day whatever time DNH_RCV_DT holds.
            wk_strSQL = wk_strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd') = "
            wk_strSQL = wk_strSQL & "Format(CDATE('" & wk_date & "'),'yyyy/MM/dd')" & ControlChars.CrLf
        End If
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf

        wk_strSQL2 = " SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & " FROM ITTDNH " & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf

        ' In chain mode 6 the store query just built is replaced, not extended. The code is shown
        ' split after its fourth character, so 123456789 is listed as 1234-56789, and rows must
        ' also have DNH_DHK_DT set. Other modes keep the default query.
        Select Case ITZ99Z.p_intChainMod
            Case 6
                wk_strSQL2 = " SELECT DISTINCT mid(DNH_MSE_CD,1,4) & '-' & mid(DNH_MSE_CD,5,5) ,DNH_MSE_NM" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & " FROM ITTDNH " & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_DHK_DT IS NOT NULL " & ControlChars.CrLf
        End Select


        '受信日１が選択されていれば
        If Me.cboJushinDate.SelectedIndex > 0 Then
            ' The date filter is appended after the mode switch, so it applies to both the default
            ' and the mode-6 store query.
            wk_strSQL2 = wk_strSQL2 & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd') = "
            wk_strSQL2 = wk_strSQL2 & "Format(CDATE('" & wk_date & "'),'yyyy/MM/dd')" & ControlChars.CrLf
        End If
        ' The deleted-flag clause is added last, after the optional date filter, in every branch.
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf

        With ITZ99Z.p_ITZ09E   'システム設定クラス
            '設定情報取得
            Dim wk_dtrSystem() As DataRow

            ' When the store-selection group is hidden, the handler ends after building the
            ' queries and leaves both combos as they were.
            If Me.grpMSESelect.Visible = True Then    '処理対象
                '基本情報の取得
                If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), wk_dtrSystem) = True Then
                    ' Only the VALUE of the first returned row is used; it is stored in
                    ' ITZ99Z.MSE_MSE_GRP_ENABLED, which other code can read.
                    ITZ99Z.MSE_MSE_GRP_ENABLED = CStr(wk_dtrSystem(0).Item("VALUE"))  ' VALUE(値)
                Else
                    ' Without the MSEGRP setting the form cannot decide which lists to show, so it
                    ' reports the error and closes itself before touching any combo.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(ITMC.CASE_GUIDE_MGS.Cases_ERR_CONF, "店グループ情報の使用有無が特定できません", Me.Text)
                    Me.Close()
                    Exit Sub
                End If

                Dim wk_str As String
                wk_str = ITZ99Z.MSE_MSE_GRP_ENABLED
                ' The match is on the exact text, so any value other than YES or NO leaves both
                ' combos unchanged.
                Select Case wk_str
                    Case "YES"
                        ITZ99Z.p_ITZ09G = Nothing
                        ' A new ClsITZ09G replaces whatever instance ITZ99Z.p_ITZ09G held before
                        ' each query runs.
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        Dim wk_astr() As Object
                        ' With groups enabled, cboKey1 receives the group list from wk_strSQL,
                        ' read back from wk_astr after the call.
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL, True)
                        ' An empty group list ends the handler before the store query runs, so
                        ' cboKey2 keeps its previous items.
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey1.Items.Clear()
                            ' Old items are cleared and the typed text emptied, so no entry from
                            ' the previous date stays selected or shown.
                            Me.cboKey1.Items.AddRange(wk_astr.Clone)
                            Me.cboKey1.Text = String.Empty
                        End If

                        wk_astr = Nothing
                        ITZ99Z.p_ITZ09G = Nothing
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        ' The store list then goes to cboKey2, replacing its items only when at
                        ' least one row comes back.
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL2, True)
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey2.Items.Clear()
                            Me.cboKey2.Items.AddRange(wk_astr.Clone)
                            Me.cboKey2.Text = String.Empty
                        End If
                    ' With groups disabled, the group query is never run; cboKey1 takes the store
                    ' list instead and cboKey2 is not changed.
                    Case "NO"
                        Dim wk_astr() As Object = Nothing
                        ITZ99Z.p_ITZ09G = Nothing
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL2, True)
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey1.Items.Clear()
                            Me.cboKey1.Items.AddRange(wk_astr.Clone)
                            Me.cboKey1.Text = String.Empty
                        End If
                End Select
            End If
        End With


    End Sub

    '納品日が変更された場合
    Private Sub cboNohinDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNohinDate.SelectedIndexChanged
        'クエリのテキストを作成
        Dim wk_intDate As Integer
        ' Mirrors the receive-date handler step for step, but filters on DNH_TNH_DT rather than
        ' DNH_RCV_DT.
        Dim wk_strSQL As String
        Dim wk_strSQL2 As String
        Dim wk_strChainCD As String = Replace(ITZ99Z.p_strChainCD, "'", "''")
        Dim wk_strVenderCD As String = Replace(ITZ99Z.p_strVenderCD, "'", "''")

        If Me.cboNohinDate.SelectedIndex > 0 Then
            ' The selected date is reformatted as eight digits in year, month, day order and
            ' converted to an Integer, so DNH_TNH_DT is compared as a number rather than as a
            ' formatted date.
            wk_intDate = CInt(Format$(CDate(Me.cboNohinDate.Text), "yyyyMMdd"))
        End If

        wk_strSQL = " SELECT DISTINCT DNH_GRP_CD,DNH_GRP_NM" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & " FROM ITTDNH " & ControlChars.CrLf
        wk_strSQL = wk_strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf
        '納品日が選択されていれば
        If Me.cboNohinDate.SelectedIndex > 0 Then
            ' The integer goes into the SQL unquoted and the column is not reformatted, so a row
            ' matches only when DNH_TNH_DT equals that number exactly.
            wk_strSQL = wk_strSQL & "AND ITTDNH.DNH_TNH_DT = " & wk_intDate & ControlChars.CrLf
        End If
        wk_strSQL = wk_strSQL & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf


        wk_strSQL2 = " SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & " FROM ITTDNH " & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf

        ' Same mode-6 rebuild as in the receive-date handler: hyphenated store code, and
        ' DNH_DHK_DT must be set.
        Select Case ITZ99Z.p_intChainMod
            Case 6
                wk_strSQL2 = " SELECT DISTINCT mid(DNH_MSE_CD,1,4) & '-' & mid(DNH_MSE_CD,5,5) ,DNH_MSE_NM" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & " FROM ITTDNH " & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & " WHERE ITTDNH.DNH_SYA_CD = '" & wk_strChainCD & "'" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_TRI_CD = '" & wk_strVenderCD & "'" & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf
                wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_DHK_DT IS NOT NULL " & ControlChars.CrLf
        End Select


        '納品日が選択されていれば
        If Me.cboNohinDate.SelectedIndex > 0 Then
            ' Appended after the mode switch, so both versions of the store query get the
            ' delivery-date filter.
            wk_strSQL2 = wk_strSQL2 & "AND ITTDNH.DNH_TNH_DT = " & wk_intDate & ControlChars.CrLf

        End If
        wk_strSQL2 = wk_strSQL2 & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf

        With ITZ99Z.p_ITZ09E   'システム設定クラス
            '設定情報取得
            Dim wk_dtrSystem() As DataRow

            ' As above, a hidden grpMSESelect leaves both combos untouched.
            If Me.grpMSESelect.Visible = True Then    '処理対象
                '基本情報の取得
                If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), wk_dtrSystem) = True Then
                    ITZ99Z.MSE_MSE_GRP_ENABLED = CStr(wk_dtrSystem(0).Item("VALUE"))  ' VALUE(値)
                Else
                    ' A missing MSEGRP setting closes the form here as well.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(ITMC.CASE_GUIDE_MGS.Cases_ERR_CONF, "店グループ情報の使用有無が特定できません", Me.Text)
                    Me.Close()
                    Exit Sub
                End If

                Dim wk_str As String
                wk_str = ITZ99Z.MSE_MSE_GRP_ENABLED
                Select Case wk_str
                    Case "YES"
                        ITZ99Z.p_ITZ09G = Nothing
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        Dim wk_astr() As Object

                        ' Group list for cboKey1 when groups are enabled; an empty result again
                        ' stops before cboKey2 is refilled.
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL, True)
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey1.Items.Clear()
                            Me.cboKey1.Items.AddRange(wk_astr.Clone)
                            Me.cboKey1.Text = String.Empty
                        End If

                        wk_astr = Nothing
                        ITZ99Z.p_ITZ09G = Nothing
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        ' A fresh ClsITZ09G runs the store query, whose rows replace the items of
                        ' cboKey2.
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL2, True)
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey2.Items.Clear()
                            Me.cboKey2.Items.AddRange(wk_astr.Clone)
                            Me.cboKey2.Text = String.Empty
                        End If
                    Case "NO"

                        ITZ99Z.p_ITZ09G = Nothing
                        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
                        Dim wk_astr() As Object
                        ' With groups disabled, only cboKey1 is refilled, with stores, and only
                        ' when the query returns rows.
                        ITZ99Z.p_ITZ09G.GetCboString(wk_astr, 1, wk_strSQL2, True)
                        If wk_astr.GetLength(0) = 0 Then
                            Exit Sub
                        Else
                            Me.cboKey1.Items.Clear()
                            Me.cboKey1.Items.AddRange(wk_astr.Clone)
                            Me.cboKey1.Text = String.Empty
                        End If

                End Select
            End If
        End With


    End Sub

#End Region

#End Region

End Class
