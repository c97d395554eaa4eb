using System;

namespace Privano.Neo.Zgn.UI
{
    partial class frmExecutionBegin
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region コードはデザイナーから生成された

        /// <summary>
        /// デザイナサポートに必要なメソッドです。このメソッドの内容をコード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExecutionBegin));
            this.grpExecutionInfo = new System.Windows.Forms.GroupBox();
            this.lblReceiveDataFileName = new System.Windows.Forms.Label();
            this.pnlReceiveType = new System.Windows.Forms.Panel();
            this.rdoReceiveTypeReExecution = new System.Windows.Forms.RadioButton();
            this.rdoReceiveTypeExecution = new System.Windows.Forms.RadioButton();
            this.txtCycleNumber = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.lblSendDataFileName = new System.Windows.Forms.Label();
            this.btnDataFileName = new System.Windows.Forms.Button();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblProtocol = new System.Windows.Forms.Label();
            this.lblFile = new System.Windows.Forms.Label();
            this.lblSendOrReceive = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.lblFileTitle = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.txtDataFileName = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.chkIsConnectEndNotified = new System.Windows.Forms.CheckBox();
            this.chkIsDisconnect = new System.Windows.Forms.CheckBox();
            this.grpExecutionInfo.SuspendLayout();
            this.pnlReceiveType.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpExecutionInfo
            // 
            this.grpExecutionInfo.Controls.Add(this.lblReceiveDataFileName);
            this.grpExecutionInfo.Controls.Add(this.pnlReceiveType);
            this.grpExecutionInfo.Controls.Add(this.txtCycleNumber);
            this.grpExecutionInfo.Controls.Add(this.label4);
            this.grpExecutionInfo.Controls.Add(this.lblSendDataFileName);
            this.grpExecutionInfo.Controls.Add(this.btnDataFileName);
            this.grpExecutionInfo.Controls.Add(this.lblUser);
            this.grpExecutionInfo.Controls.Add(this.lblProtocol);
            this.grpExecutionInfo.Controls.Add(this.lblFile);
            this.grpExecutionInfo.Controls.Add(this.lblSendOrReceive);
            this.grpExecutionInfo.Controls.Add(this.label3);
            this.grpExecutionInfo.Controls.Add(this.lblFileTitle);
            this.grpExecutionInfo.Controls.Add(this.label8);
            this.grpExecutionInfo.Controls.Add(this.txtDataFileName);
            this.grpExecutionInfo.Controls.Add(this.label1);
            resources.ApplyResources(this.grpExecutionInfo, "grpExecutionInfo");
            this.grpExecutionInfo.Name = "grpExecutionInfo";
            this.grpExecutionInfo.TabStop = false;
            // 
            // lblReceiveDataFileName
            // 
            resources.ApplyResources(this.lblReceiveDataFileName, "lblReceiveDataFileName");
            this.lblReceiveDataFileName.Name = "lblReceiveDataFileName";
            // 
            // pnlReceiveType
            // 
            this.pnlReceiveType.Controls.Add(this.rdoReceiveTypeReExecution);
            this.pnlReceiveType.Controls.Add(this.rdoReceiveTypeExecution);
            resources.ApplyResources(this.pnlReceiveType, "pnlReceiveType");
            this.pnlReceiveType.Name = "pnlReceiveType";
            // 
            // rdoReceiveTypeReExecution
            // 
            resources.ApplyResources(this.rdoReceiveTypeReExecution, "rdoReceiveTypeReExecution");
            this.rdoReceiveTypeReExecution.Name = "rdoReceiveTypeReExecution";
            this.rdoReceiveTypeReExecution.UseVisualStyleBackColor = true;
            // 
            // rdoReceiveTypeExecution
            // 
            this.rdoReceiveTypeExecution.Checked = true;
            resources.ApplyResources(this.rdoReceiveTypeExecution, "rdoReceiveTypeExecution");
            this.rdoReceiveTypeExecution.Name = "rdoReceiveTypeExecution";
            this.rdoReceiveTypeExecution.TabStop = true;
            this.rdoReceiveTypeExecution.UseVisualStyleBackColor = true;
            // 
            // txtCycleNumber
            // 
            resources.ApplyResources(this.txtCycleNumber, "txtCycleNumber");
            this.txtCycleNumber.Name = "txtCycleNumber";
            this.txtCycleNumber.Leave += new System.EventHandler(this.txtCycleNumber_Leave);
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // lblSendDataFileName
            // 
            resources.ApplyResources(this.lblSendDataFileName, "lblSendDataFileName");
            this.lblSendDataFileName.Name = "lblSendDataFileName";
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
            // lblSendOrReceive
            // 
            resources.ApplyResources(this.lblSendOrReceive, "lblSendOrReceive");
            this.lblSendOrReceive.Name = "lblSendOrReceive";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // lblFileTitle
            // 
            resources.ApplyResources(this.lblFileTitle, "lblFileTitle");
            this.lblFileTitle.Name = "lblFileTitle";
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
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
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
            // chkIsDisconnect
            // 
            resources.ApplyResources(this.chkIsDisconnect, "chkIsDisconnect");
            this.chkIsDisconnect.Name = "chkIsDisconnect";
            this.chkIsDisconnect.UseVisualStyleBackColor = true;
            // 
            // frmExecutionBegin
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.chkIsDisconnect);
            this.Controls.Add(this.chkIsConnectEndNotified);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.grpExecutionInfo);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExecutionBegin";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmExecutionBegin_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmExecutionBegin_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmExecutionBegin_FormClosing);
            this.grpExecutionInfo.ResumeLayout(false);
            this.grpExecutionInfo.PerformLayout();
            this.pnlReceiveType.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        /// <summary>
        /// Visual Studio デザイナかホスト プロセスから使用されます。
        /// </summary>
        private System.Windows.Forms.GroupBox grpExecutionInfo;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label lblProtocol;
        private System.Windows.Forms.Label lblFile;
        private System.Windows.Forms.Label lblSendOrReceive;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label lblFileTitle;
        private System.Windows.Forms.TextBox txtDataFileName;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.Button btnDataFileName;
        private System.Windows.Forms.Label lblSendDataFileName;
        private System.Windows.Forms.CheckBox chkIsConnectEndNotified;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtCycleNumber;
        private System.Windows.Forms.Panel pnlReceiveType;
        private System.Windows.Forms.RadioButton rdoReceiveTypeReExecution;
        private System.Windows.Forms.RadioButton rdoReceiveTypeExecution;
        private System.Windows.Forms.CheckBox chkIsDisconnect;
        private System.Windows.Forms.Label lblReceiveDataFileName;
    }
}
