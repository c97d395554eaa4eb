using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.UI.Resources;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;

namespace Privano.Neo.Afp.UI
{
    /// <summary>
    /// Base settings dialog for one application entry. Derived forms add the grids and fields and
    /// assign entity before the form loads, because frm_Load binds that value as it stands.
    /// </summary>
    public class frmApplicationSettingBase : frmBindingBase
    {
        #region Fields
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnOK;

        protected DataAccess.ClassesV1.ApplicationUnit clone;
        protected object parent;
        protected ApplicationEntity entity;
        protected int index;
        protected HelpProvider helpProvider;

        #endregion

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the frmApplicationSettingBase class.
        /// </summary>
        public frmApplicationSettingBase()
        {
            this.InitializeComponent();
            this.parent = null;
            // -1 marks "no application selected" until the two-argument constructor sets a real
            // index.
            this.index = -1;
            this.clone = null;
            this.entity = null;
            this.helpProvider = new System.Windows.Forms.HelpProvider();
        }

        /// <summary>
        /// Initializes a new instance of the frmApplicationSettingBase class.
        /// </summary>
        /// <param name="applicationFlow">The parent object.</param>
        /// <param name="applicationIndex">The application index.</param>
        public frmApplicationSettingBase(object applicationFlow, int applicationIndex)
            : this()
        {
            this.parent = applicationFlow;
            this.index = applicationIndex;
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets a value indicating whether the "OK" button is enabled or not.
        /// </summary>
        public bool OkEnabled
        {
            get { return this.btnOK.Enabled; }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Processes the Load event of the form.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected override void frm_Load(object sender, System.EventArgs e)
        {
            // A form built with the parameterless constructor has no parent. It skips binding,
            // base loading and help setup entirely.
            if (this.parent == null)
            {
                return;
            }

            // An index below zero means no application was chosen. The constructor default of -1
            // lands here.
            if (this.index < 0)
            {
                return;
            }

            // Properties are bound before the base load handler runs.
            this.bindProperties(this.entity);

            base.frm_Load(sender, e);

            // Frame 0 is this method, so the declaring type is always this base class, even in a
            // derived form. The help resource is therefore looked up under this class's namespace,
            // giving "Privano.Neo.Afp.UI.Resources." followed by HelpIndex.
            System.Type type = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType;
            string resourceName = string.Format("{0}.Resources.{1}", type.Namespace, Statements.HelpIndex);
            // GetManifestResourceStream yields null when no resource has that name. A using block
            // accepts null, so the stream is handed to SetHelp unchecked.
            using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
            {
                WindowsUtility.SetHelp(this, stream, this.helpProvider);
            }
        }

        /// <summary>
        /// Processes the FormClosed event of the form.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected override void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            base.frm_FormClosed(sender, e);
            // The help provider is released when the form closes, so the same instance cannot be
            // shown again with help.
            this.helpProvider.Dispose();
            this.helpProvider = null;
        }
        #endregion

        /// <summary>
        /// Processes the Click event of OK button.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void btnOK_Click(object sender, System.EventArgs e)
        {
            // The designer gives btnOK no DialogResult, so it has to be set here. Cancel already
            // carries DialogResult.Cancel from the designer.
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Processes the Click event of Cancel button.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void btnCancel_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void frmApplicationSettingBase_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.F1)
            {
                if (this.ActiveControl.GetType() == typeof(DataGridView))
                {
                }
            }
        }

        /// <summary>
        /// Processes the Process the CellValueChanged event of FaultProgramArguments grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grdFaultProgramArguments_CellValueChanged(object sender, System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            // Header cells raise this event with row index -1. They carry no argument value, so
            // they neither mark the entity dirty nor update it.
            if (e.RowIndex < 0)
            {
                return;
            }

            // The entity is flagged dirty before its property is rewritten from the grid, so any
            // edit counts as a change.
            this.entity.IsDirty = true;

            this.updateProperty((Control)sender, "FaultProgramArguments");
        }

        /// <summary>
        /// Processes the Process the CellContentClick event of FaultProgramArguments grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grdFaultProgramArguments_CellContentClick(object sender, System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            if (e.RowIndex < 0)
            {
                return;
            }

            DataGridView dataGridView = sender as DataGridView;
            if (dataGridView == null)
            {
                return;
            }

            try
            {
                // CellContentClick fires for every column, so only the browse button column,
                // matched by name, opens the file dialog.
                string buttonName = dataGridView.Columns[e.ColumnIndex].Name;

                if (buttonName.Equals("btnFaultFileSearch"))
                {
                    searchReadFileName(
                        this.Text,
                        dataGridView.Rows[e.RowIndex].Cells["colFaultArgumentValue"],
                        string.Empty);
                    // Ending the edit commits the path written into the value cell, which raises
                    // CellValueChanged and stores the argument.
                    dataGridView.EndEdit();
                }
            }
            catch (System.Exception exception)
            {
                // Failures during browsing are only logged, and the dialog stays open unchanged.
                Logging.DebugException(exception);
            }
        }

        /// <summary>
        /// Processes the UserDeletingRow event of grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grd_UserDeletingRow(object sender, System.Windows.Forms.DataGridViewRowCancelEventArgs e)
        {
            // Every user row deletion is cancelled, so the argument rows keep a fixed count.
            e.Cancel = true;
        }

        /// <summary>
        /// Processes the Leave event of grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grd_Leave(object sender, System.EventArgs e)
        {
            DataGridView dataGridView = sender as DataGridView;
            if (dataGridView == null)
            {
                return;
            }

            // チェック解除
            dataGridView.CurrentCell = null;
        }

        /// <summary>
        /// Processes the Process the CellValueChanged event of NoReceiveFileProgramArguments grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grdNoReceiveFileProgramArguments_CellValueChanged(object sender, System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            if (e.RowIndex < 0)
            {
                return;
            }

            // The entity is flagged dirty before its property is rewritten from the grid, so any
            // edit counts as a change.
            this.entity.IsDirty = true;

            this.updateProperty((Control)sender, "NoReceiveFileProgramArguments");
        }

        /// <summary>
        /// Processes the Process the CellContentClick event of NoReceiveFileProgramArguments grid.
        /// </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void grdNoReceiveFileProgramArguments_CellContentClick(object sender, System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            if (e.RowIndex < 0)
            {
                return;
            }

            DataGridView dataGridView = sender as DataGridView;
            if (dataGridView == null)
            {
                return;
            }

            try
            {
                // CellContentClick fires for every column, so only the browse button column,
                // matched by name, opens the file dialog.
                string buttonName = dataGridView.Columns[e.ColumnIndex].Name;

                if (buttonName.Equals("btnNoReceiveFileFileSearch"))
                {
                    searchReadFileName(
                        this.Text,
                        dataGridView.Rows[e.RowIndex].Cells["colNoReceiveFileArgumentValue"],
                        string.Empty);
                    // Ending the edit commits the selected path, which raises CellValueChanged and
                    // stores the argument.
                    dataGridView.EndEdit();
                }
            }
            catch (System.Exception exception)
            {
                // Failures during browsing are only logged, and the dialog stays open unchanged.
                Logging.DebugException(exception);
            }
        }

        /// <summary>
        /// Releases the resources used by the form.
        /// </summary>
        /// <param name="disposing">true to release managed resources.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmApplicationSettingBase));
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)this.errorProvider).BeginInit();
            this.SuspendLayout();
            //
            // btnCancel
            //
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            //
            // btnOK
            //
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            //
            // frmApplicationSettingBase
            //
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ConfirmClosing = true;
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.Name = "frmApplicationSettingBase";
            this.ShowInTaskbar = false;
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.frmApplicationSettingBase_KeyUp);
            ((System.ComponentModel.ISupportInitialize)this.errorProvider).EndInit();
            this.ResumeLayout(false);
        }
    }
}
