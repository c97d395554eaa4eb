' ClsITA024 の InitializeComponentPart5: Part2-4 が名前・位置を与えていない明細のコントロール
' (見出しラベルと 5 行目の単位は近い写しの ITCP ClsPRISATRO071.7 と同じ、出荷済みの印は 62 ドットおきの行、出荷区分は表示しない)、
' ツールバーとフォーム自身の設定。ClsITA023 (NSK 以外の同じ画面) の末尾と同じ形で、コードが使うコントロールだけ。
Partial Public Class ClsITA024

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.tbbCommit.ImageIndex = 2
        Me.tbbCommit.Text = "更新"
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(64, 52)
        Me.tbbExit.ImageIndex = 3
        Me.tbbExit.Text = "閉じる"
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(936, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        '
        'lblJanCD
        '
        Me.lblJanCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJanCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD.Location = New System.Drawing.Point(93, 16)
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Size = New System.Drawing.Size(117, 19)
        Me.lblJanCD.Text = "商品(JAN)ｺｰﾄﾞ"
        Me.lblJanCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeA
        '
        Me.lblFreeA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeA.Location = New System.Drawing.Point(210, 36)
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Size = New System.Drawing.Size(105, 19)
        Me.lblFreeA.Text = "FreeA"
        Me.lblFreeA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuNM
        '
        Me.lblNounyuNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuNM.Location = New System.Drawing.Point(315, 36)
        Me.lblNounyuNM.Name = "lblNounyuNM"
        Me.lblNounyuNM.Size = New System.Drawing.Size(160, 19)
        Me.lblNounyuNM.Text = "納入先名"
        Me.lblNounyuNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuCD
        '
        Me.lblNounyuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuCD.Location = New System.Drawing.Point(475, 36)
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Size = New System.Drawing.Size(101, 19)
        Me.lblNounyuCD.Text = "納入先ｺｰﾄﾞ"
        Me.lblNounyuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Location = New System.Drawing.Point(677, 36)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(77, 19)
        Me.lblTani.Text = "単位区分"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(754, 16)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(106, 19)
        Me.lblGentan.Text = "日生協原単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSuryoAF
        '
        Me.lblSuryoAF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoAF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoAF.Location = New System.Drawing.Point(860, 36)
        Me.lblSuryoAF.Name = "lblSuryoAF"
        Me.lblSuryoAF.Size = New System.Drawing.Size(91, 19)
        Me.lblSuryoAF.Text = "訂正後数量"
        Me.lblSuryoAF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTani5
        '
        Me.txtTani5.AllowLower = False
        Me.txtTani5.AllowNumber = False
        Me.txtTani5.AllowUpper = False
        Me.txtTani5.AutoSize = False
        Me.txtTani5.HankakuOnly = False
        Me.txtTani5.HighlightText = True
        Me.txtTani5.Location = New System.Drawing.Point(677, 346)
        Me.txtTani5.MaxLength = 50
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.ReadOnly = True
        Me.txtTani5.Size = New System.Drawing.Size(77, 20)
        Me.txtTani5.TabStop = False
        Me.txtTani5.Text = ""
        Me.txtTani5.ZenkakuOnly = False
        '
        'ctlSyukkazumi4
        '
        Me.ctlSyukkazumi4.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi4.Location = New System.Drawing.Point(3, 263)
        Me.ctlSyukkazumi4.Name = "ctlSyukkazumi4"
        Me.ctlSyukkazumi4.Size = New System.Drawing.Size(937, 65)
        Me.ctlSyukkazumi4.TabStop = False
        Me.ctlSyukkazumi4.Visible = False
        '
        'ctlSyukkazumi5
        '
        Me.ctlSyukkazumi5.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi5.Location = New System.Drawing.Point(3, 325)
        Me.ctlSyukkazumi5.Name = "ctlSyukkazumi5"
        Me.ctlSyukkazumi5.Size = New System.Drawing.Size(937, 65)
        Me.ctlSyukkazumi5.TabStop = False
        Me.ctlSyukkazumi5.Visible = False
        '
        'ctlSyukkazumi7
        '
        Me.ctlSyukkazumi7.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi7.Location = New System.Drawing.Point(3, 450)
        Me.ctlSyukkazumi7.Name = "ctlSyukkazumi7"
        Me.ctlSyukkazumi7.Size = New System.Drawing.Size(937, 65)
        Me.ctlSyukkazumi7.TabStop = False
        Me.ctlSyukkazumi7.Visible = False
        '
        'txtSsgKbn1 - 7 (明細の出荷区分: 売価の端数処理が読む、表示しない)
        '
        Me.txtSsgKbn1.Name = "txtSsgKbn1"
        Me.txtSsgKbn1.Visible = False
        Me.txtSsgKbn2.Name = "txtSsgKbn2"
        Me.txtSsgKbn2.Visible = False
        Me.txtSsgKbn3.Name = "txtSsgKbn3"
        Me.txtSsgKbn3.Visible = False
        Me.txtSsgKbn4.Name = "txtSsgKbn4"
        Me.txtSsgKbn4.Visible = False
        Me.txtSsgKbn5.Name = "txtSsgKbn5"
        Me.txtSsgKbn5.Visible = False
        Me.txtSsgKbn6.Name = "txtSsgKbn6"
        Me.txtSsgKbn6.Visible = False
        Me.txtSsgKbn7.Name = "txtSsgKbn7"
        Me.txtSsgKbn7.Visible = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(992, 723)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.MaximizeBox = False
        Me.Name = c_STRMODCONF
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = c_STRMODCONF
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
