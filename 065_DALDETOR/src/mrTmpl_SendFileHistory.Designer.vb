<System.ComponentModel.ToolboxItem(True)> _
Partial Public Class mrTmpl_SendFileHistory
    Inherits GrapeCity.Win.MultiRow.Template

    'Template は、Windows フォームまたはコンポーネントを編集するために、WinForm デザイナーで必要です。
    'このメソッドを使用して変更しないでください。コード エディターを使用して保存してください。
    Friend WithEvents Txt_Cell1 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell2 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell3 As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents Txt_Cell4 As GrapeCity.Win.MultiRow.TextBoxCell
    Private components As System.ComponentModel.IContainer
    Private ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents HeaderCell1 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell2 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell3 As GrapeCity.Win.MultiRow.HeaderCell
    Friend WithEvents HeaderCell4 As GrapeCity.Win.MultiRow.HeaderCell

    Public Sub New()
        ' この呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub
    
    'コンポーネントの後処理を実行するために Template はオーバーライドされます。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    
    'Win フォーム デザイナで必要です。
    'Win フォームを変更するには、Win フォーム デザイナを使用してください。コード エディタを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection()
        Me.HeaderCell1 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell2 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell3 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.HeaderCell4 = New GrapeCity.Win.MultiRow.HeaderCell()
        Me.Txt_Cell1 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell2 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell3 = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.Txt_Cell4 = New GrapeCity.Win.MultiRow.TextBoxCell()
        '
        'Row
        '
        Me.Row.Cells.Add(Me.Txt_Cell1)
        Me.Row.Cells.Add(Me.Txt_Cell2)
        Me.Row.Cells.Add(Me.Txt_Cell3)
        Me.Row.Cells.Add(Me.Txt_Cell4)
        Me.Row.Height = 21
        Me.Row.Width = 620
        '
        'ColumnHeaderSection1
        '
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.HeaderCell4)
        Me.ColumnHeaderSection1.Height = 21
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.ColumnHeaderSection1.Width = 620
        '
        'HeaderCell1
        '
        Me.HeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCell1.Name = "HeaderCell1"
        Me.HeaderCell1.Size = New System.Drawing.Size(140, 21)
        Me.HeaderCell1.TabIndex = 0
        '
        'HeaderCell2
        '
        Me.HeaderCell2.Location = New System.Drawing.Point(140, 0)
        Me.HeaderCell2.Name = "HeaderCell2"
        Me.HeaderCell2.Size = New System.Drawing.Size(100, 21)
        Me.HeaderCell2.TabIndex = 1
        '
        'HeaderCell3
        '
        Me.HeaderCell3.Location = New System.Drawing.Point(240, 0)
        Me.HeaderCell3.Name = "HeaderCell3"
        Me.HeaderCell3.Size = New System.Drawing.Size(280, 21)
        Me.HeaderCell3.TabIndex = 2
        '
        'HeaderCell4
        '
        Me.HeaderCell4.Location = New System.Drawing.Point(520, 0)
        Me.HeaderCell4.Name = "HeaderCell4"
        Me.HeaderCell4.Size = New System.Drawing.Size(100, 21)
        Me.HeaderCell4.TabIndex = 3
        '
        'Txt_Cell1
        '
        Me.Txt_Cell1.Location = New System.Drawing.Point(0, 0)
        Me.Txt_Cell1.Name = "Txt_Cell1"
        Me.Txt_Cell1.Size = New System.Drawing.Size(140, 21)
        Me.Txt_Cell1.TabIndex = 0
        '
        'Txt_Cell2
        '
        Me.Txt_Cell2.Location = New System.Drawing.Point(140, 0)
        Me.Txt_Cell2.Name = "Txt_Cell2"
        Me.Txt_Cell2.Size = New System.Drawing.Size(100, 21)
        Me.Txt_Cell2.TabIndex = 1
        '
        'Txt_Cell3
        '
        Me.Txt_Cell3.Location = New System.Drawing.Point(240, 0)
        Me.Txt_Cell3.Name = "Txt_Cell3"
        Me.Txt_Cell3.Size = New System.Drawing.Size(280, 21)
        Me.Txt_Cell3.TabIndex = 2
        '
        'Txt_Cell4
        '
        Me.Txt_Cell4.Location = New System.Drawing.Point(520, 0)
        Me.Txt_Cell4.Name = "Txt_Cell4"
        Me.Txt_Cell4.Size = New System.Drawing.Size(100, 21)
        Me.Txt_Cell4.TabIndex = 3
        '
        'mrTmpl_SendFileHistory
        '
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Height = 42
        Me.Width = 620

    End Sub
End Class
