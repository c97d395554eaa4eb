namespace Privano.Neo.Gui
{
    partial class frmReSendBegin
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージリソースは破棄する場合 true、破棄しない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。
        /// このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmReSendBegin));
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblContinuousReceiveDataFileName = new System.Windows.Forms.Label();
            this.lblReceiveDataFileName = new System.Windows.Forms.Label();
            this.lblContinuousReceive = new System.Windows.Forms.Label();
            this.lblReceive = new System.Windows.Forms.Label();
            this.btnDataFileName = new System.Windows.Forms.Button();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblProtocol = new System.Windows.Forms.Label();
            this.lblFile = new System.Windows.Forms.Label();
            this.lblSend = new System.Windows.Forms.Label();
            this.lblSendDataFileName = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.txtDataFileName = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.chkIsConnectEndNotified = new System.Windows.Forms.CheckBox();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.lblContinuousReceiveDataFileName);
            this.groupBox1.Controls.Add(this.lblReceiveDataFileName);
            this.groupBox1.Controls.Add(this.lblContinuousReceive);
            this.groupBox1.Controls.Add(this.lblReceive);
            this.groupBox1.Controls.Add(this.btnDataFileName);
            this.groupBox1.Controls.Add(this.lblUser);
            this.groupBox1.Controls.Add(this.lblProtocol);
            this.groupBox1.Controls.Add(this.lblFile);
            this.groupBox1.Controls.Add(this.lblSend);
            this.groupBox1.Controls.Add(this.lblSendDataFileName);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label8);
            this.groupBox1.Controls.Add(this.txtDataFileName);
            this.groupBox1.Controls.Add(this.label1);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // lblContinuousReceiveDataFileName
            // 
            resources.ApplyResources(this.lblContinuousReceiveDataFileName, "lblContinuousReceiveDataFileName");
            this.lblContinuousReceiveDataFileName.Name = "lblContinuousReceiveDataFileName";
            // 
            // lblReceiveDataFileName
            // 
            resources.ApplyResources(this.lblReceiveDataFileName, "lblReceiveDataFileName");
            this.lblReceiveDataFileName.Name = "lblReceiveDataFileName";
            // 
            // lblContinuousReceive
            // 
            resources.ApplyResources(this.lblContinuousReceive, "lblContinuousReceive");
            this.lblContinuousReceive.Name = "lblContinuousReceive";
            // 
            // lblReceive
            // 
            resources.ApplyResources(this.lblReceive, "lblReceive");
            this.lblReceive.Name = "lblReceive";
            // 
            // btnDataFileName
            // 
            resources.ApplyResources(this.btnDataFileName, "btnDataFileName");
            this.btnDataFileName.Name = "btnDataFileName";
            this.btnDataFileName.UseVisualStyleBackColor = true;
            this.btnDataFileName.Click += new System.EventHandler(this.btnDataFileName_Click);
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // lblProtocol
            // 
            resources.ApplyResources(this.lblProtocol, "lblProtocol");
            this.lblProtocol.Name = "lblProtocol";
            // 
            // lblFile
            // 
            resources.ApplyResources(this.lblFile, "lblFile");
            this.lblFile.Name = "lblFile";
            // 
            // lblSend
            // 
            resources.ApplyResources(this.lblSend, "lblSend");
            this.lblSend.Name = "lblSend";
            // 
            // lblSendDataFileName
            // 
            resources.ApplyResources(this.lblSendDataFileName, "lblSendDataFileName");
            this.lblSendDataFileName.Name = "lblSendDataFileName";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // txtDataFileName
            // 
            resources.ApplyResources(this.txtDataFileName, "txtDataFileName");
            this.txtDataFileName.Name = "txtDataFileName";
            this.txtDataFileName.Leave += new System.EventHandler(this.txtDataFileName_Leave);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // openFileDialog
            // 
            this.openFileDialog.FileName = "openFileDialog";
            resources.ApplyResources(this.openFileDialog, "openFileDialog");
            // 
            // chkIsConnectEndNotified
            // 
            resources.ApplyResources(this.chkIsConnectEndNotified, "chkIsConnectEndNotified");
            this.chkIsConnectEndNotified.Name = "chkIsConnectEndNotified";
            this.chkIsConnectEndNotified.UseVisualStyleBackColor = true;
            // 
            // frmReSendBegin
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.chkIsConnectEndNotified);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmReSendBegin";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmReSendBegin_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmReSendBegin_FormClosed);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label lblProtocol;
        private System.Windows.Forms.Label lblFile;
        private System.Windows.Forms.Label lblSend;
        private System.Windows.Forms.Label lblSendDataFileName;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txtDataFileName;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.Button btnDataFileName;
        private System.Windows.Forms.Label lblContinuousReceive;
        private System.Windows.Forms.Label lblReceive;
        private System.Windows.Forms.Label lblReceiveDataFileName;
        private System.Windows.Forms.Label lblContinuousReceiveDataFileName;
        private System.Windows.Forms.CheckBox chkIsConnectEndNotified;
    }
}
