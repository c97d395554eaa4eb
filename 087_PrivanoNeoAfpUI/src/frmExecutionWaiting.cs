/*
 * Shows a waiting dialog for a flow run and closes it when an outside check reports that waiting
 * is over or the user asks to abort. Load starts a one-second timer that animates dots on the
 * first state label, and a BackgroundWorker whose DoWork runs ShowConsole. ShowConsole prints a
 * text template, then polls StaticData.RequestedAbort and the callback given to
 * SetIsWaitingCallback. When that loop ends, RunWorkerCompleted copies its result into
 * DialogResult and closes the form. SetIsWaitingCallback must be called before the form loads,
 * because the loop invokes that callback on every pass.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.Afp.UI
{
    /// <summary>
    /// waiting form of flow run by AFMonitor
    /// </summary>
    /// <remarks>
    /// history
    /// ------- 2012-08-09 ------
    ///     - create new file
    /// ------- 2012-08-09 ------
    ///     - added setting icon
    ///     
    /// </remarks>
    public partial class frmExecutionWaiting : Form
    {
        public delegate void CancelCallback();
        public delegate bool IsWaitingCallback();

        private CancelCallback _cancelCallback;

        public frmExecutionWaiting()
        {
            InitializeComponent();

            this._cancelCallback = null;

            // Stays Cancel when the worker ends with an error, since RunWorkerCompleted then
            // leaves DialogResult alone.
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        }

        public frmExecutionWaiting(string name, string user, string file)
            : this()
        {
            lblAfName.Text = name;
            lblUser.Text = user;
            // As in the exclusion dialog, "box" in any case becomes the localized flow box name.
            if (file.ToLower().Equals("box"))
            {
                lblFile.Text = Resources.Statements.FlowBoxName;
            }
            else
            {
                lblFile.Text = file;
            }
        }

        public frmExecutionWaiting(string name, string user, string file, CancelCallback callback)
            : this(name, user, file)
        {
            this._cancelCallback = callback;
        }

        /// <summary>
        /// Returns OK once the waiting callback reports false and Cancel once an abort has been
        /// requested.
        /// </summary>
        public DialogResult ShowConsole()
        {
            Logging.DebugBegan();

            // read template
            string assemblyName = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
            // The resource name joins this type's namespace, the Resources folder and the template
            // file name taken from the localized statements.
            string templateRes = string.Format("{0}.Resources.{1}", assemblyName, Resources.Statements.ConsoleWaiting);
            string template = string.Empty;
            try
            {
                using (Stream st = Assembly.GetExecutingAssembly().GetManifestResourceStream(templateRes))
                using (StreamReader sr = new StreamReader(st))
                {
                    template = sr.ReadToEnd();
                }
                string message = string.Empty;
                string secondMessage = string.Empty;

                // The template's placeholders get {0} the flow name, {1} the user and {2} the
                // file, as shown on the labels.
                message = string.Format(template,
                    this.lblAfName.Text, this.lblUser.Text, this.lblFile.Text);
                System.Console.WriteLine(message);
            }
            catch (Exception e)
            {
                // A missing resource or a bad template is only logged and printed, and polling
                // still runs afterwards.
                Logging.DebugException(e);
                System.Console.WriteLine(e.Message);
            }

            DialogResult result = System.Windows.Forms.DialogResult.Cancel;
            while (true)
            {
                // The abort check comes first, so when an abort is requested and waiting has also
                // ended on the same pass, the result is Cancel.
                if (StaticData.RequestedAbort)
                {
                    break;
                }

                if (_isWaitingCallback.Invoke() == false)
                {
                    result = System.Windows.Forms.DialogResult.OK;
                    break;
                }
                // The loop checks again about every 300 milliseconds.
                System.Threading.Thread.Sleep(300);

                System.Windows.Forms.Application.DoEvents();
            }

            return result;
        }
        
        private void observeWaiting_DoWork(object sender, DoWorkEventArgs e)
        {
            Logging.DebugBegan();

            e.Result = this.ShowConsole();

            Logging.DebugFinishing();
        }

        private void observeWaiting_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                // Result holds the DialogResult returned by ShowConsole; the form closes whether
                // or not there was an error.
                this.DialogResult = (DialogResult)e.Result;
            }
            this.Close();
        }

        // interface
        private IsWaitingCallback _isWaitingCallback;
        /// <summary>
        /// The timer moves this counter between -3 and 3 and shows 3 minus its absolute value as
        /// dots; starting at -3 with step -1, the ticks show 0, 1, 2, 3, 2, 1, 0 dots and repeat,
        /// reversing at each end.
        /// </summary>
        int periodCount = -3;
        string initialLabelText = string.Empty;
        int plusminus = -1;// 증감
        // delegate
        public void SetIsWaitingCallback(IsWaitingCallback callback)
        {
            this._isWaitingCallback = callback;
        }

        private void timAction_Tick(object sender, EventArgs e)
        {
            if (Math.Abs(periodCount) == 0)
            {
                labState1.Text = string.Format("{0} . . .", initialLabelText);
            }
            else if (1 == Math.Abs(periodCount))
            {
                labState1.Text = string.Format("{0} . .", initialLabelText);
            }
            else if (2 == Math.Abs(periodCount))
            {
                labState1.Text = string.Format("{0} .", initialLabelText);
            }
            else if (3 == Math.Abs(periodCount))
            {
                // At -3 or 3 the step flips sign, so the count turns back before it can leave the
                // range.
                plusminus *= -1; // 증감 방수 전환
                labState1.Text = string.Format("{0}", initialLabelText);
            }
            periodCount += plusminus;
        }

        private void frmExecutionWaiting_Load(object sender, EventArgs e)
        {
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

            timAction.Enabled = true;
            periodCount = -3;
            plusminus = -1;
            // The base text is saved before any tick runs, since ticks reach the form only after
            // Load returns; every tick builds its dots onto this saved text.
            initialLabelText = labState1.Text;

            this.setIcon();

            this.ActiveControl = btnCancel; // change Active control

            // running a console
            BackgroundWorker observeWaiting = new BackgroundWorker();

            observeWaiting.DoWork += observeWaiting_DoWork;
            observeWaiting.RunWorkerCompleted += observeWaiting_RunWorkerCompleted;

            // The worker is started last, after the labels, timer and icon are ready for the
            // period it runs.
            observeWaiting.RunWorkerAsync();
        }

        private void frmExecutionWaiting_FormClosing(object sender, FormClosingEventArgs e)
        {
            return;
        }

        private void frmExecutionWaiting_FormClosed(object sender, FormClosedEventArgs e)
        {
            return;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // The form is not closed here; the ShowConsole loop sees the request, returns Cancel,
            // and RunWorkerCompleted closes the form.
            StaticData.RequestAbort();
            return;
        }

        protected void setIcon()
        {
            Logging.DebugBegan();

            // resource로부터 icon binary 읽어들임
            string assemblyName = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
            string iconRes = string.Format("{0}.Icons.{1}", assemblyName, Resources.Statements.IconWaiting);
            Bitmap icon = null;

            using (Stream iconStream = Assembly.GetExecutingAssembly().GetManifestResourceStream(iconRes))
            {
                // An image from Image.FromStream needs its stream for as long as it lives, so it
                // is copied into a new Bitmap, which lets both the temporary image and the stream
                // be disposed.
                Image temp = Image.FromStream(iconStream);

                icon = new Bitmap(temp);

                temp.Dispose();
            }

            this.picWaitingIcon.Image = icon;
        }
    }
}
