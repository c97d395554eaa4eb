/*
 * A modal Windows Forms dialog that shows, creates, edits or copies one user's JX client settings
 * and writes them back through Settings. These cover host, URI and specification fields, retry
 * counts and intervals, HTTP basic authentication, proxy and client certificate options, and a
 * comment. Load reads the user named by User into dsUser and dsFile according to Mode ("New",
 * "Edit" or "Copy") and fills the controls. The OK button and the Yes answer of the cancel prompt
 * both run checkEntry, which rereads all users, merges the form into copies through editDataSet
 * and controlToDataSetUser, and validates them with checkValidate; on success it narrows dsUser
 * and dsFile to this user, and saveSettings then writes them. The shared flags (_IsIOError,
 * _IsAccessError, _IsLicenseError, _IsChanged) and the count of _ErrorInfoList decide in
 * FormClosing whether the form may close and which DialogResult the caller sees, while exit codes
 * and message texts are left on the shared Common instance.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using Privano.Neo.UI;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// 【Client用JX設定】画面クラス。
    /// </summary>
    public partial class frmUserJXClient : Form
    {
        #region private定数

        /// <summary>
        /// 意味のあるメッセージを作成するためにハードコーディング。
        /// </summary>
        private const string IO_ERROR = "10201204";

        /// <summary>
        /// 意味のあるメッセージを作成するためにハードコーディング。
        /// </summary>
        private const string READ_ERROR = "10201132";

        /// <summary>
        /// 意味のあるメッセージを作成するためにハードコーディング。
        /// </summary>
        private const string FILE_NOT_EXIST = "10000002";

        #endregion

        #region private変数

        /// <summary>共通クラス</summary>
        private Common _NeoCommon;

        /// <summary>NEOログサービスを呼び出すクラス</summary>
        private Logging _NeoLogger;

        /// <summary>NEO標準設定クラス</summary>
        private Settings _NeoSettings;

        /// <summary>NEO標準設定エラー情報リストクラス</summary>
        private ErrorList _ErrorInfoList;

        /// <summary>ヘルププロバイダ</summary>
        private System.Windows.Forms.HelpProvider _HelpProvider = null;
        /// <summary>HTTP認証ユーザーのデフォルト値</summary>
        private string _DefaultHttpUser;
        /// <summary>HTTP認証パスワードのデフォルト値</summary>
        private string _DefaultHttpPassword;

        /// <summary>プロキシサーバーのデフォルト値</summary>
        private string _DefaultProxyServer;
        /// <summary>プロキシユーザーのデフォルト値</summary>
        private string _DefaultProxyUser;
        /// <summary>プロキシパスワードのデフォルト値</summary>
        private string _DefaultProxyPassword;

        /// <summary>クライアント証明書の種類のデフォルト値</summary>
        private string _DefaultClientCertificateType;

        /// <summary>クライアント証明書ファイル名のデフォルト値</summary>
        private string _DefaultSSLCertificationFileName;
        /// <summary>クライアント証明書パスワードのデフォルト値</summary>
        private string _DefaultSSLCertificationPassword;

        /// <summary>備考自動確定用変数</summary>
        private string _CommentValue;

        /// <summary>アクセス権の問題のため、閉じる抑止を回避用変数</summary>
        private bool _IsAccessError;

        /// <summary>License情報に問題があるため、閉じる抑止を回避用変数</summary>
        private bool _IsLicenseError;

        /// <summary>
        /// User list as read by Settings; after a successful check it is replaced by a copy holding
        /// only this form's user, and saveSettings writes that copy.
        /// </summary>
        private DataSet dsUser;
        /// <summary>
        /// File list paired with dsUser; it is read, copied and narrowed in the same steps as
        /// dsUser.
        /// </summary>
        private DataSet dsFile;

        /// <summary>確認画面を表示するかのフラグ</summary>
        private bool _IsChanged;

        /// <summary>ユーザー名</summary>
        private string _User;

        /// <summary>編集モード</summary>
        private string _Mode;

        #endregion

        #region プロパティ

        /// <summary>論理名</summary>
        /// <value>論理名を指定します。</value>
        /// <returns>論理名を返します。</returns>
        public string User
        {
            // Name of the user to load, set by the caller before the form is shown; after a
            // successful save it holds the trimmed text of txtUser.
            get { return _User; }
            set { _User = value; }
        }

        /// <summary>処理モード</summary>
        /// <value>処理モードを指定します。</value>
        /// <returns>処理モードを返します。</returns>
        public string Mode
        {
            // Must be set before Load runs, since Load and editDataSet call Equals on it; the code
            // compares it with "New", "Edit" and "Copy", and editDataSet treats any other value
            // like "Copy".
            get { return _Mode; }
            set { _Mode = value; }
        }

        /// <summary>
        /// Backing field for IsIOError; it is reset to false at the start of checkEntry and of the
        /// OK and Yes paths, and set to true when a read or write error means the form should close
        /// without further validation.
        /// </summary>
        private bool _IsIOError;

        /// <summary>
        /// 入出力エラーをあらわす情報を保持するプロパティ。
        /// </summary>
        public bool IsIOError
        {
            get
            {
                return _IsIOError;
            }
            set
            {
                _IsIOError = value;
            }
        }

        #endregion

        #region private メソッド群

        /// <summary>
        /// Neo標準設定リストを更新するメソッド。
        /// </summary>
        /// <param name="dsUser">Neo標準設定ユーザーリスト</param>
        /// <param name="dsDestinationFile">Neo標準設定ファイルリスト</param>
        /// <param name="dsSourceFile">新規編集ファイルリスト</param>
        /// <returns></returns>
        private bool editDataSet(ref DataSet dsUser, ref DataSet dsDestinationFile, ref DataSet dsSourceFile)
        {
            // Merges the form's values into the given copies according to _Mode and returns true
            // unless an exception is caught, in which case the error is logged and false is
            // returned; the data sets are changed in place.
            Logging.DebugBegan();

            bool b = false;

            try
            {
                // Edit: the row whose User equals txtUser is overwritten; since txtUser is
                // disabled outside Copy mode, this is the name that was loaded. If no row matches,
                // nothing changes and true is still returned.
                if (this._Mode.Equals("Edit"))
                {
                    DataTable dtUser = dsUser.Tables[0];
                    for (int i = 0; i < dtUser.Rows.Count; i++)
                    {
                        DataRow drUser = dtUser.Rows[i];
                        // Names are compared exactly as typed, without trimming, and only the
                        // first matching row is updated.
                        if (Common.TryParseString(drUser["User"]).Equals(txtUser.Text))
                        {
                            drUser.BeginEdit();
                            this.controlToDataSetUser(ref drUser);
                            drUser.EndEdit();
                            break;
                        }
                    }
                }
                else if (this._Mode.Equals("New"))
                {
                    // New: a row built from the controls is appended to the first table of the
                    // user list.
                    dsUser.Tables.Add();
                    DataTable dtUser = dsUser.Tables[0];
                    DataRow drUser = dtUser.NewRow();
                    this.controlToDataSetUser(ref drUser);
                    dtUser.Rows.Add(drUser);
                }
                else
                {
                    // Copy, or any mode other than Edit and New: a row for the new user is added,
                    // then the source file rows are renamed and appended to the destination file
                    // list.
                    dsUser.Tables.Add();
                    DataTable dtUser = dsUser.Tables[0];
                    DataRow drUser = dtUser.NewRow();
                    this.controlToDataSetUser(ref drUser);
                    dtUser.Rows.Add(drUser);

                    DataTable dtSourceFile = dsSourceFile.Tables[0];
                    DataRow drSourceFile;
                    // Every row of the source file list is given the new user name, which changes
                    // dsSourceFile itself as well as the rows copied from it.
                    for (int i = 0; i < dtSourceFile.Rows.Count; i++)
                    {
                        drSourceFile = dtSourceFile.Rows[i];
                        drSourceFile.BeginEdit();
                        drSourceFile["User"] = txtUser.Text;
                        drSourceFile.EndEdit();
                    }

                    // コピーの場合、Neo標準設定ファイルリストにNeo標準設定ユーザーリストのUserを挿入する。
                    DataTable dtDestinationFile = dsDestinationFile.Tables[0];
                    for (int i = 0; i < dtSourceFile.Rows.Count; i++)
                    {
                        drSourceFile = dtSourceFile.Rows[i];
                        DataRow drFile = dtDestinationFile.NewRow();
                        // Values are copied by column caption, so the destination table needs a
                        // column for each caption of the source table; a source with two columns
                        // fills exactly those two columns in each new row.
                        foreach (DataColumn dc in dtSourceFile.Columns)
                        {
                            drFile[dc.Caption] = drSourceFile[dc.Caption];
                        }
                        dtDestinationFile.Rows.Add(drFile);
                    }
                }

                // Reached only when every step above ran without throwing.
                b = true;
            }
            catch (Exception ex)
            {
                // Failures are logged under this operation ID together with the entered user name
                // and the exception text; the caller sees only false.
                this._NeoLogger.OperationID = "10201202";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(this.txtUser.Text, ex.Message);
            }

            return b;
        }

        /// <summary>
        /// エラーメッセージを表示するメソッド。
        /// </summary>
        /// <param name="elementName">エラー原因の項目名</param>
        /// <param name="errorMessage">エラーメッセージ</param>
        private void setErrorProvider(string elementName, string errorMessage)
        {
            // Maps an element name reported by validation to a control on this form and attaches
            // the message to it through errorProvider; any exception is only written to the debug
            // log.
            Logging.DebugBegan();

            string p_strComponentName = string.Empty;

            try
            {
                #region CONTROLSの取得

                // Names of text inputs map to "txt" plus the name, except the comment, which maps
                // to "nxt" plus the name; for example "ProxyServer" becomes "txtProxyServer".
                if (elementName.Equals(Common.KeywordUser.User) ||
                    elementName.Equals("HostURL") ||
                    elementName.Equals("UserURI") ||
                    elementName.Equals("UserSpecification") ||
                    elementName.Equals("SelfURI") ||
                    elementName.Equals("SelfSpecification") ||
                    elementName.Equals("NoFileRetryCount") ||
                    elementName.Equals("NoFileRetryInterval") ||
                    elementName.Equals("ErrorRetryCount") ||
                    elementName.Equals("ErrorRetryInterval") ||

                    elementName.Equals("HttpUser") ||
                    elementName.Equals("HttpPassword") ||

                    elementName.Equals("ProxyServer") ||
                    elementName.Equals("ProxyUser") ||
                    elementName.Equals("ProxyPassword") ||

                    elementName.Equals("SSLCertificationFileName") ||
                    elementName.Equals("SSLCertificationPassword") ||

                    elementName.Equals(Common.KeywordUser.Comment))
                {
                    p_strComponentName += (elementName.Equals(Common.KeywordUser.Comment) ? "nxt" : "txt") + elementName;
                }
                else if (elementName.Equals("IsHttpBasicCertification") ||
                        elementName.Equals("ProxyMode") ||
                        elementName.Equals("IsSSLCertification"))
                {
                    // The three yes/no groups map to "rdo", the element name and "False"; for
                    // example "ProxyMode" gives "rdoProxyModeFalse". A name in neither list leaves
                    // the control name empty.
                    p_strComponentName += "rdo" + elementName + "False";
                }

                // The control is looked up by name among the controls under this form.
                System.Windows.Forms.Control p_cComponent = UI.Utilitiy.FindControl(this, p_strComponentName);

                #endregion

                // Only when a control was found is the error shown; otherwise the message is
                // dropped.
                if (p_cComponent != null)
                {
                    this.errorProvider.SetError(p_cComponent, errorMessage);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>combobox、textboxの値が、変更されているかを判定するメソッド。</summary>
        /// <returns>
        /// true：combobox、textboxの値が、変更されている<br></br>
        /// false：combobox、textboxの値が、変更されていない
        /// </returns>
        private bool changedValues()
        {
            // Compares the controls with the stored row of the loaded user in dsUser, returning
            // true at the first difference and false when every compared field matches.
            Logging.DebugBegan();

            // Starts as true so that each early return and any caught exception report a change;
            // only a complete pass over the rows sets it to false.
            bool b = true;

            try
            {
                DataTable dt = this.dsUser.Tables[0];

                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow dr = dt.Rows[i];

                    // Only the row whose User equals the name the form was opened for is compared;
                    // if no row matches, the loop finishes and false is returned.
                    if (this._User.Equals(Common.TryParseString(dr[Common.KeywordUser.User])))
                    {
                        // In Copy mode a different name in txtUser already counts as a change.
                        if (this._Mode == "Copy" && !txtUser.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.User])))
                        {
                            return b;
                        }

                        if (!this.txtHostURL.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_HostURL]))) { return b; }

                        if (!this.txtUserURI.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_UserURI]))) { return b; }

                        if (!this.txtUserSpecification.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_UserSpecification]))) { return b; }

                        if (!this.txtSelfURI.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_SelfURI]))) { return b; }

                        if (!this.txtSelfSpecification.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_SelfSpecification]))) { return b; }

                        if (!this.txtNoFileRetryCount.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_NoFileRetryCount]))) { return b; }

                        if (!this.txtNoFileRetryInterval.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_NoFileRetryInterval]))) { return b; }

                        if (!this.txtErrorRetryCount.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ErrorRetryCount]))) { return b; }

                        if (!this.txtErrorRetryInterval.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ErrorRetryInterval]))) { return b; }

                        // Credentials are compared only when basic authentication is on, because
                        // controlToDataSetUser stores them as empty strings otherwise.
                        string p_strIsHttpBasicCertification = UI.Utilitiy.GetIsHttpBasicCertification(this.rboIsHttpBasicCertificationTrue);
                        if (!p_strIsHttpBasicCertification.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_IsHttpBasicCertification]))) { return b; }
                        if (p_strIsHttpBasicCertification.Equals("true"))
                        {
                            if (!this.txtHttpUser.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_HttpUser]))) { return b; }

                            if (!this.txtHttpPassword.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_HttpPassword]))) { return b; }
                        }

                        // Proxy server, user and password count only for the "ProxySetting" mode,
                        // again matching what controlToDataSetUser keeps.
                        string p_strProxyMode = UI.Utilitiy.GetProxyMode(this.rboProxyModeIE, this.rboProxyModeTrue);
                        if (!p_strProxyMode.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyMode]))) { return b; }
                        if (p_strProxyMode.Equals("ProxySetting"))
                        {
                            if (!this.txtProxyServer.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyServer]))) { return b; }

                            if (!this.txtProxyUser.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyUser]))) { return b; }

                            if (!this.txtProxyPassword.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyPassword]))) { return b; }
                        }

                        string p_strIsSSLCertification = UI.Utilitiy.GetIsSSLCertification(this.rboIsSSLCertificationTrue);
                        if (!p_strIsSSLCertification.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_IsSSLCertification]))) { return b; }
                        if (p_strIsSSLCertification.Equals("true"))
                        {
                            // With certificates on, the chosen type is compared with the stored
                            // one, and an empty stored type is read as the first entry of
                            // Common.ClientCertificateType; a stored empty string and a chosen
                            // first entry therefore count as equal.
                            string p_strClientCertificateType = UI.Utilitiy.GetClientCertificateType(this.panelClientCertificateType.Controls.OfType<RadioButton>().ToArray());
                            string jxcClientCertificateType = Common.TryParseString(dr[Common.KeywordUser.JXC_ClientCertificateType]);
                            jxcClientCertificateType = (string.IsNullOrEmpty(jxcClientCertificateType) ? Common.ClientCertificateType[0] : jxcClientCertificateType);
                            if (!p_strClientCertificateType.Equals(jxcClientCertificateType)) { return b; }

                            // File name and password are compared only for the first certificate
                            // type, the only type for which controlToDataSetUser keeps them.
                            if (p_strClientCertificateType.Equals(Common.ClientCertificateType[0]))
                            {
                                if (!this.txtSSLCertificationFileName.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_SSLCertificationFileName]))) { return b; }

                                if (!this.txtSSLCertificationPassword.Text.Equals(Common.TryParseString(dr[Common.KeywordUser.JXC_SSLCertificationPassword]))) { return b; }
                            }
                        }

                        // The comment is compared with the text captured right after Load filled
                        // the comment box, not with the stored row.
                        if (!this.nxtComment.Text.Equals(this._CommentValue)) { return b; }
                    }
                }

                b = false;
            }
            catch (Exception ex)
            {
                this._NeoLogger.OperationID = "10201201";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(this.txtUser.Text, ex.Message);
            }

            return b;
        }

        /// <summary>入力コントロールの値を、Neo標準設定ユーザー情報をセットするメソッド。</summary>
        /// <param name="drUser">Neo標準設定ユーザー情報</param>
        private void controlToDataSetUser(ref DataRow drUser)
        {
            // Writes every control into the given row and tags it with the JX protocol; dependent
            // fields are blanked when their switch is off, so the row holds no leftover
            // credentials or paths. An exception is logged and leaves the row partly written.
            Logging.DebugBegan();

            try
            {
                #region 入力コントロールの値を、Neo標準設定ユーザー情報にセットする

                // Protocol and name are written first, so every row built here is tied to JX and
                // to the entered name.
                drUser[Common.KeywordUser.Protcol] = Common.Protocol.JX.ToString();
                drUser[Common.KeywordUser.User] = this.txtUser.Text;

                drUser[Common.KeywordUser.JXC_HostURL] = this.txtHostURL.Text;
                drUser[Common.KeywordUser.JXC_UserURI] = this.txtUserURI.Text;
                drUser[Common.KeywordUser.JXC_UserSpecification] = this.txtUserSpecification.Text;
                drUser[Common.KeywordUser.JXC_SelfURI] = this.txtSelfURI.Text;
                drUser[Common.KeywordUser.JXC_SelfSpecification] = this.txtSelfSpecification.Text;
                drUser[Common.KeywordUser.JXC_NoFileRetryCount] = this.txtNoFileRetryCount.Text;
                drUser[Common.KeywordUser.JXC_NoFileRetryInterval] = this.txtNoFileRetryInterval.Text;
                drUser[Common.KeywordUser.JXC_ErrorRetryCount] = this.txtErrorRetryCount.Text;
                drUser[Common.KeywordUser.JXC_ErrorRetryInterval] = this.txtErrorRetryInterval.Text;

                // Each yes/no switch is stored as the lower-cased string form of the True button's
                // Checked value.
                drUser[Common.KeywordUser.JXC_IsHttpBasicCertification] = Common.TryParseString(this.rboIsHttpBasicCertificationTrue.Checked).ToLower();
                if (this.rboIsHttpBasicCertificationTrue.Checked)
                {
                    drUser[Common.KeywordUser.JXC_HttpUser] = this.txtHttpUser.Text;
                    drUser[Common.KeywordUser.JXC_HttpPassword] = this.txtHttpPassword.Text;
                }
                else
                {
                    // With basic authentication off, user and password are stored as empty
                    // strings.
                    drUser[Common.KeywordUser.JXC_HttpUser] = string.Empty;
                    drUser[Common.KeywordUser.JXC_HttpPassword] = string.Empty;
                }

                // The proxy mode string is derived from the IE and True buttons; server and
                // credentials are kept only when the True button is checked.
                drUser[Common.KeywordUser.JXC_ProxyMode] = UI.Utilitiy.GetProxyMode(this.rboProxyModeIE, this.rboProxyModeTrue);
                if (this.rboProxyModeTrue.Checked)
                {
                    drUser[Common.KeywordUser.JXC_ProxyServer] = this.txtProxyServer.Text;
                    drUser[Common.KeywordUser.JXC_ProxyUser] = this.txtProxyUser.Text;
                    drUser[Common.KeywordUser.JXC_ProxyPassword] = this.txtProxyPassword.Text;
                }
                else
                {
                    drUser[Common.KeywordUser.JXC_ProxyServer] = string.Empty;
                    drUser[Common.KeywordUser.JXC_ProxyUser] = string.Empty;
                    drUser[Common.KeywordUser.JXC_ProxyPassword] = string.Empty;
                }

                // The certificate type is stored only when certificates are on, and as an empty
                // string otherwise.
                drUser[Common.KeywordUser.JXC_IsSSLCertification] = Common.TryParseString(this.rboIsSSLCertificationTrue.Checked).ToLower();
                if (this.rboIsSSLCertificationTrue.Checked)
                {
                    drUser[Common.KeywordUser.JXC_ClientCertificateType] = UI.Utilitiy.GetClientCertificateType(this.panelClientCertificateType.Controls.OfType<RadioButton>().ToArray());
                }
                else
                {
                    drUser[Common.KeywordUser.JXC_ClientCertificateType] = string.Empty;
                }
                // Reads back the type just stored: file name and password are kept only when it
                // equals the first entry of Common.ClientCertificateType, so turning certificates
                // off also clears them.
                if (Common.TryParseString(drUser[Common.KeywordUser.JXC_ClientCertificateType]).Equals(Common.ClientCertificateType[0]))
                {
                    drUser[Common.KeywordUser.JXC_SSLCertificationFileName] = this.txtSSLCertificationFileName.Text;
                    drUser[Common.KeywordUser.JXC_SSLCertificationPassword] = this.txtSSLCertificationPassword.Text;
                }
                else
                {
                    drUser[Common.KeywordUser.JXC_SSLCertificationFileName] = string.Empty;
                    drUser[Common.KeywordUser.JXC_SSLCertificationPassword] = string.Empty;
                }

                // The comment is stored from the comment box as it stands.
                drUser[Common.KeywordUser.Comment] = this.nxtComment.Text;

                #endregion
            }
            catch (Exception ex)
            {
                this._NeoLogger.OperationID = "10201202";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(this.txtUser.Text, ex.Message);
            }
        }

        /// <summary>入力値のチェックを行うメソッド。</summary>
        /// <param name="dsUserCopy">入力宛先情報へコピーしたNeo標準設定ユーザーリスト</param>
        /// <param name="dsFileCopy">入力宛先情報へコピーしたNeo標準設定ファイルリスト</param>
        /// <returns>
        /// true：入力値のチェックエラーのに対する処理が“編集を続行”したい場合<br></br>
        /// false：入力値のチェックエラーのに対する処理が“編集を終了”したい場合
        /// </returns>
        private bool checkValidate(ref DataSet dsUserCopy, ref DataSet dsFileCopy)
        {
            // Runs Settings.Validate on the merged copies and marks each reported element on the
            // form; it returns false when at least one element was marked, and true otherwise,
            // including when an exception is caught and logged.
            Logging.DebugBegan();

            bool b = true;

            try
            {
                // The shared error list is emptied first, so its count after this call reflects
                // only this validation.
                this._ErrorInfoList.Clear();
                // ItemErrOutput is switched off for the duration of Validate and switched back on
                // afterwards.
                this._NeoSettings.ItemErrOutput = false;
                bool isError = this._NeoSettings.Validate(dsUserCopy, dsFileCopy, ref this._ErrorInfoList, this.txtUser.Text, string.Empty);
                this._NeoSettings.ItemErrOutput = true;

                // Errors are shown only when Validate returns false; earlier marks are cleared
                // first so that corrected fields lose their icons.
                if (!isError)
                {
                    this.errorProvider.Clear();

                    for (int ii = 0; ii < this._ErrorInfoList.Count; ii++)
                    {
                        // An error entry may name several elements; each gets the same message,
                        // and b becomes false as soon as one is marked.
                        foreach (string elemName in this._ErrorInfoList[ii].ElementNames)
                        {
                            setErrorProvider(elemName, this._ErrorInfoList[ii].ErrorMessage);
                            b = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this._NeoLogger.OperationID = "10201203";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(this.txtUser.Text, ex.Message);
            }

            return b;
        }

        /// <summary>入力値のチェックを行う</summary>
        private void checkEntry()
        {
            // Rereads all users, merges the form into copies and validates them; on success dsUser
            // and dsFile are replaced by copies holding only this user's rows. It returns nothing,
            // so callers read the outcome from _IsIOError and the count of _ErrorInfoList.
            Logging.DebugBegan();

            //// ユーザ情報画面でのみ有効な項目エラーのチェックを行うため
            this._IsIOError = false;

            try
            {
                // Snapshot of the file list taken before ReadAllUser reloads the shared data sets;
                // it is later passed to editDataSet as the source file list.
                DataSet dsFileCopy = this.dsFile.Copy();

                // When reading fails, each error belonging to the entered name is logged as a
                // warning, and checking goes on with whatever was read.
                if (!this._NeoSettings.ReadAllUser(this.dsUser, this.dsFile, ref this._ErrorInfoList))
                {
                    for (int ii = 0; ii < this._ErrorInfoList.Count; ii++)
                    {
                        // Errors are matched to this form by the trimmed user name.
                        if (this._ErrorInfoList[ii].UserName.Equals(this.txtUser.Text.Trim()))
                        {
                            string error = string.Empty;
                            error += Common.GetValueWithSeparater(this._ErrorInfoList[ii].Position, " : ");
                            error += this._ErrorInfoList[ii].ErrorMessage;

                            this._NeoLogger.OperationID = IO_ERROR;
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                            this._NeoLogger.OperationAppend(this.txtUser.Text, error);
                        }
                    }
                }
                else
                {
                    // A successful read may still leave entries in the error list; those of the
                    // entered user are logged, and error1 keeps the first message logged once
                    // _IsIOError has turned true.
                    string error1 = string.Empty;

                    for (int ii = 0; ii < this._ErrorInfoList.Count; ii++)
                    {
                        if (this._ErrorInfoList[ii].UserName.Equals(this.txtUser.Text.Trim()))
                        {
                            // This one error code switches the message to the fixed text of
                            // message 10201208 followed by the entry's message; once set,
                            // _IsIOError stays true for the remaining entries.
                            if (this._ErrorInfoList[ii].ErrorCode == "10201050") { this._IsIOError = true; }

                            string error2 = string.Empty;
                            if (this._IsIOError)
                            {
                                this._NeoCommon.MessageID = "10201208";
                                error2 += this._NeoCommon.GetFixedMessage() + Environment.NewLine;
                            }
                            else
                            {
                                error2 += Common.GetValueWithSeparater(this._ErrorInfoList[ii].Position, " : ");
                            }
                            error2 += this._ErrorInfoList[ii].ErrorMessage;

                            this._NeoLogger.OperationID = IO_ERROR;
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                            this._NeoLogger.OperationAppend(this.txtUser.Text, error2);

                            if (this._IsIOError && string.IsNullOrEmpty(error1))
                            {
                                error1 += error2;
                            }
                        }
                    }

                    // 入出力エラー発生の場合、ユーザ情報画面に表示しない。
                    if (!string.IsNullOrEmpty(error1))
                    {
                        // With such an error the first message is shown, the list is cleared and
                        // the form closes with DialogResult OK instead of showing field errors.
                        Common.ShowMessageError(error1, this.Text);
                        this._ErrorInfoList.Clear();
                        dsFileCopy.Dispose();
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                        return;
                    }
                }

                // All users and the reloaded file list are copied, so merging and validation never
                // touch dsUser and dsFile unless they pass.
                DataSet dsUserCopy = this.dsUser.Copy();
                DataSet dsFileCopy2 = this.dsFile.Copy();

                // dsFileCopy2 is the destination file list and dsFileCopy the snapshot used as
                // source.
                if (editDataSet(ref dsUserCopy, ref dsFileCopy2, ref dsFileCopy))
                {
                    // ユーザ情報の入力値のチェックを行う
                    if (!checkValidate(ref dsUserCopy, ref dsFileCopy2))
                    {
                        // On validation errors the copies are discarded and this user's data is
                        // read again into the cleared data sets, while the marks set by
                        // checkValidate stay on the form; callers then look at _ErrorInfoList.
                        dsFileCopy.Dispose();
                        dsUserCopy.Dispose();
                        dsFileCopy2.Dispose();

                        this.dsUser.Clear();
                        this.dsFile.Clear();
                        this._NeoSettings.ReadUser(this._User, this.dsUser, this.dsFile, ref this._ErrorInfoList);

                        return;
                    }

                    #region コピー元や他のユーザ情報のデータを削除する(エラー確認のため、読み込んだユーザ情報の情報を端末から削除する)

                    // Rows of every other user are deleted from the copies, so the data written
                    // later holds only this user.
                    DataTable dtUserCopy = dsUserCopy.Tables[0];
                    DataRow drUserCopy;
                    int i = dtUserCopy.Rows.Count;
                    for (int ii = 0; ii < i; ii++)
                    {
                        drUserCopy = dtUserCopy.Rows[ii];
                        if (!Common.TryParseString(drUserCopy[Common.KeywordUser.User]).Equals(txtUser.Text))
                        {
                            // Both the bound and the index are stepped back after Delete, so the
                            // same position is examined again instead of advancing.
                            drUserCopy.Delete();
                            --i;
                            --ii;
                        }
                    }

                    DataTable dtFileCopy = dsFileCopy2.Tables[0];
                    DataRow drFileCopy;
                    i = dtFileCopy.Rows.Count;
                    for (int ii = 0; ii < i; ii++)
                    {
                        drFileCopy = dtFileCopy.Rows[ii];
                        // File rows are filtered by the same name, which includes the rows
                        // appended for a copy.
                        if (!Common.TryParseString(drFileCopy[Common.KeywordUser.User]).Equals(this.txtUser.Text))
                        {
                            drFileCopy.Delete();
                            --i;
                            --ii;
                        }
                    }

                    #endregion

                    #region NEO設定用の画面情報のDataSetをクリアして、入力宛先情報にコピーしたNeo利用者設定情報と入力宛先情報にコピーしたNEO設定用のファイル情報を代入する

                    // The fields are pointed at fresh copies of the filtered data sets, so the
                    // disposals below do not affect them.
                    this.dsUser = null;
                    this.dsUser = dsUserCopy.Copy();

                    this.dsFile = null;
                    this.dsFile = dsFileCopy2.Copy();

                    #endregion
                }

                // The temporary copies are disposed on the normal path; when editDataSet fails,
                // the fields keep the reread data unchanged.
                dsFileCopy.Dispose();
                dsUserCopy.Dispose();
                dsFileCopy2.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// Neo標準設定ファイルを出力する。
        /// </summary>
        private void saveSettings()
        {
            // Writes dsUser and dsFile through Settings.WriteUser and records the outcome on the
            // shared Common instance: exit code 0 and a success message on success, 7 for the
            // error cases handled below, and 10 for an exception.
            Logging.DebugBegan();

            try
            {
                if (this._NeoSettings.WriteUser(this.dsUser, this.dsFile, ref this._ErrorInfoList))
                {
                    // After a save the stored name becomes the trimmed text, which may differ from
                    // the original _User in Copy mode.
                    this._User = this.txtUser.Text.Trim();

                    this._NeoLogger.OperationID = "10201207";
                    // Success is logged as Normal under this operation ID, which is then reused as
                    // the message ID.
                    this._NeoLogger.OperationStatus = Logging.OperationStatusType.Normal;
                    this._NeoLogger.OperationAppend(this._User);

                    this._NeoCommon.ExitCode = 0;
                    this._NeoCommon.MessageID = this._NeoLogger.OperationID;
                    this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                    this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(this._User);
                    this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();
                }
                else
                {
                    string error = string.Empty;
                    // Each error entry is formatted as position, separator and message, then
                    // logged unless the entry ends the loop first.
                    for (int ii = 0; ii < this._ErrorInfoList.Count; ii++)
                    {
                        // エラーコードがEmpty（99999999）の場合、保存に失敗する可能性があるため
                        error = string.Format("{0}{1}", Common.GetValueWithSeparater(this._ErrorInfoList[ii].Position, " : "), this._ErrorInfoList[ii].ErrorMessage);
                        // An entry with this code shows the fixed message, logs it and stops the
                        // loop, so later entries are neither logged nor checked.
                        if (this._ErrorInfoList[ii].ErrorCode.Equals("99999999"))
                        {
                            this._NeoCommon.MessageID = "10201208";
                            this._NeoCommon.ExitCode = 7;
                            this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                            this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(this.txtUser.Text, error);
                            this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();

                            error = this._NeoCommon.FixedMessage + Environment.NewLine + this._NeoCommon.VariableMessage;
                            Common.ShowMessageError(this._NeoCommon.FixedMessage, this.Text);
                            this._NeoLogger.OperationID = "10201208";
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                            this._NeoLogger.OperationAppend(this.txtUser.Text, error);
                            // Setting _IsAccessError lets FormClosing close the form even though
                            // the error list is not empty.
                            this._IsIOError = true;
                            this._IsAccessError = true;
                            break;
                        }

                        this._NeoLogger.OperationID = "10201208";
                        this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                        this._NeoLogger.OperationAppend(this.txtUser.Text, error);

                        // Code "1" is handled like the case above but without breaking, so later
                        // entries are still processed.
                        if (this._ErrorInfoList[ii].ErrorCode.Equals("1"))
                        // ユーザが書き込み権限をもっていない場合、保存に失敗する可能性があるため
                        {
                            this._NeoCommon.MessageID = "10201208";
                            this._NeoCommon.ExitCode = 7;
                            this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                            this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(this.txtUser.Text, error);
                            this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();

                            error = this._NeoCommon.FixedMessage + Environment.NewLine + this._NeoCommon.VariableMessage;
                            Common.ShowMessageError(this._NeoCommon.FixedMessage, this.Text);
                            this._IsIOError = true;
                            this._IsAccessError = true;
                        }
                        else if (this._ErrorInfoList[ii].Position.Equals("License"))
                        // ライセンス情報ファイルが不正な場合（ユーザの変更が出来ないように）
                        {
                            // A "License" position shows message 10201911 and sets
                            // _IsLicenseError, which makes FormClosing keep the form open and
                            // disable OK.
                            this._NeoCommon.MessageID = "10201911";
                            Common.ShowMessageError(this._NeoCommon.GetFixedMessage(), this.Text);
                            this._NeoCommon.ExitCode = 7;
                            this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                            this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage();
                            this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();
                            this._IsIOError = true;
                            this._IsLicenseError = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception leaves exit code 10 and a message naming the JX protocol, the
                // entered user and the exception text.
                this._NeoCommon.ExitCode = 10;
                this._NeoCommon.MessageID = "20401901";
                this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(Common.GetProtocolName(Common.Protocol.JX), this.txtUser.Text, ex.Message);
                this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();
                Logging.DebugException(ex);
            }

            Logging.DebugFinishing();
        }
        #endregion

        #region コンストラクタ

        /// <summary>
        /// フォームの初期化時に実行。
        /// </summary>
        public frmUserJXClient()
        {
            // Creates the helpers and empty data sets and resets every flag; the caller sets User
            // and Mode afterwards, before the form loads.
            Logging.DebugBegan();

            // The controls must exist before any later code refers to them.
            InitializeComponent();

            this._NeoCommon = Common.GetInstance();

            this._NeoLogger = new Logging();
            this._NeoSettings = new Settings();
            this._ErrorInfoList = new ErrorList();
            // Empty user and file lists, filled by Load or left empty for a new user.
            this.dsUser = Settings.CreateUserList();
            this.dsFile = Settings.CreateFileList();

            // メンバ変数の初期値
            this._HelpProvider = null;

            this._CommentValue = string.Empty;

            this._IsAccessError = false;

            this._IsLicenseError = false;

            this._IsIOError = false;

            //// 確認画面は表示しない
            this._IsChanged = false;
        }
        #endregion

        #region Collapse()

        #region frmUserJXClient_Load

        /// <summary>
        /// フォームのLoad処理 。
        /// </summary>
        private void frmUserJXClient_Load(object sender, EventArgs e)
        {
            // Fills the form according to _Mode and closes it at once when the stored settings
            // cannot be read or the user is missing; otherwise it wires common events, help and
            // the enabled state of the dependent fields.
            Logging.DebugBegan();

            //// ユーザ情報読込み
            if (!this._Mode.Equals("New"))
            {
                //// コピーモード
                bool p_bIsReadFilterUser = this._Mode.Equals("Copy");

                // 現在のNeo標準設定情報が破損している場合はNeo標準設定処理エラーを帰し、画面を閉じる
                if (!this._NeoSettings.ReadUser(this._User, this.dsUser, this.dsFile, ref this._ErrorInfoList, p_bIsReadFilterUser, false))
                {
                    // _IsIOError is recomputed from the reported codes, and the error is shown and
                    // the form closed as soon as any entry exists.
                    this._IsIOError = false;

                    string error = string.Empty;
                    for (int ii = 0; ii < this._ErrorInfoList.Count; ii++)
                    {
                        if (this._ErrorInfoList[ii].ErrorCode == "10201050") { this._IsIOError = true; }

                        string errorItem = string.Empty;
                        errorItem += this._ErrorInfoList[ii].Position + " : ";

                        errorItem += this._ErrorInfoList[ii].ErrorMessage;

                        // An entry whose code equals IO_ERROR is logged as FILE_NOT_EXIST and gets
                        // exit code 2; every other entry is logged as IO_ERROR and gets exit code
                        // 1.
                        this._NeoLogger.OperationID = this._ErrorInfoList[ii].ErrorCode.Equals(IO_ERROR) ? FILE_NOT_EXIST : IO_ERROR;
                        this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                        this._NeoLogger.OperationAppend(this._User, errorItem);
                        // Only the first entry is kept in error, which only decides whether to
                        // close; the Common message fields are overwritten for each entry, so the
                        // dialog shows the last entry's fixed message.
                        if (string.IsNullOrEmpty(error)) { error += errorItem; }

                        this._NeoCommon.ExitCode = this._NeoLogger.OperationID.Equals(FILE_NOT_EXIST) ? 2 : 1;
                        this._NeoCommon.MessageID = this._NeoLogger.OperationID;
                        this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                        this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(this._User, errorItem);
                        this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();
                    }

                    if (!string.IsNullOrEmpty(error))
                    {
                        Common.ShowMessageError(this._NeoCommon.FixedMessage, this.Text);
                        this._ErrorInfoList.Clear();
                        this.Cursor = Cursors.Default;
                        // The form closes with DialogResult OK while still inside Load.
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                        return;
                    }
                }

                //// ユーザ情報画面にLoad
                try
                {
                    DataTable dtUser = this.dsUser.Tables[0];

                    // Neo標準設定情報にデータが存在しない場合、警告メッセージを表示し、画面を閉じる。
                    if (dtUser.Rows.Count < 1)
                    {
                        // An empty table after a successful read means the user was not found:
                        // this is logged with exit code 1 and the form closes with DialogResult
                        // Abort.
                        string append = Resources.Statements.NotExistUser;

                        this._NeoLogger.OperationID = IO_ERROR;
                        this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warn;
                        this._NeoLogger.OperationAppend(this._User, append);

                        this._NeoCommon.ExitCode = 1;
                        this._NeoCommon.MessageID = this._NeoLogger.OperationID;
                        this._NeoCommon.FixedMessage = this._NeoCommon.GetFixedMessage();
                        this._NeoCommon.VariableMessage = this._NeoCommon.GetVariableMessage(this._User, append);
                        this._NeoCommon.Guidance = this._NeoCommon.GetGuidance();

                        Common.ShowMessageError(this._NeoCommon.FixedMessage, this.Text);
                        this._ErrorInfoList.Clear();

                        this.Cursor = Cursors.Default;
                        this.DialogResult = DialogResult.Abort;
                        this.Close();
                        return;
                    }

                    // Only the first row is used to fill the controls.
                    DataRow dr = dtUser.Rows[0];

                    // The name is taken from User, and the box is locked except in Copy mode, so
                    // Edit keeps the name fixed.
                    this.txtUser.Text = this._User;
                    if (!this._Mode.Equals("Copy"))
                    {
                        this.txtUser.Enabled = false;
                    }

                    this.txtHostURL.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_HostURL]);

                    this.txtUserURI.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_UserURI]);

                    this.txtUserSpecification.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_UserSpecification]);

                    this.txtSelfURI.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_SelfURI]);

                    this.txtSelfSpecification.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_SelfSpecification]);

                    this.txtNoFileRetryCount.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_NoFileRetryCount]);

                    this.txtNoFileRetryInterval.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_NoFileRetryInterval]);

                    this.txtErrorRetryCount.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_ErrorRetryCount]);

                    this.txtErrorRetryInterval.Text = Common.TryParseString(dr[Common.KeywordUser.JXC_ErrorRetryInterval]);

                    UI.Utilitiy.SetIsHttpBasicCertification(this.rboIsHttpBasicCertificationTrue, this.rboIsHttpBasicCertificationFalse, Common.TryParseString(dr[Common.KeywordUser.JXC_IsHttpBasicCertification]));
                    // Each stored dependent value is kept as a default and passed both to the
                    // enabling helpers below and to the CheckedChanged handlers.
                    this._DefaultHttpUser = Common.TryParseString(dr[Common.KeywordUser.JXC_HttpUser]);
                    this.txtHttpUser.Text = this._DefaultHttpUser;
                    this._DefaultHttpPassword = Common.TryParseString(dr[Common.KeywordUser.JXC_HttpPassword]);
                    this.txtHttpPassword.Text = this._DefaultHttpPassword;

                    UI.Utilitiy.SetProxyMode(this.rboProxyModeIE, this.rboProxyModeTrue, this.rboProxyModeFalse, Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyMode]));
                    this._DefaultProxyServer = Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyServer]);
                    this.txtProxyServer.Text = this._DefaultProxyServer;
                    this._DefaultProxyUser = Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyUser]);
                    this.txtProxyUser.Text = this._DefaultProxyUser;
                    this._DefaultProxyPassword = Common.TryParseString(dr[Common.KeywordUser.JXC_ProxyPassword]);
                    this.txtProxyPassword.Text = this._DefaultProxyPassword;

                    UI.Utilitiy.SetIsSSLCertification(this.rboIsSSLCertificationTrue, this.rboIsSSLCertificationFalse, Common.TryParseString(dr[Common.KeywordUser.JXC_IsSSLCertification]));
                    this._DefaultClientCertificateType = Common.TryParseString(dr[Common.KeywordUser.JXC_ClientCertificateType]);
                    UI.Utilitiy.SetClientCertificateType(this._DefaultClientCertificateType, this.panelClientCertificateType.Controls.OfType<RadioButton>().ToArray());
                    this._DefaultSSLCertificationFileName = Common.TryParseString(dr[Common.KeywordUser.JXC_SSLCertificationFileName]);
                    this.txtSSLCertificationFileName.Text = this._DefaultSSLCertificationFileName;
                    this._DefaultSSLCertificationPassword = Common.TryParseString(dr[Common.KeywordUser.JXC_SSLCertificationPassword]);
                    this.txtSSLCertificationPassword.Text = this._DefaultSSLCertificationPassword;

                    UI.Utilitiy.SetComment(this.nxtComment, Common.TryParseString(dr[Common.KeywordUser.Comment]));
                    // _CommentValue starts empty, so afterwards it equals the comment box text as
                    // set by SetComment; changedValues uses it as the baseline.
                    this._CommentValue += this.nxtComment.Text;

                    // Edit focuses the first editable field.
                    if (this._Mode.Equals("Edit"))
                    {
                        this.ActiveControl = this.txtHostURL;
                    }
                    else if (this._Mode.Equals("Copy"))
                    {
                        // エラーをクリア
                        this.errorProvider.Clear();

                        // Copy marks the name and the four URI and specification fields with one
                        // fixed message before any edit, then focuses the name box.
                        string strFixedMsg = string.Empty;
                        this._NeoCommon.MessageID = "10201005";
                        strFixedMsg += this._NeoCommon.GetFixedMessage();

                        // エラー表示
                        this.errorProvider.SetError(this.txtUser, strFixedMsg);
                        this.errorProvider.SetError(this.txtUserURI, strFixedMsg);
                        this.errorProvider.SetError(this.txtUserSpecification, strFixedMsg);
                        this.errorProvider.SetError(this.txtSelfURI, strFixedMsg);
                        this.errorProvider.SetError(this.txtSelfSpecification, strFixedMsg);

                        this.ActiveControl = this.txtUser;
                    }
                }
                catch (Exception ex)
                {
                    // A failure while filling is logged, and the method returns before the common
                    // initialisation below, so events, help and field enabling are not set up.
                    this._NeoLogger.OperationID = "10201205";
                    this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                    this._NeoLogger.OperationAppend(this.txtUser.Text, ex.Message);
                    this.Cursor = Cursors.Default;
                    return;
                }
            }
            else
            {
                // New starts with an empty, editable name.
                this.txtUser.Text = string.Empty;
                this.ActiveControl = this.txtUser;
            }

            //// 画面の初期化処理
            UI.Utilitiy.SetCommonEvent(this);

            // The help provider is kept in a field so that FormClosed can dispose it.
            this._HelpProvider = new HelpProvider();
            UI.Utilitiy.SetHelp(this, this._HelpProvider);

            // Dependent fields are enabled or refilled from the defaults according to the loaded
            // switches; for New the defaults have never been assigned and are still null.
            UI.Utilitiy.EnabledIsHttpBasicCertification(this.rboIsHttpBasicCertificationTrue, this.txtHttpUser, this.txtHttpPassword, this._DefaultHttpUser, this._DefaultHttpPassword);
            UI.Utilitiy.EnabledProxyMode(this.rboProxyModeTrue, this.txtProxyServer, this.txtProxyUser, this.txtProxyPassword, this._DefaultProxyServer, this._DefaultProxyUser, this._DefaultProxyPassword);
            // The certificate panel is set first, then UsePKCS12 sets the file and password boxes
            // from the panel's choice.
            UI.Utilitiy.EnabledIsSSLCertification(this.rboIsSSLCertificationTrue, this.panelClientCertificateType, this._DefaultClientCertificateType);
            UI.Utilitiy.UsePKCS12(this.panelClientCertificateType, this.txtSSLCertificationFileName, this.txtSSLCertificationPassword, this._DefaultSSLCertificationFileName, this._DefaultSSLCertificationPassword);

            // OK starts disabled after every load that reaches this point.
            this.btnOK.Enabled = false;
            this.Cursor = Cursors.Default;

            Logging.DebugFinishing();
        }
        #endregion

        #region frmUserJXClient_FormClosing

        /// <summary>
        /// フォームが閉じられる直前の処理を行います。 。
        /// </summary>
        private void frmUserJXClient_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Decides whether the form may close, based on DialogResult, the flags set on the OK
            // path and the error list.
            Logging.DebugBegan();

            // DialogResult is Cancel after the Cancel button and when the user closes the modal
            // form from the title bar; only then are unsaved changes offered for saving.
            if (this.DialogResult == DialogResult.Cancel)
            {
                if (changedValues())
                {
                    this._NeoCommon.MessageID = "10201210";

                    // No closes without saving; Yes checks and saves the way the OK button does;
                    // Cancel or any other answer keeps the form open.
                    switch (MessageBox.Show(this._NeoCommon.GetFixedMessage(), this.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning))
                    {
                        case DialogResult.No:
                            break;
                        case DialogResult.Yes:
                            this._IsIOError = false;
                            // An I/O error inside checkEntry lets the close go ahead, validation
                            // errors keep the form open, and otherwise the data is saved and the
                            // form closes.
                            checkEntry();

                            if (this._IsIOError)
                            {
                                break;
                            }

                            if (this._ErrorInfoList.Count > 0)
                            {
                                e.Cancel = true;
                            }
                            else
                            {
                                saveSettings();
                            }
                            break;
                        default:
                            e.Cancel = true;
                            break;
                    }
                }
            }
            else
            {
                // On the OK path, when nothing was changed the result is reported as Cancel, so
                // the caller does not treat the close as a save.
                if (!this._IsChanged)
                {
                    this.DialogResult = DialogResult.Cancel;
                }

                // Remaining errors keep the form open unless they come from write access; a
                // license error also disables OK so that no further save is attempted.
                if (this._ErrorInfoList.Count > 0 && !this._IsAccessError)
                {
                    e.Cancel = true;

                    if (this._IsLicenseError)
                    {
                        this.btnOK.Enabled = false;
                    }
                }
            }

            Logging.DebugFinishing();
        }
        #endregion

        #region frmUserJXClient_FormClosed

        /// <summary>
        /// フォームクローズ時に実行。 。
        /// </summary>
        private void frmUserJXClient_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Releases the help provider, the user list and the logger, checking each for null
            // first.
            Logging.DebugBegan();

            if (this._HelpProvider != null)
            {
                this._HelpProvider.Dispose();
            }

            if (this.dsUser != null)
            {
                this.dsUser.Dispose();
            }

            if (this._NeoLogger != null)
            {
                this._NeoLogger.Dispose();
            }
        }
        #endregion

        #region btnOK_Click

        /// <summary>OKボタンのクリック</summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Decides whether a save is needed, checks the input and saves, leaving the final
            // decision to close to FormClosing.
            Logging.DebugBegan();

            // 「Mode」の値が「New」の場合又は編集の場合、確認画面を表示するかをチェックする
            if (this._Mode.Equals("New"))
            {
                // A new user is always treated as changed.
                this._IsChanged = true;
            }
            else
            {
                this._IsChanged = changedValues();
            }

            this._IsIOError = false;
            // checkEntry may close the form itself on an I/O error, in which case nothing more
            // happens here.
            checkEntry();

            if (this._IsIOError)
            {
                return;
            }

            // Validation errors keep the form open with the marks set by checkValidate.
            if (this._ErrorInfoList.Count > 0)
            {
                this.Cursor = Cursors.Default;
                return;
            }

            if (this._IsChanged)
            {
                // Unchanged data is not written; FormClosing then reports Cancel.
                saveSettings();
            }

            // btnOK also carries DialogResult OK, so FormClosing takes its non-Cancel branch.
            this.Close();
            Logging.DebugFinishing();
        }
        #endregion

        #region btnCancel_Click

        /// <summary>キャンセルボタンのクリック</summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Only closes the form; because the button's DialogResult is Cancel, FormClosing runs
            // the unsaved-changes prompt.
            Logging.DebugBegan();

            //// フォームクローズ時に確認画面を表示する。
            this.Close();
        }
        #endregion

        #region rboIsHttpBasicCertificationTrue_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboIsHttpBasicCertificationTrue_CheckedChanged(object sender, EventArgs e)
        {
            // Radio buttons in one container switch together, so this handler on the True button
            // runs on every change of the pair and reapplies the enabled state and defaults of the
            // credential boxes.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.EnabledIsHttpBasicCertification(this.rboIsHttpBasicCertificationTrue, this.txtHttpUser, this.txtHttpPassword, this._DefaultHttpUser, this._DefaultHttpPassword);
        }
        #endregion

        #region rboProxyModeIE_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboProxyModeIE_CheckedChanged(object sender, EventArgs e)
        {
            // All three proxy buttons call the same helper, which reads only the True button, so
            // any change of mode updates the server and credential boxes.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.EnabledProxyMode(this.rboProxyModeTrue, this.txtProxyServer, this.txtProxyUser, this.txtProxyPassword, this._DefaultProxyServer, this._DefaultProxyUser, this._DefaultProxyPassword);
        }
        #endregion

        #region rboProxyModeTrue_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboProxyModeTrue_CheckedChanged(object sender, EventArgs e)
        {
            // Same update as the IE handler, for a change of the True button.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.EnabledProxyMode(this.rboProxyModeTrue, this.txtProxyServer, this.txtProxyUser, this.txtProxyPassword, this._DefaultProxyServer, this._DefaultProxyUser, this._DefaultProxyPassword);
        }
        #endregion

        #region rboProxyModeFalse_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboProxyModeFalse_CheckedChanged(object sender, EventArgs e)
        {
            // Same update, for a change of the False button.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.EnabledProxyMode(this.rboProxyModeTrue, this.txtProxyServer, this.txtProxyUser, this.txtProxyPassword, this._DefaultProxyServer, this._DefaultProxyUser, this._DefaultProxyPassword);
        }
        #endregion

        #region rboIsSSLCertificationTrue_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboIsSSLCertificationTrue_CheckedChanged(object sender, EventArgs e)
        {
            // Turning certificates on or off changes the type panel, so the file and password
            // boxes are updated right after it.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.EnabledIsSSLCertification(this.rboIsSSLCertificationTrue, this.panelClientCertificateType, this._DefaultClientCertificateType);
            UI.Utilitiy.UsePKCS12(this.panelClientCertificateType, this.txtSSLCertificationFileName, this.txtSSLCertificationPassword, this._DefaultSSLCertificationFileName, this._DefaultSSLCertificationPassword);
        }
        #endregion

        #region rboClientCertificateTypePKCS12File_CheckedChanged

        /// <summary>
        /// ラジオボタンCheckedChanged時の処理 。
        /// </summary>
        private void rboClientCertificateTypePKCS12File_CheckedChanged(object sender, EventArgs e)
        {
            // Runs on every change of the certificate type pair and updates only the file and
            // password boxes.
            Logging.DebugBegan();

            // 以下のコントロールに使用不可とする。
            UI.Utilitiy.UsePKCS12(this.panelClientCertificateType, this.txtSSLCertificationFileName, this.txtSSLCertificationPassword, this._DefaultSSLCertificationFileName, this._DefaultSSLCertificationPassword);
        }
        #endregion

        #endregion
    }
}
