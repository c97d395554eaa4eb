Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ014

Partial Public Class ClsITF031
	Inherits ITZP.ClsITZ013

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctl_Main_Panel As System.Windows.Forms.Panel
    Friend WithEvents lbl_Select As System.Windows.Forms.Label
    Friend WithEvents cmd_Preview As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctlReportList As System.Windows.Forms.ListView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF031))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "ClsITA032", System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "受注プルーフリスト")}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "ClsITA042", System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)))}, -1)
        Me.ctl_Main_Panel = New System.Windows.Forms.Panel
        Me.ctlReportList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.cmd_Preview = New System.Windows.Forms.Button
        Me.lbl_Select = New System.Windows.Forms.Label
        Me.ctl_Main_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 52)
        Me.ctlToolBar.Visible = True
        '
        'ctl_Main_Panel
        '
        Me.ctl_Main_Panel.BackColor = System.Drawing.Color.Beige
        Me.ctl_Main_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Main_Panel.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlReportList, Me.cmd_Preview, Me.lbl_Select})
        Me.ctl_Main_Panel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Main_Panel.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Main_Panel.Name = "ctl_Main_Panel"
        Me.ctl_Main_Panel.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Main_Panel.TabIndex = 2
        '
        'ctlReportList
        '
        Me.ctlReportList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ctlReportList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlReportList.FullRowSelect = True
        Me.ctlReportList.GridLines = True
        Me.ctlReportList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ctlReportList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2})
        Me.ctlReportList.Location = New System.Drawing.Point(10, 40)
        Me.ctlReportList.Name = "ctlReportList"
        Me.ctlReportList.Size = New System.Drawing.Size(370, 220)
        Me.ctlReportList.TabIndex = 2
        Me.ctlReportList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "帳票ID"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "帳票名"
        Me.ColumnHeader2.Width = 300
        '
        'cmd_Preview
        '
        Me.cmd_Preview.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmd_Preview.ForeColor = System.Drawing.Color.Blue
        Me.cmd_Preview.Location = New System.Drawing.Point(100, 270)
        Me.cmd_Preview.Name = "cmd_Preview"
        Me.cmd_Preview.Size = New System.Drawing.Size(180, 40)
        Me.cmd_Preview.TabIndex = 1
        Me.cmd_Preview.Text = "設定の実行"
        '
        'lbl_Select
        '
        Me.lbl_Select.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Select.Location = New System.Drawing.Point(10, 10)
        Me.lbl_Select.Name = "lbl_Select"
        Me.lbl_Select.Size = New System.Drawing.Size(280, 20)
        Me.lbl_Select.TabIndex = 0
        Me.lbl_Select.Text = "一覧から帳票を選択してください"
        '
        'ClsITF031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctl_Main_Panel, Me.ctlToolBar})
        Me.Name = "ClsITF031"
        Me.ctl_Main_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
