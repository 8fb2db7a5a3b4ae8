using System;
using System.Reflection;
using System.Windows.Forms;

namespace httpClient
{
    /// <summary>
    /// About box of the client: the program name the client window passes and the library that
    /// holds it.
    /// </summary>
    public partial class frmAbout : Form
    {
        public frmAbout(string programName)
        {
            InitializeComponent();
            this.Text = "About " + programName;
            lblProgram.Text = programName;
            lblVersion.Text = "Client library: " + Assembly.GetExecutingAssembly().GetName().Name + ".dll";
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
