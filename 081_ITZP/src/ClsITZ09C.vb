' Applies and clears lock and error styling on Windows Forms controls, checks for empty text, and
' shows message boxes titled with form captions cut at the first "(". Each lock or error setter
' has a matching release method, and each comes as a single-control overload and a Collection
' overload. Every styling method catches failures one property at a time and returns True. The
' message methods read a message level and a suppress flag from the configuration object given to
' the constructor. ShowMsgBox first ends any wait display through objITZ99Z when ProcWaitMode is
' set.
Option Explicit On

Imports System.Windows.Forms

Public Class ClsITZ09C
    ''' <summary>
    ''' Lock colors are a beige background with black text, and error colors are a red background
    ''' with white text. The release methods undo both pairs with ResetBackColor and ResetForeColor,
    ''' not by setting other fixed colors.
    ''' </summary>
    Private c_LockBackColor As System.Drawing.Color = System.Drawing.Color.Beige
    Private c_LockForeColor As System.Drawing.Color = System.Drawing.Color.Black
    Private c_ErrorBackColor As System.Drawing.Color = System.Drawing.Color.Red
    Private c_ErrorForeColor As System.Drawing.Color = System.Drawing.Color.White

    ''' <summary>
    ''' Configuration object from the constructor. ShowEndMsgBox reads the message level through its
    ''' GetConfInfo, and ShowMsgBox reads blnITTMR through its ITZ99Z member.
    ''' </summary>
    Private objITZ09E As ClsITZ09E

    ''' <summary>
    ''' Must be set from outside before ShowMsgBox can end a wait display. When it is Nothing, the
    ''' wait step is skipped, but ProcWaitMode is still cleared.
    ''' </summary>
    Public objITZ99Z As ClsITZ99Z
    Public ProcWaitMode As Boolean = False

    ''' <summary>
    ''' Only the reference is stored. Reassigning the argument later has no effect on this instance.
    ''' </summary>
    Public Sub New(ByRef objConf As ClsITZ09E)
        objITZ09E = objConf
    End Sub

    ''' <summary>
    ''' Each property is set in its own Try so one failure does not skip the rest. The TextBox cast
    ''' throws for any other control type and is swallowed, so only TextBoxes become read-only while
    ''' any control still gets the colors.
    ''' </summary>
    Public Function SetCtlLock(ByVal ctlPara As Control) As Boolean
        Try
            ctlPara.BackColor = c_LockBackColor
        Catch ex As Exception

        End Try
        Try
            ctlPara.ForeColor = c_LockForeColor
        Catch ex As Exception

        End Try
        Try
            DirectCast(ctlPara, TextBox).ReadOnly = True
        Catch ex As Exception

        End Try
        Return True
    End Function

    Public Function SetCtlLock(ByVal ctlPara As Microsoft.VisualBasic.Collection) As Boolean
        ' Collection items are cast to Control by the loop itself, outside the Try blocks.
        For Each ctl As Control In ctlPara
            Try
                ctl.BackColor = c_LockBackColor
            Catch ex As Exception

            End Try
            Try
                ctl.ForeColor = c_LockForeColor
            Catch ex As Exception

            End Try
            Try
                DirectCast(ctl, TextBox).ReadOnly = True
            Catch ex As Exception

            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Only the colors change here. The message shown to the user comes from the Collection
    ''' overload, which reads the control's Tag.
    ''' </summary>
    Public Function SetCtlError(ByVal ctlPara As Control) As Boolean
        Try
            ctlPara.BackColor = c_ErrorBackColor
        Catch ex As Exception

        End Try
        Try
            ctlPara.ForeColor = c_ErrorForeColor
        Catch ex As Exception

        End Try
        Return True
    End Function

    Public Function SetCtlError(ByVal ctlPara As Microsoft.VisualBasic.Collection) As Boolean
        For Each ctl As Control In ctlPara
            Try
                ctl.BackColor = c_ErrorBackColor
            Catch ex As Exception

            End Try
            Try
                ctl.ForeColor = c_ErrorForeColor
            Catch ex As Exception

            End Try
        Next
        ' VB Collections are 1-based, so item 1 is the first control added. It takes the focus and
        ' supplies the message. If the collection is empty, both Try blocks swallow the error and
        ' the method still returns True.
        Try
            DirectCast(ctlPara(1), Control).Focus()
        Catch
        End Try

        Try
            ' A Nothing or empty Tag means no message is shown. ReleaseCtlError writes "" into
            ' Tag, so a control released that way stays silent until its Tag is set again.
            If IsNothing(DirectCast(ctlPara(1), Control).Tag) Then Return True
            If DirectCast(ctlPara(1), Control).Tag = String.Empty Then
                Return True
            End If

            Dim strFrmName As String = DirectCast(ctlPara(1), Control).FindForm().Text
            ' The caption is cut at the first "(" for the box title. For example, "Input(Edit)"
            ' becomes "Input".
            If strFrmName.IndexOf("(") > -1 Then strFrmName = strFrmName.Split(New Char() {"("c})(0)
            MsgBox(DirectCast(ctlPara(1), Control).Tag, MsgBoxStyle.Exclamation, strFrmName)
        Catch
        End Try
        Return True
    End Function

    ''' <summary>
    ''' ResetBackColor and ResetForeColor return the control to its default or inherited colors,
    ''' undoing SetCtlLock. Non-TextBox controls only have their colors reset.
    ''' </summary>
    Public Function ReleaseCtlLock(ByVal ctlPara As Windows.Forms.Control) As Boolean
        Try
            ctlPara.ResetBackColor()
        Catch ex As Exception

        End Try
        Try
            ctlPara.ResetForeColor()
        Catch ex As Exception

        End Try
        Try
            DirectCast(ctlPara, TextBox).ReadOnly = False
        Catch ex As Exception

        End Try
        Return True
    End Function

    Public Function ReleaseCtlLock(ByVal ctlPara As Microsoft.VisualBasic.Collection) As Boolean
        For Each ctl As Control In ctlPara
            Try
                ctl.ResetBackColor()
            Catch ex As Exception

            End Try
            Try
                ctl.ResetForeColor()
            Catch ex As Exception

            End Try
            Try
                DirectCast(ctl, TextBox).ReadOnly = False
            Catch ex As Exception

            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Besides restoring the colors, this clears Tag, which removes the message that SetCtlError
    ''' would otherwise show for this control.
    ''' </summary>
    Public Function ReleaseCtlError(ByVal ctlPara As Control) As Boolean
        Try
            ctlPara.ResetBackColor()
        Catch ex As Exception

        End Try
        Try
            ctlPara.ResetForeColor()
        Catch ex As Exception

        End Try
        Try
            ctlPara.Tag = ""
        Catch ex As Exception

        End Try
        Return True
    End Function

    Public Function ReleaseCtlError(ByVal ctlPara As Microsoft.VisualBasic.Collection) As Boolean
        For Each ctl As Control In ctlPara
            Try
                ctl.ResetBackColor()
            Catch ex As Exception

            End Try
            Try
                ctl.ResetForeColor()
            Catch ex As Exception

            End Try
            Try
                ctl.Tag = ""
            Catch ex As Exception

            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns False only for a visible control whose Text is exactly empty. Hidden controls always
    ''' pass. Whitespace such as "  " also passes, because the last check compares the untrimmed
    ''' Text with "".
    ''' </summary>
    Public Function TextInputCheck(ByVal ctlPara As Control) As Boolean
        Try
            If ctlPara.Visible Then
                If IsDBNull(ctlPara.Text) Then Return False
                If IsDBNull(Trim(ctlPara.Text)) Then Return False
                If ctlPara.Text = "" Then Return False
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the caption text before the first "(". For example, "Menu(F01)" gives "Menu", a
    ''' caption without "(" is returned whole, and a caption starting with "(" gives "".
    ''' </summary>
    Public Function GetFormName(ByVal paraFrm As Form) As String
        Dim strCaption As String = paraFrm.Text
        If strCaption.IndexOf("(") > -1 Then strCaption = strCaption.Split(New Char() {"("c})(0)
        Return strCaption
    End Function

    Public Function ShowEndMsgBox(ByVal intLevel As Integer, ByVal strName As String) As MsgBoxResult
        If strName.IndexOf("(") > -1 Then strName = strName.Split(New Char() {"("c})(0)
        Dim intValue As Integer
        With objITZ09E
            Dim dta() As DataRow
            ' The level is the VALUE of the first matching OPTION/MESSAGE/LEVEL row, converted
            ' with Val. If no row is found, intValue stays 0 and falls into Case Else, which shows
            ' the box.
            If .GetConfInfo("OPTION", "MESSAGE", "LEVEL", .p_dsiTeranConf.Tables(0), dta) Then
                intValue = CInt(Val(dta(0)("VALUE")))
            End If
        End With
        Select Case intValue
            Case 1  '表示させない
                ' Suppressed prompts return Ok, the same value as confirming the box.
                Return MsgBoxResult.Ok
            Case 2  '重要なメッセージだけ
                ' At level 2, an intLevel of 0 or 1 is suppressed, while an intLevel of 2 or more
                ' falls out of the Select and shows the box.
                If intLevel < 2 Then
                    Return MsgBoxResult.Ok
                End If
            Case 3  '全メッセージを表示する
            Case Else
        End Select
        Dim strBuf As String = "画面を閉じます。"
        Dim Result As MsgBoxResult
        ' The OK/Cancel box shows the trimmed name followed by the fixed closing text, with the
        ' trimmed name as its title.
        Result = MsgBox(strName + strBuf, MsgBoxStyle.Information + MsgBoxStyle.OkCancel, strName)
        Return Result
    End Function

    Public Function ShowMsgBox(ByVal MSG_CODE As Integer, Optional ByVal strErrMessage As String = "", Optional ByVal strFormText As String = "") As MsgBoxResult
        If strFormText.IndexOf("(") > -1 Then strFormText = strFormText.Split(New Char() {"("c})(0)
        Dim Result As MsgBoxResult
        Dim strBuf As String = strErrMessage

        ' The wait display is ended before any box is shown. The flag is cleared even when
        ' objITZ99Z is Nothing, so the next call does not try again.
        If ProcWaitMode Then
            If Not IsNothing(objITZ99Z) Then
                objITZ99Z.ThreadProcWait_end()
            End If
        End If
        ProcWaitMode = False

        Select Case MSG_CODE
            ' Modes 1 to 12 ignore strErrMessage and show fixed text.
            Case 1
                strBuf = "設定ファイルの読込に失敗しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 2
                strBuf = "設定ファイルの内容に不備があります。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 3
                strBuf = "帳票定義ファイルの読込に失敗しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 4
                strBuf = "帳票項目定義ファイルの読込に失敗しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 5
                strBuf = "データ読込エラーが発生しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 6
                strBuf = "データ追加エラーが発生しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 7
                strBuf = "データ更新エラーが発生しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 8
                strBuf = "データ削除エラーが発生しました。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 9
                strBuf = "必要なデータを読み込むことができません。"
                strBuf += vbCrLf
                strBuf += "処理を終了します。"
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 10
                strBuf = "該当するデータがありません。"
                Result = MsgBox(strBuf, MsgBoxStyle.Exclamation, strFormText)

            Case 11
                strBuf = "該当するデータが既にあります。"
                Result = MsgBox(strBuf, MsgBoxStyle.Exclamation, strFormText)

            Case 12
                strBuf = "確定しました。"
                Result = MsgBox(strBuf, MsgBoxStyle.Information, strFormText)

            Case 91 'エラーメッセージ
                strBuf = strErrMessage
                Result = MsgBox(strBuf, MsgBoxStyle.Critical, strFormText)

            Case 92 '警告メッセージ
                strBuf = strErrMessage
                Result = MsgBox(strBuf, MsgBoxStyle.Exclamation, strFormText)

            Case 93 '確認メッセージ
                strBuf = strErrMessage
                ' When blnITTMR is True, no box is shown and Result keeps its default value of
                ' zero, which matches no MsgBoxResult button.
                If Not objITZ09E.ITZ99Z.blnITTMR Then
                    Result = MsgBox(strBuf, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, strFormText)
                End If

            Case 94 '問合せメッセージ
                strBuf = strErrMessage
                If Not objITZ09E.ITZ99Z.blnITTMR Then
                    ' Only this code shows Yes/No buttons, so it is the only one whose result can
                    ' be Yes or No.
                    Result = MsgBox(strBuf, MsgBoxStyle.Question + MsgBoxStyle.YesNo, strFormText)
                End If

            Case Else
                ' Unknown codes with no message text return at once without a box. Otherwise the
                ' text is shown as information unless blnITTMR is set.
                If IsNothing(strBuf) Then Return Result
                If strBuf = String.Empty Then Return Result
                If Not objITZ09E.ITZ99Z.blnITTMR Then
                    Result = MsgBox(strBuf, MsgBoxStyle.Information, strFormText)
                End If

        End Select
        Return Result

    End Function


End Class
