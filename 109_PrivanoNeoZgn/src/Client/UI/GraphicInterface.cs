/*
 * Windows Forms front end that overrides the UserInterface hooks. Confirm shows a modal exclusion
 * dialog and returns false on Cancel. Wait opens a modeless waiting dialog, which StopToWait later
 * closes. ShowResult builds a result dialog from the last execution entry. Every dialog goes
 * through the single _frm field, so StopToWait expects a Wait before it.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Zgn.UI;

namespace Privano.Neo.Zgn.Client.UI {
	public class GraphicInterface : UserInterface {
		private TransferingDialog _frm;

		public GraphicInterface(QuitFromUserInterface quit, FreeAtUserInterface free)
		: base(quit, free) {
			_frm = null;
			// SetCompatibleTextRenderingDefault must run before the application creates its first
			// window, so this object has to be constructed before any form is shown.
			Application.SetCompatibleTextRenderingDefault(false);
			Application.EnableVisualStyles();
		}

		private void setControlText() {
			Logging.DebugBegan();
			// The cycle number is padded to two digits, so 3 becomes "03".
			_frm.Cycle = Parameters.CycleNo.ToString("00");
			_frm.DataFile = Parameters.DataFileName;
			// ReReceive shows the Receive direction with a ReReceive type label. Receive gets a
			// NewReceive label and Send gets an empty one. Undefine leaves both fields unset.
			if(Parameters.SendOrReceive == SendOrReceiveValues.ReReceive) {
				_frm.SendOrReceive = Residence.GetLangSOR(SendOrReceiveValues.Receive.ToString());
				_frm.DataGramType = Residence.GetLangSOR(Parameters.SendOrReceive.ToString());
			} else if(Parameters.SendOrReceive == SendOrReceiveValues.Receive) {
				_frm.SendOrReceive = Residence.GetLangSOR(SendOrReceiveValues.Receive.ToString());
				_frm.DataGramType = Residence.GetLangSOR("NewReceive");
			} else if(Parameters.SendOrReceive == SendOrReceiveValues.Send) {
				_frm.SendOrReceive = Residence.GetLangSOR(SendOrReceiveValues.Send.ToString());
				_frm.DataGramType = String.Empty;
			}
			_frm.File = Parameters.File;
			_frm.Quit = Quit;
			_frm.User = Parameters.User;
		}

		public override Boolean Confirm() {
			Logging.DebugBegan();
			Boolean isSucceeded = base.Confirm();
			if(!isSucceeded) {
				return isSucceeded;
			}

			_frm = new frmExecutionExclusion();
			setControlText();
			if(_frm.ShowDialog() == DialogResult.Cancel) {
				isSucceeded = false;
			}
			_frm.Dispose();
			_frm = null;
			return isSucceeded;
		}

		public override void Wait() {
			base.Wait();

			_frm = new frmExecutionWaiting();
			setControlText();
			_frm.Show();
		}

		public override void StopToWait() {
			base.StopToWait();
			_frm.Close();
			_frm.Dispose();
			_frm = null;
		}

		public override void StopToRun() {
			base.StopToRun();
		}

		public override void ShowResult(ResultTypeValues value, Int32 exitCode) {
			base.ShowResult(value, exitCode);

			Logging.DebugBegan();
			String transferedDateTime = Common.FormatDateTime(Common.StatementsType.DateTimes, DateTime.Now);
			String transferedReturnCode = exitCode.ToString();
			StringBuilder sb = new StringBuilder();
			XElement el = getLastExec();
			if(el != null) {
				transferedDateTime = el.Element("LogDateTime").Value;
				// Drops the final four characters of the logged timestamp before it is displayed.
				transferedDateTime = transferedDateTime.Substring(0, transferedDateTime.Length - 4);
				transferedReturnCode = el.Element("LogID").Value;
				sb.Append(el.Element("Message").Value);
			}
			_frm = new frmExecutionResult();
			((frmExecutionResult)_frm).TransferedDateTime = transferedDateTime;
			_frm.File = Parameters.File;
			((frmExecutionResult)_frm).TransferedReturnCode = (Common.ReturnCode)Enum.Parse(typeof(Common.ReturnCode), transferedReturnCode);
			if(value == ResultTypeValues.Failure) {
				el = getLastLog();
				if(el != null) {
					sb.Append("\r\n\r\n");
					sb.Append(el.Element("Message").Value);
					sb.Append("\r\n");
					sb.Append(el.Element("Guidance").Value);
				}
			}
			((frmExecutionResult)_frm).TransferedResultMessage = sb.ToString();

			// Free runs before the modal dialog blocks, not after the user dismisses it.
			if(Free != null) {
				Free();
			}

			_frm.ShowDialog();
			Logging.DebugFinishing();
		}

		public override void DoEvent() {
			base.DoEvent();
			Application.DoEvents();
		}

		/// <summary>
		/// Ten 100 ms sleeps with message pumping between them, about one second in total, while
		/// the window stays responsive.
		/// </summary>
		public override void Sleep() {
			for(Int32 i = 0; i < 10; i++) {
				System.Threading.Thread.Sleep(100);
				DoEvent();
			}
		}
	}
}
