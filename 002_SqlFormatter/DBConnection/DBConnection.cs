/*
 * Lets the user choose Windows or SQL Server authentication, enter server, user and password, and
 * on Connect opens a SqlConnection, reads database names from sys.databases and binds them to the
 * DBcomboBox of the MainForm given to the constructor. The radio-button handler switches the three
 * text boxes between read-only and editable and puts their error messages into Tag.
 * ValidateTextBox, wired to each box's TextChanged, strips leading spaces through the per-box
 * handlers, records empty boxes in errorControls and enables Connect only while that set is empty.
 * The connection string that was used is also published to MainForm.ConnectionString.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace SqlFormatter
{
    /// <summary>
    /// it creates the connection to database.
    /// </summary>
    public partial class DBConnection : Form
    {
        private DataSet ds = new DataSet();
        /// <summary>
        /// cnnStr is static, so it is initialized before this instance field even though it is
        /// declared below it.
        /// </summary>
        private SqlConnection cnn = new SqlConnection(cnnStr);
        private static string cnnStr = "Data Source = localhost; Integrated Security = SSPI; MultipleActiveResultSets=True";
        private MainForm mainForm = null;
        private SqlDataAdapter da;

        /// <summary>
        /// instantiate the form with InitializeComponent.
        /// </summary>
        public DBConnection()
        {
            InitializeComponent();
        }

        /// <summary>
        /// instantiate the form with calledForm.
        /// </summary>
        /// <param name="calledForm">mainform.</param>
        public DBConnection(MainForm calledForm)
        {
            // button1_Click binds its results to this form's DBcomboBox.
            mainForm = calledForm;
            InitializeComponent();
        }

        /// <summary>
        /// The boxes start read-only to match Windows Authentication, which the designer checks by
        /// default.
        /// </summary>
        private void DBConnection_Load(object sender, EventArgs e)
        {
            txtBoxServerName.ReadOnly = true;
            txtBoxUserName.ReadOnly = true;
            txtBoxPwd.ReadOnly = true;
        }

        /// <summary>
        /// connect to database.
        /// </summary>
        /// <param name="sender">object sender.</param>
        /// <param name="e">event arguments.</param>
        public void button1_Click(object sender, EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                string connectionString = string.Empty;

                // Any text in a box, or SQL login being chosen, selects the builder path. Windows
                // login with all boxes empty goes to the localhost integrated-security branch.
                if (txtBoxServerName.Text != "" || txtBoxUserName.Text != "" || txtBoxPwd.Text != "" || rdbtnSQLLogin.Checked)
                {
                    SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder();
                    builder.DataSource = txtBoxServerName.Text;
                    builder.UserID = txtBoxUserName.Text;
                    builder.Password = txtBoxPwd.Text;
                    connectionString = builder.ConnectionString + ";";

                    cnn.ConnectionString = connectionString;

                    // The connection is opened only if it is not already open, so a second click
                    // does not call Open on an open connection.
                    if (cnn.State.ToString().Equals("Closed"))
                    {
                        cnn.Open();
                    }
                }
                else
                {
                    connectionString = "Data Source = localhost; Integrated Security = SSPI;";
                    cnn.ConnectionString = connectionString;
                    if (cnn.State.ToString().Equals("Closed"))
                        {
                            cnn.Open();
                        }
                }
                MainForm.ConnectionString = connectionString;

                SqlCommand cmd = cnn.CreateCommand();
                cmd.CommandType = CommandType.Text;

                cmd.CommandText = "SELECT name FROM sys.databases";
                da = new SqlDataAdapter(cmd);
                // Clearing first keeps names from an earlier connect from piling up. Because
                // "sys.databases" is the only table ever filled, Tables[0] below is that table.
                ds.Clear();
                da.Fill(ds, "sys.databases");
                cnn.Close();

                // A placeholder row goes in at index 0 so the combo box lists "Please select..."
                // first. The second assignment replaces the "0".
                DataRow dr = ds.Tables[0].NewRow();
                dr["name"] = "0";
                dr["name"] = "Please select...";

                ds.Tables[0].Rows.InsertAt(dr, 0);
                mainForm.DBcomboBox.DataSource = ds.Tables[0];
                mainForm.DBcomboBox.DisplayMember = "name";
                mainForm.DBcomboBox.ValueMember = "name";
                mainForm.DBcomboBox.DropDownStyle = ComboBoxStyle.DropDownList;
                Cursor.Current = Cursors.Default;
                this.Hide();
            }
            catch (Exception error)
            {
                // A failure anywhere in the connect, query or binding steps ends here and shows
                // this message.
                MessageBox.Show("Please enter correct username/password," + error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Both radio buttons share this handler, and it runs for the button losing its check as
        /// well as the one gaining it, so each branch tests Checked. Clearing the text fires
        /// ValidateTextBox, which can flag the boxes; the later Clear and Enabled = true undo that.
        /// </summary>
        private void rdbtnLogin_CheckedChanged(object sender, EventArgs e)
        {
            if (rdbtnLogin.Checked)
            {
                txtBoxServerName.Text = "";
                txtBoxUserName.Text = "";
                txtBoxPwd.Text = "";

                txtBoxServerName.ReadOnly = true;
                txtBoxUserName.ReadOnly = true;
                txtBoxPwd.ReadOnly = true;

                errorProvider1.Clear();
                button1.Enabled = true;
            }

            if (rdbtnSQLLogin.Checked)
            {
                txtBoxServerName.ReadOnly = false;
                txtBoxUserName.ReadOnly = false;
                txtBoxPwd.ReadOnly = false;

                txtBoxServerName.Tag = "Please enter a Server name";
                txtBoxUserName.Tag = "Please enter a User name";
                txtBoxPwd.Tag = "Please enter a Password";

                errorProvider1.BlinkStyle = ErrorBlinkStyle.NeverBlink;

                // Validating at once flags every empty box and disables Connect as soon as SQL
                // login is chosen.
                ValidateTextBox(txtBoxServerName, EventArgs.Empty);
                ValidateTextBox(txtBoxUserName, EventArgs.Empty);
                ValidateTextBox(txtBoxPwd, EventArgs.Empty);
            }
        }

        private void txtBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // This blocks a typed leading space. Leading spaces that are pasted in are removed by
            // the TextChanged trimming instead.
            if (((TextBox)sender).SelectionStart == 0 && e.KeyChar == ' ')
            {
                e.Handled = true;
            }
        }

        private void txtBoxServerName_TextChanged(object sender, EventArgs e)
        {
            // Assigning Text resets the caret, so its old index is saved here and put back after
            // trimming.
            int pos = txtBoxServerName.SelectionStart;
            if (!string.IsNullOrEmpty(txtBoxServerName.Text))
            {
                if (txtBoxServerName.Text[0] == ' ')
                {
                    // This assignment raises TextChanged again and re-enters ValidateTextBox. On
                    // that pass the first character is no longer a space, so the recursion stops.
                    txtBoxServerName.Text = txtBoxServerName.Text.TrimStart(' ');
                    txtBoxServerName.SelectionStart = pos;
                }
            }
        }

        private void txtBoxUserName_TextChanged(object sender, EventArgs e)
        {
            int pos = txtBoxUserName.SelectionStart;
            if (!string.IsNullOrEmpty(txtBoxUserName.Text))
            {
                if (txtBoxUserName.Text[0] == ' ')
                {
                    txtBoxUserName.Text = txtBoxUserName.Text.TrimStart(' ');
                    txtBoxUserName.SelectionStart = pos;
                }
            }
        }

        private void txtBoxPwd_TextChanged(object sender, EventArgs e)
        {
            int pos = txtBoxPwd.SelectionStart;
            if (!string.IsNullOrEmpty(txtBoxPwd.Text))
            {
                if (txtBoxPwd.Text[0] == ' ')
                {
                    txtBoxPwd.Text = txtBoxPwd.Text.TrimStart(' ');
                    txtBoxPwd.SelectionStart = pos;
                }
            }
        }

        /// <summary>
        /// Holds the text boxes that are currently empty. Connect stays disabled while the set has
        /// any member.
        /// </summary>
        private HashSet<Control> errorControls = new HashSet<Control>();

        private void ValidateTextBox(object sender, EventArgs e)
        {
            // All three boxes are trimmed on every change, not only the sender.
            txtBoxServerName_TextChanged(null, null);
            txtBoxUserName_TextChanged(null, null);
            txtBoxPwd_TextChanged(null, null);

            // Tag holds the message to show. It stays null until SQL login has been chosen.
            TextBox box = sender as TextBox;
            if (box.Text == "")
            {
                errorProvider1.SetError(box, (string)box.Tag);
                errorControls.Add(box);
            }
            else
            {
                errorProvider1.SetError(box, null);
                errorControls.Remove(box);
            }
            button1.Enabled = errorControls.Count == 0;
        }
    }
}
