Partial Class FrmV7History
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tbbKensaku As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblHani As System.Windows.Forms.Label
    Friend WithEvents ctlRireki As System.Windows.Forms.TabControl
    Friend WithEvents ctlTPSyori As System.Windows.Forms.TabPage
    Friend WithEvents grdSyori As System.Windows.Forms.DataGrid
    Friend WithEvents ctlTPTusin As System.Windows.Forms.TabPage
    Friend WithEvents grdTusin As System.Windows.Forms.DataGrid
    Friend WithEvents dtpDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblprocNoHistory As System.Windows.Forms.Label
    Friend WithEvents lblcomNoHistory As System.Windows.Forms.Label
    Friend WithEvents ctlInOut As System.Windows.Forms.TabPage
    Friend WithEvents grdInOut As System.Windows.Forms.DataGrid
    Friend WithEvents lblInOutNoHistory As System.Windows.Forms.Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

    'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更してください。

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7History))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbKensaku = New System.Windows.Forms.ToolBarButton()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ctlRireki = New System.Windows.Forms.TabControl()
        Me.ctlTPTusin = New System.Windows.Forms.TabPage()
        Me.lblcomNoHistory = New System.Windows.Forms.Label()
        Me.grdTusin = New System.Windows.Forms.DataGrid()
        Me.ctlInOut = New System.Windows.Forms.TabPage()
        Me.lblInOutNoHistory = New System.Windows.Forms.Label()
        Me.grdInOut = New System.Windows.Forms.DataGrid()
        Me.ctlTPSyori = New System.Windows.Forms.TabPage()
        Me.lblprocNoHistory = New System.Windows.Forms.Label()
        Me.grdSyori = New System.Windows.Forms.DataGrid()
        Me.lblHani = New System.Windows.Forms.Label()
        Me.dtpDateStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.ctlRireki.SuspendLayout()
        Me.ctlTPTusin.SuspendLayout()
        CType(Me.grdTusin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlInOut.SuspendLayout()
        CType(Me.grdInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlTPSyori.SuspendLayout()
        CType(Me.grdSyori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbKensaku})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(3, 1)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(60, 55)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbKensaku
        '
        Me.tbbKensaku.ImageIndex = 4
        Me.tbbKensaku.Name = "tbbKensaku"
        Me.tbbKensaku.Text = "検索(F3)"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        Me.ctlImageList.Images.SetKeyName(5, "")
        Me.ctlImageList.Images.SetKeyName(6, "")
        Me.ctlImageList.Images.SetKeyName(7, "")
        Me.ctlImageList.Images.SetKeyName(8, "99_閉じる.GIF")
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.Width = 75
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ctlRireki)
        Me.Panel1.Controls.Add(Me.lblHani)
        Me.Panel1.Controls.Add(Me.dtpDateStart)
        Me.Panel1.Controls.Add(Me.dtpDateEnd)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(840, 544)
        Me.Panel1.TabIndex = 6
        '
        'ctlRireki
        '
        Me.ctlRireki.Controls.Add(Me.ctlTPTusin)
        Me.ctlRireki.Controls.Add(Me.ctlInOut)
        Me.ctlRireki.Controls.Add(Me.ctlTPSyori)
        Me.ctlRireki.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlRireki.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlRireki.Location = New System.Drawing.Point(0, 84)
        Me.ctlRireki.Name = "ctlRireki"
        Me.ctlRireki.SelectedIndex = 0
        Me.ctlRireki.Size = New System.Drawing.Size(836, 456)
        Me.ctlRireki.TabIndex = 9
        '
        'ctlTPTusin
        '
        Me.ctlTPTusin.BackColor = System.Drawing.Color.Beige
        Me.ctlTPTusin.Controls.Add(Me.lblcomNoHistory)
        Me.ctlTPTusin.Controls.Add(Me.grdTusin)
        Me.ctlTPTusin.Location = New System.Drawing.Point(4, 25)
        Me.ctlTPTusin.Name = "ctlTPTusin"
        Me.ctlTPTusin.Size = New System.Drawing.Size(828, 427)
        Me.ctlTPTusin.TabIndex = 1
        Me.ctlTPTusin.Text = "    通信履歴    "
        Me.ctlTPTusin.Visible = False
        '
        'lblcomNoHistory
        '
        Me.lblcomNoHistory.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblcomNoHistory.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblcomNoHistory.Location = New System.Drawing.Point(280, 72)
        Me.lblcomNoHistory.Name = "lblcomNoHistory"
        Me.lblcomNoHistory.Size = New System.Drawing.Size(336, 48)
        Me.lblcomNoHistory.TabIndex = 7
        Me.lblcomNoHistory.Text = "該当期間の通信履歴はありません"
        Me.lblcomNoHistory.Visible = False
        '
        'grdTusin
        '
        Me.grdTusin.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.grdTusin.BackColor = System.Drawing.Color.White
        Me.grdTusin.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdTusin.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.DataMember = ""
        Me.grdTusin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTusin.FlatMode = True
        Me.grdTusin.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdTusin.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdTusin.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdTusin.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.grdTusin.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.LinkColor = System.Drawing.Color.Teal
        Me.grdTusin.Location = New System.Drawing.Point(0, 0)
        Me.grdTusin.Name = "grdTusin"
        Me.grdTusin.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdTusin.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.ReadOnly = True
        Me.grdTusin.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdTusin.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.Size = New System.Drawing.Size(828, 427)
        Me.grdTusin.TabIndex = 6
        '
        'ctlInOut
        '
        Me.ctlInOut.Controls.Add(Me.lblInOutNoHistory)
        Me.ctlInOut.Controls.Add(Me.grdInOut)
        Me.ctlInOut.Location = New System.Drawing.Point(4, 25)
        Me.ctlInOut.Name = "ctlInOut"
        Me.ctlInOut.Size = New System.Drawing.Size(828, 427)
        Me.ctlInOut.TabIndex = 2
        Me.ctlInOut.Text = "　　入出力履歴　　"
        '
        'lblInOutNoHistory
        '
        Me.lblInOutNoHistory.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblInOutNoHistory.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInOutNoHistory.Location = New System.Drawing.Point(280, 72)
        Me.lblInOutNoHistory.Name = "lblInOutNoHistory"
        Me.lblInOutNoHistory.Size = New System.Drawing.Size(336, 48)
        Me.lblInOutNoHistory.TabIndex = 8
        Me.lblInOutNoHistory.Text = "該当期間の入出力履歴はありません"
        Me.lblInOutNoHistory.Visible = False
        '
        'grdInOut
        '
        Me.grdInOut.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.grdInOut.BackColor = System.Drawing.Color.White
        Me.grdInOut.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.grdInOut.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdInOut.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdInOut.DataMember = ""
        Me.grdInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdInOut.FlatMode = True
        Me.grdInOut.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdInOut.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdInOut.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdInOut.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdInOut.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdInOut.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.grdInOut.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdInOut.LinkColor = System.Drawing.Color.Teal
        Me.grdInOut.Location = New System.Drawing.Point(0, 0)
        Me.grdInOut.Name = "grdInOut"
        Me.grdInOut.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdInOut.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdInOut.ReadOnly = True
        Me.grdInOut.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdInOut.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdInOut.Size = New System.Drawing.Size(828, 427)
        Me.grdInOut.TabIndex = 7
        '
        'ctlTPSyori
        '
        Me.ctlTPSyori.BackColor = System.Drawing.Color.Yellow
        Me.ctlTPSyori.Controls.Add(Me.lblprocNoHistory)
        Me.ctlTPSyori.Controls.Add(Me.grdSyori)
        Me.ctlTPSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlTPSyori.Location = New System.Drawing.Point(4, 25)
        Me.ctlTPSyori.Name = "ctlTPSyori"
        Me.ctlTPSyori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlTPSyori.Size = New System.Drawing.Size(828, 427)
        Me.ctlTPSyori.TabIndex = 0
        Me.ctlTPSyori.Tag = ""
        Me.ctlTPSyori.Text = "    処理履歴    "
        '
        'lblprocNoHistory
        '
        Me.lblprocNoHistory.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblprocNoHistory.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblprocNoHistory.Location = New System.Drawing.Point(280, 72)
        Me.lblprocNoHistory.Name = "lblprocNoHistory"
        Me.lblprocNoHistory.Size = New System.Drawing.Size(288, 48)
        Me.lblprocNoHistory.TabIndex = 6
        Me.lblprocNoHistory.Text = "該当期間の処理履歴はありません"
        Me.lblprocNoHistory.Visible = False
        '
        'grdSyori
        '
        Me.grdSyori.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.grdSyori.BackColor = System.Drawing.Color.White
        Me.grdSyori.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdSyori.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.DataMember = ""
        Me.grdSyori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSyori.FlatMode = True
        Me.grdSyori.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdSyori.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdSyori.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdSyori.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.grdSyori.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.LinkColor = System.Drawing.Color.Teal
        Me.grdSyori.Location = New System.Drawing.Point(0, 0)
        Me.grdSyori.Name = "grdSyori"
        Me.grdSyori.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdSyori.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.ReadOnly = True
        Me.grdSyori.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdSyori.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.Size = New System.Drawing.Size(828, 427)
        Me.grdSyori.TabIndex = 5
        '
        'lblHani
        '
        Me.lblHani.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblHani.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHani.Location = New System.Drawing.Point(448, 24)
        Me.lblHani.Name = "lblHani"
        Me.lblHani.Size = New System.Drawing.Size(22, 23)
        Me.lblHani.TabIndex = 8
        Me.lblHani.Text = "～"
        Me.lblHani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpDateStart
        '
        Me.dtpDateStart.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpDateStart.CustomFormat = ""
        Me.dtpDateStart.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDateStart.Location = New System.Drawing.Point(256, 24)
        Me.dtpDateStart.MinDate = New Date(2005, 1, 1, 0, 0, 0, 0)
        Me.dtpDateStart.Name = "dtpDateStart"
        Me.dtpDateStart.Size = New System.Drawing.Size(176, 26)
        Me.dtpDateStart.TabIndex = 6
        '
        'dtpDateEnd
        '
        Me.dtpDateEnd.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpDateEnd.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDateEnd.Location = New System.Drawing.Point(488, 24)
        Me.dtpDateEnd.Name = "dtpDateEnd"
        Me.dtpDateEnd.Size = New System.Drawing.Size(176, 26)
        Me.dtpDateEnd.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(96, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 23)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "対象期間"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(778, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(60, 55)
        Me.ctlToolBar_Exit.TabIndex = 7
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 8
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmV7History
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(840, 598)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmV7History"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "履歴照会"
        Me.Panel1.ResumeLayout(False)
        Me.ctlRireki.ResumeLayout(False)
        Me.ctlTPTusin.ResumeLayout(False)
        CType(Me.grdTusin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlInOut.ResumeLayout(False)
        CType(Me.grdInOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlTPSyori.ResumeLayout(False)
        CType(Me.grdSyori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
