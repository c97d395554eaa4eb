<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(True)> _
Partial Public Class mrTmpl_PickDetail
    Inherits GrapeCity.Win.MultiRow.Template

    'テンプレートがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CellStyle21 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle3 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle4 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle5 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle6 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle7 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle8 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle9 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle10 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle11 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle12 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle13 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle14 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle15 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle16 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle17 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection()
        Me.HeaderCell1 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell2 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell3 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell4 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell5 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell6 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell7 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell8 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell9 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell10 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell13 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderReceiverCell1 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderReceiverCell2 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderReceiverCell3 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderReceiverCell4 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderReceiverCell5 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Txt_Cell5 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell6 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell7 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell1 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Btn_Cell14 = New GrapeCity.Win.MultiRow.ButtonCell()
        Me.Cbo_Cell15 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Txt_Cell2 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell3 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell4 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell8 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell16 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell19 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell22 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell25 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell17 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell20 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell23 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell26 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell28 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell29 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Cbo_Cell18 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Cbo_Cell21 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Cbo_Cell24 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Cbo_Cell27 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Cbo_Cell30 = New GrapeCity.Win.MultiRow.ComboBoxCell()
        Me.Txt_Cell13 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell14 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell15 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell18 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell21 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell24 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell27 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell30 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell9 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Txt_Cell10 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Txt_Cell11 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Txt_Cell12 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Row.Cells.Add(Me.Txt_Cell1)
        Me.Row.Cells.Add(Me.Txt_Cell2)
        Me.Row.Cells.Add(Me.Txt_Cell3)
        Me.Row.Cells.Add(Me.Txt_Cell4)
        Me.Row.Cells.Add(Me.Txt_Cell5)
        Me.Row.Cells.Add(Me.Txt_Cell6)
        Me.Row.Cells.Add(Me.Txt_Cell7)
        Me.Row.Cells.Add(Me.Txt_Cell8)
        Me.Row.Cells.Add(Me.Txt_Cell13)
        Me.Row.Cells.Add(Me.Btn_Cell14)
        Me.Row.Cells.Add(Me.Txt_Cell14)
        Me.Row.Cells.Add(Me.Txt_Cell15)
        Me.Row.Cells.Add(Me.Cbo_Cell15)
        Me.Row.Cells.Add(Me.Txt_Cell16)
        Me.Row.Cells.Add(Me.Txt_Cell17)
        Me.Row.Cells.Add(Me.Txt_Cell18)
        Me.Row.Cells.Add(Me.Cbo_Cell18)
        Me.Row.Cells.Add(Me.Txt_Cell19)
        Me.Row.Cells.Add(Me.Txt_Cell20)
        Me.Row.Cells.Add(Me.Txt_Cell21)
        Me.Row.Cells.Add(Me.Cbo_Cell21)
        Me.Row.Cells.Add(Me.Txt_Cell22)
        Me.Row.Cells.Add(Me.Txt_Cell23)
        Me.Row.Cells.Add(Me.Txt_Cell24)
        Me.Row.Cells.Add(Me.Cbo_Cell24)
        Me.Row.Cells.Add(Me.Txt_Cell25)
        Me.Row.Cells.Add(Me.Txt_Cell26)
        Me.Row.Cells.Add(Me.Txt_Cell27)
        Me.Row.Cells.Add(Me.Cbo_Cell27)
        Me.Row.Cells.Add(Me.Txt_Cell28)
        Me.Row.Cells.Add(Me.Txt_Cell29)
        Me.Row.Cells.Add(Me.Txt_Cell30)
        Me.Row.Cells.Add(Me.Cbo_Cell30)
        Me.Row.Cells.Add(Me.Txt_Cell9)
        Me.Row.Cells.Add(Me.Txt_Cell10)
        Me.Row.Cells.Add(Me.Txt_Cell11)
        Me.Row.Cells.Add(Me.Txt_Cell12)
        CellStyle21.SelectionBackColor = System.Drawing.Color.Transparent
        Me.Row.DefaultCellStyle = CellStyle21
        Me.Row.Height = 63
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell4)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell5)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell6)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell7)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell8)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell9)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell10)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell13)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderReceiverCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderReceiverCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderReceiverCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderReceiverCell4)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderReceiverCell5)
        CellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        Me.ColumnHeaderSection1.DefaultCellStyle = CellStyle1
        Me.ColumnHeaderSection1.Height = 63
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.HeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCell1.Name = "HeaderCell1"
        Me.HeaderCell1.Size = New System.Drawing.Size(156, 21)
        CellStyle2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell1.Style = CellStyle2
        Me.HeaderCell1.TabIndex = 1
        Me.HeaderCell2.Location = New System.Drawing.Point(156, 0)
        Me.HeaderCell2.Name = "HeaderCell2"
        Me.HeaderCell2.Size = New System.Drawing.Size(156, 21)
        CellStyle3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell2.Style = CellStyle3
        Me.HeaderCell2.TabIndex = 2
        Me.HeaderCell3.Location = New System.Drawing.Point(0, 21)
        Me.HeaderCell3.Name = "HeaderCell3"
        Me.HeaderCell3.Size = New System.Drawing.Size(156, 21)
        CellStyle4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell3.Style = CellStyle4
        Me.HeaderCell3.TabIndex = 3
        Me.HeaderCell4.Location = New System.Drawing.Point(156, 21)
        Me.HeaderCell4.Name = "HeaderCell4"
        Me.HeaderCell4.Size = New System.Drawing.Size(156, 21)
        CellStyle5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell4.Style = CellStyle5
        Me.HeaderCell4.TabIndex = 4
        Me.HeaderCell5.Location = New System.Drawing.Point(0, 42)
        Me.HeaderCell5.Name = "HeaderCell5"
        Me.HeaderCell5.Size = New System.Drawing.Size(78, 21)
        CellStyle6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell5.Style = CellStyle6
        Me.HeaderCell5.TabIndex = 5
        Me.HeaderCell6.Location = New System.Drawing.Point(78, 42)
        Me.HeaderCell6.Name = "HeaderCell6"
        Me.HeaderCell6.Size = New System.Drawing.Size(78, 21)
        CellStyle7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell6.Style = CellStyle7
        Me.HeaderCell6.TabIndex = 6
        Me.HeaderCell7.Location = New System.Drawing.Point(156, 42)
        Me.HeaderCell7.Name = "HeaderCell7"
        Me.HeaderCell7.Size = New System.Drawing.Size(78, 21)
        CellStyle8.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell7.Style = CellStyle8
        Me.HeaderCell7.TabIndex = 7
        Me.HeaderCell8.Location = New System.Drawing.Point(234, 42)
        Me.HeaderCell8.Name = "HeaderCell8"
        Me.HeaderCell8.Size = New System.Drawing.Size(78, 21)
        CellStyle9.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell8.Style = CellStyle9
        Me.HeaderCell8.TabIndex = 8
        Me.HeaderCell9.Location = New System.Drawing.Point(312, 0)
        Me.HeaderCell9.Name = "HeaderCell9"
        Me.HeaderCell9.Size = New System.Drawing.Size(33, 63)
        CellStyle10.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell9.Style = CellStyle10
        Me.HeaderCell9.TabIndex = 9
        Me.HeaderCell10.Location = New System.Drawing.Point(345, 0)
        Me.HeaderCell10.Name = "HeaderCell10"
        Me.HeaderCell10.Size = New System.Drawing.Size(84, 63)
        CellStyle11.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell10.Style = CellStyle11
        Me.HeaderCell10.TabIndex = 10
        Me.HeaderCell13.Location = New System.Drawing.Point(429, 0)
        Me.HeaderCell13.Name = "HeaderCell13"
        Me.HeaderCell13.Size = New System.Drawing.Size(84, 63)
        CellStyle12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderCell13.Style = CellStyle12
        Me.HeaderCell13.TabIndex = 11
        Me.HeaderReceiverCell1.Location = New System.Drawing.Point(513, 0)
        Me.HeaderReceiverCell1.Name = "HeaderReceiverCell1"
        Me.HeaderReceiverCell1.Size = New System.Drawing.Size(84, 63)
        CellStyle13.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderReceiverCell1.Style = CellStyle13
        Me.HeaderReceiverCell1.TabIndex = 12
        Me.HeaderReceiverCell2.Location = New System.Drawing.Point(597, 0)
        Me.HeaderReceiverCell2.Name = "HeaderReceiverCell2"
        Me.HeaderReceiverCell2.Size = New System.Drawing.Size(84, 63)
        CellStyle14.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderReceiverCell2.Style = CellStyle14
        Me.HeaderReceiverCell2.TabIndex = 13
        Me.HeaderReceiverCell3.Location = New System.Drawing.Point(681, 0)
        Me.HeaderReceiverCell3.Name = "HeaderReceiverCell3"
        Me.HeaderReceiverCell3.Size = New System.Drawing.Size(84, 63)
        CellStyle15.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderReceiverCell3.Style = CellStyle15
        Me.HeaderReceiverCell3.TabIndex = 14
        Me.HeaderReceiverCell4.Location = New System.Drawing.Point(765, 0)
        Me.HeaderReceiverCell4.Name = "HeaderReceiverCell4"
        Me.HeaderReceiverCell4.Size = New System.Drawing.Size(84, 63)
        CellStyle16.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderReceiverCell4.Style = CellStyle16
        Me.HeaderReceiverCell4.TabIndex = 15
        Me.HeaderReceiverCell5.Location = New System.Drawing.Point(849, 0)
        Me.HeaderReceiverCell5.Name = "HeaderReceiverCell5"
        Me.HeaderReceiverCell5.Size = New System.Drawing.Size(84, 63)
        CellStyle17.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HeaderReceiverCell5.Style = CellStyle17
        Me.HeaderReceiverCell5.TabIndex = 16
        Me.Txt_Cell5.DataField = "Column5"
        Me.Txt_Cell5.Location = New System.Drawing.Point(0, 42)
        Me.Txt_Cell5.Name = "Txt_Cell5"
        Me.Txt_Cell5.Size = New System.Drawing.Size(78, 21)
        Me.Txt_Cell5.TabIndex = 21
        Me.Txt_Cell5.Value = "004:EAN(JAN)/UCC8桁"
        Me.Txt_Cell6.DataField = "Column6"
        Me.Txt_Cell6.Location = New System.Drawing.Point(78, 42)
        Me.Txt_Cell6.Name = "Txt_Cell6"
        Me.Txt_Cell6.Size = New System.Drawing.Size(78, 21)
        Me.Txt_Cell6.TabIndex = 22
        Me.Txt_Cell6.Value = "9999999999999"
        Me.Txt_Cell7.DataField = "Column7"
        Me.Txt_Cell7.Location = New System.Drawing.Point(156, 42)
        Me.Txt_Cell7.Name = "Txt_Cell7"
        Me.Txt_Cell7.Size = New System.Drawing.Size(78, 21)
        Me.Txt_Cell7.TabIndex = 23
        Me.Txt_Cell7.Value = "999999"
        Me.Txt_Cell1.DataField = "Column1"
        Me.Txt_Cell1.Location = New System.Drawing.Point(0, 0)
        Me.Txt_Cell1.Name = "Txt_Cell1"
        Me.Txt_Cell1.Size = New System.Drawing.Size(156, 21)
        Me.Txt_Cell1.TabIndex = 17
        Me.Txt_Cell1.Value = "99999999999999"
        Me.Btn_Cell14.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Btn_Cell14.Location = New System.Drawing.Point(429, 21)
        Me.Btn_Cell14.Name = "Btn_Cell14"
        Me.Btn_Cell14.Size = New System.Drawing.Size(84, 21)
        Me.Btn_Cell14.TabIndex = 31
        Me.Cbo_Cell15.Enabled = False
        Me.Cbo_Cell15.Location = New System.Drawing.Point(429, 42)
        Me.Cbo_Cell15.Name = "Cbo_Cell15"
        Me.Cbo_Cell15.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell15.TabIndex = 33
        Me.Txt_Cell2.DataField = "Column2"
        Me.Txt_Cell2.Location = New System.Drawing.Point(156, 0)
        Me.Txt_Cell2.Name = "Txt_Cell2"
        Me.Txt_Cell2.Size = New System.Drawing.Size(156, 21)
        Me.Txt_Cell2.TabIndex = 18
        Me.Txt_Cell2.Value = "99999999999999"
        Me.Txt_Cell3.DataField = "Column3"
        Me.Txt_Cell3.Location = New System.Drawing.Point(0, 21)
        Me.Txt_Cell3.Name = "Txt_Cell3"
        Me.Txt_Cell3.Size = New System.Drawing.Size(156, 21)
        Me.Txt_Cell3.TabIndex = 19
        Me.Txt_Cell3.Value = "ＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸ"
        Me.Txt_Cell4.DataField = "Column4"
        Me.Txt_Cell4.Location = New System.Drawing.Point(156, 21)
        Me.Txt_Cell4.Name = "Txt_Cell4"
        Me.Txt_Cell4.Size = New System.Drawing.Size(156, 21)
        Me.Txt_Cell4.TabIndex = 20
        Me.Txt_Cell4.Value = "ＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸ"
        Me.Txt_Cell8.DataField = "Column8"
        Me.Txt_Cell8.Location = New System.Drawing.Point(234, 42)
        Me.Txt_Cell8.Name = "Txt_Cell8"
        Me.Txt_Cell8.Size = New System.Drawing.Size(78, 21)
        Me.Txt_Cell8.TabIndex = 24
        Me.Txt_Cell8.Value = "999999"
        Me.Txt_Cell16.DataField = "Column16"
        Me.Txt_Cell16.Location = New System.Drawing.Point(513, 0)
        Me.Txt_Cell16.Name = "Txt_Cell16"
        Me.Txt_Cell16.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell16.TabIndex = 34
        Me.Txt_Cell16.Value = "9999999999999"
        Me.Txt_Cell19.DataField = "Column19"
        Me.Txt_Cell19.Location = New System.Drawing.Point(597, 0)
        Me.Txt_Cell19.Name = "Txt_Cell19"
        Me.Txt_Cell19.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell19.TabIndex = 38
        Me.Txt_Cell22.DataField = "Column22"
        Me.Txt_Cell22.Location = New System.Drawing.Point(681, 0)
        Me.Txt_Cell22.Name = "Txt_Cell22"
        Me.Txt_Cell22.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell22.TabIndex = 42
        Me.Txt_Cell25.DataField = "Column25"
        Me.Txt_Cell25.Location = New System.Drawing.Point(765, 0)
        Me.Txt_Cell25.Name = "Txt_Cell25"
        Me.Txt_Cell25.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell25.TabIndex = 46
        Me.Txt_Cell17.DataField = "Column17"
        Me.Txt_Cell17.Location = New System.Drawing.Point(513, 21)
        Me.Txt_Cell17.Name = "Txt_Cell17"
        Me.Txt_Cell17.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell17.TabIndex = 35
        Me.Txt_Cell20.DataField = "Column20"
        Me.Txt_Cell20.Location = New System.Drawing.Point(597, 21)
        Me.Txt_Cell20.Name = "Txt_Cell20"
        Me.Txt_Cell20.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell20.TabIndex = 39
        Me.Txt_Cell23.DataField = "Column23"
        Me.Txt_Cell23.Location = New System.Drawing.Point(681, 21)
        Me.Txt_Cell23.Name = "Txt_Cell23"
        Me.Txt_Cell23.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell23.TabIndex = 43
        Me.Txt_Cell26.DataField = "Column26"
        Me.Txt_Cell26.Location = New System.Drawing.Point(765, 21)
        Me.Txt_Cell26.Name = "Txt_Cell26"
        Me.Txt_Cell26.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell26.TabIndex = 47
        Me.Txt_Cell28.DataField = "Column28"
        Me.Txt_Cell28.Location = New System.Drawing.Point(849, 0)
        Me.Txt_Cell28.Name = "Txt_Cell28"
        Me.Txt_Cell28.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell28.TabIndex = 50
        Me.Txt_Cell29.DataField = "Column29"
        Me.Txt_Cell29.Location = New System.Drawing.Point(849, 21)
        Me.Txt_Cell29.Name = "Txt_Cell29"
        Me.Txt_Cell29.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell29.TabIndex = 51
        Me.Cbo_Cell18.DataField = "Column18"
        Me.Cbo_Cell18.Enabled = False
        Me.Cbo_Cell18.Location = New System.Drawing.Point(513, 42)
        Me.Cbo_Cell18.Name = "Cbo_Cell18"
        Me.Cbo_Cell18.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell18.TabIndex = 37
        Me.Cbo_Cell21.DataField = "Column21"
        Me.Cbo_Cell21.Enabled = False
        Me.Cbo_Cell21.Location = New System.Drawing.Point(597, 42)
        Me.Cbo_Cell21.Name = "Cbo_Cell21"
        Me.Cbo_Cell21.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell21.TabIndex = 41
        Me.Cbo_Cell24.DataField = "Column24"
        Me.Cbo_Cell24.Enabled = False
        Me.Cbo_Cell24.Location = New System.Drawing.Point(681, 42)
        Me.Cbo_Cell24.Name = "Cbo_Cell24"
        Me.Cbo_Cell24.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell24.TabIndex = 45
        Me.Cbo_Cell27.DataField = "Column27"
        Me.Cbo_Cell27.Enabled = False
        Me.Cbo_Cell27.Location = New System.Drawing.Point(765, 42)
        Me.Cbo_Cell27.Name = "Cbo_Cell27"
        Me.Cbo_Cell27.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell27.TabIndex = 49
        Me.Cbo_Cell30.DataField = "Column30"
        Me.Cbo_Cell30.Enabled = False
        Me.Cbo_Cell30.Location = New System.Drawing.Point(849, 42)
        Me.Cbo_Cell30.Name = "Cbo_Cell30"
        Me.Cbo_Cell30.Size = New System.Drawing.Size(84, 21)
        Me.Cbo_Cell30.TabIndex = 53
        Me.Txt_Cell13.Location = New System.Drawing.Point(429, 0)
        Me.Txt_Cell13.Name = "Txt_Cell13"
        Me.Txt_Cell13.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell13.TabIndex = 29
        Me.Txt_Cell14.DataField = "Column14"
        Me.Txt_Cell14.Location = New System.Drawing.Point(429, 21)
        Me.Txt_Cell14.Name = "Txt_Cell14"
        Me.Txt_Cell14.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell14.TabIndex = 30
        Me.Txt_Cell15.DataField = "Column15"
        Me.Txt_Cell15.Location = New System.Drawing.Point(429, 42)
        Me.Txt_Cell15.Name = "Txt_Cell15"
        Me.Txt_Cell15.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell15.TabIndex = 32
        Me.Txt_Cell18.DataField = "Column18"
        Me.Txt_Cell18.Location = New System.Drawing.Point(513, 42)
        Me.Txt_Cell18.Name = "Txt_Cell18"
        Me.Txt_Cell18.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell18.TabIndex = 36
        Me.Txt_Cell21.DataField = "Column21"
        Me.Txt_Cell21.Location = New System.Drawing.Point(597, 42)
        Me.Txt_Cell21.Name = "Txt_Cell21"
        Me.Txt_Cell21.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell21.TabIndex = 40
        Me.Txt_Cell24.DataField = "Column24"
        Me.Txt_Cell24.Location = New System.Drawing.Point(681, 42)
        Me.Txt_Cell24.Name = "Txt_Cell24"
        Me.Txt_Cell24.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell24.TabIndex = 44
        Me.Txt_Cell27.DataField = "Column27"
        Me.Txt_Cell27.Location = New System.Drawing.Point(765, 42)
        Me.Txt_Cell27.Name = "Txt_Cell27"
        Me.Txt_Cell27.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell27.TabIndex = 48
        Me.Txt_Cell30.DataField = "Column30"
        Me.Txt_Cell30.Location = New System.Drawing.Point(849, 42)
        Me.Txt_Cell30.Name = "Txt_Cell30"
        Me.Txt_Cell30.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell30.TabIndex = 52
        Me.Txt_Cell9.DataField = "Column9"
        Me.Txt_Cell9.Location = New System.Drawing.Point(312, 0)
        Me.Txt_Cell9.Name = "Txt_Cell9"
        Me.Txt_Cell9.Size = New System.Drawing.Size(33, 63)
        Me.Txt_Cell9.TabIndex = 54
        Me.Txt_Cell9.Value = "9999"
        Me.Txt_Cell10.Location = New System.Drawing.Point(345, 0)
        Me.Txt_Cell10.Name = "Txt_Cell10"
        Me.Txt_Cell10.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell10.TabIndex = 55
        Me.Txt_Cell10.Value = "単位数(発注)"
        Me.Txt_Cell11.Location = New System.Drawing.Point(345, 21)
        Me.Txt_Cell11.Name = "Txt_Cell11"
        Me.Txt_Cell11.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell11.TabIndex = 56
        Me.Txt_Cell11.Value = "単位数(出荷)"
        Me.Txt_Cell12.Location = New System.Drawing.Point(345, 42)
        Me.Txt_Cell12.Name = "Txt_Cell12"
        Me.Txt_Cell12.Size = New System.Drawing.Size(84, 21)
        Me.Txt_Cell12.TabIndex = 57
        Me.Txt_Cell12.Value = "欠品区分"
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Width = 933

    End Sub
    Friend WithEvents ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents HeaderCell1 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell9 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell10 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell5 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell6 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell7 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell1 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents HeaderCell13 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Btn_Cell14 As GrapeCity.Win.MultiRow.ButtonCell
    Friend WithEvents Cbo_Cell15 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents HeaderCell2 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell5 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell6 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell7 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell8 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderReceiverCell1 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderReceiverCell2 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderReceiverCell3 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderReceiverCell4 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell3 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell4 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell2 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell3 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell4 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell8 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell16 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell19 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell22 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell25 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell17 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell20 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell23 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell26 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell28 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell29 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Cbo_Cell18 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell21 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell24 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents HeaderReceiverCell5 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Cbo_Cell27 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Cbo_Cell30 As GrapeCity.Win.MultiRow.ComboBoxCell
    Friend WithEvents Txt_Cell13 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell14 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell27 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell30 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell18 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell21 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell15 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell24 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell9 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell10 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell11 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents Txt_Cell12 As GrapeCity.Win.MultiRow.HeaderCell
End Class
