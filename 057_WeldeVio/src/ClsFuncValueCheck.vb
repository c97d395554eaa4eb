''' <summary>
''' Checks and resets input controls, plus a numeric test. MustBeCheck and InitObject act only on
''' controls whose runtime type name equals that of IT2EXCtextBox or IT2EXCcmbBox. They reach those
''' controls' members by late binding, so a derived type with a different name is left alone.
''' MustBeCheck paints an empty required control red and returns a message, and InitObject restores
''' the pale background and clears the value. When MustBeCheck is called on required controls one
''' after another, only the first empty one gets focus, because each later one finds a red, empty
''' control already active.
''' </summary>
Public Class ClsFuncValueCheck

    ''' <summary>
    ''' IsNumeric's result is passed through, and any exception it raises becomes False.
    ''' </summary>
    Public Function IsNum(ByVal value) As Boolean
        Try
            Return IsNumeric(value)
        Catch ex As Exception
            Return False
        End Try
    End Function
    '////////////////////////////////////////////////////////////////
    '　機能：必須入力チェック
    '　引数：ct　：対象コントロール
    '　戻値：エラーメッセージ、なし時は""
    '　機能説明：引数TextBox,ComboBox がプロパティにMustBe=TRUEで空白なら
    '　　　　　　該当のコントロールの背景色と通知メッセージを返す
    '////////////////////////////////////////////////////////////////
    Public Function MustBeCheck(ByRef ct As Object) As String
        Dim TmpTextBox As New IT2EXCtextBox
        Dim TmpComboBox As New IT2EXCcmbBox
        Dim Focused As Boolean
        Focused = False
        Try
            ' The type-name test runs before mustbe is read, so controls without that member do
            ' not throw. A control that is not required, or not one of these types, gets no
            ' assignment, and the function returns Nothing.
            If ((ct.GetType.Name = TmpTextBox.GetType.Name Or ct.GetType.Name = TmpComboBox.GetType.Name) AndAlso _
                (ct.mustbe = True)) Then
                If (ct.text.ToString.Trim = String.Empty) Then
                    ct.BackColor = System.Drawing.Color.Red
                    '２度操作しなくてもいいようにフォーカスセットは1度だけ
                    Dim frm As System.Windows.Forms.Form = ct.FindForm()
                    If Focused = False AndAlso (frm Is Nothing OrElse frm.ActiveControl Is Nothing OrElse _
                        frm.ActiveControl.BackColor <> System.Drawing.Color.Red OrElse frm.ActiveControl.Text.Trim <> String.Empty) Then
                        ct.Focus()
                        Focused = True
                    End If
                    '必須入力のエラーメッセージセット
                    If (ct.objectjpname.ToString.Trim = String.Empty) Then
                        ' A single space, not an empty string, still signals a failure when the
                        ' control has no display name.
                        MustBeCheck = " "
                    Else
                        MustBeCheck = ct.objectjpname.ToString & "が入力/選択されてません"
                    End If
                Else
                    '入力値が正常なら背景色もどす
                    ct.backcolor = System.Drawing.Color.FromArgb(255, 208, 209)
                End If
            End If
        Catch ex As Exception
            ' An exception comes back as text in the same way as a validation message, so the
            ' result alone does not tell the two apart.
            MustBeCheck = ex.Message & ":" & ex.StackTrace
        End Try
    End Function
    Public Function InitObject(ByRef ct As Object) As Boolean
        '////////////////////////////////////////////////////////////////
        '　機能：コントロールの初期化
        '　引数：ct　：TextBox,ComboBox等
        '　戻値：TRUE:正常終了　FALSE:異常終了
        '　機能説明：背景色もとに戻す 
        '　　　　　　空白でセットする
        '////////////////////////////////////////////////////////////////
        Dim TmpTextBox As New IT2EXCtextBox
        Dim TmpComboBox As New IT2EXCcmbBox
        Try
            '背景色、空白をセット
            Select Case ct.GetType.Name
                Case TmpTextBox.GetType.Name
                    If CType(ct, IT2EXCtextBox).MustBe Then
                        ct.backcolor = System.Drawing.Color.FromArgb(255, 208, 209)
                    End If
                    ct.Text = ""
                Case TmpComboBox.GetType.Name
                    If CType(ct, IT2EXCcmbBox).MustBe Then
                        ct.backcolor = System.Drawing.Color.FromArgb(255, 208, 209)
                    End If
                    ct.Text = ""
                    CType(ct, IT2EXCcmbBox).SelectedIndex = -1
            End Select
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
