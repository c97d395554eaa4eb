' Shows a detail group that holds nine data rows per page and lets the user move between pages
' with the before and next pictures. A page change or a scroll move works out a starting row
' offset and passes it to setDetailShow. The page number held in txtPageNow is shared state, and
' every offset is computed as (page - 1) * 9. setScrollBar turns the ValueChanged handler off
' while it sets the scroll range, then turns it back on.
Option Strict Off
Option Explicit On

Partial Public Class frmBaseDetails
	Inherits System.Windows.Forms.Form

#Region "Pageing Functions"

    Public Overridable Sub setPagingOff()

        Try

            Const strProcName As String = "setPagingOff"

            ' With the page fixed at 1, later offsets from (page - 1) * 9 come out as 0.
            txtPageNow.ValueText = 1
            txtPageMax.ValueText = 1

            txtPageMax.Visible = False
            txtPageNow.Visible = False
            lblPaging.Visible = False

            picBefore.Visible = False
            picNext.Visible = False

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub


    Private Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ClickpicBefore()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Public Overridable Sub ClickpicBefore()
        Try
            Const strProcName As String = "picBefore_Click"

            ' No lower bound is checked here, so callers rely on picBefore being hidden on page 1.
            txtPageNow.ValueText -= 1

            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            ' The first row of the page, for example page 3 gives offset 18.
            Call setDetailShow(CInt((txtPageNow.ValueText - 1) * 9))
            ' If the ValueChanged handler is attached, this reruns setDetailShow with the same
            ' page-start offset.
            ScrollBar.Value = 1

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub


    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            ClickpicNext()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Public Overridable Sub ClickpicNext()
        Try
            Const strProcName As String = "picNext_Click"

            txtPageNow.ValueText += 1

            ' Checked with >= so that the last page hides picNext, even when the page number
            ' passes the maximum.
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            Call setDetailShow(CInt((txtPageNow.ValueText - 1) * 9))
            ScrollBar.Value = 1

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub


#End Region

#Region "Functions"


    Public Overridable Sub setScrollBar()
        Try
            Const strProcName As String = "setScrollBar"

            'スクロールバーイベントを無効
            Call setScrollBarVisibleEvent(False)


            ' Counts the rows from the start of the current page, for example 20 rows on page 2
            ' leaves 11, which is more than 6, so the bar is shown.
            If scr.getGroupDBDataCount(grpDetails.Name) - ((txtPageNow.ValueText - 1) * 9) > 6 Then
                ScrollBar.Visible = True

                ' Caps the range at 6. For example, 16 rows on page 2 leaves 7, and 7 - 3 = 4
                ' gives Maximum 4.
                If scr.getGroupDBDataCount(grpDetails.Name) - ((txtPageNow.ValueText - 1) * 9) - 3 > 6 Then
                    ScrollBar.Maximum = 6
                Else
                    ScrollBar.Maximum = scr.getGroupDBDataCount(grpDetails.Name) - ((txtPageNow.ValueText - 1) * 9) - 3
                End If


                ScrollBar.Minimum = 1
                ' Both steps are 3, so each move shifts the view by three rows.
                ScrollBar.LargeChange = 3
                ScrollBar.SmallChange = 3
            Else
                ScrollBar.Visible = False
            End If

            'スクロールバーイベントを有効
            Call setScrollBarVisibleEvent(True)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(スクロールバー操作)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    'スクロールの表示位置を変える
    Public Overridable Sub ScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim i As Integer
            ' Adds the scroll position to the page start, for example Value 4 on page 2 gives 3 +
            ' 9 = 12.
            i = CInt(ScrollBar.Value - 1 + ((txtPageNow.ValueText - 1) * 9))
            Call setDetailShow(i)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(スクロールバー操作)" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    ''' <summary>
    ''' Each True call adds the handler again, so calls need to pair with a False call, as
    ''' setScrollBar does.
    ''' </summary>
    Public Overridable Sub setScrollBarVisibleEvent(ByVal blnOn As Boolean)
        If blnOn Then
            AddHandler ScrollBar.ValueChanged, AddressOf Me.ScrollBar_ValueChanged
        Else
            RemoveHandler ScrollBar.ValueChanged, AddressOf Me.ScrollBar_ValueChanged
        End If
    End Sub

#End Region


End Class
