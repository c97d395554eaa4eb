namespace Privano.Neo.Afp.UI
{
    partial class frmExecutionWaiting
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExecutionWaiting));
            this.grpExecutionInformation = new System.Windows.Forms.GroupBox();
            this.picWaitingIcon = new System.Windows.Forms.PictureBox();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblAfName = new System.Windows.Forms.Label();
            this.lblFile = new System.Windows.Forms.Label();
            this.lblFileTitle = new System.Windows.Forms.Label();
            this.lblUserTitle = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.labState1 = new System.Windows.Forms.Label();
            this.labState2 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.timAction = new System.Windows.Forms.Timer(this.components);
            this.grpExecutionInformation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWaitingIcon)).BeginInit();
            this.SuspendLayout();
            // 
            // grpExecutionInformation
            // 
            this.grpExecutionInformation.Controls.Add(this.picWaitingIcon);
            this.grpExecutionInformation.Controls.Add(this.lblUser);
            this.grpExecutionInformation.Controls.Add(this.lblAfName);
            this.grpExecutionInformation.Controls.Add(this.lblFile);
            this.grpExecutionInformation.Controls.Add(this.lblFileTitle);
            this.grpExecutionInformation.Controls.Add(this.lblUserTitle);
            this.grpExecutionInformation.Controls.Add(this.label14);
            this.grpExecutionInformation.ForeColor = System.Drawing.SystemColors.Highlight;
            resources.ApplyResources(this.grpExecutionInformation, "grpExecutionInformation");
            this.grpExecutionInformation.Name = "grpExecutionInformation";
            this.grpExecutionInformation.TabStop = false;
            // 
            // picWaitingIcon
            // 
            resources.ApplyResources(this.picWaitingIcon, "picWaitingIcon");
            this.picWaitingIcon.Name = "picWaitingIcon";
            this.picWaitingIcon.TabStop = false;
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblUser.Name = "lblUser";
            // 
            // lblAfName
            // 
            resources.ApplyResources(this.lblAfName, "lblAfName");
            this.lblAfName.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblAfName.Name = "lblAfName";
            // 
            // lblFile
            // 
            resources.ApplyResources(this.lblFile, "lblFile");
            this.lblFile.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblFile.Name = "lblFile";
            // 
            // lblFileTitle
            // 
            resources.ApplyResources(this.lblFileTitle, "lblFileTitle");
            this.lblFileTitle.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblFileTitle.Name = "lblFileTitle";
            // 
            // lblUserTitle
            // 
            resources.ApplyResources(this.lblUserTitle, "lblUserTitle");
            this.lblUserTitle.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblUserTitle.Name = "lblUserTitle";
            // 
            // label14
            // 
            resources.ApplyResources(this.label14, "label14");
            this.label14.ForeColor = System.Drawing.SystemColors.WindowText;
            this.label14.Name = "label14";
            // 
            // labState1
            // 
            resources.ApplyResources(this.labState1, "labState1");
            this.labState1.Name = "labState1";
            // 
            // labState2
            // 
            resources.ApplyResources(this.labState2, "labState2");
            this.labState2.Name = "labState2";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // timAction
            // 
            this.timAction.Interval = 1000;
            this.timAction.Tick += new System.EventHandler(this.timAction_Tick);
            // 
            // frmExecutionWaiting
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.Controls.Add(this.grpExecutionInformation);
            this.Controls.Add(this.labState1);
            this.Controls.Add(this.labState2);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExecutionWaiting";
            this.Load += new System.EventHandler(this.frmExecutionWaiting_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmExecutionWaiting_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmExecutionWaiting_FormClosing);
            this.grpExecutionInformation.ResumeLayout(false);
            this.grpExecutionInformation.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWaitingIcon)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.GroupBox grpExecutionInformation;
        private System.Windows.Forms.PictureBox picWaitingIcon;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.Label lblAfName;
        private System.Windows.Forms.Label lblFile;
        private System.Windows.Forms.Label lblFileTitle;
        private System.Windows.Forms.Label lblUserTitle;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label labState1;
        private System.Windows.Forms.Label labState2;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Timer timAction;
    }
}
