namespace Privano.Neo.Afp.UI
{
    partial class frmUserApp
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region フォーム デザイナで生成されたコード

        /// <summary> 
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmUserApp));
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageCompress = new System.Windows.Forms.TabPage();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label4 = new System.Windows.Forms.Label();
            this.grdProgramArguments = new System.Windows.Forms.DataGridView();
            this.order = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colIsInput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colIsOutput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colArgumentValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnFileSearch = new System.Windows.Forms.DataGridViewButtonColumn();
            this.txtName = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnExecuteFile = new System.Windows.Forms.Button();
            this.txtProgramPath = new System.Windows.Forms.TextBox();
            this.label21 = new System.Windows.Forms.Label();
            this.tabPageError = new System.Windows.Forms.TabPage();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.label5 = new System.Windows.Forms.Label();
            this.txtSuccessCodePattern = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.grdFaultProgramArguments = new System.Windows.Forms.DataGridView();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colFaultIsInput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colFaultIsOutput = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colFaultArgumentValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnFaultFileSearch = new System.Windows.Forms.DataGridViewButtonColumn();
            this.label3 = new System.Windows.Forms.Label();
            this.btnErrorExecuteFileName = new System.Windows.Forms.Button();
            this.txtFaultProgramPath = new System.Windows.Forms.TextBox();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.tabControl.SuspendLayout();
            this.tabPageCompress.SuspendLayout();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdProgramArguments)).BeginInit();
            this.tabPageError.SuspendLayout();
            this.groupBox6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFaultProgramArguments)).BeginInit();
            this.SuspendLayout();
            // 
            // tabControl
            // 
            this.tabControl.Controls.Add(this.tabPageCompress);
            this.tabControl.Controls.Add(this.tabPageError);
            this.errorProvider.SetIconAlignment(this.tabControl, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabControl.IconAlignment"))));
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageCompress
            // 
            this.tabPageCompress.Controls.Add(this.groupBox1);
            this.errorProvider.SetIconAlignment(this.tabPageCompress, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabPageCompress.IconAlignment"))));
            resources.ApplyResources(this.tabPageCompress, "tabPageCompress");
            this.tabPageCompress.Name = "tabPageCompress";
            this.tabPageCompress.UseVisualStyleBackColor = true;
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.Transparent;
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.grdProgramArguments);
            this.groupBox1.Controls.Add(this.txtName);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.btnExecuteFile);
            this.groupBox1.Controls.Add(this.txtProgramPath);
            this.groupBox1.Controls.Add(this.label21);
            this.errorProvider.SetIconAlignment(this.groupBox1, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("groupBox1.IconAlignment"))));
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // grdProgramArguments
            // 
            this.grdProgramArguments.AllowUserToAddRows = false;
            this.grdProgramArguments.AllowUserToResizeColumns = false;
            this.grdProgramArguments.AllowUserToResizeRows = false;
            this.grdProgramArguments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdProgramArguments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.order,
            this.colIsInput,
            this.colIsOutput,
            this.colArgumentValue,
            this.btnFileSearch});
            resources.ApplyResources(this.grdProgramArguments, "grdProgramArguments");
            this.grdProgramArguments.MultiSelect = false;
            this.grdProgramArguments.Name = "grdProgramArguments";
            this.grdProgramArguments.RowHeadersVisible = false;
            this.grdProgramArguments.RowTemplate.Height = 21;
            this.grdProgramArguments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.grdProgramArguments.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdProgramArguments_CellValueChanged);
            this.grdProgramArguments.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.grd_UserDeletingRow);
            this.grdProgramArguments.Leave += new System.EventHandler(this.grd_Leave);
            this.grdProgramArguments.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdProgramArguments_CellContentClick);
            // 
            // order
            // 
            this.order.DataPropertyName = "Order";
            resources.ApplyResources(this.order, "order");
            this.order.Name = "order";
            this.order.ReadOnly = true;
            this.order.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // colIsInput
            // 
            this.colIsInput.DataPropertyName = "IsInput";
            this.colIsInput.FalseValue = "false";
            resources.ApplyResources(this.colIsInput, "colIsInput");
            this.colIsInput.Name = "colIsInput";
            this.colIsInput.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colIsInput.TrueValue = "true";
            // 
            // colIsOutput
            // 
            this.colIsOutput.DataPropertyName = "IsOutput";
            this.colIsOutput.FalseValue = "false";
            resources.ApplyResources(this.colIsOutput, "colIsOutput");
            this.colIsOutput.Name = "colIsOutput";
            this.colIsOutput.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colIsOutput.TrueValue = "true";
            // 
            // colArgumentValue
            // 
            this.colArgumentValue.DataPropertyName = "Argument";
            resources.ApplyResources(this.colArgumentValue, "colArgumentValue");
            this.colArgumentValue.MaxInputLength = 256;
            this.colArgumentValue.Name = "colArgumentValue";
            this.colArgumentValue.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colArgumentValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // btnFileSearch
            // 
            resources.ApplyResources(this.btnFileSearch, "btnFileSearch");
            this.btnFileSearch.Name = "btnFileSearch";
            this.btnFileSearch.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.btnFileSearch.Text = "...";
            this.btnFileSearch.UseColumnTextForButtonValue = true;
            // 
            // txtName
            // 
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.Name = "txtName";
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // btnExecuteFile
            // 
            resources.ApplyResources(this.btnExecuteFile, "btnExecuteFile");
            this.btnExecuteFile.Name = "btnExecuteFile";
            this.btnExecuteFile.UseVisualStyleBackColor = true;
            this.btnExecuteFile.Click += new System.EventHandler(this.btnExecuteFile_Click);
            // 
            // txtProgramPath
            // 
            resources.ApplyResources(this.txtProgramPath, "txtProgramPath");
            this.txtProgramPath.Name = "txtProgramPath";
            // 
            // label21
            // 
            resources.ApplyResources(this.label21, "label21");
            this.label21.Name = "label21";
            // 
            // tabPageError
            // 
            this.tabPageError.Controls.Add(this.groupBox6);
            resources.ApplyResources(this.tabPageError, "tabPageError");
            this.tabPageError.Name = "tabPageError";
            this.tabPageError.UseVisualStyleBackColor = true;
            // 
            // groupBox6
            // 
            this.groupBox6.BackColor = System.Drawing.Color.Transparent;
            this.groupBox6.Controls.Add(this.label5);
            this.groupBox6.Controls.Add(this.txtSuccessCodePattern);
            this.groupBox6.Controls.Add(this.label2);
            this.groupBox6.Controls.Add(this.grdFaultProgramArguments);
            this.groupBox6.Controls.Add(this.label3);
            this.groupBox6.Controls.Add(this.btnErrorExecuteFileName);
            this.groupBox6.Controls.Add(this.txtFaultProgramPath);
            resources.ApplyResources(this.groupBox6, "groupBox6");
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.TabStop = false;
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // txtSuccessCodePattern
            // 
            resources.ApplyResources(this.txtSuccessCodePattern, "txtSuccessCodePattern");
            this.txtSuccessCodePattern.Name = "txtSuccessCodePattern";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // grdFaultProgramArguments
            // 
            this.grdFaultProgramArguments.AllowUserToAddRows = false;
            this.grdFaultProgramArguments.AllowUserToResizeColumns = false;
            this.grdFaultProgramArguments.AllowUserToResizeRows = false;
            this.grdFaultProgramArguments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdFaultProgramArguments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.dataGridViewTextBoxColumn1,
            this.colFaultIsInput,
            this.colFaultIsOutput,
            this.colFaultArgumentValue,
            this.btnFaultFileSearch});
            resources.ApplyResources(this.grdFaultProgramArguments, "grdFaultProgramArguments");
            this.grdFaultProgramArguments.MultiSelect = false;
            this.grdFaultProgramArguments.Name = "grdFaultProgramArguments";
            this.grdFaultProgramArguments.RowHeadersVisible = false;
            this.grdFaultProgramArguments.RowTemplate.Height = 21;
            this.grdFaultProgramArguments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.grdFaultProgramArguments.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellValueChanged);
            this.grdFaultProgramArguments.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.grd_UserDeletingRow);
            this.grdFaultProgramArguments.Leave += new System.EventHandler(this.grd_Leave);
            this.grdFaultProgramArguments.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grdFaultProgramArguments_CellContentClick);
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.DataPropertyName = "Order";
            resources.ApplyResources(this.dataGridViewTextBoxColumn1, "dataGridViewTextBoxColumn1");
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            // 
            // colFaultIsInput
            // 
            this.colFaultIsInput.DataPropertyName = "IsInput";
            resources.ApplyResources(this.colFaultIsInput, "colFaultIsInput");
            this.colFaultIsInput.Name = "colFaultIsInput";
            // 
            // colFaultIsOutput
            // 
            this.colFaultIsOutput.DataPropertyName = "IsOutput";
            resources.ApplyResources(this.colFaultIsOutput, "colFaultIsOutput");
            this.colFaultIsOutput.Name = "colFaultIsOutput";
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
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // btnErrorExecuteFileName
            // 
            resources.ApplyResources(this.btnErrorExecuteFileName, "btnErrorExecuteFileName");
            this.btnErrorExecuteFileName.Name = "btnErrorExecuteFileName";
            this.btnErrorExecuteFileName.UseVisualStyleBackColor = true;
            this.btnErrorExecuteFileName.Click += new System.EventHandler(this.btnErrorExecuteFileName_Click);
            // 
            // txtFaultProgramPath
            // 
            resources.ApplyResources(this.txtFaultProgramPath, "txtFaultProgramPath");
            this.txtFaultProgramPath.Name = "txtFaultProgramPath";
            // 
            // frmUserApp
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tabControl);
            this.MinimizeBox = false;
            this.Name = "frmUserApp";
            this.Shown += new System.EventHandler(this.frmUserApp_Shown);
            this.Controls.SetChildIndex(this.tabControl, 0);
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.tabControl.ResumeLayout(false);
            this.tabPageCompress.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdProgramArguments)).EndInit();
            this.tabPageError.ResumeLayout(false);
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFaultProgramArguments)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageCompress;
        private System.Windows.Forms.TabPage tabPageError;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.DataGridView grdProgramArguments;
        private System.Windows.Forms.TextBox txtName;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnExecuteFile;
        private System.Windows.Forms.TextBox txtProgramPath;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.DataGridView grdFaultProgramArguments;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnErrorExecuteFileName;
        private System.Windows.Forms.TextBox txtFaultProgramPath;
        private System.Windows.Forms.DataGridViewTextBoxColumn order;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colIsInput;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colIsOutput;
        private System.Windows.Forms.DataGridViewTextBoxColumn colArgumentValue;
        private System.Windows.Forms.DataGridViewButtonColumn btnFileSearch;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colFaultIsInput;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colFaultIsOutput;
        private System.Windows.Forms.DataGridViewTextBoxColumn colFaultArgumentValue;
        private System.Windows.Forms.DataGridViewButtonColumn btnFaultFileSearch;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox txtSuccessCodePattern;
    }
}
