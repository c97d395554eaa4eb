Partial Class FrmSuggestions
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents txtSuggest As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkAgree As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlUserFunc As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSuggestions))
        Me.btnEnter = New System.Windows.Forms.Button
        Me.txtSuggest = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkAgree = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlUserFunc = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnEnter
        '
        Me.btnEnter.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnter.Location = New System.Drawing.Point(336, 456)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(120, 32)
        Me.btnEnter.TabIndex = 0
        Me.btnEnter.Text = "次　　へ"
        '
        'txtSuggest
        '
        Me.txtSuggest.AutoSize = False
        Me.txtSuggest.Location = New System.Drawing.Point(16, 64)
        Me.txtSuggest.Multiline = True
        Me.txtSuggest.Name = "txtSuggest"
        Me.txtSuggest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSuggest.Size = New System.Drawing.Size(560, 150)
        Me.txtSuggest.TabIndex = 1
        Me.txtSuggest.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "バージョンアップ内容及びユーザ選択機能"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 424)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(320, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "上記の内容で問題なければ、下記のチェックボックスをチェック後、[次へ]ボタンを押してください。" & _
            ""
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(464, 456)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'chkAgree
        '
        Me.chkAgree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkAgree.Location = New System.Drawing.Point(16, 464)
        Me.chkAgree.Name = "chkAgree"
        Me.chkAgree.Size = New System.Drawing.Size(304, 16)
        Me.chkAgree.TabIndex = 5
        Me.chkAgree.Text = "バージョンアップ内容及びユーザ選択機能を確認しました"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 232)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(552, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "ユーザ選択機能　　以下機能に関しては、利用の有無を選択することができます"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(432, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "バージョンアップ内容　　本バージョンアップで以下の内容が反映されます"
        '
        'pnlUserFunc
        '
        Me.pnlUserFunc.AutoScroll = True
        Me.pnlUserFunc.BackColor = System.Drawing.Color.White
        Me.pnlUserFunc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlUserFunc.Location = New System.Drawing.Point(16, 264)
        Me.pnlUserFunc.Name = "pnlUserFunc"
        Me.pnlUserFunc.Size = New System.Drawing.Size(560, 150)
        Me.pnlUserFunc.TabIndex = 9
        '
        'Timer1
        '
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 248)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(432, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "利用する機能にチェックをしてください"
        '
        'FrmSuggestions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(590, 500)
        Me.Controls.Add(Me.pnlUserFunc)
        Me.Controls.Add(Me.chkAgree)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSuggest)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSuggestions"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "バージョンアップ内容及びユーザ選択機能"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
