using System;
using System.Windows.Forms;

namespace SqlFormatter
{
    /// <summary>
    /// the main window: it lists the databases that DBConnection finds on the server.
    /// </summary>
    public partial class MainForm : Form
    {
        /// <summary>
        /// the connection string that DBConnection connected with.
        /// </summary>
        public static string ConnectionString { get; set; }

        /// <summary>
        /// instantiate the form with InitializeComponent.
        /// </summary>
        public MainForm()
        {
            InitializeComponent();
        }

        private void MainForm_Shown(object sender, EventArgs e)
        {
            new DBConnection(this).Show(this);
        }
    }
}
