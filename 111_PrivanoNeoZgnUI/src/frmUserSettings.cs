/*
 * Edits one zengin TCP/IP user (connection) setting in a dialog whose controls are all created in
 * code. frm_Load gets an entity from UserSetting according to the mode: Edit, Copy, or New for any
 * other value. It passes that entity to the base class's bindProperties, and a failed load shows
 * the error and closes the form. btnOk_Click checks the license, then validates, then saves, and
 * sets DialogResult.OK only when none of the three returns an error. On an OK close,
 * frm_FormClosed copies the entity's user name into EditedUser for the caller.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Base.Presentation.Controls;
using Privano.Neo.Zgn.Biz;
using Privano.Neo.Zgn.Biz.Entities;

namespace Privano.Neo.Zgn.UI
{
    /// <summary>
    /// 全銀 TCP/IP 利用者（接続）設定画面（082 frmMain / Program が New・Edit・Copy で開きます）。
    /// 108 UserSetting と UserSettingEntity を結び付け（txt*/rbo*/grp*/nxtComment）、
    /// 送信・受信ファイル設定画面と同じ手順で動きます。
    /// </summary>
    public class frmUserSettings : frmBindingBase
    {
        /// <summary>
        /// Compared with "Edit" and "Copy" by an exact, case-sensitive Equals, so any other text,
        /// "New" included, creates a new setting.
        /// </summary>
        private readonly string _mode;
        private readonly string _user;
        private readonly Entity _treeEntity;
        private UserSetting _biz;
        private UserSettingEntity _entity;
        private Button btnOk;
        private Button btnCancel;

        /// <summary>保存した利用者名（呼び出し元がツリーの選択に使います）。</summary>
        public string EditedUser { get; private set; }

        /// <param name="mode">New / Edit / Copy</param>
        /// <param name="user">利用者名</param>
        /// <param name="logger">ロガー</param>
        /// <param name="treeEntity">ツリーの情報（重複の検査）</param>
        public frmUserSettings(string mode, string user, Logging logger, Entity treeEntity)
        {
            _mode = mode;
            _user = user;
            _treeEntity = treeEntity;
            // Starts as the name the form was opened with, so a cancelled or failed dialog still
            // reports that name; only an OK close replaces it.
            EditedUser = user;
            InitializeComponent();
        }

        protected override void frm_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            base.frm_Load(sender, e);
            _biz = new UserSetting();
            Entity entity = null;
            try
            {
                if (_mode.Equals("Edit"))
                {
                    // Find searches nested containers too, and [0] relies on InitializeComponent
                    // having created txtUser.
                    Controls.Find("txtUser", true)[0].Enabled = false;   // 利用者名は編集不可
                    entity = _biz.Edit(_user, false);
                }
                else if (_mode.Equals("Copy"))
                    entity = _biz.Copy(_user, false);
                else
                    entity = _biz.New();
            }
            catch (Exception ex)
            {
                // After an exception entity stays null, so the check below closes the form without
                // showing a second message.
                Common.ShowMessageStop(ex.Message, Text);
            }
            _entity = entity as UserSettingEntity;
            // An ErrorEntity result has its messages shown before closing; any other
            // non-UserSettingEntity result, or null, closes the form silently.
            if (_entity == null)
            {
                ErrorEntity errors = entity as ErrorEntity;
                if (errors != null) Common.ShowMessageStop(errors.Errors.GetMessages(), Text);
                Close();
                return;
            }
            // A copy is validated at once so that its errors show on the controls before the user
            // changes anything.
            if (_mode.Equals("Copy")) setError(_biz.ValidateCheck(_entity, _mode, true, _treeEntity));
            bindProperties(_entity);
        }

        protected override void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // _entity is null when the load closed the form early, and EditedUser then keeps the
            // name given to the constructor.
            if (DialogResult == DialogResult.OK && _entity != null) EditedUser = _entity.User;
            base.frm_FormClosed(sender, e);
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // btnOk is the AcceptButton, so Enter also runs this handler; resetting to None keeps
            // the form open on every early return below.
            DialogResult = DialogResult.None;
            clearError();
            // License and save errors appear in a message box, while validation errors are set on
            // the controls through setError.
            ErrorList errors = _biz.CheckLicense(_entity);
            if (0 < errors.Count)
            {
                Common.ShowMessageError(errors.GetMessages(), Text);
                return;
            }
            errors = _biz.ValidateCheck(_entity, _mode, false, _treeEntity);
            if (0 < errors.Count)
            {
                setError(errors);
                return;
            }
            errors = _biz.Save(_entity);
            if (0 < errors.Count)
            {
                Common.ShowMessageError(errors.GetMessages(), Text);
                return;
            }
            DialogResult = DialogResult.OK;
        }

        private void btnSSLCertFile_Click(object sender, EventArgs e) { searchReadFileName(Text, Controls.Find("txtSSLCertFile", true)[0], string.Empty); }

        private void btnSSLPrivateKey_Click(object sender, EventArgs e) { searchReadFileName(Text, Controls.Find("txtSSLPrivateKey", true)[0], string.Empty); }

        #region 画面の部品
        /// <summary>
        /// The next free layout row, 26 pixels high from y = 10. addText, addGroup and the end of
        /// InitializeComponent all share it, so their call order fixes the layout.
        /// </summary>
        private int _row;

        private TextBox addText(Control parent, string name, string caption, int x, int width)
        {
            // Example: the third text box (_row 2) sits at y = 10 + 2*26 = 62, its label at y =
            // 65, and the box at x + 150 = 162.
            int y = 10 + _row++ * 26;
            parent.Controls.Add(new Label { Text = caption, Location = new Point(x, y + 3), AutoSize = true });
            TextBox text = new TextBox { Name = name, Location = new Point(x + 150, y), Size = new Size(width, 20) };
            parent.Controls.Add(text);
            return text;
        }

        private EnumGroupBox addGroup(string name, string caption, int height, params string[] radios)
        {
            // The group's top uses the current row, but _row advances only after the group is
            // added.
            EnumGroupBox group = new EnumGroupBox { Name = name, Text = caption, Location = new Point(12, 10 + _row * 26), Size = new Size(560, height) };
            // ラジオボタンの値（CheckedValue）は設定ファイルに書く名前（エンティティの *Values と同じ）
            for (int i = 0; i < radios.Length; i += 3)
                group.Controls.Add(new EnumRadioButton { Name = radios[i], Text = radios[i + 1], CheckedValue = radios[i + 2], TabIndex = i / 3, AutoSize = true, Location = new Point(12 + (i / 3) * 170, 20) });
            Controls.Add(group);
            // Example: a height of 46 gives (46 + 25) / 26 = 2 rows, so the next control starts
            // two rows lower.
            _row += (height + 25) / 26;
            return group;
        }

        /// <summary>
        /// Builds the form top to bottom through _row. The SSL browse buttons go at the text box's
        /// Right + 4 = 162 + 330 + 4 = 496. The comment box takes two rows, and the client height
        /// 56 + _row*26 leaves 10 pixels below the OK and Cancel buttons.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            Name = "frmUserSettings";
            Text = "全銀TCP/IP 利用者設定";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            addText(this, "txtUser", "利用者名", 12, 200);
            addText(this, "txtUserCenterCode", "センター側センターコード", 12, 120);
            addText(this, "txtSelfCenterCode", "センターコード", 12, 120);
            addText(this, "txtZenginPassword", "全銀パスワード", 12, 120);
            addText(this, "txtZenginProtocol", "通信方式", 12, 60);
            addText(this, "txtIPAddress", "IPアドレス", 12, 200);
            addText(this, "txtPortNo", "ポート番号", 12, 80);
            addText(this, "txtRasName", "RAS名", 12, 200);
            addText(this, "txtRasUser", "RASユーザID", 12, 200);
            addText(this, "txtRasPassword", "RASパスワード", 12, 200);
            addText(this, "txtRedialCount", "再呼出回数", 12, 60);
            addText(this, "txtRedialInterval", "再呼出間隔", 12, 60);
            addGroup("grpProxySettings", "Proxy", 46, "rboNone", "使わない", "NONE", "rboDefaultProxy", "既定の設定", "DEFAULT", "rboProxySetting", "指定する", "PROXYSETTING");
            addText(this, "txtProxyServer", "Proxyサーバ", 12, 200);
            addText(this, "txtProxyPortNo", "Proxyポート番号", 12, 80);
            addText(this, "txtProxyUser", "ProxyユーザID", 12, 120);
            addText(this, "txtProxyPassword", "Proxyパスワード", 12, 120);
            addGroup("grpSSLSettings", "SSL", 46, "rboServer", "サーバー認証", "SERVER", "rboPeer", "クライアント認証", "PEER");
            TextBox cert = addText(this, "txtSSLCertFile", "SSL証明書ファイル", 12, 330);
            TextBox key = addText(this, "txtSSLPrivateKey", "SSL秘密鍵ファイル", 12, 330);
            addText(this, "txtSSLPassword", "SSLパスワード", 12, 120);
            Button browseCert = new Button { Name = "btnSSLCertFile", Text = "...", Size = new Size(30, 20), Location = new Point(cert.Right + 4, cert.Top) };
            browseCert.Click += btnSSLCertFile_Click;
            Button browseKey = new Button { Name = "btnSSLPrivateKey", Text = "...", Size = new Size(30, 20), Location = new Point(key.Right + 4, key.Top) };
            browseKey.Click += btnSSLPrivateKey_Click;
            Controls.Add(browseCert);
            Controls.Add(browseKey);
            addGroup("grpSSLCheckRevocation", "証明書の失効確認", 46, "rboSSLCheckRevocationEnabled", "する", "ENABLED", "rboSSLCheckRevocationDisabled", "しない", "DISABLED");
            addGroup("grpSSLCheckServerCommonName", "サーバー名の確認", 46, "rboSSLCheckServerCommonNameEnabled", "する", "ENABLED", "rboSSLCheckServerCommonNameDisabled", "しない", "DISABLED");
            Controls.Add(new Label { Text = "コメント", Location = new Point(12, 13 + _row * 26), AutoSize = true });
            Controls.Add(new Privano.Neo.UI.NeoMultilineTextBox { Name = "nxtComment", Location = new Point(162, 10 + _row * 26), Size = new Size(410, 50) });
            _row += 2;
            btnOk = new Button { Name = "btnOk", Text = "OK", Size = new Size(90, 26), Location = new Point(382, 20 + _row * 26) };
            btnOk.Click += btnOk_Click;
            btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", Size = new Size(90, 26), Location = new Point(482, 20 + _row * 26), DialogResult = DialogResult.Cancel };
            Controls.Add(btnOk);
            Controls.Add(btnCancel);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
            ClientSize = new Size(590, 56 + _row * 26);
            ResumeLayout(false);
        }
        #endregion
    }
}
