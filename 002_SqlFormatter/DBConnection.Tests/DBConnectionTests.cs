/*
 * These tests drive the DBConnection dialog through its controls against a local TDS server that
 * knows one SQL login and a fixed list of databases. Each test builds a fresh server and MainForm.
 * Showing the form opens the dialog as an owned form, and the constructor picks it up. Results are
 * read from the DataTable bound to MainForm.DBcomboBox and from the static
 * MainForm.ConnectionString. Dispose closes the form and stops the server.
 */
using System;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SqlFormatter;
using Xunit;

namespace DBConnection.Tests
{
    public class DBConnectionTests : IDisposable
    {
        /// <summary>
        /// Port 0 lets the system pick a free port, which LogIn reads back through server.Port.
        /// </summary>
        private readonly TdsServer.TdsServer server = new TdsServer.TdsServer(0, "sa", "Secr3t!", new[] { "master", "Sales" });
        private readonly MainForm mainForm = new MainForm();
        private readonly SqlFormatter.DBConnection dialog;

        public DBConnectionTests()
        {
            server.Start();
            mainForm.Show();
            // DoEvents lets the Shown event run and open the dialog; without it OwnedForms would
            // be empty and Single would throw.
            Application.DoEvents();
            dialog = mainForm.OwnedForms.OfType<SqlFormatter.DBConnection>().Single();
        }

        public void Dispose()
        {
            mainForm.Close();
            server.Stop();
        }

        private T Control<T>(string name) where T : Control
        {
            // The true argument also searches nested containers; Single throws if the name is
            // missing or appears twice.
            return (T)dialog.Controls.Find(name, true).Single();
        }

        private string LogIn(string password)
        {
            Control<RadioButton>("rdbtnSQLLogin").PerformClick();
            // The host and port are joined by a comma, the form a SQL Server data source takes.
            dialog.txtBoxServerName.Text = "127.0.0.1," + server.Port;
            dialog.txtBoxUserName.Text = "sa";
            dialog.txtBoxPwd.Text = password;
            return Connect();
        }

        /// <summary>
        /// Clicks Connect as a user would, closing the error box where one shows; returns its title, else null.
        /// </summary>
        private string Connect()
        {
            string shown = null;
            // A Windows Forms timer ticks on the UI thread, so it fires inside the message loop of
            // the modal error box while PerformClick is still blocked, and closes the box so the
            // click can return.
            var user = new Timer { Interval = 200 };
            user.Tick += (sender, e) =>
            {
                Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(form => form.Text == "Error" && form.Visible);
                if (box == null)
                    return;
                // Stopping first keeps a later tick from handling the same box again.
                user.Stop();
                shown = box.Text;
                box.Close();
            };
            user.Start();
            Control<Button>("button1").PerformClick();
            user.Dispose();
            return shown;
        }

        [Fact]
        public void ConnectWithTheSqlLoginListsTheServersDatabases()
        {
            Assert.True(dialog.Visible);
            Assert.Equal("Data Base Connection", dialog.Text);

            Assert.Null(LogIn("Secr3t!"));

            var databases = (DataTable)mainForm.DBcomboBox.DataSource;
            // The placeholder row comes first, then the server's databases in the order it was
            // given them.
            Assert.Equal(new[] { "Please select...", "master", "Sales" }, databases.Rows.Cast<DataRow>().Select(row => (string)row["name"]));
            Assert.Equal(ComboBoxStyle.DropDownList, mainForm.DBcomboBox.DropDownStyle);
            // ConnectionString is static, so it holds whatever the last successful connect stored.
            Assert.Contains("User ID=sa", MainForm.ConnectionString);
            Assert.False(dialog.Visible);
        }

        [Fact]
        public void ConnectWithWindowsAuthenticationListsTheDatabasesOfLocalhost()
        {
            // Windows Authentication connects to localhost on SQL Server's port, with the Kerberos sign-in
            // stand-in's ticket (the test command sources stubs/Kerberos/start.sh).
            var localServer = new TdsServer.TdsServer(1433, "sa", "Secr3t!", new[] { "master", "tempdb" });
            localServer.Start();
            try
            {
                Assert.True(Control<RadioButton>("rdbtnLogin").Checked);
                Assert.Null(Connect());

                var databases = (DataTable)mainForm.DBcomboBox.DataSource;
                Assert.Equal(new[] { "Please select...", "master", "tempdb" }, databases.Rows.Cast<DataRow>().Select(row => (string)row["name"]));
                Assert.Equal("Data Source = localhost; Integrated Security = SSPI;", MainForm.ConnectionString);
                Assert.False(dialog.Visible);
            }
            finally
            {
                localServer.Stop();
            }
        }

        [Fact]
        public void SqlServerAuthenticationWantsEveryBoxFilled()
        {
            var connect = Control<Button>("button1");
            // errorProvider1 is private, so it is read through reflection.
            var errors = (ErrorProvider)typeof(SqlFormatter.DBConnection).GetField("errorProvider1", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(dialog);
            // Windows Authentication is selected at start, which keeps the server name read-only.
            Assert.True(dialog.txtBoxServerName.ReadOnly);

            Control<RadioButton>("rdbtnSQLLogin").PerformClick();
            Assert.False(dialog.txtBoxServerName.ReadOnly);
            Assert.Equal("Please enter a Server name", errors.GetError(dialog.txtBoxServerName));
            Assert.False(connect.Enabled);

            dialog.txtBoxServerName.Text = " localhost";
            dialog.txtBoxUserName.Text = "sa";
            // The dialog trims the leading space from the server name.
            Assert.Equal("localhost", dialog.txtBoxServerName.Text);
            Assert.Equal("", errors.GetError(dialog.txtBoxServerName));
            // Connect stays disabled while the password box is empty.
            Assert.False(connect.Enabled);

            dialog.txtBoxPwd.Text = "Secr3t!";
            Assert.True(connect.Enabled);
        }

        [Fact]
        public void AWrongPasswordShowsTheErrorMessageAndKeepsTheDialogOpen()
        {
            Assert.Equal("Error", LogIn("wrong"));
            Assert.True(dialog.Visible);
            // A failed login leaves the combo box unbound.
            Assert.Null(mainForm.DBcomboBox.DataSource);
        }
    }
}
