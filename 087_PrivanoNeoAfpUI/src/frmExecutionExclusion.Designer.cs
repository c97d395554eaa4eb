namespace Privano.Neo.Afp.UI
{
    partial class frmExecutionExclusion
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExecutionExclusion));
            this.grpExecutionInformation = new System.Windows.Forms.GroupBox();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblAfName = new System.Windows.Forms.Label();
            this.lblFile = new System.Windows.Forms.Label();
            this.lblFileTitle = new System.Windows.Forms.Label();
            this.lblUserTitle = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.lblState3 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.lblState2 = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.lblState1 = new System.Windows.Forms.Label();
            this.grpExecutionInformation.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpExecutionInformation
            // 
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
            // lblState3
            // 
            resources.ApplyResources(this.lblState3, "lblState3");
            this.lblState3.Name = "lblState3";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblState2
            // 
            resources.ApplyResources(this.lblState2, "lblState2");
            this.lblState2.Name = "lblState2";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // lblState1
            // 
            resources.ApplyResources(this.lblState1, "lblState1");
            this.lblState1.Name = "lblState1";
            // 
            // frmExecutionExclusion
            // 
            this.AcceptButton = this.btnOK;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.Controls.Add(this.grpExecutionInformation);
            this.Controls.Add(this.lblState3);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.lblState2);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.lblState1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExecutionExclusion";
            this.Load += new System.EventHandler(this.frmExecutionExclusion_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmExecutionExclusion_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmExecutionExclusion_FormClosing);
            this.grpExecutionInformation.ResumeLayout(false);
            this.grpExecutionInformation.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.GroupBox grpExecutionInformation;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.Label lblAfName;
        private System.Windows.Forms.Label lblFile;
        private System.Windows.Forms.Label lblFileTitle;
        private System.Windows.Forms.Label lblUserTitle;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label lblState3;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label lblState2;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Label lblState1;
    }
}
