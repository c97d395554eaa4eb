' ClsITA024 の InitializeComponentPart5 (最初のコミットに無かった): ツールバーとフォーム自身の設定。
' ClsITA023 (NSK 以外の同じ画面) の末尾と同じ形で、コードが使うコントロールだけ。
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
