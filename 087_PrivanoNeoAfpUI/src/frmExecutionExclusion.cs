/*
 * Shows a confirmation dialog for a flow run, filled with the flow name, user and file, and
 * reports the user's choice through DialogResult. The constructor fills the labels, Load hides
 * labels that have nothing to show, and the buttons set OK or Cancel before closing. ShowConsole
 * prints the state texts to the console instead.
 */
using System;
using System.Windows.Forms;

namespace Privano.Neo.Afp.UI
{
    /// <summary>
    /// execution Exclusion form of flow run by AFMonitor
    /// </summary>
    /// <remarks>
    /// history
    /// ------- 2012-08-09 ------
    ///     - create new file
    /// </remarks>
    public partial class frmExecutionExclusion : Form
    {
        public frmExecutionExclusion()
        {
            InitializeComponent();

             // Starting at Cancel means any way of closing other than the OK button reports Cancel
             // to the caller.
             this.DialogResult = DialogResult.Cancel;
        }

        public frmExecutionExclusion(string name, string user, string file) : this()
        {
            this.lblAfName.Text = name;
            this.lblUser.Text = user;
            // A file value of "box", in any letter case, is shown as the localized flow box name;
            // any other value is shown as given.
            if (file.ToLower().Equals("box"))
            {
                this.lblFile.Text = Resources.Statements.FlowBoxName;
            }
            else
            {
                this.lblFile.Text = file;
            }
        }

        private void frmExecutionExclusion_Load(object sender, EventArgs e)
        {
            // The name "ApplicationFlows" hides both the name and its title label, while an empty
            // user or file hides only the matching title.
            if (this.lblAfName.Text.Equals("ApplicationFlows"))
            {
                this.lblAfName.Visible = false;
                this.label14.Visible = false;
            }

            if (this.lblUser.Text.Equals(string.Empty))
            {
                this.lblUserTitle.Visible = false;
            }

            if (this.lblFile.Text.Equals(string.Empty))
            {
                this.lblFileTitle.Visible = false;
            }

            return;
        }

        private void frmExecutionExclusion_FormClosing(object sender, FormClosingEventArgs e)
        {
            return;
        }
        
        private void frmExecutionExclusion_FormClosed(object sender, FormClosedEventArgs e)
        {
            return;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();

            return;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
            
            return;
        }

        public void ShowConsole()
        {
            // Prints only the first two state lines and returns at once, without waiting for any
            // input.
            System.Console.WriteLine(lblState1.Text);
            System.Console.WriteLine(lblState2.Text);
        }
    }
}
