namespace Privano.Neo.UI {
  partial class NeoTreeUser {
    /// <summary> 
    /// 必要なデザイナ変数です。
    /// </summary>
    private System.ComponentModel.IContainer components;

    /// <summary> 
    /// 使用中のリソースをすべてクリーンアップします。
    /// </summary>
    /// <param name="disposing">マネージ リソースを破棄する場合は true を指定します。</param>
    protected override void Dispose(bool disposing) {
      if (disposing && (components != null)) {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region コンポーネント デザイナで生成されたコード
    /// <summary> 
    /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
    /// コード エディタで変更しないでください。
    /// </summary>
    private void InitializeComponent() {
      this.components = new System.ComponentModel.Container();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(NeoTreeUser));
      this.tvwUser = new System.Windows.Forms.TreeView();
      this.contextMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.executeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.settingsToptoolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
      this.editToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.copyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.deleteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.settingsBottomtoolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
      this.newUserToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.newJXUserToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.newZGNUserToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.newSendToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.newReceiveToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
      this.imageList = new System.Windows.Forms.ImageList(this.components);
      this.contextMenuStrip.SuspendLayout();
      this.SuspendLayout();
      // 
      // tvwUser
      // 
      this.tvwUser.AccessibleDescription = null;
      this.tvwUser.AccessibleName = null;
      resources.ApplyResources(this.tvwUser, "tvwUser");
      this.tvwUser.BackgroundImage = null;
      this.tvwUser.ContextMenuStrip = this.contextMenuStrip;
      this.tvwUser.Font = null;
      this.tvwUser.ImageList = this.imageList;
      this.tvwUser.Name = "tvwUser";
      this.tvwUser.ShowNodeToolTips = true;
      this.tvwUser.StateImageList = this.imageList;
      this.tvwUser.NodeMouseDoubleClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvwUser_NodeMouseDoubleClick);
      this.tvwUser.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.tvwUser_AfterCollapse);
      this.tvwUser.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvwUser_NodeMouseClick);
      this.tvwUser.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.tvwUser_AfterExpand);
      // 
      // contextMenuStrip
      // 
      this.contextMenuStrip.AccessibleDescription = null;
      this.contextMenuStrip.AccessibleName = null;
      resources.ApplyResources(this.contextMenuStrip, "contextMenuStrip");
      this.contextMenuStrip.BackgroundImage = null;
      this.contextMenuStrip.Font = null;
      this.contextMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.executeToolStripMenuItem,
            this.settingsToptoolStripSeparator,
            this.editToolStripMenuItem,
            this.copyToolStripMenuItem,
            this.deleteToolStripMenuItem,
            this.settingsBottomtoolStripSeparator,
            this.newUserToolStripMenuItem,
            this.newJXUserToolStripMenuItem,
            this.newZGNUserToolStripMenuItem,
            this.newSendToolStripMenuItem,
            this.newReceiveToolStripMenuItem});
      this.contextMenuStrip.Name = "contextMenuStrip";
      // 
      // executeToolStripMenuItem
      // 
      this.executeToolStripMenuItem.AccessibleDescription = null;
      this.executeToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.executeToolStripMenuItem, "executeToolStripMenuItem");
      this.executeToolStripMenuItem.BackgroundImage = null;
      this.executeToolStripMenuItem.Name = "executeToolStripMenuItem";
      this.executeToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.executeToolStripMenuItem.Click += new System.EventHandler(this.executeToolStripMenuItem_Click);
      // 
      // settingsToptoolStripSeparator
      // 
      this.settingsToptoolStripSeparator.AccessibleDescription = null;
      this.settingsToptoolStripSeparator.AccessibleName = null;
      resources.ApplyResources(this.settingsToptoolStripSeparator, "settingsToptoolStripSeparator");
      this.settingsToptoolStripSeparator.Name = "settingsToptoolStripSeparator";
      // 
      // editToolStripMenuItem
      // 
      this.editToolStripMenuItem.AccessibleDescription = null;
      this.editToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.editToolStripMenuItem, "editToolStripMenuItem");
      this.editToolStripMenuItem.BackgroundImage = null;
      this.editToolStripMenuItem.Name = "editToolStripMenuItem";
      this.editToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.editToolStripMenuItem.Click += new System.EventHandler(this.editToolStripMenuItem_Click);
      // 
      // copyToolStripMenuItem
      // 
      this.copyToolStripMenuItem.AccessibleDescription = null;
      this.copyToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.copyToolStripMenuItem, "copyToolStripMenuItem");
      this.copyToolStripMenuItem.BackgroundImage = null;
      this.copyToolStripMenuItem.Name = "copyToolStripMenuItem";
      this.copyToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.copyToolStripMenuItem.Click += new System.EventHandler(this.copyToolStripMenuItem_Click);
      // 
      // deleteToolStripMenuItem
      // 
      this.deleteToolStripMenuItem.AccessibleDescription = null;
      this.deleteToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.deleteToolStripMenuItem, "deleteToolStripMenuItem");
      this.deleteToolStripMenuItem.BackgroundImage = null;
      this.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem";
      this.deleteToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.deleteToolStripMenuItem.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
      // 
      // settingsBottomtoolStripSeparator
      // 
      this.settingsBottomtoolStripSeparator.AccessibleDescription = null;
      this.settingsBottomtoolStripSeparator.AccessibleName = null;
      resources.ApplyResources(this.settingsBottomtoolStripSeparator, "settingsBottomtoolStripSeparator");
      this.settingsBottomtoolStripSeparator.Name = "settingsBottomtoolStripSeparator";
      // 
      // newUserToolStripMenuItem
      // 
      this.newUserToolStripMenuItem.AccessibleDescription = null;
      this.newUserToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.newUserToolStripMenuItem, "newUserToolStripMenuItem");
      this.newUserToolStripMenuItem.BackgroundImage = null;
      this.newUserToolStripMenuItem.Name = "newUserToolStripMenuItem";
      this.newUserToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.newUserToolStripMenuItem.Click += new System.EventHandler(this.newUserToolStripMenuItem_Click);
      // 
      // newJXUserToolStripMenuItem
      // 
      this.newJXUserToolStripMenuItem.AccessibleDescription = null;
      this.newJXUserToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.newJXUserToolStripMenuItem, "newJXUserToolStripMenuItem");
      this.newJXUserToolStripMenuItem.BackgroundImage = null;
      this.newJXUserToolStripMenuItem.Name = "newJXUserToolStripMenuItem";
      this.newJXUserToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.newJXUserToolStripMenuItem.Click += new System.EventHandler(this.newJXUserToolStripMenuItem_Click);
      // 
      // newZGNUserToolStripMenuItem
      // 
      this.newZGNUserToolStripMenuItem.AccessibleDescription = null;
      this.newZGNUserToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.newZGNUserToolStripMenuItem, "newZGNUserToolStripMenuItem");
      this.newZGNUserToolStripMenuItem.BackgroundImage = null;
      this.newZGNUserToolStripMenuItem.Name = "newZGNUserToolStripMenuItem";
      this.newZGNUserToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.newZGNUserToolStripMenuItem.Click += new System.EventHandler(this.newZGNUserToolStripMenuItem_Click);
      // 
      // newSendToolStripMenuItem
      // 
      this.newSendToolStripMenuItem.AccessibleDescription = null;
      this.newSendToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.newSendToolStripMenuItem, "newSendToolStripMenuItem");
      this.newSendToolStripMenuItem.BackgroundImage = null;
      this.newSendToolStripMenuItem.Name = "newSendToolStripMenuItem";
      this.newSendToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.newSendToolStripMenuItem.Click += new System.EventHandler(this.newSendToolStripMenuItem_Click);
      // 
      // newReceiveToolStripMenuItem
      // 
      this.newReceiveToolStripMenuItem.AccessibleDescription = null;
      this.newReceiveToolStripMenuItem.AccessibleName = null;
      resources.ApplyResources(this.newReceiveToolStripMenuItem, "newReceiveToolStripMenuItem");
      this.newReceiveToolStripMenuItem.BackgroundImage = null;
      this.newReceiveToolStripMenuItem.Name = "newReceiveToolStripMenuItem";
      this.newReceiveToolStripMenuItem.ShortcutKeyDisplayString = null;
      this.newReceiveToolStripMenuItem.Click += new System.EventHandler(this.newReceiveToolStripMenuItem_Click);
      // 
      // imageList
      // 
      this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
      this.imageList.TransparentColor = System.Drawing.Color.Transparent;
      this.imageList.Images.SetKeyName(0, "TB0.ico");
      this.imageList.Images.SetKeyName(1, "TV1.ico");
      this.imageList.Images.SetKeyName(2, "TV2.ico");
      this.imageList.Images.SetKeyName(3, "TV3.ico");
      this.imageList.Images.SetKeyName(4, "TV4.ico");
      this.imageList.Images.SetKeyName(5, "TV5.ico");
      this.imageList.Images.SetKeyName(6, "TV6.ico");
      this.imageList.Images.SetKeyName(7, "TV7.ico");
      this.imageList.Images.SetKeyName(8, "TV11.ico");
      this.imageList.Images.SetKeyName(9, "TV23.ico");
      this.imageList.Images.SetKeyName(10, "TV24.ico");
      this.imageList.Images.SetKeyName(11, "TV25.ico");
      this.imageList.Images.SetKeyName(12, "TV26.ico");
      this.imageList.Images.SetKeyName(13, "TV27.ico");
      this.imageList.Images.SetKeyName(14, "TV28.ico");
      this.imageList.Images.SetKeyName(15, "TV29.ico");
      this.imageList.Images.SetKeyName(16, "TV30.ico");
      this.imageList.Images.SetKeyName(17, "TV31.ico");
      this.imageList.Images.SetKeyName(18, "TV32.ico");
      // 
      // NeoTreeUser
      // 
      this.AccessibleDescription = null;
      this.AccessibleName = null;
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.BackgroundImage = null;
      this.Controls.Add(this.tvwUser);
      this.Font = null;
      this.Name = "NeoTreeUser";
      this.contextMenuStrip.ResumeLayout(false);
      this.ResumeLayout(false);

    }
    #endregion
    private System.Windows.Forms.TreeView tvwUser;
    private System.Windows.Forms.ContextMenuStrip contextMenuStrip;
    private System.Windows.Forms.ToolStripMenuItem newUserToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem newSendToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem newReceiveToolStripMenuItem;
    private System.Windows.Forms.ToolStripSeparator settingsToptoolStripSeparator;
    private System.Windows.Forms.ToolStripMenuItem editToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem copyToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem deleteToolStripMenuItem;
    private System.Windows.Forms.ToolStripSeparator settingsBottomtoolStripSeparator;
    private System.Windows.Forms.ToolStripMenuItem executeToolStripMenuItem;
    private System.Windows.Forms.ImageList imageList;
    private System.Windows.Forms.ToolStripMenuItem newJXUserToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem newZGNUserToolStripMenuItem;
  }
}
