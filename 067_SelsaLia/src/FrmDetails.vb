''' <summary>
''' ジョブ詳細画面：JOBQの1行を項目名と値で表示する。
''' </summary>
Public Class FrmDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists one row per column of the row that was passed in.
    ''' </summary>
    Friend lvDetails As ListView

    Public Sub New(ByVal dr As DataRow)
        MyBase.New()
        Me.Text = "ジョブ詳細"
        Me.ClientSize = New Size(420, 360)
        lvDetails = New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}
        lvDetails.Columns.Add("項目", 150)
        lvDetails.Columns.Add("値", 250)
        For Each col As DataColumn In dr.Table.Columns
            ' Appending "" turns DBNull into an empty string rather than failing.
            lvDetails.Items.Add(New ListViewItem(New String() {col.ColumnName, dr(col) & ""}))
        Next
        Me.Controls.Add(lvDetails)
    End Sub

End Class
