<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITOPZP999
#Region "Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtZ1 = New System.Windows.Forms.TextBox
        Me.TxtO1 = New System.Windows.Forms.TextBox
        Me.cmbZ = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbO = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtZ2 = New System.Windows.Forms.TextBox
        Me.TxtO2 = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtZ3 = New System.Windows.Forms.TextBox
        Me.TxtO3 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ITZ99Z.p_strChainCD:NM"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ITZO99Z.p_strVenderCD:NM"
        '
        'txtZ1
        '
        Me.txtZ1.Location = New System.Drawing.Point(216, 11)
        Me.txtZ1.Name = "txtZ1"
        Me.txtZ1.ReadOnly = True
        Me.txtZ1.Size = New System.Drawing.Size(272, 19)
        Me.txtZ1.TabIndex = 2
        Me.txtZ1.Text = ""
        '
        'TxtO1
        '
        Me.TxtO1.Location = New System.Drawing.Point(216, 34)
        Me.TxtO1.Name = "TxtO1"
        Me.TxtO1.ReadOnly = True
        Me.TxtO1.Size = New System.Drawing.Size(272, 19)
        Me.TxtO1.TabIndex = 3
        Me.TxtO1.Text = ""
        '
        'cmbZ
        '
        Me.cmbZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZ.Location = New System.Drawing.Point(216, 57)
        Me.cmbZ.Name = "cmbZ"
        Me.cmbZ.Size = New System.Drawing.Size(184, 20)
        Me.cmbZ.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(208, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "quateren.mdb = 納品日:ITZP09G"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(208, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "外部.mdb = 納品日ITZP09G"
        '
        'cmbO
        '
        Me.cmbO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbO.Location = New System.Drawing.Point(216, 107)
        Me.cmbO.Name = "cmbO"
        Me.cmbO.Size = New System.Drawing.Size(184, 20)
        Me.cmbO.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 240)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "ITZ99Z"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(136, 240)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 24)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "ITO99Z"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(264, 240)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 24)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "両方"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(8, 312)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(480, 24)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "履歴格納"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(264, 280)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 24)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "両方"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(136, 280)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(120, 24)
        Me.Button6.TabIndex = 13
        Me.Button6.Text = "ITO99Z.sysconf"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(8, 280)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 24)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "ITZ99Z.sysconf"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "ITZP09E.sysconf"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(208, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "ITZP09E.sysconf"
        '
        'TxtZ2
        '
        Me.TxtZ2.Location = New System.Drawing.Point(216, 160)
        Me.TxtZ2.Name = "TxtZ2"
        Me.TxtZ2.ReadOnly = True
        Me.TxtZ2.Size = New System.Drawing.Size(272, 19)
        Me.TxtZ2.TabIndex = 17
        Me.TxtZ2.Text = ""
        '
        'TxtO2
        '
        Me.TxtO2.Location = New System.Drawing.Point(216, 184)
        Me.TxtO2.Name = "TxtO2"
        Me.TxtO2.ReadOnly = True
        Me.TxtO2.Size = New System.Drawing.Size(272, 19)
        Me.TxtO2.TabIndex = 18
        Me.TxtO2.Text = ""
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(416, 240)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 24)
        Me.Button8.TabIndex = 19
        Me.Button8.Text = "クリア"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(416, 280)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(72, 24)
        Me.Button9.TabIndex = 20
        Me.Button9.Text = "クリア"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(208, 16)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "接続MDB　= P_strDBPath"
        '
        'TxtZ3
        '
        Me.TxtZ3.Location = New System.Drawing.Point(216, 83)
        Me.TxtZ3.Name = "TxtZ3"
        Me.TxtZ3.ReadOnly = True
        Me.TxtZ3.Size = New System.Drawing.Size(272, 19)
        Me.TxtZ3.TabIndex = 22
        Me.TxtZ3.Text = ""
        '
        'TxtO3
        '
        Me.TxtO3.Location = New System.Drawing.Point(216, 132)
        Me.TxtO3.Name = "TxtO3"
        Me.TxtO3.ReadOnly = True
        Me.TxtO3.Size = New System.Drawing.Size(272, 19)
        Me.TxtO3.TabIndex = 23
        Me.TxtO3.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(208, 16)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "接続MDB　= P_strDBPath"
        '
        'ClsITOPZP999
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(496, 341)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label8, Me.TxtO3, Me.TxtZ3, Me.Label7, Me.Button9, Me.Button8, Me.TxtO2, Me.TxtZ2, Me.Label6, Me.Label5, Me.Button5, Me.Button6, Me.Button7, Me.Button4, Me.Button3, Me.Button2, Me.Button1, Me.cmbO, Me.Label4, Me.Label3, Me.cmbZ, Me.TxtO1, Me.txtZ1, Me.Label2, Me.Label1})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPZP999"
        Me.Text = "オプション機能ITOPZP"
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZ1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtO1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbZ As System.Windows.Forms.ComboBox
    Friend WithEvents cmbO As System.Windows.Forms.ComboBox
    Friend WithEvents TxtZ2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtO2 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtZ3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtO3 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
