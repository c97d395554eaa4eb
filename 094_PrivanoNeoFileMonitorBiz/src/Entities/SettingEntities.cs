/*
 * Binds a single file-monitor setting to form controls, reading and writing the first row of the
 * first table of the underlying DataSet by column position. Columns 4 to 11 hold the monitor name,
 * active flag, target kind, target path, input-file flag, receive type, error handling and
 * comment, the same positions Watch reads. Each setter writes its column only when isDifference
 * reports a change. Target and the path properties work together: Target decides which path getter
 * returns column 7, and changing Target empties that column. Prepare normalises values before the
 * data is stored.
 */
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using System.Data;

namespace Privano.Neo.FileMonitor.Biz.Entities
{
    /// <summary>
    /// ファイル監視設定テーブルによる編集データを管理する事業者クラスです。
    /// </summary>
    /// <seealso cref="Privano.Neo.Base.BusinessLogics.Entities.Entity" />
    public class SettingEntities : Entity
    {
        /// <summary>
        /// Compared with column 6 by the path and Enable getters, and returned by TargetFolder and
        /// TargetFile as the values the two radio buttons stand for.
        /// </summary>
        private const string TARGET_FOLDER = "Folder";
        private const string TARGET_FILE = "File";

        /// <summary>
        /// Values of column 9, offered to the receive-server radio buttons through ReceiveTypeAll
        /// and ReceiveTypeSpecified.
        /// </summary>
        private const string RECEIVE_TYPE_ALL = "All";
        private const string RECEIVE_TYPE_SPECIFIED = "Specified";

        /// <summary>
        /// Values of column 10, offered to the error radio buttons through ErrorSettingsStart and
        /// ErrorSettingsForce. They are lowercase, so a stored value must match them exactly.
        /// </summary>
        private const string ERROR_SETTINGS_START = "start";
        private const string ERROR_SETTINGS_FORCE = "force";
        #region プロパティ

        /// <summary>
        /// ファイル監視名を取得、設定します。
        /// </summary>
        /// <value>ファイル監視名</value>
        [IsBinding(true), BindingTarget("txtFileMonitor", BindingTypes.Text)]
        public string FileMonitor
        {
            // Every property indexes Tables[0].Rows[0], so the DataSet must already hold at least
            // one row, or this throws.
            get { return ((DataSet)baseData).Tables[0].Rows[0][4].ToString(); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                if (this.isDifference(row[4].ToString(), value))
                    row[4] = value;
            }
        }

        /// <summary>
        /// フォルダのフルパス名を取得、設定します。
        /// </summary>
        /// <value>フォルダのフルパス名</value>
        [IsBinding(true), BindingTarget("txtFolder", BindingTypes.Text)]
        public string FolderPath
        {
            get
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                // Column 7 holds either path, so the folder text box gets it only while Target is
                // Folder and gets an empty string otherwise.
                if (Target.Equals(TARGET_FOLDER) && row[7].ToString() != null)
                    return row[7].ToString();
                return string.Empty;
            }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                // This writes column 7 without checking Target, and FilePath writes the same
                // column, so whichever setter runs last decides the stored path.
                if (this.isDifference(row[7].ToString(), value))
                    row[7] = value;
            }
        }

        /// <summary>
        /// ファイルのフルパス名を取得、設定します。
        /// </summary>
        /// <value>ファイルのフルパス名</value>
        [IsBinding(true), BindingTarget("txtFile", BindingTypes.Text)]
        public string FilePath
        {
            get
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                // Mirrors FolderPath. For example, with Target File and column 7 holding a path,
                // FilePath returns the path and FolderPath returns an empty string.
                if (Target.Equals(TARGET_FILE) && row[7].ToString() != null)
                    return row[7].ToString();
                return string.Empty;
            }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                if (this.isDifference(row[7].ToString(), value))
                    row[7] = value;
            }
        }

        /// <summary>
        /// 「フォルダ」を有効にするかどうかを取得します。
        /// </summary>
        /// <value>「フォルダ」を有効にする場合は<see langword="true" />、無効にする場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("txtFolder", BindingTypes.Enabled)]
        public bool EnableFolder
        {
            // Equals is case-sensitive, so a stored value such as folder enables neither text box.
            get { return Target.Equals(TARGET_FOLDER); }
        }

        /// <summary>
        /// 「ファイル」を有効にするかどうかを取得します。
        /// </summary>
        /// <value>「ファイル」を有効にする場合は<see langword="true" />、無効にする場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("txtFile", BindingTypes.Enabled)]
        public bool EnableFile
        {
            get { return Target.Equals(TARGET_FILE); }
        }

        /// <summary>
        /// 有効かどうかを取得、設定します。
        /// </summary>
        /// <value>有効にする場合は<see langword="true" />、無効にする場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("pnlIsEffective", BindingTypes.SelectedIndex)]
        public bool IsActive
        {
            // Reading needs column 5 to hold text that bool.Parse accepts, such as True or False.
            // Only the setter handles the unset value of a new row.
            get { return bool.Parse(((DataSet)baseData).Tables[0].Rows[0][5].ToString()); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                // Using the negation of value as the old value makes isDifference see a change.
                // For example, setting false on a new row compares true with false, so false is
                // written.
                bool before = row.IsNull(5) ? !value : bool.Parse(row[5].ToString());   // 新規の行は未設定（DBNull）
                if (this.isDifference(before, value))
                    row[5] = value;
            }
        }

        /// <summary>
        /// 有効にするかどうかを取得します。
        /// </summary>
        /// <value>「True」を提供している場合は<see langword="true" />、「False」を提供している場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoIsActiveTrue", BindingTypes.CheckState)]
        public bool IsActiveTrue
        {
            // Always true. It is the value bound to the check state of the true radio button,
            // while IsActive carries the actual setting.
            get { return true; }
        }

        /// <summary>
        /// 無効にするかどうかを取得します。
        /// </summary>
        /// <value>「False」を提供している場合は<see langword="true" />、「True」を提供している場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoIsActiveFalse", BindingTypes.CheckState)]
        public bool IsActiveFalse
        {
            get { return false; }
        }

        /// <summary>
        /// 対象がフォルダ、ファイルのどちらかを取得、設定します。「Folder」、「File」のどちらかを提供します。
        /// </summary>
        /// <value>対象がフォルダ、ファイルのどちらか</value>
        [IsBinding(true), BindingTarget("grpIndispensability", BindingTypes.SelectedIndex)]
        public string Target
        {
            // Column 6 is expected to hold Folder or File, and the path and Enable properties
            // depend on that.
            get { return ((DataSet)baseData).Tables[0].Rows[0][6].ToString(); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                string before = row[6].ToString();
                if (this.isDifference(before, value))
                {
                    row[6] = value;
                    // Clearing the shared path column means a folder path is not later read back
                    // as a file path. For example, changing Folder to File leaves FilePath empty
                    // until a new path is set.
                    row[7] = string.Empty;
                }
            }
        }

        /// <summary>
        /// 対象にフォルダを選択するかどうかを取得します。
        /// </summary>
        /// <value>「Folder」を提供する場合は<see langword="true" />、「File」を提供する場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoTargetFolder", BindingTypes.CheckState)]
        public string TargetFolder
        {
            // Constant value bound to the folder radio button, compared with Target by the
            // binding.
            get { return TARGET_FOLDER; }
        }

        /// <summary>
        /// 対象にファイルを選択するかどうかを取得します。
        /// </summary>
        /// <value>「File」を提供する場合は<see langword="true" />、「Folder」を提供する場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoTargetFile", BindingTypes.CheckState)]
        public string TargetFile
        {
            get { return TARGET_FILE; }
        }

        /// <summary>
        /// 連携ファイルを入力対象とするかどうかを取得、設定します。
        /// </summary>
        /// <value>連携ファイルを入力対象とする場合は<see langword="true" />、しない場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("pnlIsInputFile", BindingTypes.SelectedIndex)]
        public bool IsInputFile
        {
            // Like IsActive, reading needs column 8 to hold a parsable boolean.
            get { return bool.Parse(((DataSet)baseData).Tables[0].Rows[0][8].ToString()); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                // Same trick as IsActive: an unset column always counts as changed, so the first
                // assignment is written.
                bool before = row.IsNull(8) ? !value : bool.Parse(row[8].ToString());   // 新規の行は未設定（DBNull）
                if (this.isDifference(before, value))
                    row[8] = value;
            }
        }

        /// <summary>
        /// 連携ファイルを入力対象とするかどうかを取得します。
        /// </summary>
        /// <value>「True」を提供している場合は<see langword="true" />、「False」を提供している場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoIsInputFileTrue", BindingTypes.CheckState)]
        public bool IsInputFileTrue
        {
            get { return true; }
        }

        /// <summary>
        /// 連携ファイルを入力対象としないかどうかを取得します。
        /// </summary>
        /// <value>「False」を提供している場合は<see langword="true" />、「True」を提供している場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoIsInputFileFalse", BindingTypes.CheckState)]
        public bool IsInputFileFalse
        {
            get { return false; }
        }

        /// <summary>
        /// 受信側サーバを取得、設定します。「All」、「Specified」のどちらかを提供します。
        /// </summary>
        /// <value>受信側サーバの「All」、「Specified」のどちらか</value>
        [IsBinding(true), BindingTarget("grpReceiveServer", BindingTypes.SelectedIndex)]
        public string ReceiveType
        {
            // Column 9 is stored without checks. Prepare trims it before saving.
            get { return ((DataSet)baseData).Tables[0].Rows[0][9].ToString(); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                string before = row[9].ToString();
                if (this.isDifference(before, value))
                    row[9] = value;
            }
        }

        /// <summary>
        /// 受信側サーバにすべてを選択するかどうかを取得します。
        /// </summary>
        /// <value>「All」を提供する場合は<see langword="true" />、「Specified」を提供する場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoReceiveTypeAll", BindingTypes.CheckState)]
        public string ReceiveTypeAll
        {
            // Constant bound to the All radio button.
            get { return RECEIVE_TYPE_ALL; }
        }

        /// <summary>
        /// 受信側サーバに指定を選択するかどうかを取得します。
        /// </summary>
        /// <value>「Specified」を提供する場合は<see langword="true" />、「ALL」を提供する場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoReceiveTypeSpecified", BindingTypes.CheckState)]
        public string ReceiveTypeSpecified
        {
            get { return RECEIVE_TYPE_SPECIFIED; }
        }

        /// <summary>
        /// エラー時の処理を取得、設定します。「Start」、「Force」のどちらかを提供します。
        /// </summary>
        /// <value>エラー時の処理の「Start」、「Force」のどちらか</value>
        [IsBinding(true), BindingTarget("grpError", BindingTypes.SelectedIndex)]
        public string ErrorSettings
        {
            // Column 10 is passed by Watch to the launched program as the Mode argument.
            get { return ((DataSet)baseData).Tables[0].Rows[0][10].ToString(); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                string before = row[10].ToString();
                if (this.isDifference(before, value))
                    row[10] = value;
            }
        }

        /// <summary>
        /// エラー時の処理を「起動しない」とするかどうかを取得します。
        /// </summary>
        /// <value>エラー時の処理を「起動しない」の場合は<see langword="true" />、「強制」の場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoErrorSettingsStart", BindingTypes.CheckState)]
        public string ErrorSettingsStart
        {
            get { return ERROR_SETTINGS_START; }
        }

        /// <summary>
        /// エラー時の処理を「強制」とするかどうかを取得します。
        /// </summary>
        /// <value>エラー時の処理を「強制」の場合は<see langword="true" />、「起動しない」の場合は<see langword="false" /></value>
        [IsBinding(true), BindingTarget("rdoErrorSettingsForce", BindingTypes.CheckState)]
        public string ErrorSettingsForce
        {
            get { return ERROR_SETTINGS_FORCE; }
        }

        /// <summary>
        /// 概要を取得、設定します。
        /// </summary>
        /// <value>概要</value>
        [IsBinding(true), BindingTarget("nxtComment", BindingTypes.Text)]
        public string Comment
        {
            // Column 11. Prepare ensures it is an empty string rather than left unset.
            get { return ((DataSet)baseData).Tables[0].Rows[0][11].ToString(); }
            set
            {
                DataRow row = ((DataSet)baseData).Tables[0].Rows[0];
                if (this.isDifference(row[11].ToString(), value))
                    row[11] = value;
            }
        }
        #endregion

        /// <summary>
        /// データをストレージに格納する前に実行しなければならない操作を実行します。
        /// </summary>
        public override void Prepare()
        {
            // The base preparation runs first, before the string columns are normalised here.
            base.Prepare();
            // Trimming goes through the setters, so only changed values are written. Because
            // Target is one of them, a value that changes on trimming also empties the path
            // column.
            this.Target = this.Target.Trim(XsdAccess.WhiteSpaceCollapse);
            this.ReceiveType = this.ReceiveType.Trim(XsdAccess.WhiteSpaceCollapse);
            this.ErrorSettings = this.ErrorSettings.Trim(XsdAccess.WhiteSpaceCollapse);

            //必須項目ではないもの(空白許可)
            if (string.IsNullOrEmpty(this.Comment))
            {
                // Assigned through the setter so an unset comment becomes an explicit empty
                // string.
                this.Comment = string.Empty;
            }

            // ファイル監視名は初期化　新規登録時行われるため
            if (string.IsNullOrEmpty(this.FileMonitor))
                this.FileMonitor = string.Empty;
        }

        /// <summary>
        /// クラスの新しいインスタンスを初期化します。
        /// </summary>
        /// <seealso cref="Privano.Neo.Base.BusinessLogics.Entities.Entity" />
        public SettingEntities() { }

        /// <summary>
        /// データ集合を使用して、クラスの新しいインスタンスを初期化します。
        /// </summary>
        /// <param name="source">データ集合。</param>
        public SettingEntities(DataSet source)
            : base(source)
        { }
    }
}
