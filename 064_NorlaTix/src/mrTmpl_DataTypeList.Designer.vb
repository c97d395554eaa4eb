<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mrTmpl_DataTypeList
	Inherits GrapeCity.Win.MultiRow.Template

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'コンポーネント デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Private ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents HeaderCell1 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Chk_Cell1 As GrapeCity.Win.MultiRow.CheckBoxCell
    Friend WithEvents Txt_Cell2 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell3 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell4 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell5 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HeaderCell2 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell3 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell4 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell5 As GrapeCity.Win.MultiRow.HeaderCell

	'コンポーネント デザイナを使って修正できます。
	'コード エディタを使って修正しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection
        Me.HeaderCell1 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell2 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell3 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell4 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell5 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.Chk_Cell1 = New GrapeCity.Win.MultiRow.CheckBoxCell
        Me.Txt_Cell2 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell3 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell4 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell5 = New GrapeCity.Win.MultiRow.TextBoxCell
        '
        'Row
        '
        Me.Row.Cells.Add(Me.Chk_Cell1)
        Me.Row.Cells.Add(Me.Txt_Cell2)
        Me.Row.Cells.Add(Me.Txt_Cell3)
        Me.Row.Cells.Add(Me.Txt_Cell4)
        Me.Row.Cells.Add(Me.Txt_Cell5)
        Me.Row.Height = 21
        Me.Row.Width = 570
        '
        'ColumnHeaderSection1
        '
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell4)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell5)
        Me.ColumnHeaderSection1.Height = 21
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.ColumnHeaderSection1.Width = 570
        '
        'HeaderCell1
        '
        Me.HeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCell1.Name = "HeaderCell1"
        Me.HeaderCell1.Size = New System.Drawing.Size(40, 21)
        Me.HeaderCell1.TabIndex = 0
        '
        'HeaderCell2
        '
        Me.HeaderCell2.Location = New System.Drawing.Point(40, 0)
        Me.HeaderCell2.Name = "HeaderCell2"
        Me.HeaderCell2.Size = New System.Drawing.Size(150, 21)
        Me.HeaderCell2.TabIndex = 1
        '
        'HeaderCell3
        '
        Me.HeaderCell3.Location = New System.Drawing.Point(190, 0)
        Me.HeaderCell3.Name = "HeaderCell3"
        Me.HeaderCell3.TabIndex = 2
        '
        'HeaderCell4
        '
        Me.HeaderCell4.Location = New System.Drawing.Point(270, 0)
        Me.HeaderCell4.Name = "HeaderCell4"
        Me.HeaderCell4.Size = New System.Drawing.Size(150, 21)
        Me.HeaderCell4.TabIndex = 3
        '
        'HeaderCell5
        '
        Me.HeaderCell5.Location = New System.Drawing.Point(420, 0)
        Me.HeaderCell5.Name = "HeaderCell5"
        Me.HeaderCell5.Size = New System.Drawing.Size(150, 21)
        Me.HeaderCell5.TabIndex = 4
        '
        'Chk_Cell1
        '
        Me.Chk_Cell1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Chk_Cell1.Location = New System.Drawing.Point(0, 0)
        Me.Chk_Cell1.Name = "Chk_Cell1"
        Me.Chk_Cell1.Size = New System.Drawing.Size(40, 21)
        Me.Chk_Cell1.TabIndex = 0
        '
        'Txt_Cell2
        '
        Me.Txt_Cell2.Location = New System.Drawing.Point(40, 0)
        Me.Txt_Cell2.Name = "Txt_Cell2"
        Me.Txt_Cell2.Size = New System.Drawing.Size(150, 21)
        Me.Txt_Cell2.TabIndex = 1
        '
        'Txt_Cell3
        '
        Me.Txt_Cell3.Location = New System.Drawing.Point(190, 0)
        Me.Txt_Cell3.Name = "Txt_Cell3"
        Me.Txt_Cell3.TabIndex = 2
        '
        'Txt_Cell4
        '
        Me.Txt_Cell4.Location = New System.Drawing.Point(270, 0)
        Me.Txt_Cell4.Name = "Txt_Cell4"
        Me.Txt_Cell4.Size = New System.Drawing.Size(150, 21)
        Me.Txt_Cell4.TabIndex = 3
        '
        'Txt_Cell5
        '
        Me.Txt_Cell5.Location = New System.Drawing.Point(420, 0)
        Me.Txt_Cell5.Name = "Txt_Cell5"
        Me.Txt_Cell5.Size = New System.Drawing.Size(150, 21)
        Me.Txt_Cell5.TabIndex = 4
        '
        'mrTmpl_DataTypeList
        '
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Height = 42
        Me.Width = 570

    End Sub
End Class
