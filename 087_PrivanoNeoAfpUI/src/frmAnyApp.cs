/*
 * Dialog for adding or editing one Any entry of an application flow: a Fault tab and a Skip tab,
 * each with a program path and an argument grid, plus name, setting-path and parameter text boxes.
 * The constructor used decides the mode: with _anyChildObj left null the form works on clone cast
 * to Any, otherwise on the child at _anyIndex in that Any's ChildAny list. Load binds the chosen
 * object to the controls and puts its fault and skip argument tables into one DataSet that feeds
 * both grids. OK writes the tables back, validates with AnySetting or ChildAnySetting, and reaches
 * the base OK handling only when no errors come back; closing after a Yes confirmation runs the
 * same path.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.UI.ClassesV1;

namespace Privano.Neo.Afp.UI
{
    /// <summary>
    ///  Any plug-in
    /// </summary>
    public class frmAnyApp : ClassesV1.frmApplicationSettingBase
    {
        #region fileds

        /// <summary>
        /// Program argument tables
        /// </summary>
        private DataSet _arguments;

        /// <summary>
        /// Any plug-in sub degree index
        /// </summary>
        private int _anyIndex;

        /// <summary>
        /// Any plug-in sub degree object
        /// </summary>
        private ChildAnyType _anyChildObj;

        /// <summary>
        /// Edition information
        /// </summary>
        private Common _Cmn;
        #endregion


        #region properties

        /// <summary>
        /// Edition information
        /// </summary>
        public Common Cmn
        {
            get
            {
                return this._Cmn;
            }
            set
            {
                this._Cmn = value;
            }
        }

        #endregion


        #region variables

        /// <summary>
        /// 入力パス検索ダイアログタイトル
        /// </summary>
        private string openFileDialogTitle = string.Empty;

        /// <summary>
        /// 出力パス検索ダイアログタイトル
        /// </summary>
        private string folderBrowserDialogDescription = string.Empty;

        #endregion


        #region constructor

        /// <summary>
        ///  Default constructor
        /// </summary>
        public frmAnyApp()
        {
            // Takes no flow or index, so _anyChildObj stays null and Load and OK both take the add
            // branch.
            this.InitializeComponent();

        }


        /// <summary>
        ///  Constructor for additions
        /// </summary>
        /// <param name="parent">Application flow profile</param>
        /// <param name="index">Index of application flow profile</param>
        public frmAnyApp(Biz.Entities.ApplicationFlowEntity parent, int index)
            : base(parent, index)
        {
            // _anyIndex stays 0 and _anyChildObj stays null, so this constructor always selects
            // the add branch in Load and OK.
            this.InitializeComponent();
        }

        /// <summary>
        ///  Constructor for editing
        /// </summary>
        /// <param name="parent">Application flow profile</param>
        /// <param name="index">Index of application flow profile</param>
        /// <param name="anyIndex">Any degree number</param>
        public frmAnyApp(Biz.Entities.ApplicationFlowEntity parent, int index, int anyIndex)
            : base(parent, index)
        {
            // InitializeComponent runs before the child lookup, so the controls exist whichever
            // mode follows.
            this.InitializeComponent();
            // Only this constructor sets _anyIndex; the Load title and the lookup below both
            // depend on it.
            this._anyIndex = anyIndex;
            // Setting _anyChildObj here is what puts the form in edit mode; Load and btnOK_Click
            // test it for null to pick their branch.
            this._anyChildObj = ((Any)this.clone).ChildAny[this._anyIndex].Any;
        }

        #endregion


        #region event

        /// <summary>
        ///  Process at form read
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        private void frmAnyApp_Load(object sender, EventArgs e)
        {
            //Common entrance log stream
            Logging.DebugBegan();

            // Any exception in the binding below is logged and reported, and the finally block
            // still moves focus to the name box.
            try
            {
                // 入力対象ファイル名検索ダイアログのメッセージ
                this.openFileDialogTitle = base.getStatement("DialogTitleAnyApp");

                // A new DataSet is built on each Load. Tables are added fault first, then skip,
                // and FormClosed relies on that order to dispose Tables[0] and Tables[1].
                this._arguments = new DataSet();
                // If it is an addition
                if (this._anyChildObj == null)
                {

                    // Add title
                    this.Text = this.Text + " " + string.Format(Resources.Statements.FormatAnyAppTitle, 1);

                    // Bind control information
                    this.bindProperties(this.clone);

                    // The name passed to GetProgramArgumentsTable becomes the table name, and it
                    // must match the DataMember string set on the grid below, or the grid binds to
                    // nothing.
                    this._arguments.Tables.Add
                        (((Any)this.clone).FaultAction.GetProgramArgumentsTable("FaultActionArgumentsTable"));
                    // OnPropertyChanged pushes each edit to the data source as soon as the value
                    // changes, not only when the control is validated.
                    this.grdFaultProgramArguments.DataBindings.DefaultDataSourceUpdateMode
                        = DataSourceUpdateMode.OnPropertyChanged;
                    // DataSource is the whole DataSet, and DataMember picks the table inside it,
                    // so both grids can share one _arguments object.
                    this.grdFaultProgramArguments.DataSource = this._arguments;
                    this.grdFaultProgramArguments.DataMember = "FaultActionArgumentsTable";


                    // Same binding as the fault grid, but for the skip action, under its own table
                    // name.
                    this._arguments.Tables.Add
                        (((Any)this.clone).SkipAction.GetProgramArgumentsTable("SkipActionArgumentsTable"));
                    this.grdSkipProgramArguments.DataBindings.DefaultDataSourceUpdateMode
                        = DataSourceUpdateMode.OnPropertyChanged;
                    this.grdSkipProgramArguments.DataSource = this._arguments;
                    this.grdSkipProgramArguments.DataMember = "SkipActionArgumentsTable";

                }

                else // In the case of correction
                {

                    // Add title
                    this.Text = this.Text + " " + string.Format(Resources.Statements.FormatAnyAppTitle, this._anyIndex + 2);

                    // The child's dirty flag is cleared before binding, so it starts false for
                    // this editing session.
                    this._anyChildObj.IsDirty = false;
                    // Bind control information
                    this.bindProperties(this._anyChildObj);

                    // In edit mode the argument tables come from the child's own FaultAction and
                    // SkipAction instead of from clone.
                    this._arguments.Tables.Add(this._anyChildObj.FaultAction.GetProgramArgumentsTable("FaultActionArgumentsTable"));
                    this.grdFaultProgramArguments.DataBindings.DefaultDataSourceUpdateMode
                        = DataSourceUpdateMode.OnPropertyChanged;
                    this.grdFaultProgramArguments.DataSource = this._arguments;
                    this.grdFaultProgramArguments.DataMember = "FaultActionArgumentsTable";


                    this._arguments.Tables.Add(this._anyChildObj.SkipAction.GetProgramArgumentsTable("SkipActionArgumentsTable"));
                    this.grdSkipProgramArguments.DataBindings.DefaultDataSourceUpdateMode
                        = DataSourceUpdateMode.OnPropertyChanged;
                    this.grdSkipProgramArguments.DataSource = this._arguments;
                    this.grdSkipProgramArguments.DataMember = "SkipActionArgumentsTable";

                }

                // Set after both branches so both modes get it: a cell enters edit mode as soon as
                // it receives focus, so one click starts typing.
                this.grdFaultProgramArguments.EditMode = DataGridViewEditMode.EditOnEnter;
                this.grdSkipProgramArguments.EditMode = DataGridViewEditMode.EditOnEnter;

            }
            catch (Exception e1)
            {
                // Load failures are logged and reported through StaticData.PutError with the
                // exception message; the form still opens.
                Logging.DebugException(e1);
                StaticData.PutError("10202320", new string[] { e1.Message });
            }
            finally
            {
                // Default is name 
                this.ActiveControl = this.txtName;
            }
        }

        /// <summary>
        ///  Process at the time of the form closing
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        private void frmAnyApp_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Release memory
            this._arguments.Tables[1].Dispose();
            // Tables[1] is the skip table and Tables[0] the fault table, in the order Load added
            // them; each is disposed before the DataSet that holds them.
            this._arguments.Tables[0].Dispose();
            this._arguments.Dispose();
            // Forces a garbage collection right after the tables are released.
            GC.Collect();
        }

        /// <summary>
        ///  The process at the time of closing the form
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Base processing
            base.frm_FormClosing(sender, e);

            // When displaying a confirmation dialog and selecting "Yes" (OK button process), a check process is performed.
            if (this.closingConfirmation == DialogResult.Yes)
            {
                // Runs the full OK path, with validation, so a Yes answer on the closing
                // confirmation goes through the same checks as pressing OK.
                btnOK_Click(this, new EventArgs());
                // Check error
                if (0 < this.ErrorCount)
                {
                    // A positive ErrorCount after the check cancels the close, so the form stays
                    // open.
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        ///  Process when OK button is clicked
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        protected override void btnOK_Click(object sender, EventArgs e)
        {
            //Common entrance log stream
            Logging.DebugBegan();
            // Any exception is logged and reported in the catch below, and base.btnOK_Click is
            // then skipped.
            try
            {
                // clearError runs first on every attempt, before either branch validates.
                this.clearError();
                // In the case of addition
                if (this._anyChildObj == null)
                {

                    ((ApplicationUnit)(Any)this.clone).IsActive = true;

                    // プログラム引数値をバインディングデータに変換する
                    ((Any)this.clone).FaultAction.SetProgramArgumentsTable();
                    ((Any)this.clone).SkipAction.SetProgramArgumentsTable();

                    // Set True for entry check
                    StaticData.IsEntryCheck = true;
                    // The add branch validates the whole Any held in clone, together with the base
                    // form's compatible value.
                    AnySetting analyzer = new AnySetting(this.compatible, this.clone);

                    // A null or empty ErrorList counts as a pass; only a list with at least one
                    // entry blocks acceptance.
                    ErrorList errors = analyzer.Check();
                    //Return to false
                    StaticData.IsEntryCheck = false;

                    // エラーがある場合は画面にエラーを表示し、後続の処理を行わない
                    if (errors != null && 0 < errors.Count)
                    {
                        // Errors go to setError and the early return below skips base.btnOK_Click,
                        // so nothing is accepted.
                        this.setError(errors);

                        // Leaves the form open with the errors shown; FormClosing then sees a
                        // positive ErrorCount and cancels the close.
                        return;
                    }

                }

                else // In the case of correction
                {

                    ((ApplicationUnit)this._anyChildObj).IsActive = true;

                    // プログラム引数値をバインディングデータに変換する
                    this._anyChildObj.FaultAction.SetProgramArgumentsTable();
                    // Both actions are converted before validation, so the checker reads the grid
                    // edits instead of the values that were bound at Load.
                    this._anyChildObj.SkipAction.SetProgramArgumentsTable();

                    // The flag is true only around the Check call and is reset right after it.
                    StaticData.IsEntryCheck = true;
                    // A child is validated alone, with the name taken from clone.Parent.Parent as
                    // extra context instead of the whole Any.
                    ChildAnySetting analyzer = new ChildAnySetting(this._anyChildObj, this.clone.Parent.Parent.Name);

                    // Same pass rule as the add branch: null or empty means valid.
                    ErrorList errors = analyzer.Check();
                    StaticData.IsEntryCheck = false;

                    // エラーがある場合は画面にエラーを表示し、後続の処理を行わない
                    if (errors != null && 0 < errors.Count)
                    {
                        // Same rule as the add branch: show the errors and return before base
                        // acceptance.
                        this.setError(errors);

                        return;
                    }

                }

                // Acceptance proceeds as usual
                base.btnOK_Click(sender, e);

            }
            catch (Exception e1)
            {
                // Uses the same error code as Load, with the exception message as its only
                // argument.
                Logging.DebugException(e1);
                StaticData.PutError("10202320", new string[] { e1.Message });
            }
        }


        /// <summary>
        ///  Process when grid leaves
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
		protected override void grd_Leave(object sender, EventArgs e)
        {
           // Parent処理
            base.grd_Leave(sender, e);
        }

        /// <summary>
        /// Process when user delete row
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        protected override void grd_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            // Parent処理
            base.grd_UserDeletingRow(sender, e);
        }

        /// <summary>
        /// gridプログラムの引数時CellContents時clicked時の処理
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        protected override void grdFaultProgramArguments_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // Parent処理
            base.grdFaultProgramArguments_CellContentClick(sender, e);
        }
        /// <summary>
        /// gridプログラムの引数時CellValue時変更時の処理
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        protected override void grdFaultProgramArguments_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Parent処理
            base.grdFaultProgramArguments_CellValueChanged(sender, e);
        }

        #region Processingの設定メニュー

        /// <summary>ファイル名検索ダイアログから選択したファイルパスを入力パスのテキストボックスに設定する
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        private void btnAnyDefineFile_Click(object sender, EventArgs e)
        {
            // Common entrance log stream
            Logging.DebugBegan();

            // The form title, the target text box and a filter statement are passed to
            // searchReadFileName; here the chosen file goes into txtSettingPath.
            this.searchReadFileName(this.Text, this.txtSettingPath, base.getStatement("SearchAnySettingPathFilter"));
        }

        /// <summary>残留ファイル退避エラーの実行ファイル名を参照
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        private void btnErrorExecuteFileName_Click(object sender, EventArgs e)
        {
            // Common entrance log stream
            Logging.DebugBegan();

            // The fault program path uses the same program filter as the skip button, and only the
            // target text box differs.
            this.searchReadFileName(this.Text, this.txtFaultProgramPath, base.getStatement("SearchProgramPathFilter"));
        }

        /// <summary>スキップ時の実行ファイル名を参照
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event argument</param>
        private void btnSkipExecuteFile_Click(object sender, EventArgs e)
        {
            // Common entrance log stream
            Logging.DebugBegan();

            // Fills txtSkipProgramPath with the same program filter as the fault button.
            this.searchReadFileName(this.Text, this.txtSkipProgramPath, base.getStatement("SearchProgramPathFilter"));
        }

        #endregion


        #endregion


        #region form method

        /// <summary>Clean up any resources being used
        /// </summary>
        /// <param name="disposing">Disposing</param>
        protected override void Dispose(bool disposing)
        {
            // components is never assigned in InitializeComponent, so this null check decides
            // whether it is disposed.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // The base Dispose always runs, whether or not components was present.
            base.Dispose(disposing);
        }

        /// <summary>Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAnyApp));
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageUserAppli = new System.Windows.Forms.TabPage();
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.txtParameters = new System.Windows.Forms.TextBox();
            this.label15 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.btnAnyDefineFile = new System.Windows.Forms.Button();
            this.txtSettingPath = new System.Windows.Forms.TextBox();
            this.label21 = new System.Windows.Forms.Label();
            this.txtName = new System.Windows.Forms.TextBox();
            this.label20 = new System.Windows.Forms.Label();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.tabPageSkip = new System.Windows.Forms.TabPage();
            this.tabPageError = new System.Windows.Forms.TabPage();
            this.folderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.grdFaultProgramArguments = new System.Windows.Forms.DataGridView();
            this.label3 = new System.Windows.Forms.Label();
            this.btnErrorExecuteFileName = new System.Windows.Forms.Button();
            this.txtFaultProgramPath = new System.Windows.Forms.TextBox();
            this.groupBox10 = new System.Windows.Forms.GroupBox();
            this.chkIsProcessContinuedWhenAnyDataTransferred = new System.Windows.Forms.CheckBox();
            this.chkIsProcessContinuedWhenNoDataTransferred = new System.Windows.Forms.CheckBox();
            this.groupBox9 = new System.Windows.Forms.GroupBox();
            this.label24 = new System.Windows.Forms.Label();
            this.grdSkipProgramArguments = new System.Windows.Forms.DataGridView();
            this.label25 = new System.Windows.Forms.Label();
            this.btnSkipExecuteFile = new System.Windows.Forms.Button();
            this.txtSkipProgramPath = new System.Windows.Forms.TextBox();
            this.chkIsSkipActionActive = new System.Windows.Forms.CheckBox();
            this.FaultOrder = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colIsINput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colIsOutput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colFaultArgumentValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnFaultFileSearch = new System.Windows.Forms.DataGridViewButtonColumn();
            this.SkipOrder = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colSkipIsInput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colSkipIsOutput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colSkipArgumentValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnSkipFileSearch = new System.Windows.Forms.DataGridViewButtonColumn();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.tabControl.SuspendLayout();
            this.tabPageUserAppli.SuspendLayout();
            this.groupBox8.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.tabPageError.SuspendLayout();
            this.groupBox6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFaultProgramArguments)).BeginInit();
            this.groupBox10.SuspendLayout();
            this.tabPageSkip.SuspendLayout();
            this.groupBox9.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdSkipProgramArguments)).BeginInit();
            this.SuspendLayout();
            // 
            // tabControl
            // 
            this.tabControl.Controls.Add(this.tabPageUserAppli);
            this.tabControl.Controls.Add(this.tabPageError);
            this.tabControl.Controls.Add(this.tabPageSkip);
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            this.helpProvider.SetShowHelp(this.tabControl, ((bool)(resources.GetObject("tabControl.ShowHelp"))));
            // 
            // tabPageUserAppli
            // 
            this.tabPageUserAppli.Controls.Add(this.groupBox8);
            this.tabPageUserAppli.Controls.Add(this.groupBox1);
            resources.ApplyResources(this.tabPageUserAppli, "tabPageUserAppli");
            this.tabPageUserAppli.Name = "tabPageUserAppli";
            this.helpProvider.SetShowHelp(this.tabPageUserAppli, ((bool)(resources.GetObject("tabPageUserAppli.ShowHelp"))));
            this.tabPageUserAppli.UseVisualStyleBackColor = true;
            // 
            // groupBox8
            // 
            this.groupBox8.Controls.Add(this.txtParameters);
            this.groupBox8.Controls.Add(this.label15);
            resources.ApplyResources(this.groupBox8, "groupBox8");
            this.groupBox8.Name = "groupBox8";
            this.helpProvider.SetShowHelp(this.groupBox8, ((bool)(resources.GetObject("groupBox8.ShowHelp"))));
            this.groupBox8.TabStop = false;
            // 
            // txtParameters
            // 
            resources.ApplyResources(this.txtParameters, "txtParameters");
            this.txtParameters.Name = "txtParameters";
            this.helpProvider.SetShowHelp(this.txtParameters, ((bool)(resources.GetObject("txtParameters.ShowHelp"))));
            // 
            // label15
            // 
            resources.ApplyResources(this.label15, "label15");
            this.label15.Name = "label15";
            this.helpProvider.SetShowHelp(this.label15, ((bool)(resources.GetObject("label15.ShowHelp"))));
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.Transparent;
            this.groupBox1.Controls.Add(this.btnAnyDefineFile);
            this.groupBox1.Controls.Add(this.txtSettingPath);
            this.groupBox1.Controls.Add(this.label21);
            this.groupBox1.Controls.Add(this.txtName);
            this.groupBox1.Controls.Add(this.label20);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.helpProvider.SetShowHelp(this.groupBox1, ((bool)(resources.GetObject("groupBox1.ShowHelp"))));
            this.groupBox1.TabStop = false;
            // 
            // btnAnyDefineFile
            // 
            resources.ApplyResources(this.btnAnyDefineFile, "btnAnyDefineFile");
            this.btnAnyDefineFile.Name = "btnAnyDefineFile";
            this.helpProvider.SetShowHelp(this.btnAnyDefineFile, ((bool)(resources.GetObject("btnAnyDefineFile.ShowHelp"))));
            this.btnAnyDefineFile.UseVisualStyleBackColor = true;
            this.btnAnyDefineFile.Click += new System.EventHandler(this.btnAnyDefineFile_Click);
            // 
            // txtSettingPath
            // 
            resources.ApplyResources(this.txtSettingPath, "txtSettingPath");
            this.txtSettingPath.Name = "txtSettingPath";
            this.helpProvider.SetShowHelp(this.txtSettingPath, ((bool)(resources.GetObject("txtSettingPath.ShowHelp"))));
            // 
            // label21
            // 
            resources.ApplyResources(this.label21, "label21");
            this.label21.Name = "label21";
            this.helpProvider.SetShowHelp(this.label21, ((bool)(resources.GetObject("label21.ShowHelp"))));
            // 
            // txtName
            // 
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.Name = "txtName";
            this.helpProvider.SetShowHelp(this.txtName, ((bool)(resources.GetObject("txtName.ShowHelp"))));
            // 
            // label20
            // 
            resources.ApplyResources(this.label20, "label20");
            this.label20.Name = "label20";
            this.helpProvider.SetShowHelp(this.label20, ((bool)(resources.GetObject("label20.ShowHelp"))));
            // 
            // openFileDialog
            // 
            this.openFileDialog.FileName = "openFileDialog";
            // 
            // tabPageSkip
            // 
            this.tabPageSkip.Controls.Add(this.groupBox9);
            resources.ApplyResources(this.tabPageSkip, "tabPageSkip");
            this.tabPageSkip.Name = "tabPageSkip";
            this.helpProvider.SetShowHelp(this.tabPageSkip, ((bool)(resources.GetObject("tabPageSkip.ShowHelp"))));
            this.tabPageSkip.UseVisualStyleBackColor = true;
            // 
            // tabPageError
            // 
            this.tabPageError.Controls.Add(this.groupBox6);
            this.tabPageError.Controls.Add(this.groupBox10);
            resources.ApplyResources(this.tabPageError, "tabPageError");
            this.tabPageError.Name = "tabPageError";
            this.helpProvider.SetShowHelp(this.tabPageError, ((bool)(resources.GetObject("tabPageError.ShowHelp"))));
            this.tabPageError.UseVisualStyleBackColor = true;
            // 
            // groupBox6
            // 
            this.groupBox6.BackColor = System.Drawing.Color.Transparent;
            this.groupBox6.Controls.Add(this.label2);
            this.groupBox6.Controls.Add(this.grdFaultProgramArguments);
            this.groupBox6.Controls.Add(this.label3);
            this.groupBox6.Controls.Add(this.btnErrorExecuteFileName);
            this.groupBox6.Controls.Add(this.txtFaultProgramPath);
            resources.ApplyResources(this.groupBox6, "groupBox6");
            this.groupBox6.Name = "groupBox6";
            this.helpProvider.SetShowHelp(this.groupBox6, ((bool)(resources.GetObject("groupBox6.ShowHelp"))));
            this.groupBox6.TabStop = false;
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            this.helpProvider.SetShowHelp(this.label2, ((bool)(resources.GetObject("label2.ShowHelp"))));
            // 
            // grdFaultProgramArguments
            // 
            this.grdFaultProgramArguments.AllowUserToAddRows = false;
            this.grdFaultProgramArguments.AllowUserToResizeColumns = false;
            this.grdFaultProgramArguments.AllowUserToResizeRows = false;
            this.grdFaultProgramArguments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdFaultProgramArguments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.FaultOrder,
            this.colIsINput,
            this.colIsOutput,
            this.colFaultArgumentValue,
            this.btnFaultFileSearch});
            resources.ApplyResources(this.grdFaultProgramArguments, "grdFaultProgramArguments");
            this.grdFaultProgramArguments.MultiSelect = false;
            this.grdFaultProgramArguments.Name = "grdFaultProgramArguments";
            this.grdFaultProgramArguments.RowHeadersVisible = false;
            this.grdFaultProgramArguments.RowTemplate.Height = 21;
            this.grdFaultProgramArguments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.helpProvider.SetShowHelp(this.grdFaultProgramArguments, ((bool)(resources.GetObject("grdFaultProgramArguments.ShowHelp"))));
            this.grdFaultProgramArguments.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellContentClick);
            this.grdFaultProgramArguments.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellValueChanged);
            this.grdFaultProgramArguments.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.grd_UserDeletingRow);
            this.grdFaultProgramArguments.Leave += new System.EventHandler(this.grd_Leave);
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            this.helpProvider.SetShowHelp(this.label3, ((bool)(resources.GetObject("label3.ShowHelp"))));
            // 
            // btnErrorExecuteFileName
            // 
            resources.ApplyResources(this.btnErrorExecuteFileName, "btnErrorExecuteFileName");
            this.btnErrorExecuteFileName.Name = "btnErrorExecuteFileName";
            this.helpProvider.SetShowHelp(this.btnErrorExecuteFileName, ((bool)(resources.GetObject("btnErrorExecuteFileName.ShowHelp"))));
            this.btnErrorExecuteFileName.UseVisualStyleBackColor = true;
            this.btnErrorExecuteFileName.Click += new System.EventHandler(this.btnErrorExecuteFileName_Click);
            // 
            // txtFaultProgramPath
            // 
            resources.ApplyResources(this.txtFaultProgramPath, "txtFaultProgramPath");
            this.txtFaultProgramPath.Name = "txtFaultProgramPath";
            this.helpProvider.SetShowHelp(this.txtFaultProgramPath, ((bool)(resources.GetObject("txtFaultProgramPath.ShowHelp"))));
            // 
            // groupBox10
            // 
            this.groupBox10.Controls.Add(this.chkIsProcessContinuedWhenAnyDataTransferred);
            this.groupBox10.Controls.Add(this.chkIsProcessContinuedWhenNoDataTransferred);
            resources.ApplyResources(this.groupBox10, "groupBox10");
            this.groupBox10.Name = "groupBox10";
            this.helpProvider.SetShowHelp(this.groupBox10, ((bool)(resources.GetObject("groupBox10.ShowHelp"))));
            this.groupBox10.TabStop = false;
            // 
            // chkIsProcessContinuedWhenAnyDataTransferred
            // 
            resources.ApplyResources(this.chkIsProcessContinuedWhenAnyDataTransferred, "chkIsProcessContinuedWhenAnyDataTransferred");
            this.chkIsProcessContinuedWhenAnyDataTransferred.Name = "chkIsProcessContinuedWhenAnyDataTransferred";
            this.helpProvider.SetShowHelp(this.chkIsProcessContinuedWhenAnyDataTransferred, ((bool)(resources.GetObject("chkIsProcessContinuedWhenAnyDataTransferred.ShowHelp"))));
            this.chkIsProcessContinuedWhenAnyDataTransferred.UseVisualStyleBackColor = true;
            // 
            // chkIsProcessContinuedWhenNoDataTransferred
            // 
            resources.ApplyResources(this.chkIsProcessContinuedWhenNoDataTransferred, "chkIsProcessContinuedWhenNoDataTransferred");
            this.chkIsProcessContinuedWhenNoDataTransferred.Name = "chkIsProcessContinuedWhenNoDataTransferred";
            this.helpProvider.SetShowHelp(this.chkIsProcessContinuedWhenNoDataTransferred, ((bool)(resources.GetObject("chkIsProcessContinuedWhenNoDataTransferred.ShowHelp"))));
            this.chkIsProcessContinuedWhenNoDataTransferred.UseVisualStyleBackColor = true;
            // 
            // groupBox9
            // 
            this.groupBox9.BackColor = System.Drawing.Color.Transparent;
            this.groupBox9.Controls.Add(this.label24);
            this.groupBox9.Controls.Add(this.grdSkipProgramArguments);
            this.groupBox9.Controls.Add(this.label25);
            this.groupBox9.Controls.Add(this.btnSkipExecuteFile);
            this.groupBox9.Controls.Add(this.txtSkipProgramPath);
            this.groupBox9.Controls.Add(this.chkIsSkipActionActive);
            resources.ApplyResources(this.groupBox9, "groupBox9");
            this.groupBox9.Name = "groupBox9";
            this.helpProvider.SetShowHelp(this.groupBox9, ((bool)(resources.GetObject("groupBox9.ShowHelp"))));
            this.groupBox9.TabStop = false;
            // 
            // label24
            // 
            resources.ApplyResources(this.label24, "label24");
            this.label24.Name = "label24";
            this.helpProvider.SetShowHelp(this.label24, ((bool)(resources.GetObject("label24.ShowHelp"))));
            // 
            // grdSkipProgramArguments
            // 
            this.grdSkipProgramArguments.AllowUserToAddRows = false;
            this.grdSkipProgramArguments.AllowUserToResizeColumns = false;
            this.grdSkipProgramArguments.AllowUserToResizeRows = false;
            this.grdSkipProgramArguments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdSkipProgramArguments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.SkipOrder,
            this.colSkipIsInput,
            this.colSkipIsOutput,
            this.colSkipArgumentValue,
            this.btnSkipFileSearch});
            resources.ApplyResources(this.grdSkipProgramArguments, "grdSkipProgramArguments");
            this.grdSkipProgramArguments.MultiSelect = false;
            this.grdSkipProgramArguments.Name = "grdSkipProgramArguments";
            this.grdSkipProgramArguments.RowHeadersVisible = false;
            this.grdSkipProgramArguments.RowTemplate.Height = 21;
            this.grdSkipProgramArguments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.helpProvider.SetShowHelp(this.grdSkipProgramArguments, ((bool)(resources.GetObject("grdSkipProgramArguments.ShowHelp"))));
            this.grdSkipProgramArguments.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellContentClick);
            this.grdSkipProgramArguments.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellValueChanged);
            this.grdSkipProgramArguments.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.grd_UserDeletingRow);
            this.grdSkipProgramArguments.Leave += new System.EventHandler(this.grd_Leave);
            // 
            // label25
            // 
            resources.ApplyResources(this.label25, "label25");
            this.label25.Name = "label25";
            this.helpProvider.SetShowHelp(this.label25, ((bool)(resources.GetObject("label25.ShowHelp"))));
            // 
            // btnSkipExecuteFile
            // 
            resources.ApplyResources(this.btnSkipExecuteFile, "btnSkipExecuteFile");
            this.btnSkipExecuteFile.Name = "btnSkipExecuteFile";
            this.helpProvider.SetShowHelp(this.btnSkipExecuteFile, ((bool)(resources.GetObject("btnSkipExecuteFile.ShowHelp"))));
            this.btnSkipExecuteFile.UseVisualStyleBackColor = true;
            this.btnSkipExecuteFile.Click += new System.EventHandler(this.btnSkipExecuteFile_Click);
            // 
            // txtSkipProgramPath
            // 
            resources.ApplyResources(this.txtSkipProgramPath, "txtSkipProgramPath");
            this.txtSkipProgramPath.Name = "txtSkipProgramPath";
            this.helpProvider.SetShowHelp(this.txtSkipProgramPath, ((bool)(resources.GetObject("txtSkipProgramPath.ShowHelp"))));
            // 
            // chkIsSkipActionActive
            // 
            resources.ApplyResources(this.chkIsSkipActionActive, "chkIsSkipActionActive");
            this.chkIsSkipActionActive.Name = "chkIsSkipActionActive";
            this.helpProvider.SetShowHelp(this.chkIsSkipActionActive, ((bool)(resources.GetObject("chkIsSkipActionActive.ShowHelp"))));
            this.chkIsSkipActionActive.UseVisualStyleBackColor = true;
            // 
            // FaultOrder
            // 
            this.FaultOrder.DataPropertyName = "Order";
            resources.ApplyResources(this.FaultOrder, "FaultOrder");
            this.FaultOrder.Name = "FaultOrder";
            // 
            // colIsINput
            // 
            this.colIsINput.DataPropertyName = "IsInput";
            resources.ApplyResources(this.colIsINput, "colIsINput");
            this.colIsINput.Name = "colIsINput";
            // 
            // colIsOutput
            // 
            this.colIsOutput.DataPropertyName = "IsOutput";
            resources.ApplyResources(this.colIsOutput, "colIsOutput");
            this.colIsOutput.Name = "colIsOutput";
            // 
            // colFaultArgumentValue
            // 
            this.colFaultArgumentValue.DataPropertyName = "Argument";
            resources.ApplyResources(this.colFaultArgumentValue, "colFaultArgumentValue");
            this.colFaultArgumentValue.MaxInputLength = 256;
            this.colFaultArgumentValue.Name = "colFaultArgumentValue";
            this.colFaultArgumentValue.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colFaultArgumentValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // btnFaultFileSearch
            // 
            resources.ApplyResources(this.btnFaultFileSearch, "btnFaultFileSearch");
            this.btnFaultFileSearch.Name = "btnFaultFileSearch";
            this.btnFaultFileSearch.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.btnFaultFileSearch.Text = "...";
            this.btnFaultFileSearch.UseColumnTextForButtonValue = true;
            // 
            // SkipOrder
            // 
            this.SkipOrder.DataPropertyName = "Order";
            resources.ApplyResources(this.SkipOrder, "SkipOrder");
            this.SkipOrder.Name = "SkipOrder";
            // 
            // colSkipIsInput
            // 
            this.colSkipIsInput.DataPropertyName = "IsInput";
            resources.ApplyResources(this.colSkipIsInput, "colSkipIsInput");
            this.colSkipIsInput.Name = "colSkipIsInput";
            // 
            // colSkipIsOutput
            // 
            this.colSkipIsOutput.DataPropertyName = "IsOutput";
            resources.ApplyResources(this.colSkipIsOutput, "colSkipIsOutput");
            this.colSkipIsOutput.Name = "colSkipIsOutput";
            // 
            // colSkipArgumentValue
            // 
            this.colSkipArgumentValue.DataPropertyName = "Argument";
            resources.ApplyResources(this.colSkipArgumentValue, "colSkipArgumentValue");
            this.colSkipArgumentValue.MaxInputLength = 256;
            this.colSkipArgumentValue.Name = "colSkipArgumentValue";
            this.colSkipArgumentValue.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colSkipArgumentValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // btnSkipFileSearch
            // 
            resources.ApplyResources(this.btnSkipFileSearch, "btnSkipFileSearch");
            this.btnSkipFileSearch.Name = "btnSkipFileSearch";
            this.btnSkipFileSearch.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.btnSkipFileSearch.Text = "...";
            this.btnSkipFileSearch.UseColumnTextForButtonValue = true;
            // 
            // frmAnyApp
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tabControl);
            this.MinimizeBox = false;
            this.Name = "frmAnyApp";
            this.helpProvider.SetShowHelp(this, ((bool)(resources.GetObject("$this.ShowHelp"))));
            this.Load += new System.EventHandler(this.frmAnyApp_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAnyApp_FormClosed);
            this.Controls.SetChildIndex(this.tabControl, 0);
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.tabControl.ResumeLayout(false);
            this.tabPageUserAppli.ResumeLayout(false);
            this.groupBox8.ResumeLayout(false);
            this.groupBox8.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabPageError.ResumeLayout(false);
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFaultProgramArguments)).EndInit();
            this.groupBox10.ResumeLayout(false);
            this.groupBox10.PerformLayout();
            this.tabPageSkip.ResumeLayout(false);
            this.groupBox9.ResumeLayout(false);
            this.groupBox9.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdSkipProgramArguments)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion


        #region controls

        /// <summary>
        /// Remains null unless assigned elsewhere, which is why Dispose checks it.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageUserAppli;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.TabPage tabPageSkip;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog;
        private System.Windows.Forms.TabPage tabPageError;
        private System.Windows.Forms.GroupBox groupBox10;
        private System.Windows.Forms.CheckBox chkIsProcessContinuedWhenAnyDataTransferred;
        private System.Windows.Forms.CheckBox chkIsProcessContinuedWhenNoDataTransferred;
        private System.Windows.Forms.GroupBox groupBox9;
        private System.Windows.Forms.Label label24;
        /// <summary>
        /// Its CellContentClick and CellValueChanged events are also wired to the
        /// grdFaultProgramArguments handlers, so those overrides serve both grids.
        /// </summary>
        private System.Windows.Forms.DataGridView grdSkipProgramArguments;
        private System.Windows.Forms.Label label25;
        private System.Windows.Forms.Button btnSkipExecuteFile;
        private System.Windows.Forms.TextBox txtSkipProgramPath;
        private System.Windows.Forms.CheckBox chkIsSkipActionActive;
        private System.Windows.Forms.GroupBox groupBox8;
        private System.Windows.Forms.TextBox txtParameters;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TextBox txtSettingPath;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.TextBox txtName;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.Label label2;
        /// <summary>
        /// Its columns bind to the Order, IsInput, IsOutput and Argument fields of
        /// FaultActionArgumentsTable, followed by an unbound "..." button column.
        /// </summary>
        private System.Windows.Forms.DataGridView grdFaultProgramArguments;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnErrorExecuteFileName;
        private System.Windows.Forms.TextBox txtFaultProgramPath;
        private System.Windows.Forms.Button btnAnyDefineFile;
        private System.Windows.Forms.DataGridViewTextBoxColumn FaultOrder;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colIsINput;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colIsOutput;
        /// <summary>
        /// MaxInputLength limits typed argument values to 256 characters; the skip grid's argument
        /// column has the same limit.
        /// </summary>
        private System.Windows.Forms.DataGridViewTextBoxColumn colFaultArgumentValue;
        private System.Windows.Forms.DataGridViewButtonColumn btnFaultFileSearch;
        private System.Windows.Forms.DataGridViewTextBoxColumn SkipOrder;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colSkipIsInput;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colSkipIsOutput;
        private System.Windows.Forms.DataGridViewTextBoxColumn colSkipArgumentValue;
        private System.Windows.Forms.DataGridViewButtonColumn btnSkipFileSearch;

        #endregion


        #region 列挙体

        /// <summary>
        /// 処理の引数
        /// </summary>
		private enum ArgumentColumns
        {
            /// <summary>
            /// The members follow, in order, the DataPropertyName values of the first four columns
            /// of both grids, so Order is 0, IsInput 1, IsOutput 2 and Argument 3; the button
            /// column has no member.
            /// </summary>
            Order,
            IsInput,
            IsOutput,
            Argument,
        }
        #endregion

    }
}
