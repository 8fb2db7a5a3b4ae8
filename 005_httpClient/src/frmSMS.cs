/*
 * Builds a small fixed-size dialog, centred on the screen, with no maximize or minimize box; the
 * constructor sets everything in code and adds no controls.
 */
using System.Windows.Forms;

namespace httpClient
{
    /// <summary>
    /// Window of the SMS service that Smsservice.Run shows.
    /// </summary>
    class frmSMS : Form
    {
        public frmSMS()
        {
            this.ClientSize = new System.Drawing.Size(300, 120);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSMS";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "SMS";
        }
    }
}
