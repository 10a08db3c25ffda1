namespace SqlFormatter
{
    partial class DBConnection
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DBConnection));
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.lblAuthentication = new System.Windows.Forms.Label();
            this.rdbtnSQLLogin = new System.Windows.Forms.RadioButton();
            this.rdbtnLogin = new System.Windows.Forms.RadioButton();
            this.button1 = new System.Windows.Forms.Button();
            this.lblPwd = new System.Windows.Forms.Label();
            this.lblUserName = new System.Windows.Forms.Label();
            this.lblSrvrName = new System.Windows.Forms.Label();
            this.grpboxAuthontication = new System.Windows.Forms.GroupBox();
            this.txtBoxUserName = new System.Windows.Forms.TextBox();
            this.txtBoxPwd = new System.Windows.Forms.TextBox();
            this.txtBoxServerName = new System.Windows.Forms.TextBox();
            this.errorProvider1 = new System.Windows.Forms.ErrorProvider(this.components);
            this.groupBox4.SuspendLayout();
            this.grpboxAuthontication.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).BeginInit();
            this.SuspendLayout();
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.lblAuthentication);
            this.groupBox4.Controls.Add(this.rdbtnSQLLogin);
            this.groupBox4.Controls.Add(this.rdbtnLogin);
            this.groupBox4.Controls.Add(this.button1);
            this.groupBox4.Controls.Add(this.lblSrvrName);
            this.groupBox4.Controls.Add(this.grpboxAuthontication);
            this.groupBox4.Location = new System.Drawing.Point(12, 8);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(327, 256);
            this.groupBox4.TabIndex = 11;
            this.groupBox4.TabStop = false;
            // 
            // lblAuthentication
            // 
            this.lblAuthentication.AutoSize = true;
            this.lblAuthentication.Location = new System.Drawing.Point(13, 22);
            this.lblAuthentication.Name = "lblAuthentication";
            this.lblAuthentication.Size = new System.Drawing.Size(78, 13);
            this.lblAuthentication.TabIndex = 10;
            this.lblAuthentication.Text = "Authentication:";
            // 
            // rdbtnSQLLogin
            // 
            this.rdbtnSQLLogin.AutoSize = true;
            this.rdbtnSQLLogin.Location = new System.Drawing.Point(110, 43);
            this.rdbtnSQLLogin.Name = "rdbtnSQLLogin";
            this.rdbtnSQLLogin.Size = new System.Drawing.Size(151, 17);
            this.rdbtnSQLLogin.TabIndex = 9;
            this.rdbtnSQLLogin.TabStop = true;
            this.rdbtnSQLLogin.Text = "SQL Server Authentication";
            this.rdbtnSQLLogin.UseVisualStyleBackColor = true;
            this.rdbtnSQLLogin.CheckedChanged += new System.EventHandler(this.rdbtnLogin_CheckedChanged);
            // 
            // rdbtnLogin
            // 
            this.rdbtnLogin.AutoSize = true;
            this.rdbtnLogin.Checked = true;
            this.rdbtnLogin.Location = new System.Drawing.Point(110, 20);
            this.rdbtnLogin.Name = "rdbtnLogin";
            this.rdbtnLogin.Size = new System.Drawing.Size(140, 17);
            this.rdbtnLogin.TabIndex = 8;
            this.rdbtnLogin.TabStop = true;
            this.rdbtnLogin.Text = "Windows Authentication";
            this.rdbtnLogin.UseVisualStyleBackColor = true;
            this.rdbtnLogin.CheckedChanged += new System.EventHandler(this.rdbtnLogin_CheckedChanged);
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(126, 213);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(175, 23);
            this.button1.TabIndex = 0;
            this.button1.Text = "Connect";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // lblPwd
            // 
            this.lblPwd.AutoSize = true;
            this.lblPwd.Location = new System.Drawing.Point(34, 83);
            this.lblPwd.Name = "lblPwd";
            this.lblPwd.Size = new System.Drawing.Size(56, 13);
            this.lblPwd.TabIndex = 4;
            this.lblPwd.Text = "Password:";
            // 
            // lblUserName
            // 
            this.lblUserName.AutoSize = true;
            this.lblUserName.Location = new System.Drawing.Point(34, 48);
            this.lblUserName.Name = "lblUserName";
            this.lblUserName.Size = new System.Drawing.Size(63, 13);
            this.lblUserName.TabIndex = 3;
            this.lblUserName.Text = "User Name:";
            // 
            // lblSrvrName
            // 
            this.lblSrvrName.AutoSize = true;
            this.lblSrvrName.Location = new System.Drawing.Point(60, 80);
            this.lblSrvrName.Name = "lblSrvrName";
            this.lblSrvrName.Size = new System.Drawing.Size(72, 13);
            this.lblSrvrName.TabIndex = 1;
            this.lblSrvrName.Text = "Server Name:";
            // 
            // grpboxAuthontication
            // 
            this.grpboxAuthontication.Controls.Add(this.txtBoxUserName);
            this.grpboxAuthontication.Controls.Add(this.txtBoxPwd);
            this.grpboxAuthontication.Controls.Add(this.txtBoxServerName);
            this.grpboxAuthontication.Controls.Add(this.lblUserName);
            this.grpboxAuthontication.Controls.Add(this.lblPwd);
            this.grpboxAuthontication.Location = new System.Drawing.Point(26, 66);
            this.grpboxAuthontication.Name = "grpboxAuthontication";
            this.grpboxAuthontication.Size = new System.Drawing.Size(275, 122);
            this.grpboxAuthontication.TabIndex = 11;
            this.grpboxAuthontication.TabStop = false;
            // 
            // txtBoxUserName
            // 
            this.txtBoxUserName.Location = new System.Drawing.Point(126, 48);
            this.txtBoxUserName.Name = "txtBoxUserName";
            this.txtBoxUserName.Size = new System.Drawing.Size(118, 20);
            this.txtBoxUserName.TabIndex = 5;
            this.txtBoxUserName.TextChanged += new System.EventHandler(this.ValidateTextBox);
            this.txtBoxUserName.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtBox_KeyPress);
            // 
            // txtBoxPwd
            // 
            this.txtBoxPwd.Location = new System.Drawing.Point(126, 83);
            this.txtBoxPwd.Name = "txtBoxPwd";
            this.txtBoxPwd.PasswordChar = '*';
            this.txtBoxPwd.Size = new System.Drawing.Size(118, 20);
            this.txtBoxPwd.TabIndex = 6;
            this.txtBoxPwd.TextChanged += new System.EventHandler(this.ValidateTextBox);
            this.txtBoxPwd.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtBox_KeyPress);
            // 
            // txtBoxServerName
            // 
            this.txtBoxServerName.Location = new System.Drawing.Point(126, 14);
            this.txtBoxServerName.Name = "txtBoxServerName";
            this.txtBoxServerName.Size = new System.Drawing.Size(118, 20);
            this.txtBoxServerName.TabIndex = 2;
            this.txtBoxServerName.TextChanged += new System.EventHandler(this.ValidateTextBox);
            this.txtBoxServerName.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtBox_KeyPress);
            // 
            // errorProvider1
            // 
            this.errorProvider1.ContainerControl = this;
            // 
            // DBConnection
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(355, 276);
            this.Controls.Add(this.groupBox4);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DBConnection";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Data Base Connection";
            this.Load += new System.EventHandler(this.DBConnection_Load);
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.grpboxAuthontication.ResumeLayout(false);
            this.grpboxAuthontication.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Label lblAuthentication;
        private System.Windows.Forms.RadioButton rdbtnSQLLogin;
        private System.Windows.Forms.RadioButton rdbtnLogin;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Label lblPwd;
        private System.Windows.Forms.Label lblUserName;
        private System.Windows.Forms.Label lblSrvrName;
        public System.Windows.Forms.TextBox txtBoxServerName;
        public System.Windows.Forms.TextBox txtBoxUserName;
        public System.Windows.Forms.TextBox txtBoxPwd;
        private System.Windows.Forms.ErrorProvider errorProvider1;
        private System.Windows.Forms.GroupBox grpboxAuthontication;
    }
}
