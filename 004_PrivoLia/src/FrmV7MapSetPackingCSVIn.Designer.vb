Partial Class FrmV7MapSetPackingCSVIn
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnToR As System.Windows.Forms.Button
    Friend WithEvents btnToL As System.Windows.Forms.Button
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblTiTle As System.Windows.Forms.Label
    Friend WithEvents lblexp As System.Windows.Forms.Label
    Friend WithEvents lblL As System.Windows.Forms.Label
    Friend WithEvents lblR As System.Windows.Forms.Label
    Friend WithEvents ToolBar3 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkUseRecord3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseRecord2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseRecord1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7MapSetPackingCSVIn))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkUseRecord3 = New System.Windows.Forms.CheckBox
        Me.chkUseRecord2 = New System.Windows.Forms.CheckBox
        Me.chkUseRecord1 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTiTle = New System.Windows.Forms.Label
        Me.lblexp = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.lblL = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnToR = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnToL = New System.Windows.Forms.Button
        Me.lblR = New System.Windows.Forms.Label
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBar3 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.lblTiTle)
        Me.Panel1.Controls.Add(Me.lblexp)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(-16, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(896, 616)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.chkUseRecord3)
        Me.Panel5.Controls.Add(Me.chkUseRecord2)
        Me.Panel5.Controls.Add(Me.chkUseRecord1)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Location = New System.Drawing.Point(13, 71)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(504, 142)
        Me.Panel5.TabIndex = 11
        '
        'chkUseRecord3
        '
        Me.chkUseRecord3.AutoSize = True
        Me.chkUseRecord3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUseRecord3.Location = New System.Drawing.Point(39, 115)
        Me.chkUseRecord3.Name = "chkUseRecord3"
        Me.chkUseRecord3.Size = New System.Drawing.Size(148, 16)
        Me.chkUseRecord3.TabIndex = 16
        Me.chkUseRecord3.Tag = "3"
        Me.chkUseRecord3.Text = "欠品情報項目を利用する"
        Me.chkUseRecord3.UseVisualStyleBackColor = False
        '
        'chkUseRecord2
        '
        Me.chkUseRecord2.AutoSize = True
        Me.chkUseRecord2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUseRecord2.Location = New System.Drawing.Point(39, 93)
        Me.chkUseRecord2.Name = "chkUseRecord2"
        Me.chkUseRecord2.Size = New System.Drawing.Size(141, 16)
        Me.chkUseRecord2.TabIndex = 15
        Me.chkUseRecord2.Tag = "2"
        Me.chkUseRecord2.Text = "ITF情報項目を利用する"
        Me.chkUseRecord2.UseVisualStyleBackColor = False
        '
        'chkUseRecord1
        '
        Me.chkUseRecord1.AutoSize = True
        Me.chkUseRecord1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUseRecord1.Location = New System.Drawing.Point(39, 71)
        Me.chkUseRecord1.Name = "chkUseRecord1"
        Me.chkUseRecord1.Size = New System.Drawing.Size(172, 16)
        Me.chkUseRecord1.TabIndex = 14
        Me.chkUseRecord1.Tag = "1"
        Me.chkUseRecord1.Text = "出荷梱包内容項目を利用する"
        Me.chkUseRecord1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = SELECT_TITLE
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(392, 27)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "利用する項目にチェックを入れてください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※チェックの有無によって、該当項目が画面から表示/非表示に" & _
            "なります"
        '
        'lblTiTle
        '
        Me.lblTiTle.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTiTle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiTle.Location = New System.Drawing.Point(36, 11)
        Me.lblTiTle.Name = "lblTiTle"
        Me.lblTiTle.Size = New System.Drawing.Size(67, 16)
        Me.lblTiTle.TabIndex = 4
        Me.lblTiTle.Text = "設定方法"
        '
        'lblexp
        '
        Me.lblexp.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblexp.Location = New System.Drawing.Point(51, 31)
        Me.lblexp.Name = "lblexp"
        Me.lblexp.Size = New System.Drawing.Size(392, 27)
        Me.lblexp.TabIndex = 2
        Me.lblexp.Text = "左側がCSVのレイアウトになります。右側がCSVに設定していない項目です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグ＆ドロップでCSVレイアウトを作成します"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.btnDown)
        Me.Panel3.Controls.Add(Me.btnUp)
        Me.Panel3.Controls.Add(Me.lblL)
        Me.Panel3.Controls.Add(Me.TreeView1)
        Me.Panel3.Controls.Add(Me.btnToR)
        Me.Panel3.Location = New System.Drawing.Point(14, 211)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(256, 383)
        Me.Panel3.TabIndex = 1
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnDown.Location = New System.Drawing.Point(80, 347)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(56, 24)
        Me.btnDown.TabIndex = 6
        Me.btnDown.Text = "↓下へ"
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnUp.Location = New System.Drawing.Point(16, 347)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(56, 24)
        Me.btnUp.TabIndex = 5
        Me.btnUp.Text = "上へ↑"
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'lblL
        '
        Me.lblL.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblL.Location = New System.Drawing.Point(8, 8)
        Me.lblL.Name = "lblL"
        Me.lblL.Size = New System.Drawing.Size(248, 24)
        Me.lblL.TabIndex = 1
        Me.lblL.Text = "CSVレイアウト"
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BackColor = System.Drawing.Color.AliceBlue
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.Location = New System.Drawing.Point(8, 40)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.PathSeparator = "・"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.Size = New System.Drawing.Size(230, 301)
        Me.TreeView1.TabIndex = 2
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Green
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        '
        'btnToR
        '
        Me.btnToR.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnToR.Location = New System.Drawing.Point(176, 347)
        Me.btnToR.Name = "btnToR"
        Me.btnToR.Size = New System.Drawing.Size(56, 24)
        Me.btnToR.TabIndex = 7
        Me.btnToR.Text = "除外→"
        Me.btnToR.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.btnToL)
        Me.Panel2.Controls.Add(Me.lblR)
        Me.Panel2.Controls.Add(Me.TreeView2)
        Me.Panel2.Location = New System.Drawing.Point(270, 211)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(256, 383)
        Me.Panel2.TabIndex = 9
        '
        'btnToL
        '
        Me.btnToL.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnToL.Location = New System.Drawing.Point(16, 347)
        Me.btnToL.Name = "btnToL"
        Me.btnToL.Size = New System.Drawing.Size(56, 24)
        Me.btnToL.TabIndex = 10
        Me.btnToL.Text = "←追加"
        Me.btnToL.UseVisualStyleBackColor = False
        '
        'lblR
        '
        Me.lblR.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblR.Location = New System.Drawing.Point(8, 8)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(248, 24)
        Me.lblR.TabIndex = 2
        Me.lblR.Text = "設定しない項目"
        '
        'TreeView2
        '
        Me.TreeView2.AllowDrop = True
        Me.TreeView2.BackColor = System.Drawing.Color.Ivory
        Me.TreeView2.HideSelection = False
        Me.TreeView2.HotTracking = True
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.ImageList2
        Me.TreeView2.Location = New System.Drawing.Point(8, 40)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.Size = New System.Drawing.Size(230, 301)
        Me.TreeView2.TabIndex = 8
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
        Me.ToolBar1.Location = New System.Drawing.Point(435, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(65, 55)
        Me.ToolBar1.TabIndex = 1
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "閉じる(F12)"
        Me.ToolBarButton1.ToolTipText = "画面を終了します"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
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
        Me.ToolBar2.Size = New System.Drawing.Size(104, 55)
        Me.ToolBar2.TabIndex = 2
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 2
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Tag = "REC"
        Me.ToolBarButton2.Text = " 保存 "
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 3
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Tag = "CLR"
        Me.ToolBarButton3.Text = " 取消 "
        '
        'ToolBar3
        '
        Me.ToolBar3.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar3.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton4})
        Me.ToolBar3.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar3.Divider = False
        Me.ToolBar3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar3.DropDownArrows = True
        Me.ToolBar3.ImageList = Me.ImageList1
        Me.ToolBar3.Location = New System.Drawing.Point(256, 1)
        Me.ToolBar3.Name = "ToolBar3"
        Me.ToolBar3.ShowToolTips = True
        Me.ToolBar3.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar3.TabIndex = 3
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 1
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Text = "初期化"
        Me.ToolBarButton4.ToolTipText = "導入時の設定に戻します"
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmV7MapSetPackingCSVIn
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(502, 652)
        Me.Controls.Add(Me.ToolBar3)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmV7MapSetPackingCSVIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmV7MapSetPackingCSVIn"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
