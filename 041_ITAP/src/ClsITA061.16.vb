' Handles the detail grid of this form: it clears the detail rows when the cboFree1 choice
' changes, checks product codes typed into the per-row cboShoCD combos, copies choices from free
' combos into the detail data, and opens ClsITA038 as a modal dialog. Each row's data lives in
' drcDNMTemp. The matching controls are found in clcDetail by a name prefix plus a row number,
' such as "txtFreeA3". The product-code checks depend on form-wide state: ITZ99Z.p_intChainMod,
' blnBunCD, intBunruiCheck, strBunCD and the cboBunCD choice. The Leave and Enter-key handlers run
' the same checks, so a change to one must be made in both.
Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    '----- ITZP用変数 -----

#Region "コントロールイベント関連"

    ''' <summary>
    ''' Runs only outside the locked screen states and only when cboFree1 is past its first entry.
    ''' It clears every data row up to intMaxRows, then writes the cleared values back into the
    ''' visible detail controls.
    ''' </summary>
    Private Sub ctlTAKBN_Selected(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim drwDNMTemp As System.Data.DataRow
        Dim intLoopCnt As Integer
        Dim intMaxCnt As Integer

        ' In function modes 1 and 2 the reset is allowed only while the screen mode is 1; any
        ' other screen mode leaves the rows alone.
        If Me.intKinouMode = 1 Or Me.intKinouMode = 2 Then
            If Me.intGamenMode <> 1 Then
                Exit Sub
            End If
        End If

        ' Index 0 of cboFree1 is the no-choice entry, so nothing is cleared for it.
        If Me.cboFree1.SelectedIndex = 0 Then
            Exit Sub
        End If

        ' The picture box is hidden each time a reset runs.
        Me.ctlPictureBox.Visible = False

        ' intMaxCnt limits how many display rows are refreshed. If there are 15 data rows and
        ' c_INTMAXDETAIL is 10, only controls 1 to 10 are touched, because no controls exist past
        ' that limit.
        If Me.drcDNMTemp.Count > c_INTMAXDETAIL Then
            intMaxCnt = c_INTMAXDETAIL
        Else
            intMaxCnt = Me.drcDNMTemp.Count
        End If

        ' Choices 1 and 2 run identical code. A change to one branch has to be copied into the
        ' other.
        If Me.cboFree1.SelectedIndex = 1 Then

            ' Rows are reached by zero-based index, so intMaxRows must not exceed drcDNMTemp.Count
            ' or the index goes out of range.
            For intLoopCnt = 1 To Me.intMaxRows
                drwDNMTemp = Me.drcDNMTemp(intLoopCnt - 1)
                drwDNMTemp.Item("DNM_JAN_CD") = String.Empty
                drwDNMTemp.Item("DNM_SHO_CD") = String.Empty
                drwDNMTemp.Item("DNM_HSH_CD") = String.Empty
                drwDNMTemp.Item("DNM_SHO_NM") = String.Empty
                drwDNMTemp.Item("DNM_SHO_KKK") = String.Empty
                drwDNMTemp.Item("DNM_SHO_IRO") = String.Empty
                drwDNMTemp.Item("DNM_SHO_SIZ") = String.Empty
                drwDNMTemp.Item("DNM_FIL_CHR1") = String.Empty
                drwDNMTemp.Item("DNM_IRISU") = 0
                drwDNMTemp.Item("DNM_TANI") = String.Empty
                ' Each row keeps its line number, the one-based loop count as text, while every
                ' other field returns to empty or zero.
                drwDNMTemp.Item("DNM_GYO_NO") = intLoopCnt.ToString
                drwDNMTemp.Item("DNM_HTN_SU") = 0
                drwDNMTemp.Item("DNM_SU") = 0
                drwDNMTemp.Item("DNM_GEN_TAN") = 0
                drwDNMTemp.Item("DNM_BAI_TAN") = 0
                drwDNMTemp.Item("DNM_GEN_GAK") = 0
                drwDNMTemp.Item("DNM_BAI_GAK") = 0
                drwDNMTemp.Item("DNM_FIL_NUM2") = 0
            Next

            ' Every display row is filled from drwDNMTemp, the row last assigned in the loop
            ' above. All rows were cleared the same way, so the shown fields become blanks and
            ' zeros.
            For intLoopCnt = 1 To intMaxCnt
                DirectCast(Me.clcDetail.Item("txtFreeA" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_KKK", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeB" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_FIL_CHR1", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeD" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_IRO", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeE" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_SIZ", drwDNMTemp)

                ' Val turns blank or non-numeric content into 0 before CDec, so a numeric control
                ' never receives an unconvertible value.
                DirectCast(Me.clcDetail.Item("numIrisu" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_IRISU")))
                DirectCast(Me.clcDetail.Item("txtTani" & intLoopCnt.ToString), ITYP.ClsITY011).Text = CStr(drwDNMTemp.Item("DNM_TANI"))
                DirectCast(Me.clcDetail.Item("numTanisu" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_HTN_SU")))
                DirectCast(Me.clcDetail.Item("numSuryo" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_SU")))
                DirectCast(Me.clcDetail.Item("numFreeF" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(Me.LPstrGetBindTrnValue("numFreeF", drwDNMTemp)))
                DirectCast(Me.clcDetail.Item("numFreeG" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(Me.LPstrGetBindTrnValue("numFreeG", drwDNMTemp)))

                DirectCast(Me.clcDetail.Item("numGentan" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_GEN_TAN")))
                DirectCast(Me.clcDetail.Item("numBaitan" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_BAI_TAN")))
                DirectCast(Me.clcDetail.Item("numGenkin" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_GEN_GAK")))
                DirectCast(Me.clcDetail.Item("numBaikin" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_BAI_GAK")))
                ' SelectedIndex -1 leaves the product combo with nothing selected, which matches
                ' the cleared product code.
                DirectCast(Me.clcDetail.Item("cboShoCD" & intLoopCnt.ToString), System.Windows.Forms.ComboBox).SelectedIndex = -1
            Next


        ElseIf Me.cboFree1.SelectedIndex = 2 Then

            ' Same reset as the choice-1 branch above.
            For intLoopCnt = 1 To Me.intMaxRows
                drwDNMTemp = Me.drcDNMTemp(intLoopCnt - 1)
                drwDNMTemp.Item("DNM_JAN_CD") = String.Empty
                drwDNMTemp.Item("DNM_SHO_CD") = String.Empty
                drwDNMTemp.Item("DNM_HSH_CD") = String.Empty
                drwDNMTemp.Item("DNM_SHO_NM") = String.Empty
                drwDNMTemp.Item("DNM_SHO_KKK") = String.Empty
                drwDNMTemp.Item("DNM_SHO_IRO") = String.Empty
                drwDNMTemp.Item("DNM_SHO_SIZ") = String.Empty
                drwDNMTemp.Item("DNM_FIL_CHR1") = String.Empty
                drwDNMTemp.Item("DNM_IRISU") = 0
                drwDNMTemp.Item("DNM_TANI") = String.Empty
                drwDNMTemp.Item("DNM_GYO_NO") = intLoopCnt.ToString
                drwDNMTemp.Item("DNM_HTN_SU") = 0
                drwDNMTemp.Item("DNM_SU") = 0
                drwDNMTemp.Item("DNM_GEN_TAN") = 0
                drwDNMTemp.Item("DNM_BAI_TAN") = 0
                drwDNMTemp.Item("DNM_GEN_GAK") = 0
                drwDNMTemp.Item("DNM_BAI_GAK") = 0
                drwDNMTemp.Item("DNM_FIL_NUM2") = 0
            Next

            ' Same refresh of display rows 1 to intMaxCnt as the choice-1 branch.
            For intLoopCnt = 1 To intMaxCnt
                DirectCast(Me.clcDetail.Item("txtFreeA" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_KKK", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeB" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_FIL_CHR1", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeD" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_IRO", drwDNMTemp)
                DirectCast(Me.clcDetail.Item("txtFreeE" & intLoopCnt.ToString), ITYP.ClsITY011).Text = Me.LPstrGetBindTrnValue("DNM_SHO_SIZ", drwDNMTemp)

                DirectCast(Me.clcDetail.Item("numIrisu" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_IRISU")))
                DirectCast(Me.clcDetail.Item("txtTani" & intLoopCnt.ToString), ITYP.ClsITY011).Text = CStr(drwDNMTemp.Item("DNM_TANI"))
                DirectCast(Me.clcDetail.Item("numTanisu" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_HTN_SU")))
                DirectCast(Me.clcDetail.Item("numSuryo" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_SU")))
                DirectCast(Me.clcDetail.Item("numFreeF" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(Me.LPstrGetBindTrnValue("numFreeF", drwDNMTemp)))
                DirectCast(Me.clcDetail.Item("numFreeG" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(Me.LPstrGetBindTrnValue("numFreeG", drwDNMTemp)))

                DirectCast(Me.clcDetail.Item("numGentan" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_GEN_TAN")))
                DirectCast(Me.clcDetail.Item("numBaitan" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_BAI_TAN")))
                DirectCast(Me.clcDetail.Item("numGenkin" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_GEN_GAK")))
                DirectCast(Me.clcDetail.Item("numBaikin" & intLoopCnt.ToString), ITYP.ClsITY012).ValueText = CDec(Val(drwDNMTemp.Item("DNM_BAI_GAK")))
                DirectCast(Me.clcDetail.Item("cboShoCD" & intLoopCnt.ToString), System.Windows.Forms.ComboBox).SelectedIndex = -1
            Next

        End If


    End Sub


#End Region

#Region "コントロールイベント関数"

    ''' <summary>
    ''' Checks the product code when focus leaves a row's product combo. If a check fails, a message
    ''' is shown and the method exits; some failures refocus the combo and one clears its selection.
    ''' Once the checks pass, the combo item whose code matches is selected.
    ''' </summary>
    Private Sub cboShoCDLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cboShoCD As System.Windows.Forms.ComboBox
        Dim strShoCD As String
        Dim strIndex As String
        Dim strBunCD As String
        Dim intLoopCnt As Integer
        Dim strComboValue As String
        Dim intIndexCnt As Integer

        cboShoCD = DirectCast(sender, System.Windows.Forms.ComboBox)
        ' strIndex is the display row number taken from the combo's name. Check_ShoCD uses it to
        ' know which row the code belongs to.
        intIndexCnt = Me.LPintGetDisplayIndex(cboShoCD.Name)
        strIndex = intIndexCnt.ToString

        '入力値の設定をします。

        If cboShoCD.Text.Trim = String.Empty Then
        Else
            ' Item text can be "code:name"; only the part before the first colon counts as the
            ' code. For example, "1234567:Item" gives "1234567".
            If cboShoCD.Text.IndexOf(":") < 0 Then
                strShoCD = cboShoCD.Text
            Else
                strShoCD = cboShoCD.Text.Substring(0, cboShoCD.Text.IndexOf(":"))
            End If
            ' In chain mode 9 the classification requirement is switched off on the form-wide flag
            ' itself. The flag stays False for later checks too.
            Select Case Me.ITZ99Z.p_intChainMod
                Case 9
                    Me.blnBunCD = False
            End Select
            ' When a classification is required, index 0 of cboBunCD means none is chosen, so the
            ' product choice is cleared and nothing else is checked.
            If Me.blnBunCD = True Then
                If Me.cboBunCD.SelectedIndex = 0 Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                             , "分類コードが選択されていません。" & vbCrLf & "分類コードを選択して下さい。" _
                             , Me.Text)
                    cboShoCD.SelectedIndex = -1
                    Exit Sub
                End If
            End If

            If strShoCD.Length > 0 Then
                Select Case Me.ITZ99Z.p_intChainMod
                    Case 3
                        ' Chain mode 3 accepts only 7, 8 or 13 characters. A 10-character code is
                        ' refused here, before the master lookup runs.
                        If Not (CInt(strShoCD.Length) = 7 Or CInt(strShoCD.Length) = 8 _
                            Or CInt(strShoCD.Length) = 13) Then
                            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                                , "商品コードは７桁、８桁、１３桁のいずれかでなければ入力できません。" _
                                , Me.Text)
                            cboShoCD.Focus()
                            Exit Sub
                        End If
                End Select
            End If

            ' Check_ShoCD's result decides whether the code is accepted. A False result keeps
            ' focus on the combo so the user must correct it.
            If Me.Check_ShoCD(strShoCD, strIndex) = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                        , "入力された商品コードは商品マスタに登録されていません。" & vbCrLf & "商品マスタへの登録を行って下さい。" _
                        , Me.Text)
                cboShoCD.Focus()
                Exit Sub
            Else
                ' When intBunruiCheck is 2, the product must also match the classification chosen
                ' in cboBunCD. Both sides are trimmed and only the part of cboBunCD before the
                ' colon is compared.
                If Me.intBunruiCheck = 2 Then
                    If Me.cboBunCD.Text.IndexOf(":") < 0 Then
                        strBunCD = Me.cboBunCD.Text
                    Else
                        strBunCD = Me.cboBunCD.Text.Substring(0, Me.cboBunCD.Text.IndexOf(":"))
                    End If
                    ' Me.strBunCD is the form field, not the local strBunCD. The field is compared
                    ' against the code read from cboBunCD.
                    If Me.strBunCD.Trim <> strBunCD.Trim Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                                , "指定された分類コードと異なる分類コードの商品コードが入力されました。" & vbCrLf & "該当分類コードに属する商品コードを指定して下さい。" _
                                , Me.Text)
                        cboShoCD.Focus()
                        Exit Sub
                    End If
                End If
            End If
            '画面項目の値を再設定します。
        End If

        ' With blank text, the first pass selects item 0 and exits, so strShoCD is never read
        ' unassigned. If the list is empty, nothing is selected.
        For intLoopCnt = 0 To cboShoCD.Items.Count - 1
            If cboShoCD.Text.Trim = String.Empty Then
                cboShoCD.SelectedIndex = 0
                Exit Sub
            Else
                strComboValue = cboShoCD.Items(intLoopCnt)
                If CStr(cboShoCD.Items(intLoopCnt)).IndexOf(":") < 0 Then
                    strComboValue = cboShoCD.Items(intLoopCnt)
                Else
                    ' Each item is reduced to its code part the same way as the typed text. The
                    ' codes are then compared exactly, without trimming.
                    strComboValue = CStr(cboShoCD.Items(intLoopCnt)).Substring(0, cboShoCD.Items(intLoopCnt).IndexOf(":"))
                End If
                ' Only the first matching item is selected. If nothing matches, the current
                ' selection is left unchanged.
                If strShoCD = strComboValue Then
                    cboShoCD.SelectedIndex = intLoopCnt
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the same checks and selection as cboShoCDLeave, but only when Enter is pressed. Any
    ''' other key returns at once.
    ''' </summary>
    Private Sub cboShoCDEnterKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim cboShoCD As System.Windows.Forms.ComboBox
        Dim strShoCD As String
        Dim strIndex As String
        Dim strBunCD As String
        Dim intLoopCnt As Integer
        Dim strComboValue As String
        Dim intIndexCnt As Integer

        ' Comparing KeyValue to Keys.Enter filters out every other key before any state is read.
        If e.KeyValue <> Keys.Enter Then
            Exit Sub
        End If

        cboShoCD = DirectCast(sender, System.Windows.Forms.ComboBox)

        intIndexCnt = Me.LPintGetDisplayIndex(cboShoCD.Name)
        strIndex = intIndexCnt.ToString

        '入力値の設定をします。
        If cboShoCD.Text.Trim = String.Empty Then
        Else
            If cboShoCD.Text.IndexOf(":") < 0 Then
                strShoCD = cboShoCD.Text
            Else
                strShoCD = cboShoCD.Text.Substring(0, cboShoCD.Text.IndexOf(":"))
            End If
            Select Case Me.ITZ99Z.p_intChainMod
                Case 9
                    Me.blnBunCD = False
            End Select
            If Me.blnBunCD = True Then
                If Me.cboBunCD.SelectedIndex = 0 Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                            , "分類コードが選択されていません。" & vbCrLf & "分類コードを選択して下さい。" _
                            , Me.Text)
                    cboShoCD.SelectedIndex = -1
                    Exit Sub
                End If
            End If

            If strShoCD.Length > 0 Then
                Select Case Me.ITZ99Z.p_intChainMod
                    Case 3
                        If Not (CInt(strShoCD.Length) = 7 Or CInt(strShoCD.Length) = 8 _
                            Or CInt(strShoCD.Length) = 13) Then
                            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                                , "商品コードは７桁、８桁、１３桁のいずれかでなければ入力できません。" _
                                , Me.Text)
                            cboShoCD.Focus()
                            Exit Sub
                        End If
                End Select
            End If

            If Me.Check_ShoCD(strShoCD, strIndex) = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                        , "入力された商品コードは商品マスタに登録されていません。" & vbCrLf & "商品マスタへの登録を行って下さい。" _
                        , Me.Text)
                cboShoCD.Focus()
                Exit Sub
            Else
                If Me.intBunruiCheck = 2 Then
                    If Me.cboBunCD.Text.IndexOf(":") < 0 Then
                        strBunCD = Me.cboBunCD.Text
                    Else
                        strBunCD = Me.cboBunCD.Text.Substring(0, Me.cboBunCD.Text.IndexOf(":"))
                    End If
                    If Me.strBunCD.Trim <> strBunCD.Trim Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90 _
                                , "指定された分類コードと異なる分類コードの商品コードが入力されました。" & vbCrLf & "該当分類コードに属する商品コードを指定して下さい。" _
                                , Me.Text)
                        cboShoCD.Focus()
                        Exit Sub
                    End If
                End If
            End If
            '画面項目の値を再設定します。
        End If

        For intLoopCnt = 0 To cboShoCD.Items.Count - 1
            If cboShoCD.Text.Trim = String.Empty Then
                cboShoCD.SelectedIndex = 0
                Exit Sub
            Else
                strComboValue = cboShoCD.Items(intLoopCnt)
                If CStr(cboShoCD.Items(intLoopCnt)).IndexOf(":") < 0 Then
                    strComboValue = cboShoCD.Items(intLoopCnt)
                Else
                    strComboValue = CStr(cboShoCD.Items(intLoopCnt)).Substring(0, cboShoCD.Items(intLoopCnt).IndexOf(":"))
                End If
                If strShoCD = strComboValue Then
                    cboShoCD.SelectedIndex = intLoopCnt
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes a free combo's choice into the detail data row that matches the combo's name. Only
    ''' the cboFreeD and cboFreeE families change data.
    ''' </summary>
    Private Sub cboFree_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cboFree As System.Windows.Forms.ComboBox
        Dim drwDNMTemp As System.Data.DataRow
        Dim strComboText() As String
        Dim strControl As String

        cboFree = DirectCast(sender, System.Windows.Forms.ComboBox)

        ' LPintGetDataIndex maps the combo name to a row of drcDNMTemp. This index is separate
        ' from the display index used by the product handlers.
        drwDNMTemp = Me.drcDNMTemp(Me.LPintGetDataIndex(cboFree.Name))

        ' The first 8 characters of the name give the family. For example, "cboFreeD4" becomes
        ' "cboFreeD", so every row's combo of that kind reaches the same branch.
        strControl = Mid(cboFree.Name, 1, 8)
        Select Case strControl
            Case "cboFreeD"

                If cboFree.Text.Trim = "" Then
                    drwDNMTemp.Item("DNM_FIL_NUM1") = 0
                Else
                    ' Split keeps the text before the first colon. "3:Name" stores "3", and text
                    ' with no colon is stored whole.
                    strComboText = cboFree.Text.Split(":"c)
                    drwDNMTemp.Item("DNM_FIL_NUM1") = strComboText(0)
                End If
            Case "cboFreeE"
                If cboFree.Text.Trim = "" Then
                    drwDNMTemp.Item("DNM_FIL_CHR1") = ""
                Else
                    strComboText = cboFree.Text.Split(":"c)
                    drwDNMTemp.Item("DNM_FIL_CHR1") = strComboText(0)
                End If
            ' Combos from any other family are ignored and leave the row unchanged.
            Case Else


        End Select

    End Sub

#End Region


#Region "独自メソッド"

    ''' <summary>
    ''' フリー指定での商品選択を表示します。
    ''' </summary>
    Private Sub LPsubCallITA038()

        ' The ITAP configuration for c_STRFUNCCONF is dropped before the dialog opens. It is
        ' loaded again once the dialog returns.
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITAP", ClsITA061.c_STRFUNCCONF)

        ' ClsITA038 receives the same ITZ99Z and ITA099 objects as this form. ShowDialog blocks
        ' until it closes, and then it is closed and disposed here.
        Dim objITA038 As ClsITA038 = New ClsITA038(Me.ITZ99Z, Me.ITA099)
        objITA038.ShowDialog()
        objITA038.Close()
        objITA038.Dispose()

        ' The general ITAP configuration is loaded first, then the one for c_STRFUNCCONF. This
        ' form reads both fresh after the dialog.
        Me.ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
        Me.ITZ99Z.p_ITZ09E.GetConfFile("ITAP", ClsITA061.c_STRFUNCCONF)

    End Sub

#End Region

End Class
