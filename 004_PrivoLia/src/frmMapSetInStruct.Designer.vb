Partial Class frmMapSetInStruct
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtlength1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength5 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength6 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtlength7 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent5 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent6 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent7 As WeldeVio.IT2EXCtextBox
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBasicLength As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdentStart As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdentLength As WeldeVio.IT2EXCtextBox
    Friend WithEvents cboCR As WeldeVio.IT2EXCcmbBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblIdent As System.Windows.Forms.Label
    Friend WithEvents lblCRLF As System.Windows.Forms.Label
    Friend WithEvents lblIdenLength As System.Windows.Forms.Label
    Friend WithEvents lblIdentStart As System.Windows.Forms.Label
    Friend WithEvents lblBasicLength As System.Windows.Forms.Label
    Friend WithEvents txtCtg As WeldeVio.IT2EXCtextBox
    Friend WithEvents lblCtg As System.Windows.Forms.Label
    Friend WithEvents lblKind As System.Windows.Forms.Label
    Friend WithEvents lblset As System.Windows.Forms.Label
    Friend WithEvents lblUsed As System.Windows.Forms.Label
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents txtRecordName7 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName6 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName5 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtKind As WeldeVio.IT2EXCtextBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapSetInStruct))
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.txtCtg = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.lblCtg = New System.Windows.Forms.Label
    Me.lblKind = New System.Windows.Forms.Label
    Me.grp2 = New System.Windows.Forms.GroupBox
    Me.lblset = New System.Windows.Forms.Label
    Me.lblUsed = New System.Windows.Forms.Label
    Me.lblLength = New System.Windows.Forms.Label
    Me.lblIdent = New System.Windows.Forms.Label
    Me.Button7 = New System.Windows.Forms.Button
    Me.Button6 = New System.Windows.Forms.Button
    Me.Button5 = New System.Windows.Forms.Button
    Me.Button4 = New System.Windows.Forms.Button
    Me.Button3 = New System.Windows.Forms.Button
    Me.Button2 = New System.Windows.Forms.Button
    Me.Button1 = New System.Windows.Forms.Button
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label13 = New System.Windows.Forms.Label
    Me.Label12 = New System.Windows.Forms.Label
    Me.Label11 = New System.Windows.Forms.Label
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.CheckBox7 = New System.Windows.Forms.CheckBox
    Me.CheckBox6 = New System.Windows.Forms.CheckBox
    Me.CheckBox5 = New System.Windows.Forms.CheckBox
    Me.CheckBox4 = New System.Windows.Forms.CheckBox
    Me.CheckBox3 = New System.Windows.Forms.CheckBox
    Me.CheckBox2 = New System.Windows.Forms.CheckBox
    Me.CheckBox1 = New System.Windows.Forms.CheckBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtlength1 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength2 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength3 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength4 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength5 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength6 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtlength7 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent1 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent2 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent3 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent4 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent5 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent6 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtIdent7 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName7 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName6 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName5 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName4 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName3 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName2 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtRecordName1 = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.grp1 = New System.Windows.Forms.GroupBox
    Me.cboCR = New WeldeVio.IT2EXCcmbBox(Me.components)
    Me.lblCRLF = New System.Windows.Forms.Label
    Me.txtIdentLength = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.lblIdenLength = New System.Windows.Forms.Label
    Me.lblIdentStart = New System.Windows.Forms.Label
    Me.txtIdentStart = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.lblBasicLength = New System.Windows.Forms.Label
    Me.txtBasicLength = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.txtKind = New WeldeVio.IT2EXCtextBox(Me.components)
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolBar1 = New System.Windows.Forms.ToolBar
    Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
    Me.ToolBar2 = New System.Windows.Forms.ToolBar
    Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
    Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
    Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.Panel1.SuspendLayout()
    Me.grp2.SuspendLayout()
    Me.grp1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Panel1.Controls.Add(Me.txtCtg)
    Me.Panel1.Controls.Add(Me.lblCtg)
    Me.Panel1.Controls.Add(Me.lblKind)
    Me.Panel1.Controls.Add(Me.grp2)
    Me.Panel1.Controls.Add(Me.grp1)
    Me.Panel1.Controls.Add(Me.txtKind)
    Me.Panel1.Location = New System.Drawing.Point(0, 56)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(728, 416)
    Me.Panel1.TabIndex = 0
    '
    'txtCtg
    '
    Me.txtCtg.AllowLower = False
    Me.txtCtg.AllowNumber = False
    Me.txtCtg.AllowUpper = False
    Me.txtCtg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
    Me.txtCtg.DecimalPlace = 0
    Me.txtCtg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtCtg.FormatText = ""
    Me.txtCtg.FractionMode = False
    Me.txtCtg.FractionType = 1
    Me.txtCtg.HankakuOnly = False
    Me.txtCtg.HighlightText = True
    Me.txtCtg.Location = New System.Drawing.Point(296, 16)
    Me.txtCtg.MaxLength = 50
    Me.txtCtg.MaxValue = New Decimal(New Integer() {1024, 0, 0, 0})
    Me.txtCtg.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtCtg.MustBe = True
    Me.txtCtg.Name = "txtCtg"
    Me.txtCtg.ObjectJpName = ""
    Me.txtCtg.ReadOnly = True
    Me.txtCtg.Size = New System.Drawing.Size(80, 22)
    Me.txtCtg.TabIndex = 62
    Me.txtCtg.TabStop = False
    Me.txtCtg.Text = "1"
    Me.txtCtg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtCtg.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtCtg.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtCtg.ZenkakuOnly = False
    '
    'lblCtg
    '
    Me.lblCtg.BackColor = System.Drawing.Color.Transparent
    Me.lblCtg.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblCtg.Location = New System.Drawing.Point(224, 19)
    Me.lblCtg.Name = "lblCtg"
    Me.lblCtg.Size = New System.Drawing.Size(80, 24)
    Me.lblCtg.TabIndex = 61
    Me.lblCtg.Text = "区分："
    '
    'lblKind
    '
    Me.lblKind.BackColor = System.Drawing.Color.Transparent
    Me.lblKind.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblKind.Location = New System.Drawing.Point(24, 18)
    Me.lblKind.Name = "lblKind"
    Me.lblKind.Size = New System.Drawing.Size(80, 24)
    Me.lblKind.TabIndex = 2
    Me.lblKind.Text = "情報種："
    '
    'grp2
    '
    Me.grp2.BackColor = System.Drawing.Color.Transparent
    Me.grp2.Controls.Add(Me.lblset)
    Me.grp2.Controls.Add(Me.lblUsed)
    Me.grp2.Controls.Add(Me.lblLength)
    Me.grp2.Controls.Add(Me.lblIdent)
    Me.grp2.Controls.Add(Me.Button7)
    Me.grp2.Controls.Add(Me.Button6)
    Me.grp2.Controls.Add(Me.Button5)
    Me.grp2.Controls.Add(Me.Button4)
    Me.grp2.Controls.Add(Me.Button3)
    Me.grp2.Controls.Add(Me.Button2)
    Me.grp2.Controls.Add(Me.Button1)
    Me.grp2.Controls.Add(Me.Label14)
    Me.grp2.Controls.Add(Me.Label13)
    Me.grp2.Controls.Add(Me.Label12)
    Me.grp2.Controls.Add(Me.Label11)
    Me.grp2.Controls.Add(Me.Label10)
    Me.grp2.Controls.Add(Me.Label9)
    Me.grp2.Controls.Add(Me.Label8)
    Me.grp2.Controls.Add(Me.CheckBox7)
    Me.grp2.Controls.Add(Me.CheckBox6)
    Me.grp2.Controls.Add(Me.CheckBox5)
    Me.grp2.Controls.Add(Me.CheckBox4)
    Me.grp2.Controls.Add(Me.CheckBox3)
    Me.grp2.Controls.Add(Me.CheckBox2)
    Me.grp2.Controls.Add(Me.CheckBox1)
    Me.grp2.Controls.Add(Me.Label7)
    Me.grp2.Controls.Add(Me.Label6)
    Me.grp2.Controls.Add(Me.Label5)
    Me.grp2.Controls.Add(Me.Label4)
    Me.grp2.Controls.Add(Me.Label3)
    Me.grp2.Controls.Add(Me.Label2)
    Me.grp2.Controls.Add(Me.Label1)
    Me.grp2.Controls.Add(Me.txtlength1)
    Me.grp2.Controls.Add(Me.txtlength2)
    Me.grp2.Controls.Add(Me.txtlength3)
    Me.grp2.Controls.Add(Me.txtlength4)
    Me.grp2.Controls.Add(Me.txtlength5)
    Me.grp2.Controls.Add(Me.txtlength6)
    Me.grp2.Controls.Add(Me.txtlength7)
    Me.grp2.Controls.Add(Me.txtIdent1)
    Me.grp2.Controls.Add(Me.txtIdent2)
    Me.grp2.Controls.Add(Me.txtIdent3)
    Me.grp2.Controls.Add(Me.txtIdent4)
    Me.grp2.Controls.Add(Me.txtIdent5)
    Me.grp2.Controls.Add(Me.txtIdent6)
    Me.grp2.Controls.Add(Me.txtIdent7)
    Me.grp2.Controls.Add(Me.txtRecordName7)
    Me.grp2.Controls.Add(Me.txtRecordName6)
    Me.grp2.Controls.Add(Me.txtRecordName5)
    Me.grp2.Controls.Add(Me.txtRecordName4)
    Me.grp2.Controls.Add(Me.txtRecordName3)
    Me.grp2.Controls.Add(Me.txtRecordName2)
    Me.grp2.Controls.Add(Me.txtRecordName1)
    Me.grp2.Location = New System.Drawing.Point(32, 152)
    Me.grp2.Name = "grp2"
    Me.grp2.Size = New System.Drawing.Size(576, 240)
    Me.grp2.TabIndex = 1
    Me.grp2.TabStop = False
    Me.grp2.Text = "ファイル構造"
    '
    'lblset
    '
    Me.lblset.BackColor = System.Drawing.Color.PowderBlue
    Me.lblset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblset.Location = New System.Drawing.Point(432, 27)
    Me.lblset.Name = "lblset"
    Me.lblset.Size = New System.Drawing.Size(128, 24)
    Me.lblset.TabIndex = 52
    Me.lblset.Text = "レイアウト編集"
    Me.lblset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblUsed
    '
    Me.lblUsed.BackColor = System.Drawing.Color.PowderBlue
    Me.lblUsed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblUsed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblUsed.Location = New System.Drawing.Point(360, 27)
    Me.lblUsed.Name = "lblUsed"
    Me.lblUsed.Size = New System.Drawing.Size(72, 24)
    Me.lblUsed.TabIndex = 51
    Me.lblUsed.Text = "使用有無"
    Me.lblUsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblLength
    '
    Me.lblLength.BackColor = System.Drawing.Color.PowderBlue
    Me.lblLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblLength.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblLength.Location = New System.Drawing.Point(288, 27)
    Me.lblLength.Name = "lblLength"
    Me.lblLength.Size = New System.Drawing.Size(72, 24)
    Me.lblLength.TabIndex = 50
    Me.lblLength.Text = "レコード長"
    Me.lblLength.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblIdent
    '
    Me.lblIdent.BackColor = System.Drawing.Color.PowderBlue
    Me.lblIdent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblIdent.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblIdent.Location = New System.Drawing.Point(216, 27)
    Me.lblIdent.Name = "lblIdent"
    Me.lblIdent.Size = New System.Drawing.Size(72, 24)
    Me.lblIdent.TabIndex = 49
    Me.lblIdent.Text = "識別子"
    Me.lblIdent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Button7
    '
    Me.Button7.BackColor = System.Drawing.SystemColors.Control
    Me.Button7.Enabled = False
    Me.Button7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button7.Location = New System.Drawing.Point(448, 197)
    Me.Button7.Name = "Button7"
    Me.Button7.Size = New System.Drawing.Size(104, 20)
    Me.Button7.TabIndex = 32
    Me.Button7.Text = "レイアウト編集"
    '
    'Button6
    '
    Me.Button6.BackColor = System.Drawing.SystemColors.Control
    Me.Button6.Enabled = False
    Me.Button6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button6.Location = New System.Drawing.Point(448, 173)
    Me.Button6.Name = "Button6"
    Me.Button6.Size = New System.Drawing.Size(104, 20)
    Me.Button6.TabIndex = 28
    Me.Button6.Text = "レイアウト編集"
    '
    'Button5
    '
    Me.Button5.BackColor = System.Drawing.SystemColors.Control
    Me.Button5.Enabled = False
    Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button5.Location = New System.Drawing.Point(448, 149)
    Me.Button5.Name = "Button5"
    Me.Button5.Size = New System.Drawing.Size(104, 20)
    Me.Button5.TabIndex = 24
    Me.Button5.Text = "レイアウト編集"
    '
    'Button4
    '
    Me.Button4.BackColor = System.Drawing.SystemColors.Control
    Me.Button4.Enabled = False
    Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button4.Location = New System.Drawing.Point(448, 125)
    Me.Button4.Name = "Button4"
    Me.Button4.Size = New System.Drawing.Size(104, 20)
    Me.Button4.TabIndex = 20
    Me.Button4.Text = "レイアウト編集"
    '
    'Button3
    '
    Me.Button3.BackColor = System.Drawing.SystemColors.Control
    Me.Button3.Enabled = False
    Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button3.Location = New System.Drawing.Point(448, 101)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(104, 20)
    Me.Button3.TabIndex = 16
    Me.Button3.Text = "レイアウト編集"
    '
    'Button2
    '
    Me.Button2.BackColor = System.Drawing.SystemColors.Control
    Me.Button2.Enabled = False
    Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button2.Location = New System.Drawing.Point(448, 77)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(104, 20)
    Me.Button2.TabIndex = 12
    Me.Button2.Text = "レイアウト編集"
    '
    'Button1
    '
    Me.Button1.BackColor = System.Drawing.SystemColors.Control
    Me.Button1.Enabled = False
    Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button1.Location = New System.Drawing.Point(448, 53)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(104, 20)
    Me.Button1.TabIndex = 8
    Me.Button1.Text = "レイアウト編集"
    '
    'Label14
    '
    Me.Label14.BackColor = System.Drawing.Color.Transparent
    Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label14.Location = New System.Drawing.Point(432, 195)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(128, 24)
    Me.Label14.TabIndex = 41
    '
    'Label13
    '
    Me.Label13.BackColor = System.Drawing.Color.Transparent
    Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label13.Location = New System.Drawing.Point(432, 171)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(128, 24)
    Me.Label13.TabIndex = 40
    '
    'Label12
    '
    Me.Label12.BackColor = System.Drawing.Color.Transparent
    Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label12.Location = New System.Drawing.Point(432, 147)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(128, 24)
    Me.Label12.TabIndex = 39
    '
    'Label11
    '
    Me.Label11.BackColor = System.Drawing.Color.Transparent
    Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label11.Location = New System.Drawing.Point(432, 123)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(128, 24)
    Me.Label11.TabIndex = 38
    '
    'Label10
    '
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label10.Location = New System.Drawing.Point(432, 99)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(128, 24)
    Me.Label10.TabIndex = 37
    '
    'Label9
    '
    Me.Label9.BackColor = System.Drawing.Color.Transparent
    Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label9.Location = New System.Drawing.Point(432, 75)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(128, 24)
    Me.Label9.TabIndex = 36
    '
    'Label8
    '
    Me.Label8.BackColor = System.Drawing.Color.Transparent
    Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label8.Location = New System.Drawing.Point(432, 51)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(128, 24)
    Me.Label8.TabIndex = 35
    '
    'CheckBox7
    '
    Me.CheckBox7.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox7.Location = New System.Drawing.Point(392, 200)
    Me.CheckBox7.Name = "CheckBox7"
    Me.CheckBox7.Size = New System.Drawing.Size(32, 16)
    Me.CheckBox7.TabIndex = 31
    '
    'CheckBox6
    '
    Me.CheckBox6.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox6.Location = New System.Drawing.Point(392, 176)
    Me.CheckBox6.Name = "CheckBox6"
    Me.CheckBox6.Size = New System.Drawing.Size(24, 16)
    Me.CheckBox6.TabIndex = 27
    '
    'CheckBox5
    '
    Me.CheckBox5.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox5.Location = New System.Drawing.Point(392, 152)
    Me.CheckBox5.Name = "CheckBox5"
    Me.CheckBox5.Size = New System.Drawing.Size(32, 16)
    Me.CheckBox5.TabIndex = 23
    '
    'CheckBox4
    '
    Me.CheckBox4.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox4.Location = New System.Drawing.Point(392, 128)
    Me.CheckBox4.Name = "CheckBox4"
    Me.CheckBox4.Size = New System.Drawing.Size(16, 16)
    Me.CheckBox4.TabIndex = 19
    '
    'CheckBox3
    '
    Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox3.Location = New System.Drawing.Point(392, 104)
    Me.CheckBox3.Name = "CheckBox3"
    Me.CheckBox3.Size = New System.Drawing.Size(32, 16)
    Me.CheckBox3.TabIndex = 15
    '
    'CheckBox2
    '
    Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox2.Location = New System.Drawing.Point(392, 80)
    Me.CheckBox2.Name = "CheckBox2"
    Me.CheckBox2.Size = New System.Drawing.Size(32, 16)
    Me.CheckBox2.TabIndex = 11
    '
    'CheckBox1
    '
    Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
    Me.CheckBox1.Location = New System.Drawing.Point(392, 56)
    Me.CheckBox1.Name = "CheckBox1"
    Me.CheckBox1.Size = New System.Drawing.Size(32, 16)
    Me.CheckBox1.TabIndex = 7
    '
    'Label7
    '
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label7.Location = New System.Drawing.Point(360, 195)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(72, 24)
    Me.Label7.TabIndex = 27
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label6.Location = New System.Drawing.Point(360, 171)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(72, 24)
    Me.Label6.TabIndex = 26
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label5.Location = New System.Drawing.Point(360, 147)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(72, 24)
    Me.Label5.TabIndex = 25
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label4.Location = New System.Drawing.Point(360, 123)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(72, 24)
    Me.Label4.TabIndex = 24
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label3.Location = New System.Drawing.Point(360, 99)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(72, 24)
    Me.Label3.TabIndex = 23
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label2.Location = New System.Drawing.Point(360, 75)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(72, 24)
    Me.Label2.TabIndex = 22
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.Location = New System.Drawing.Point(360, 51)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(72, 24)
    Me.Label1.TabIndex = 21
    '
    'txtlength1
    '
    Me.txtlength1.AllowLower = False
    Me.txtlength1.AllowNumber = False
    Me.txtlength1.AllowUpper = False
    Me.txtlength1.DecimalPlace = 0
    Me.txtlength1.Enabled = False
    Me.txtlength1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength1.FormatText = ""
    Me.txtlength1.FractionMode = False
    Me.txtlength1.FractionType = 1
    Me.txtlength1.HankakuOnly = False
    Me.txtlength1.HighlightText = True
    Me.txtlength1.Location = New System.Drawing.Point(288, 51)
    Me.txtlength1.MaxLength = 50
    Me.txtlength1.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength1.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength1.MustBe = False
    Me.txtlength1.Name = "txtlength1"
    Me.txtlength1.ObjectJpName = ""
    Me.txtlength1.Size = New System.Drawing.Size(72, 22)
    Me.txtlength1.TabIndex = 6
    Me.txtlength1.Text = "1"
    Me.txtlength1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength1.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength1.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength1.ZenkakuOnly = False
    '
    'txtlength2
    '
    Me.txtlength2.AllowLower = False
    Me.txtlength2.AllowNumber = False
    Me.txtlength2.AllowUpper = False
    Me.txtlength2.DecimalPlace = 0
    Me.txtlength2.Enabled = False
    Me.txtlength2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength2.FormatText = ""
    Me.txtlength2.FractionMode = False
    Me.txtlength2.FractionType = 1
    Me.txtlength2.HankakuOnly = False
    Me.txtlength2.HighlightText = True
    Me.txtlength2.Location = New System.Drawing.Point(288, 75)
    Me.txtlength2.MaxLength = 50
    Me.txtlength2.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength2.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength2.MustBe = False
    Me.txtlength2.Name = "txtlength2"
    Me.txtlength2.ObjectJpName = ""
    Me.txtlength2.Size = New System.Drawing.Size(72, 22)
    Me.txtlength2.TabIndex = 10
    Me.txtlength2.Text = "1"
    Me.txtlength2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength2.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength2.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength2.ZenkakuOnly = False
    '
    'txtlength3
    '
    Me.txtlength3.AllowLower = False
    Me.txtlength3.AllowNumber = False
    Me.txtlength3.AllowUpper = False
    Me.txtlength3.DecimalPlace = 0
    Me.txtlength3.Enabled = False
    Me.txtlength3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength3.FormatText = ""
    Me.txtlength3.FractionMode = False
    Me.txtlength3.FractionType = 1
    Me.txtlength3.HankakuOnly = False
    Me.txtlength3.HighlightText = True
    Me.txtlength3.Location = New System.Drawing.Point(288, 99)
    Me.txtlength3.MaxLength = 50
    Me.txtlength3.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength3.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength3.MustBe = False
    Me.txtlength3.Name = "txtlength3"
    Me.txtlength3.ObjectJpName = ""
    Me.txtlength3.Size = New System.Drawing.Size(72, 22)
    Me.txtlength3.TabIndex = 14
    Me.txtlength3.Text = "1"
    Me.txtlength3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength3.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength3.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength3.ZenkakuOnly = False
    '
    'txtlength4
    '
    Me.txtlength4.AllowLower = False
    Me.txtlength4.AllowNumber = False
    Me.txtlength4.AllowUpper = False
    Me.txtlength4.DecimalPlace = 0
    Me.txtlength4.Enabled = False
    Me.txtlength4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength4.FormatText = ""
    Me.txtlength4.FractionMode = False
    Me.txtlength4.FractionType = 1
    Me.txtlength4.HankakuOnly = False
    Me.txtlength4.HighlightText = True
    Me.txtlength4.Location = New System.Drawing.Point(288, 123)
    Me.txtlength4.MaxLength = 50
    Me.txtlength4.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength4.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength4.MustBe = False
    Me.txtlength4.Name = "txtlength4"
    Me.txtlength4.ObjectJpName = ""
    Me.txtlength4.Size = New System.Drawing.Size(72, 22)
    Me.txtlength4.TabIndex = 18
    Me.txtlength4.Text = "1"
    Me.txtlength4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength4.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength4.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength4.ZenkakuOnly = False
    '
    'txtlength5
    '
    Me.txtlength5.AllowLower = False
    Me.txtlength5.AllowNumber = False
    Me.txtlength5.AllowUpper = False
    Me.txtlength5.DecimalPlace = 0
    Me.txtlength5.Enabled = False
    Me.txtlength5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength5.FormatText = ""
    Me.txtlength5.FractionMode = False
    Me.txtlength5.FractionType = 1
    Me.txtlength5.HankakuOnly = False
    Me.txtlength5.HighlightText = True
    Me.txtlength5.Location = New System.Drawing.Point(288, 147)
    Me.txtlength5.MaxLength = 50
    Me.txtlength5.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength5.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength5.MustBe = False
    Me.txtlength5.Name = "txtlength5"
    Me.txtlength5.ObjectJpName = ""
    Me.txtlength5.Size = New System.Drawing.Size(72, 22)
    Me.txtlength5.TabIndex = 22
    Me.txtlength5.Text = "1"
    Me.txtlength5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength5.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength5.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength5.ZenkakuOnly = False
    '
    'txtlength6
    '
    Me.txtlength6.AllowLower = False
    Me.txtlength6.AllowNumber = False
    Me.txtlength6.AllowUpper = False
    Me.txtlength6.DecimalPlace = 0
    Me.txtlength6.Enabled = False
    Me.txtlength6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength6.FormatText = ""
    Me.txtlength6.FractionMode = False
    Me.txtlength6.FractionType = 1
    Me.txtlength6.HankakuOnly = False
    Me.txtlength6.HighlightText = True
    Me.txtlength6.Location = New System.Drawing.Point(288, 171)
    Me.txtlength6.MaxLength = 50
    Me.txtlength6.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength6.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength6.MustBe = False
    Me.txtlength6.Name = "txtlength6"
    Me.txtlength6.ObjectJpName = ""
    Me.txtlength6.Size = New System.Drawing.Size(72, 22)
    Me.txtlength6.TabIndex = 26
    Me.txtlength6.Text = "1"
    Me.txtlength6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength6.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength6.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength6.ZenkakuOnly = False
    '
    'txtlength7
    '
    Me.txtlength7.AllowLower = False
    Me.txtlength7.AllowNumber = False
    Me.txtlength7.AllowUpper = False
    Me.txtlength7.DecimalPlace = 0
    Me.txtlength7.Enabled = False
    Me.txtlength7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtlength7.FormatText = ""
    Me.txtlength7.FractionMode = False
    Me.txtlength7.FractionType = 1
    Me.txtlength7.HankakuOnly = False
    Me.txtlength7.HighlightText = True
    Me.txtlength7.Location = New System.Drawing.Point(288, 195)
    Me.txtlength7.MaxLength = 50
    Me.txtlength7.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtlength7.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength7.MustBe = False
    Me.txtlength7.Name = "txtlength7"
    Me.txtlength7.ObjectJpName = ""
    Me.txtlength7.Size = New System.Drawing.Size(72, 22)
    Me.txtlength7.TabIndex = 30
    Me.txtlength7.Text = "1"
    Me.txtlength7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtlength7.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtlength7.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtlength7.ZenkakuOnly = False
    '
    'txtIdent1
    '
    Me.txtIdent1.AllowLower = False
    Me.txtIdent1.AllowNumber = False
    Me.txtIdent1.AllowUpper = False
    Me.txtIdent1.DecimalPlace = 0
    Me.txtIdent1.Enabled = False
    Me.txtIdent1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent1.FormatText = ""
    Me.txtIdent1.FractionMode = False
    Me.txtIdent1.FractionType = 1
    Me.txtIdent1.HankakuOnly = False
    Me.txtIdent1.HighlightText = True
    Me.txtIdent1.Location = New System.Drawing.Point(216, 51)
    Me.txtIdent1.MaxLength = 15
    Me.txtIdent1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent1.MustBe = False
    Me.txtIdent1.Name = "txtIdent1"
    Me.txtIdent1.ObjectJpName = ""
    Me.txtIdent1.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent1.TabIndex = 5
    Me.txtIdent1.Text = "XX"
    Me.txtIdent1.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent1.ZenkakuOnly = False
    '
    'txtIdent2
    '
    Me.txtIdent2.AllowLower = False
    Me.txtIdent2.AllowNumber = False
    Me.txtIdent2.AllowUpper = False
    Me.txtIdent2.DecimalPlace = 0
    Me.txtIdent2.Enabled = False
    Me.txtIdent2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent2.FormatText = ""
    Me.txtIdent2.FractionMode = False
    Me.txtIdent2.FractionType = 1
    Me.txtIdent2.HankakuOnly = False
    Me.txtIdent2.HighlightText = True
    Me.txtIdent2.Location = New System.Drawing.Point(216, 75)
    Me.txtIdent2.MaxLength = 15
    Me.txtIdent2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent2.MustBe = False
    Me.txtIdent2.Name = "txtIdent2"
    Me.txtIdent2.ObjectJpName = ""
    Me.txtIdent2.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent2.TabIndex = 9
    Me.txtIdent2.Text = "XX"
    Me.txtIdent2.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent2.ZenkakuOnly = False
    '
    'txtIdent3
    '
    Me.txtIdent3.AllowLower = False
    Me.txtIdent3.AllowNumber = False
    Me.txtIdent3.AllowUpper = False
    Me.txtIdent3.DecimalPlace = 0
    Me.txtIdent3.Enabled = False
    Me.txtIdent3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent3.FormatText = ""
    Me.txtIdent3.FractionMode = False
    Me.txtIdent3.FractionType = 1
    Me.txtIdent3.HankakuOnly = False
    Me.txtIdent3.HighlightText = True
    Me.txtIdent3.Location = New System.Drawing.Point(216, 99)
    Me.txtIdent3.MaxLength = 15
    Me.txtIdent3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent3.MustBe = False
    Me.txtIdent3.Name = "txtIdent3"
    Me.txtIdent3.ObjectJpName = ""
    Me.txtIdent3.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent3.TabIndex = 13
    Me.txtIdent3.Text = "XX"
    Me.txtIdent3.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent3.ZenkakuOnly = False
    '
    'txtIdent4
    '
    Me.txtIdent4.AllowLower = False
    Me.txtIdent4.AllowNumber = False
    Me.txtIdent4.AllowUpper = False
    Me.txtIdent4.DecimalPlace = 0
    Me.txtIdent4.Enabled = False
    Me.txtIdent4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent4.FormatText = ""
    Me.txtIdent4.FractionMode = False
    Me.txtIdent4.FractionType = 1
    Me.txtIdent4.HankakuOnly = False
    Me.txtIdent4.HighlightText = True
    Me.txtIdent4.Location = New System.Drawing.Point(216, 123)
    Me.txtIdent4.MaxLength = 15
    Me.txtIdent4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent4.MustBe = False
    Me.txtIdent4.Name = "txtIdent4"
    Me.txtIdent4.ObjectJpName = ""
    Me.txtIdent4.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent4.TabIndex = 17
    Me.txtIdent4.Text = "XX"
    Me.txtIdent4.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent4.ZenkakuOnly = False
    '
    'txtIdent5
    '
    Me.txtIdent5.AllowLower = False
    Me.txtIdent5.AllowNumber = False
    Me.txtIdent5.AllowUpper = False
    Me.txtIdent5.DecimalPlace = 0
    Me.txtIdent5.Enabled = False
    Me.txtIdent5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent5.FormatText = ""
    Me.txtIdent5.FractionMode = False
    Me.txtIdent5.FractionType = 1
    Me.txtIdent5.HankakuOnly = False
    Me.txtIdent5.HighlightText = True
    Me.txtIdent5.Location = New System.Drawing.Point(216, 147)
    Me.txtIdent5.MaxLength = 15
    Me.txtIdent5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent5.MustBe = False
    Me.txtIdent5.Name = "txtIdent5"
    Me.txtIdent5.ObjectJpName = ""
    Me.txtIdent5.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent5.TabIndex = 21
    Me.txtIdent5.Text = "XX"
    Me.txtIdent5.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent5.ZenkakuOnly = False
    '
    'txtIdent6
    '
    Me.txtIdent6.AllowLower = False
    Me.txtIdent6.AllowNumber = False
    Me.txtIdent6.AllowUpper = False
    Me.txtIdent6.DecimalPlace = 0
    Me.txtIdent6.Enabled = False
    Me.txtIdent6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent6.FormatText = ""
    Me.txtIdent6.FractionMode = False
    Me.txtIdent6.FractionType = 1
    Me.txtIdent6.HankakuOnly = False
    Me.txtIdent6.HighlightText = True
    Me.txtIdent6.Location = New System.Drawing.Point(216, 171)
    Me.txtIdent6.MaxLength = 15
    Me.txtIdent6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent6.MustBe = False
    Me.txtIdent6.Name = "txtIdent6"
    Me.txtIdent6.ObjectJpName = ""
    Me.txtIdent6.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent6.TabIndex = 25
    Me.txtIdent6.Text = "XX"
    Me.txtIdent6.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent6.ZenkakuOnly = False
    '
    'txtIdent7
    '
    Me.txtIdent7.AllowLower = False
    Me.txtIdent7.AllowNumber = False
    Me.txtIdent7.AllowUpper = False
    Me.txtIdent7.DecimalPlace = 0
    Me.txtIdent7.Enabled = False
    Me.txtIdent7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdent7.FormatText = ""
    Me.txtIdent7.FractionMode = False
    Me.txtIdent7.FractionType = 1
    Me.txtIdent7.HankakuOnly = False
    Me.txtIdent7.HighlightText = True
    Me.txtIdent7.Location = New System.Drawing.Point(216, 195)
    Me.txtIdent7.MaxLength = 15
    Me.txtIdent7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent7.MustBe = False
    Me.txtIdent7.Name = "txtIdent7"
    Me.txtIdent7.ObjectJpName = ""
    Me.txtIdent7.Size = New System.Drawing.Size(72, 22)
    Me.txtIdent7.TabIndex = 29
    Me.txtIdent7.Text = "XX"
    Me.txtIdent7.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtIdent7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtIdent7.ZenkakuOnly = False
    '
    'txtRecordName7
    '
    Me.txtRecordName7.AllowLower = False
    Me.txtRecordName7.AllowNumber = False
    Me.txtRecordName7.AllowUpper = False
    Me.txtRecordName7.DecimalPlace = 0
    Me.txtRecordName7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName7.FormatText = ""
    Me.txtRecordName7.FractionMode = False
    Me.txtRecordName7.FractionType = 1
    Me.txtRecordName7.HankakuOnly = False
    Me.txtRecordName7.HighlightText = True
    Me.txtRecordName7.Location = New System.Drawing.Point(24, 195)
    Me.txtRecordName7.MaxLength = 50
    Me.txtRecordName7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName7.MustBe = False
    Me.txtRecordName7.Name = "txtRecordName7"
    Me.txtRecordName7.ObjectJpName = ""
    Me.txtRecordName7.ReadOnly = True
    Me.txtRecordName7.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName7.TabIndex = 6
    Me.txtRecordName7.TabStop = False
    Me.txtRecordName7.Text = "ファイルトレーラ"
    Me.txtRecordName7.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName7.ZenkakuOnly = False
    '
    'txtRecordName6
    '
    Me.txtRecordName6.AllowLower = False
    Me.txtRecordName6.AllowNumber = False
    Me.txtRecordName6.AllowUpper = False
    Me.txtRecordName6.DecimalPlace = 0
    Me.txtRecordName6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName6.FormatText = ""
    Me.txtRecordName6.FractionMode = False
    Me.txtRecordName6.FractionType = 1
    Me.txtRecordName6.HankakuOnly = False
    Me.txtRecordName6.HighlightText = True
    Me.txtRecordName6.Location = New System.Drawing.Point(24, 171)
    Me.txtRecordName6.MaxLength = 50
    Me.txtRecordName6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName6.MustBe = False
    Me.txtRecordName6.Name = "txtRecordName6"
    Me.txtRecordName6.ObjectJpName = ""
    Me.txtRecordName6.ReadOnly = True
    Me.txtRecordName6.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName6.TabIndex = 5
    Me.txtRecordName6.TabStop = False
    Me.txtRecordName6.Text = "伝票トレーラ"
    Me.txtRecordName6.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName6.ZenkakuOnly = False
    '
    'txtRecordName5
    '
    Me.txtRecordName5.AllowLower = False
    Me.txtRecordName5.AllowNumber = False
    Me.txtRecordName5.AllowUpper = False
    Me.txtRecordName5.DecimalPlace = 0
    Me.txtRecordName5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName5.FormatText = ""
    Me.txtRecordName5.FractionMode = False
    Me.txtRecordName5.FractionType = 1
    Me.txtRecordName5.HankakuOnly = False
    Me.txtRecordName5.HighlightText = True
    Me.txtRecordName5.Location = New System.Drawing.Point(24, 147)
    Me.txtRecordName5.MaxLength = 50
    Me.txtRecordName5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName5.MustBe = False
    Me.txtRecordName5.Name = "txtRecordName5"
    Me.txtRecordName5.ObjectJpName = ""
    Me.txtRecordName5.ReadOnly = True
    Me.txtRecordName5.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName5.TabIndex = 4
    Me.txtRecordName5.TabStop = False
    Me.txtRecordName5.Text = "伝票明細オプション"
    Me.txtRecordName5.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName5.ZenkakuOnly = False
    '
    'txtRecordName4
    '
    Me.txtRecordName4.AllowLower = False
    Me.txtRecordName4.AllowNumber = False
    Me.txtRecordName4.AllowUpper = False
    Me.txtRecordName4.DecimalPlace = 0
    Me.txtRecordName4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName4.FormatText = ""
    Me.txtRecordName4.FractionMode = False
    Me.txtRecordName4.FractionType = 1
    Me.txtRecordName4.HankakuOnly = False
    Me.txtRecordName4.HighlightText = True
    Me.txtRecordName4.Location = New System.Drawing.Point(24, 123)
    Me.txtRecordName4.MaxLength = 50
    Me.txtRecordName4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName4.MustBe = False
    Me.txtRecordName4.Name = "txtRecordName4"
    Me.txtRecordName4.ObjectJpName = ""
    Me.txtRecordName4.ReadOnly = True
    Me.txtRecordName4.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName4.TabIndex = 3
    Me.txtRecordName4.TabStop = False
    Me.txtRecordName4.Text = "伝票明細"
    Me.txtRecordName4.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName4.ZenkakuOnly = False
    '
    'txtRecordName3
    '
    Me.txtRecordName3.AllowLower = False
    Me.txtRecordName3.AllowNumber = False
    Me.txtRecordName3.AllowUpper = False
    Me.txtRecordName3.DecimalPlace = 0
    Me.txtRecordName3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName3.FormatText = ""
    Me.txtRecordName3.FractionMode = False
    Me.txtRecordName3.FractionType = 1
    Me.txtRecordName3.HankakuOnly = False
    Me.txtRecordName3.HighlightText = True
    Me.txtRecordName3.Location = New System.Drawing.Point(24, 99)
    Me.txtRecordName3.MaxLength = 50
    Me.txtRecordName3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName3.MustBe = False
    Me.txtRecordName3.Name = "txtRecordName3"
    Me.txtRecordName3.ObjectJpName = ""
    Me.txtRecordName3.ReadOnly = True
    Me.txtRecordName3.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName3.TabIndex = 2
    Me.txtRecordName3.TabStop = False
    Me.txtRecordName3.Text = "伝票ヘッダオプション"
    Me.txtRecordName3.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName3.ZenkakuOnly = False
    '
    'txtRecordName2
    '
    Me.txtRecordName2.AllowLower = False
    Me.txtRecordName2.AllowNumber = False
    Me.txtRecordName2.AllowUpper = False
    Me.txtRecordName2.DecimalPlace = 0
    Me.txtRecordName2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName2.FormatText = ""
    Me.txtRecordName2.FractionMode = False
    Me.txtRecordName2.FractionType = 1
    Me.txtRecordName2.HankakuOnly = False
    Me.txtRecordName2.HighlightText = True
    Me.txtRecordName2.Location = New System.Drawing.Point(24, 75)
    Me.txtRecordName2.MaxLength = 50
    Me.txtRecordName2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName2.MustBe = False
    Me.txtRecordName2.Name = "txtRecordName2"
    Me.txtRecordName2.ObjectJpName = ""
    Me.txtRecordName2.ReadOnly = True
    Me.txtRecordName2.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName2.TabIndex = 1
    Me.txtRecordName2.TabStop = False
    Me.txtRecordName2.Text = "伝票ヘッダ"
    Me.txtRecordName2.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName2.ZenkakuOnly = False
    '
    'txtRecordName1
    '
    Me.txtRecordName1.AllowLower = False
    Me.txtRecordName1.AllowNumber = False
    Me.txtRecordName1.AllowUpper = False
    Me.txtRecordName1.DecimalPlace = 0
    Me.txtRecordName1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtRecordName1.FormatText = ""
    Me.txtRecordName1.FractionMode = False
    Me.txtRecordName1.FractionType = 1
    Me.txtRecordName1.HankakuOnly = False
    Me.txtRecordName1.HighlightText = True
    Me.txtRecordName1.Location = New System.Drawing.Point(24, 51)
    Me.txtRecordName1.MaxLength = 50
    Me.txtRecordName1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName1.MustBe = False
    Me.txtRecordName1.Name = "txtRecordName1"
    Me.txtRecordName1.ObjectJpName = ""
    Me.txtRecordName1.ReadOnly = True
    Me.txtRecordName1.Size = New System.Drawing.Size(192, 22)
    Me.txtRecordName1.TabIndex = 0
    Me.txtRecordName1.TabStop = False
    Me.txtRecordName1.Text = "ファイルヘッダ"
    Me.txtRecordName1.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtRecordName1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtRecordName1.ZenkakuOnly = False
    '
    'grp1
    '
    Me.grp1.BackColor = System.Drawing.Color.Transparent
    Me.grp1.Controls.Add(Me.cboCR)
    Me.grp1.Controls.Add(Me.lblCRLF)
    Me.grp1.Controls.Add(Me.txtIdentLength)
    Me.grp1.Controls.Add(Me.lblIdenLength)
    Me.grp1.Controls.Add(Me.lblIdentStart)
    Me.grp1.Controls.Add(Me.txtIdentStart)
    Me.grp1.Controls.Add(Me.lblBasicLength)
    Me.grp1.Controls.Add(Me.txtBasicLength)
    Me.grp1.Location = New System.Drawing.Point(32, 48)
    Me.grp1.Name = "grp1"
    Me.grp1.Size = New System.Drawing.Size(576, 88)
    Me.grp1.TabIndex = 0
    Me.grp1.TabStop = False
    Me.grp1.Text = "基本情報"
    '
    'cboCR
    '
    Me.cboCR.AllowLower = False
    Me.cboCR.AllowNumber = False
    Me.cboCR.AllowUpper = False
    Me.cboCR.DecimalPlace = 0
    Me.cboCR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboCR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cboCR.FormatText = ""
    Me.cboCR.Fraction_Mode = False
    Me.cboCR.FractionType = 1
    Me.cboCR.HankakuOnly = False
    Me.cboCR.HighlightText = True
    Me.cboCR.Items.AddRange(New Object() {"なし", "CRLF", "CR", "LF"})
    Me.cboCR.Location = New System.Drawing.Point(400, 24)
    Me.cboCR.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.cboCR.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.cboCR.MustBe = False
    Me.cboCR.Name = "cboCR"
    Me.cboCR.ObjectJpName = ""
    Me.cboCR.PressSearchMode = WeldeVio.IT2EXCcmbBox.CAUGHT_STATE.MATCH_ON_FIRST
    Me.cboCR.Size = New System.Drawing.Size(72, 23)
    Me.cboCR.SplitChr = ":"
    Me.cboCR.SplitMode = 0
    Me.cboCR.TabIndex = 2
    Me.cboCR.TextMode = WeldeVio.IT2EXCcmbBox.INPUT_MODE.TEXT
    Me.cboCR.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.cboCR.ZenkakuOnly = False
    '
    'lblCRLF
    '
    Me.lblCRLF.BackColor = System.Drawing.Color.PowderBlue
    Me.lblCRLF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblCRLF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblCRLF.Location = New System.Drawing.Point(272, 24)
    Me.lblCRLF.Name = "lblCRLF"
    Me.lblCRLF.Size = New System.Drawing.Size(128, 24)
    Me.lblCRLF.TabIndex = 58
    Me.lblCRLF.Text = "改行コード"
    Me.lblCRLF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtIdentLength
    '
    Me.txtIdentLength.AllowLower = False
    Me.txtIdentLength.AllowNumber = False
    Me.txtIdentLength.AllowUpper = False
    Me.txtIdentLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
    Me.txtIdentLength.DecimalPlace = 0
    Me.txtIdentLength.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdentLength.FormatText = ""
    Me.txtIdentLength.FractionMode = False
    Me.txtIdentLength.FractionType = 1
    Me.txtIdentLength.HankakuOnly = False
    Me.txtIdentLength.HighlightText = True
    Me.txtIdentLength.Location = New System.Drawing.Point(400, 48)
    Me.txtIdentLength.MaxLength = 0
    Me.txtIdentLength.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtIdentLength.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtIdentLength.MustBe = True
    Me.txtIdentLength.Name = "txtIdentLength"
    Me.txtIdentLength.ObjectJpName = ""
    Me.txtIdentLength.Size = New System.Drawing.Size(72, 22)
    Me.txtIdentLength.TabIndex = 4
    Me.txtIdentLength.Text = "1"
    Me.txtIdentLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtIdentLength.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtIdentLength.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtIdentLength.ZenkakuOnly = False
    '
    'lblIdenLength
    '
    Me.lblIdenLength.BackColor = System.Drawing.Color.PowderBlue
    Me.lblIdenLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblIdenLength.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblIdenLength.Location = New System.Drawing.Point(272, 48)
    Me.lblIdenLength.Name = "lblIdenLength"
    Me.lblIdenLength.Size = New System.Drawing.Size(128, 24)
    Me.lblIdenLength.TabIndex = 56
    Me.lblIdenLength.Text = "識別子バイト数"
    Me.lblIdenLength.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblIdentStart
    '
    Me.lblIdentStart.BackColor = System.Drawing.Color.PowderBlue
    Me.lblIdentStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblIdentStart.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblIdentStart.Location = New System.Drawing.Point(24, 48)
    Me.lblIdentStart.Name = "lblIdentStart"
    Me.lblIdentStart.Size = New System.Drawing.Size(128, 24)
    Me.lblIdentStart.TabIndex = 55
    Me.lblIdentStart.Text = "識別子開始バイト数"
    Me.lblIdentStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtIdentStart
    '
    Me.txtIdentStart.AllowLower = False
    Me.txtIdentStart.AllowNumber = False
    Me.txtIdentStart.AllowUpper = False
    Me.txtIdentStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
    Me.txtIdentStart.DecimalPlace = 0
    Me.txtIdentStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtIdentStart.FormatText = ""
    Me.txtIdentStart.FractionMode = False
    Me.txtIdentStart.FractionType = 1
    Me.txtIdentStart.HankakuOnly = False
    Me.txtIdentStart.HighlightText = True
    Me.txtIdentStart.Location = New System.Drawing.Point(152, 48)
    Me.txtIdentStart.MaxLength = 0
    Me.txtIdentStart.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtIdentStart.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtIdentStart.MustBe = True
    Me.txtIdentStart.Name = "txtIdentStart"
    Me.txtIdentStart.ObjectJpName = ""
    Me.txtIdentStart.Size = New System.Drawing.Size(72, 22)
    Me.txtIdentStart.TabIndex = 3
    Me.txtIdentStart.Text = "1"
    Me.txtIdentStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtIdentStart.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtIdentStart.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtIdentStart.ZenkakuOnly = False
    '
    'lblBasicLength
    '
    Me.lblBasicLength.BackColor = System.Drawing.Color.PowderBlue
    Me.lblBasicLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblBasicLength.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblBasicLength.Location = New System.Drawing.Point(24, 24)
    Me.lblBasicLength.Name = "lblBasicLength"
    Me.lblBasicLength.Size = New System.Drawing.Size(128, 24)
    Me.lblBasicLength.TabIndex = 49
    Me.lblBasicLength.Text = "基本レコード長"
    Me.lblBasicLength.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtBasicLength
    '
    Me.txtBasicLength.AllowLower = False
    Me.txtBasicLength.AllowNumber = False
    Me.txtBasicLength.AllowUpper = False
    Me.txtBasicLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
    Me.txtBasicLength.DecimalPlace = 0
    Me.txtBasicLength.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtBasicLength.FormatText = ""
    Me.txtBasicLength.FractionMode = False
    Me.txtBasicLength.FractionType = 1
    Me.txtBasicLength.HankakuOnly = False
    Me.txtBasicLength.HighlightText = True
    Me.txtBasicLength.Location = New System.Drawing.Point(152, 24)
    Me.txtBasicLength.MaxLength = 0
    Me.txtBasicLength.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
    Me.txtBasicLength.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtBasicLength.MustBe = True
    Me.txtBasicLength.Name = "txtBasicLength"
    Me.txtBasicLength.ObjectJpName = ""
    Me.txtBasicLength.Size = New System.Drawing.Size(72, 22)
    Me.txtBasicLength.TabIndex = 1
    Me.txtBasicLength.Text = "1"
    Me.txtBasicLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtBasicLength.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.NUMBER
    Me.txtBasicLength.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtBasicLength.ZenkakuOnly = False
    '
    'txtKind
    '
    Me.txtKind.AllowLower = False
    Me.txtKind.AllowNumber = False
    Me.txtKind.AllowUpper = False
    Me.txtKind.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
    Me.txtKind.DecimalPlace = 0
    Me.txtKind.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtKind.FormatText = ""
    Me.txtKind.FractionMode = False
    Me.txtKind.FractionType = 1
    Me.txtKind.HankakuOnly = False
    Me.txtKind.HighlightText = True
    Me.txtKind.Location = New System.Drawing.Point(104, 16)
    Me.txtKind.MaxLength = 50
    Me.txtKind.MaxValue = New Decimal(New Integer() {1024, 0, 0, 0})
    Me.txtKind.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtKind.MustBe = True
    Me.txtKind.Name = "txtKind"
    Me.txtKind.ObjectJpName = ""
    Me.txtKind.ReadOnly = True
    Me.txtKind.Size = New System.Drawing.Size(80, 22)
    Me.txtKind.TabIndex = 60
    Me.txtKind.TabStop = False
    Me.txtKind.Text = "1"
    Me.txtKind.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtKind.TextMode = WeldeVio.IT2EXCtextBox.INPUT_MODE.TEXT
    Me.txtKind.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtKind.ZenkakuOnly = False
    '
    'ImageList1
    '
    Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
    Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Green
    '
    'ToolBar1
    '
    Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
    Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
    Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
    Me.ToolBar1.Divider = False
    Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
    Me.ToolBar1.DropDownArrows = True
    Me.ToolBar1.ImageList = Me.ImageList1
    Me.ToolBar1.Location = New System.Drawing.Point(590, 1)
    Me.ToolBar1.Name = "ToolBar1"
    Me.ToolBar1.ShowToolTips = True
    Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
    Me.ToolBar1.TabIndex = 3
    '
    'ToolBarButton1
    '
    Me.ToolBarButton1.ImageIndex = 0
    Me.ToolBarButton1.Text = "閉じる"
    '
    'ToolBar2
    '
    Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
    Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2, Me.ToolBarButton3})
    Me.ToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
    Me.ToolBar2.Divider = False
    Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
    Me.ToolBar2.DropDownArrows = True
    Me.ToolBar2.ImageList = Me.ImageList1
    Me.ToolBar2.Location = New System.Drawing.Point(10, 1)
    Me.ToolBar2.Name = "ToolBar2"
    Me.ToolBar2.ShowToolTips = True
    Me.ToolBar2.Size = New System.Drawing.Size(120, 55)
    Me.ToolBar2.TabIndex = 4
    '
    'ToolBarButton2
    '
    Me.ToolBarButton2.ImageIndex = 2
    Me.ToolBarButton2.Text = "　保存　"
    '
    'ToolBarButton3
    '
    Me.ToolBarButton3.ImageIndex = 3
    Me.ToolBarButton3.Text = "取消"
    '
    'oemImageList
    '
    Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
    Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
    Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
    '
    'frmMapSetInStruct
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
    Me.ClientSize = New System.Drawing.Size(640, 460)
    Me.Controls.Add(Me.ToolBar2)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.ToolBar1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "frmMapSetInStruct"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "frmMapSetInStruct"
    Me.Panel1.ResumeLayout(False)
    Me.grp2.ResumeLayout(False)
    Me.grp1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
