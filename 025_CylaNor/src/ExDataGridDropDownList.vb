' Shows a lookup column in a DataGrid. The cell stores the ValueMember value and is drawn as the
' matching display text. Edit places one shared combo box over the cell and preselects the stored
' value. Each committed selection is written back immediately, and Commit writes the final
' selection. Commit and Abort both hide the combo and clear editRow, which is -1 whenever no edit
' is in progress.
Imports System.Windows.Forms

''' <summary>
''' DataGrid のドロップダウン列。セルには値（ValueMember）を持ち、DisplayMember の文字を表示し、
''' 編集時は DataGridComboBox で選ばせる。
''' </summary>
Public Class ExDataGridDropDownList
    Inherits DataGridTextBoxColumn

    Private WithEvents cmb As New DataGridComboBox
    ''' <summary>
    ''' editRow is -1 outside an edit. Both Commit and the selection handler write only when it is 0
    ''' or more.
    ''' </summary>
    Private editRow As Integer = -1
    Private editSource As CurrencyManager

    Public Sub New(ByVal source As DataView, ByVal displayMember As String, ByVal valueMember As String)
        cmb.DropDownStyle = ComboBoxStyle.DropDownList
        cmb.Visible = False
        cmb.DataSource = source
        cmb.DisplayMember = displayMember
        cmb.ValueMember = valueMember
    End Sub

    Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
        Dim value As Object = MyBase.GetColumnValueAtRow(source, rowNum)
        ' Null and DBNull skip the lookup and are returned as they are. Any other value is shown
        ' through cmb.FindDisplayMember.
        If value Is Nothing OrElse IsDBNull(value) Then Return value
        Return cmb.FindDisplayMember(value)
    End Function

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' With nothing selected, the stored value is left unchanged, but the edit still ends and
        ' True is returned.
        If editRow >= 0 AndAlso cmb.SelectedIndex >= 0 Then
            SetColumnValueAtRow(dataSource, rowNum, cmb.SelectedValue)
        End If
        cmb.Visible = False
        editRow = -1
        Return True
    End Function

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        cmb.Visible = False
        editRow = -1
    End Sub

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        ' No combo is shown for read-only columns or cells scrolled out of view.
        If [readOnly] OrElse Me.ReadOnly OrElse Not cellIsVisible Then Exit Sub
        ' The combo joins the grid's controls on the first edit only, then is moved and reused for
        ' every cell.
        If cmb.Parent Is Nothing Then Me.DataGridTableStyle.DataGrid.Controls.Add(cmb)
        editRow = rowNum
        editSource = source
        cmb.Bounds = bounds
        Dim value As Object = MyBase.GetColumnValueAtRow(source, rowNum)
        If value IsNot Nothing AndAlso Not IsDBNull(value) Then cmb.SelectedValue = value
        cmb.Visible = True
        cmb.BringToFront()
        cmb.Focus()
    End Sub

    Private Sub cmb_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmb.SelectionChangeCommitted
        If editRow >= 0 Then
            ' ColumnStartedEditing marks the cell as changed for the grid. The value is then
            ' written straight to the row being edited.
            ColumnStartedEditing(cmb)
            SetColumnValueAtRow(editSource, editRow, cmb.SelectedValue)
        End If
    End Sub

End Class
