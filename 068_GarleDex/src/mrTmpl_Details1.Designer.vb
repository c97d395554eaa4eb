<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(True)> _
Public Class mrTmpl_Details1
    Inherits GrapeCity.Win.MultiRow.Template

    'Template overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle3 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle4 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle5 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle6 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle7 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle8 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle9 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle10 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle11 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle12 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle13 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle14 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle15 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle16 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle17 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle18 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle19 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle20 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle21 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle22 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection
        Me.HeaderCell1 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell2 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell3 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell4 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell5 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell6 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell7 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell8 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell9 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell10 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell11 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell12 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell13 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell14 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell15 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell16 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell17 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell18 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell19 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.HeaderCell20 = New GrapeCity.Win.MultiRow.HeaderCell
        Me.Txt_Cell1 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell2 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell3 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell4 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell5 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell6 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell7 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell8 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell9 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell10 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell11 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell12 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell14 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell16 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell18 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell13 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell15 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell17 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Txt_Cell19 = New GrapeCity.Win.MultiRow.TextBoxCell
        Me.Btn_Cell20 = New GrapeCity.Win.MultiRow.ButtonCell
        Me.Cbo_Cell9 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell11 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell13 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell15 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell17 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell19 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell7 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell1 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell2 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell3 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell6 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell8 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell10 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell12 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell14 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell16 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Cbo_Cell18 = New GrapeCity.Win.MultiRow.ComboBoxCell
        Me.Txt_Cell20 = New GrapeCity.Win.MultiRow.TextBoxCell
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell1)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell1)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell2)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell2)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell3)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell3)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell4)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell5)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell6)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell6)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell7)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell7)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell8)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell8)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell9)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell9)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell10)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell10)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell11)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell11)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell12)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell12)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell13)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell13)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell14)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell14)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell15)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell15)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell16)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell16)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell17)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell17)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell18)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell18)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell19)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Cbo_Cell19)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Txt_Cell20)
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.Btn_Cell20)
        CellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        CType(Me.Row, GrapeCity.Win.MultiRow.Section).DefaultCellStyle = CellStyle1
        Me.Row.Height = 42
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell1)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell2)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell3)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell4)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell5)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell6)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell7)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell8)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell9)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell10)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell11)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell12)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell13)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell14)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell15)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell16)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell17)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell18)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell19)
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Cells.Add(Me.HeaderCell20)
        CellStyle2.SelectionBackColor = System.Drawing.Color.Transparent
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).DefaultCellStyle = CellStyle2
        CType(Me.ColumnHeaderSection1, GrapeCity.Win.MultiRow.Section).Height = 42
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.HeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCell1.Name = "HeaderCell1"
        Me.HeaderCell1.Size = New System.Drawing.Size(97, 21)
        CellStyle3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell1.Style = CellStyle3
        Me.HeaderCell1.TabIndex = 1
        Me.HeaderCell2.Location = New System.Drawing.Point(97, 0)
        Me.HeaderCell2.Name = "HeaderCell2"
        Me.HeaderCell2.Size = New System.Drawing.Size(97, 21)
        CellStyle4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell2.Style = CellStyle4
        Me.HeaderCell2.TabIndex = 2
        Me.HeaderCell3.Location = New System.Drawing.Point(194, 0)
        Me.HeaderCell3.Name = "HeaderCell3"
        Me.HeaderCell3.Size = New System.Drawing.Size(97, 21)
        CellStyle5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell3.Style = CellStyle5
        Me.HeaderCell3.TabIndex = 3
        Me.HeaderCell4.Location = New System.Drawing.Point(0, 21)
        Me.HeaderCell4.Name = "HeaderCell4"
        Me.HeaderCell4.Size = New System.Drawing.Size(291, 21)
        CellStyle6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell4.Style = CellStyle6
        Me.HeaderCell4.TabIndex = 4
        Me.HeaderCell5.Location = New System.Drawing.Point(291, 0)
        Me.HeaderCell5.Name = "HeaderCell5"
        Me.HeaderCell5.Size = New System.Drawing.Size(32, 42)
        CellStyle7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell5.Style = CellStyle7
        Me.HeaderCell5.TabIndex = 5
        Me.HeaderCell6.Location = New System.Drawing.Point(323, 0)
        Me.HeaderCell6.Name = "HeaderCell6"
        Me.HeaderCell6.Size = New System.Drawing.Size(79, 21)
        CellStyle8.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell6.Style = CellStyle8
        Me.HeaderCell6.TabIndex = 6
        Me.HeaderCell7.Location = New System.Drawing.Point(323, 21)
        Me.HeaderCell7.Name = "HeaderCell7"
        Me.HeaderCell7.Size = New System.Drawing.Size(79, 21)
        CellStyle9.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell7.Style = CellStyle9
        Me.HeaderCell7.TabIndex = 7
        Me.HeaderCell8.Location = New System.Drawing.Point(402, 0)
        Me.HeaderCell8.Name = "HeaderCell8"
        Me.HeaderCell8.Size = New System.Drawing.Size(79, 21)
        CellStyle10.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell8.Style = CellStyle10
        Me.HeaderCell8.TabIndex = 8
        Me.HeaderCell9.Location = New System.Drawing.Point(402, 21)
        Me.HeaderCell9.Name = "HeaderCell9"
        Me.HeaderCell9.Size = New System.Drawing.Size(79, 21)
        CellStyle11.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell9.Style = CellStyle11
        Me.HeaderCell9.TabIndex = 9
        Me.HeaderCell10.Location = New System.Drawing.Point(481, 0)
        Me.HeaderCell10.Name = "HeaderCell10"
        Me.HeaderCell10.Size = New System.Drawing.Size(79, 21)
        CellStyle12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell10.Style = CellStyle12
        Me.HeaderCell10.TabIndex = 10
        Me.HeaderCell11.Location = New System.Drawing.Point(481, 21)
        Me.HeaderCell11.Name = "HeaderCell11"
        Me.HeaderCell11.Size = New System.Drawing.Size(79, 21)
        CellStyle13.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell11.Style = CellStyle13
        Me.HeaderCell11.TabIndex = 11
        Me.HeaderCell12.Location = New System.Drawing.Point(560, 0)
        Me.HeaderCell12.Name = "HeaderCell12"
        Me.HeaderCell12.Size = New System.Drawing.Size(79, 21)
        CellStyle14.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell12.Style = CellStyle14
        Me.HeaderCell12.TabIndex = 12
        Me.HeaderCell13.Location = New System.Drawing.Point(560, 21)
        Me.HeaderCell13.Name = "HeaderCell13"
        Me.HeaderCell13.Size = New System.Drawing.Size(79, 21)
        CellStyle15.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell13.Style = CellStyle15
        Me.HeaderCell13.TabIndex = 13
        Me.HeaderCell14.Location = New System.Drawing.Point(639, 0)
        Me.HeaderCell14.Name = "HeaderCell14"
        Me.HeaderCell14.Size = New System.Drawing.Size(79, 21)
        CellStyle16.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell14.Style = CellStyle16
        Me.HeaderCell14.TabIndex = 14
        Me.HeaderCell15.Location = New System.Drawing.Point(639, 21)
        Me.HeaderCell15.Name = "HeaderCell15"
        Me.HeaderCell15.Size = New System.Drawing.Size(79, 21)
        CellStyle17.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell15.Style = CellStyle17
        Me.HeaderCell15.TabIndex = 15
        Me.HeaderCell16.Location = New System.Drawing.Point(718, 0)
        Me.HeaderCell16.Name = "HeaderCell16"
        Me.HeaderCell16.Size = New System.Drawing.Size(79, 21)
        CellStyle18.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell16.Style = CellStyle18
        Me.HeaderCell16.TabIndex = 16
        Me.HeaderCell17.Location = New System.Drawing.Point(718, 21)
        Me.HeaderCell17.Name = "HeaderCell17"
        Me.HeaderCell17.Size = New System.Drawing.Size(79, 21)
        CellStyle19.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell17.Style = CellStyle19
        Me.HeaderCell17.TabIndex = 17
        Me.HeaderCell18.Location = New System.Drawing.Point(797, 0)
        Me.HeaderCell18.Name = "HeaderCell18"
        Me.HeaderCell18.Size = New System.Drawing.Size(79, 21)
        CellStyle20.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell18.Style = CellStyle20
        Me.HeaderCell18.TabIndex = 18
        Me.HeaderCell19.Location = New System.Drawing.Point(797, 21)
        Me.HeaderCell19.Name = "HeaderCell19"
        Me.HeaderCell19.Size = New System.Drawing.Size(79, 21)
        CellStyle21.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell19.Style = CellStyle21
        Me.HeaderCell19.TabIndex = 19
        Me.HeaderCell20.Location = New System.Drawing.Point(876, 0)
        Me.HeaderCell20.Name = "HeaderCell20"
        Me.HeaderCell20.Size = New System.Drawing.Size(55, 42)
        CellStyle22.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell20.Style = CellStyle22
        Me.HeaderCell20.TabIndex = 20
        Me.Txt_Cell1.DataField = "Column1"
        Me.Txt_Cell1.Location = New System.Drawing.Point(0, 0)
        Me.Txt_Cell1.Name = "Txt_Cell1"
        Me.Txt_Cell1.Size = New System.Drawing.Size(97, 21)
        Me.Txt_Cell1.TabIndex = 21
        Me.Txt_Cell1.Value = "88888888888888"
        Me.Txt_Cell2.DataField = "Column2"
        Me.Txt_Cell2.Location = New System.Drawing.Point(97, 0)
        Me.Txt_Cell2.Name = "Txt_Cell2"
        Me.Txt_Cell2.Size = New System.Drawing.Size(97, 21)
        Me.Txt_Cell2.TabIndex = 23
        Me.Txt_Cell2.Value = "88888888888888"
        Me.Txt_Cell3.DataField = "Column3"
        Me.Txt_Cell3.Location = New System.Drawing.Point(194, 0)
        Me.Txt_Cell3.Name = "Txt_Cell3"
        Me.Txt_Cell3.Size = New System.Drawing.Size(97, 21)
        Me.Txt_Cell3.TabIndex = 25
        Me.Txt_Cell3.Value = "88888888888888"
        Me.Txt_Cell4.DataField = "Column4"
        Me.Txt_Cell4.Location = New System.Drawing.Point(0, 21)
        Me.Txt_Cell4.Name = "Txt_Cell4"
        Me.Txt_Cell4.Size = New System.Drawing.Size(291, 21)
        Me.Txt_Cell4.TabIndex = 27
        Me.Txt_Cell4.Value = "88888888888888"
        Me.Txt_Cell5.DataField = "Column5"
        Me.Txt_Cell5.Location = New System.Drawing.Point(291, 0)
        Me.Txt_Cell5.Name = "Txt_Cell5"
        Me.Txt_Cell5.Size = New System.Drawing.Size(32, 42)
        Me.Txt_Cell5.TabIndex = 28
        Me.Txt_Cell5.Value = "8888"
        Me.Txt_Cell6.DataField = "Column6"
        Me.Txt_Cell6.Location = New System.Drawing.Point(323, 0)
        Me.Txt_Cell6.Name = "Txt_Cell6"
        Me.Txt_Cell6.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell6.TabIndex = 29
        Me.Txt_Cell6.Value = "XXXXXXXXXX"
        Me.Txt_Cell7.DataField = "Column7"
        Me.Txt_Cell7.Location = New System.Drawing.Point(323, 21)
        Me.Txt_Cell7.Name = "Txt_Cell7"
        Me.Txt_Cell7.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell7.TabIndex = 31
        Me.Txt_Cell7.Value = "XXXXXX"
        Me.Txt_Cell8.DataField = "Column8"
        Me.Txt_Cell8.Location = New System.Drawing.Point(402, 0)
        Me.Txt_Cell8.Name = "Txt_Cell8"
        Me.Txt_Cell8.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell8.TabIndex = 33
        Me.Txt_Cell8.Value = "XXXXXXXXXX"
        Me.Txt_Cell9.DataField = "Column9"
        Me.Txt_Cell9.Location = New System.Drawing.Point(402, 21)
        Me.Txt_Cell9.Name = "Txt_Cell9"
        Me.Txt_Cell9.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell9.TabIndex = 35
        Me.Txt_Cell9.Value = "XXXXXXXXXX"
        Me.Txt_Cell10.DataField = "Column10"
        Me.Txt_Cell10.Location = New System.Drawing.Point(481, 0)
        Me.Txt_Cell10.Name = "Txt_Cell10"
        Me.Txt_Cell10.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell10.TabIndex = 37
        Me.Txt_Cell10.Value = "9999999.000"
        Me.Txt_Cell11.DataField = "Column11"
        Me.Txt_Cell11.Location = New System.Drawing.Point(481, 21)
        Me.Txt_Cell11.Name = "Txt_Cell11"
        Me.Txt_Cell11.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell11.TabIndex = 39
        Me.Txt_Cell11.Value = "9999999.000"
        Me.Txt_Cell12.DataField = "Column12"
        Me.Txt_Cell12.Location = New System.Drawing.Point(560, 0)
        Me.Txt_Cell12.Name = "Txt_Cell12"
        Me.Txt_Cell12.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell12.TabIndex = 41
        Me.Txt_Cell12.Value = "9999999.000"
        Me.Txt_Cell14.DataField = "Column14"
        Me.Txt_Cell14.Location = New System.Drawing.Point(639, 0)
        Me.Txt_Cell14.Name = "Txt_Cell14"
        Me.Txt_Cell14.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell14.TabIndex = 45
        Me.Txt_Cell14.Value = "9999999.000"
        Me.Txt_Cell16.DataField = "Column16"
        Me.Txt_Cell16.Location = New System.Drawing.Point(718, 0)
        Me.Txt_Cell16.Name = "Txt_Cell16"
        Me.Txt_Cell16.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell16.TabIndex = 49
        Me.Txt_Cell16.Value = "9999999.000"
        Me.Txt_Cell18.DataField = "Column18"
        Me.Txt_Cell18.Location = New System.Drawing.Point(797, 0)
        Me.Txt_Cell18.Name = "Txt_Cell18"
        Me.Txt_Cell18.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell18.TabIndex = 53
        Me.Txt_Cell18.Value = "9999999.000"
        Me.Txt_Cell13.DataField = "Column13"
        Me.Txt_Cell13.Location = New System.Drawing.Point(560, 21)
        Me.Txt_Cell13.Name = "Txt_Cell13"
        Me.Txt_Cell13.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell13.TabIndex = 43
        Me.Txt_Cell13.Value = "9999999.000"
        Me.Txt_Cell15.DataField = "Column15"
        Me.Txt_Cell15.Location = New System.Drawing.Point(639, 21)
        Me.Txt_Cell15.Name = "Txt_Cell15"
        Me.Txt_Cell15.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell15.TabIndex = 47
        Me.Txt_Cell15.Value = "9999999.000"
        Me.Txt_Cell17.DataField = "Column17"
        Me.Txt_Cell17.Location = New System.Drawing.Point(718, 21)
        Me.Txt_Cell17.Name = "Txt_Cell17"
        Me.Txt_Cell17.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell17.TabIndex = 51
        Me.Txt_Cell17.Value = "9999999.000"
        Me.Txt_Cell19.DataField = "Column19"
        Me.Txt_Cell19.Location = New System.Drawing.Point(797, 21)
        Me.Txt_Cell19.Name = "Txt_Cell19"
        Me.Txt_Cell19.Size = New System.Drawing.Size(79, 21)
        Me.Txt_Cell19.TabIndex = 55
        Me.Txt_Cell19.Value = "9999999.000"
        Me.Btn_Cell20.DataField = "Column20"
        Me.Btn_Cell20.Location = New System.Drawing.Point(876, 0)
        Me.Btn_Cell20.Name = "Btn_Cell20"
        Me.Btn_Cell20.Size = New System.Drawing.Size(55, 42)
        Me.Btn_Cell20.TabIndex = 58
        Me.Cbo_Cell9.Enabled = False
        Me.Cbo_Cell9.Location = New System.Drawing.Point(402, 21)
        Me.Cbo_Cell9.Name = "Cbo_Cell9"
        Me.Cbo_Cell9.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell9.TabIndex = 36
        Me.Cbo_Cell11.Enabled = False
        Me.Cbo_Cell11.Location = New System.Drawing.Point(481, 21)
        Me.Cbo_Cell11.Name = "Cbo_Cell11"
        Me.Cbo_Cell11.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell11.TabIndex = 40
        Me.Cbo_Cell13.Enabled = False
        Me.Cbo_Cell13.Location = New System.Drawing.Point(560, 21)
        Me.Cbo_Cell13.Name = "Cbo_Cell13"
        Me.Cbo_Cell13.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell13.TabIndex = 44
        Me.Cbo_Cell15.Enabled = False
        Me.Cbo_Cell15.Location = New System.Drawing.Point(639, 21)
        Me.Cbo_Cell15.Name = "Cbo_Cell15"
        Me.Cbo_Cell15.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell15.TabIndex = 48
        Me.Cbo_Cell17.Enabled = False
        Me.Cbo_Cell17.Location = New System.Drawing.Point(718, 21)
        Me.Cbo_Cell17.Name = "Cbo_Cell17"
        Me.Cbo_Cell17.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell17.TabIndex = 52
        Me.Cbo_Cell19.Enabled = False
        Me.Cbo_Cell19.Location = New System.Drawing.Point(797, 21)
        Me.Cbo_Cell19.Name = "Cbo_Cell19"
        Me.Cbo_Cell19.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell19.TabIndex = 56
        Me.Cbo_Cell7.Enabled = False
        Me.Cbo_Cell7.Location = New System.Drawing.Point(323, 21)
        Me.Cbo_Cell7.Name = "Cbo_Cell7"
        Me.Cbo_Cell7.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell7.TabIndex = 32
        Me.Cbo_Cell1.Location = New System.Drawing.Point(0, 0)
        Me.Cbo_Cell1.Name = "Cbo_Cell1"
        Me.Cbo_Cell1.Size = New System.Drawing.Size(97, 21)
        Me.Cbo_Cell1.TabIndex = 22
        Me.Cbo_Cell2.Location = New System.Drawing.Point(97, 0)
        Me.Cbo_Cell2.Name = "Cbo_Cell2"
        Me.Cbo_Cell2.Size = New System.Drawing.Size(97, 21)
        Me.Cbo_Cell2.TabIndex = 24
        Me.Cbo_Cell3.Location = New System.Drawing.Point(194, 0)
        Me.Cbo_Cell3.Name = "Cbo_Cell3"
        Me.Cbo_Cell3.Size = New System.Drawing.Size(97, 21)
        Me.Cbo_Cell3.TabIndex = 26
        Me.Cbo_Cell6.Enabled = False
        Me.Cbo_Cell6.Location = New System.Drawing.Point(323, 0)
        Me.Cbo_Cell6.Name = "Cbo_Cell6"
        Me.Cbo_Cell6.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell6.TabIndex = 30
        Me.Cbo_Cell8.Enabled = False
        Me.Cbo_Cell8.Location = New System.Drawing.Point(402, 0)
        Me.Cbo_Cell8.Name = "Cbo_Cell8"
        Me.Cbo_Cell8.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell8.TabIndex = 34
        Me.Cbo_Cell10.Enabled = False
        Me.Cbo_Cell10.Location = New System.Drawing.Point(481, 0)
        Me.Cbo_Cell10.Name = "Cbo_Cell10"
        Me.Cbo_Cell10.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell10.TabIndex = 38
        Me.Cbo_Cell12.Enabled = False
        Me.Cbo_Cell12.Location = New System.Drawing.Point(560, 0)
        Me.Cbo_Cell12.Name = "Cbo_Cell12"
        Me.Cbo_Cell12.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell12.TabIndex = 42
        Me.Cbo_Cell14.Enabled = False
        Me.Cbo_Cell14.Location = New System.Drawing.Point(639, 0)
        Me.Cbo_Cell14.Name = "Cbo_Cell14"
        Me.Cbo_Cell14.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell14.TabIndex = 46
        Me.Cbo_Cell16.Enabled = False
        Me.Cbo_Cell16.Location = New System.Drawing.Point(718, 0)
        Me.Cbo_Cell16.Name = "Cbo_Cell16"
        Me.Cbo_Cell16.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell16.TabIndex = 50
        Me.Cbo_Cell18.Enabled = False
        Me.Cbo_Cell18.Location = New System.Drawing.Point(797, 0)
        Me.Cbo_Cell18.Name = "Cbo_Cell18"
        Me.Cbo_Cell18.Size = New System.Drawing.Size(79, 21)
        Me.Cbo_Cell18.TabIndex = 54
        Me.Txt_Cell20.DataField = "Column20"
        Me.Txt_Cell20.Location = New System.Drawing.Point(876, 0)
        Me.Txt_Cell20.Name = "Txt_Cell20"
        Me.Txt_Cell20.Size = New System.Drawing.Size(55, 42)
        Me.Txt_Cell20.TabIndex = 57
        Me.Txt_Cell20.Value = "9999999.000"
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Width = 931

    End Sub
    Friend WithEvents ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents HeaderCell1 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell4 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell5 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell6 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell1 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell2 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell3 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell4 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell5 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HeaderCell2 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell3 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell6 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell7 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell8 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell9 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HeaderCell7 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell8 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell9 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell10 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell11 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell12 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell14 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell16 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell18 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HeaderCell10 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell11 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell12 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell13 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell14 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell15 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell16 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell17 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell18 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell19 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell13 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell15 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell17 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell19 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Btn_Cell20 As GrapeCity.Win.MultiRow.ButtonCell
    Friend WithEvents HeaderCell20 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Cbo_Cell9 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell11 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell13 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell15 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell17 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell19 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell7 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell1 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell2 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell3 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell6 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell8 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell10 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell12 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell14 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell16 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell18 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Txt_Cell20 As GrapeCity.Win.MultiRow.TextBoxCell
End Class
