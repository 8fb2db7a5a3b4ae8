namespace httpClient
{
    partial class frmSndCommand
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.grpCommand = new System.Windows.Forms.GroupBox();
            this.rbCreateBackup = new System.Windows.Forms.RadioButton();
            this.rbCreateClear = new System.Windows.Forms.RadioButton();
            this.rbCreateNothing = new System.Windows.Forms.RadioButton();
            this.rbEditRemoveTag = new System.Windows.Forms.RadioButton();
            this.rbEditUnremoveTag = new System.Windows.Forms.RadioButton();
            this.rbUploadCfgFile = new System.Windows.Forms.RadioButton();
            this.rbUploadLogFile = new System.Windows.Forms.RadioButton();
            this.rbSyncTime = new System.Windows.Forms.RadioButton();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.grpCommand.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpCommand
            // 
            this.grpCommand.Controls.Add(this.rbCreateBackup);
            this.grpCommand.Controls.Add(this.rbCreateClear);
            this.grpCommand.Controls.Add(this.rbCreateNothing);
            this.grpCommand.Controls.Add(this.rbEditRemoveTag);
            this.grpCommand.Controls.Add(this.rbEditUnremoveTag);
            this.grpCommand.Controls.Add(this.rbUploadCfgFile);
            this.grpCommand.Controls.Add(this.rbUploadLogFile);
            this.grpCommand.Controls.Add(this.rbSyncTime);
            this.grpCommand.Location = new System.Drawing.Point(12, 12);
            this.grpCommand.Name = "grpCommand";
            this.grpCommand.Size = new System.Drawing.Size(220, 220);
            this.grpCommand.TabIndex = 0;
            this.grpCommand.TabStop = false;
            this.grpCommand.Text = "Command";
            // 
            // rbCreateBackup
            // 
            this.rbCreateBackup.AutoSize = true;
            this.rbCreateBackup.Location = new System.Drawing.Point(15, 22);
            this.rbCreateBackup.Name = "rbCreateBackup";
            this.rbCreateBackup.Size = new System.Drawing.Size(180, 17);
            this.rbCreateBackup.TabIndex = 0;
            this.rbCreateBackup.Tag = httpClient.frmSndCommand.eCOMMAND.createBackup;
            this.rbCreateBackup.Text = "Create backup";
            // 
            // rbCreateClear
            // 
            this.rbCreateClear.AutoSize = true;
            this.rbCreateClear.Location = new System.Drawing.Point(15, 46);
            this.rbCreateClear.Name = "rbCreateClear";
            this.rbCreateClear.Size = new System.Drawing.Size(180, 17);
            this.rbCreateClear.TabIndex = 1;
            this.rbCreateClear.Tag = httpClient.frmSndCommand.eCOMMAND.createClear;
            this.rbCreateClear.Text = "Create clear";
            // 
            // rbCreateNothing
            // 
            this.rbCreateNothing.AutoSize = true;
            this.rbCreateNothing.Location = new System.Drawing.Point(15, 70);
            this.rbCreateNothing.Name = "rbCreateNothing";
            this.rbCreateNothing.Size = new System.Drawing.Size(180, 17);
            this.rbCreateNothing.TabIndex = 2;
            this.rbCreateNothing.Tag = httpClient.frmSndCommand.eCOMMAND.createNothing;
            this.rbCreateNothing.Text = "Create nothing";
            // 
            // rbEditRemoveTag
            // 
            this.rbEditRemoveTag.AutoSize = true;
            this.rbEditRemoveTag.Location = new System.Drawing.Point(15, 94);
            this.rbEditRemoveTag.Name = "rbEditRemoveTag";
            this.rbEditRemoveTag.Size = new System.Drawing.Size(180, 17);
            this.rbEditRemoveTag.TabIndex = 3;
            this.rbEditRemoveTag.Tag = httpClient.frmSndCommand.eCOMMAND.editRemoveTag;
            this.rbEditRemoveTag.Text = "Edit remove tag";
            // 
            // rbEditUnremoveTag
            // 
            this.rbEditUnremoveTag.AutoSize = true;
            this.rbEditUnremoveTag.Location = new System.Drawing.Point(15, 118);
            this.rbEditUnremoveTag.Name = "rbEditUnremoveTag";
            this.rbEditUnremoveTag.Size = new System.Drawing.Size(180, 17);
            this.rbEditUnremoveTag.TabIndex = 4;
            this.rbEditUnremoveTag.Tag = httpClient.frmSndCommand.eCOMMAND.editUnremoveTag;
            this.rbEditUnremoveTag.Text = "Edit unremove tag";
            // 
            // rbUploadCfgFile
            // 
            this.rbUploadCfgFile.AutoSize = true;
            this.rbUploadCfgFile.Location = new System.Drawing.Point(15, 142);
            this.rbUploadCfgFile.Name = "rbUploadCfgFile";
            this.rbUploadCfgFile.Size = new System.Drawing.Size(180, 17);
            this.rbUploadCfgFile.TabIndex = 5;
            this.rbUploadCfgFile.Tag = httpClient.frmSndCommand.eCOMMAND.uploadCfgFile;
            this.rbUploadCfgFile.Text = "Upload config file";
            // 
            // rbUploadLogFile
            // 
            this.rbUploadLogFile.AutoSize = true;
            this.rbUploadLogFile.Location = new System.Drawing.Point(15, 166);
            this.rbUploadLogFile.Name = "rbUploadLogFile";
            this.rbUploadLogFile.Size = new System.Drawing.Size(180, 17);
            this.rbUploadLogFile.TabIndex = 6;
            this.rbUploadLogFile.Tag = httpClient.frmSndCommand.eCOMMAND.uploadLogFile;
            this.rbUploadLogFile.Text = "Upload log file";
            // 
            // rbSyncTime
            // 
            this.rbSyncTime.AutoSize = true;
            this.rbSyncTime.Location = new System.Drawing.Point(15, 190);
            this.rbSyncTime.Name = "rbSyncTime";
            this.rbSyncTime.Size = new System.Drawing.Size(180, 17);
            this.rbSyncTime.TabIndex = 7;
            this.rbSyncTime.Tag = httpClient.frmSndCommand.eCOMMAND.syncTime;
            this.rbSyncTime.Text = "Synchronize time";
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(76, 242);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(157, 242);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 2;
            this.btnCancel.Text = "Cancel";
            // 
            // frmSndCommand
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(244, 277);
            this.Controls.Add(this.grpCommand);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSndCommand";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Send Command";
            this.grpCommand.ResumeLayout(false);
            this.grpCommand.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.GroupBox grpCommand;
        private System.Windows.Forms.RadioButton rbCreateBackup;
        private System.Windows.Forms.RadioButton rbCreateClear;
        private System.Windows.Forms.RadioButton rbCreateNothing;
        private System.Windows.Forms.RadioButton rbEditRemoveTag;
        private System.Windows.Forms.RadioButton rbEditUnremoveTag;
        private System.Windows.Forms.RadioButton rbUploadCfgFile;
        private System.Windows.Forms.RadioButton rbUploadLogFile;
        private System.Windows.Forms.RadioButton rbSyncTime;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
    }
}
