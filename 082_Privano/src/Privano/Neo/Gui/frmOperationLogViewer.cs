/*
 * Shows one operation-log entry in a detail panel. A grid lists every entry with the same
 * RelationID, read from the XML log files for the entry's day and the days before and after. The
 * caller sets the write-only properties before the form loads. The Load handler then fills the
 * labels, reads and filters the XML into a DataSet, binds it, applies colors and status icons,
 * sizes the columns and sets the sort modes. Header clicks re-sort through the bound table's
 * DataView, and only when LogPaneSort is "date". A double-click or the context menu passes the
 * selected row's values to frmMain.ShowLogDetail.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Privano.Neo.UI;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Privano.Neo.Gui
{
    public class frmOperationLogViewer : Form
    {
        /// <summary>
        /// Set from frmMain.GetInstance in the constructor and used to build status images and to
        /// open the detail view.
        /// </summary>
        frmMain _NeoMain;
        /// <summary>
        /// Each comma-separated name is both an XML child element name and, with the "clm" prefix,
        /// a DataTable and grid column name.
        /// </summary>
        string[] _ColumnNames = Resources.OperationLogPane.Columns.Split(',');

        /// <summary>
        /// Sort-direction flags flip on each click of their header. Starting at false means the
        /// first click sorts descending and the second ascending.
        /// </summary>
        bool _IsOperationPaneLogDateTimeAscending = false;
        bool _IsOperationPaneStatusAscending = false;
        bool _IsOperationPaneLogIDAscending = false;
        bool _IsOperationPaneMessageAscending = false;

        /// <summary>
        /// Stays null until repaintOperationLogPane runs; the header-click handler reads the
        /// DefaultView of its table.
        /// </summary>
        DataSet _DsOperationLog = null;

        /// <summary>
        /// Color strings get "0x" prefixed before ColorTranslator.FromHtml parses them. If one
        /// fails to parse, setIconAndBackColor logs it and skips the remaining styles and the
        /// icons.
        /// </summary>
        string _ColorSelectRow;
        string _ColorLogOddLine;
        string _ColorLogEvenLine;

        /// <summary>
        /// _ApplicationPath and _OutPutOperationLogFolder are combined into the log folder.
        /// _LogPaneSort "date" enables header sorting. _FirstOrder and _SecondOrder name the XML
        /// elements used for ordering, and _RelationID is the filter value.
        /// </summary>
        string _ApplicationPath;
        string _OutPutOperationLogFolder;
        string _LogPaneSort;
        string _FirstOrder;
        string _SecondOrder;
        string _RelationID;

        /// <summary>
        /// Values for the detail panel. _LogDateTime also picks which three daily log files are
        /// read.
        /// </summary>
        DateTime _LogDateTime;
        string _Extend1;
        string _Protocol;
        string _User;
        string _SendOrReceive;
        string _File;
        string _Flow;
        string _Message;
        string _Guidance;
        string _Status;
        Image _StatusIcon;
        string _Transaction;
        string _ReExecute;
        string _LogID;
        string _HeaderLogDateTime;

        private System.ComponentModel.IContainer components = null;
        private ContextMenuStrip contextMenuStrip;
        private ToolStripMenuItem detailToolStripMenuItem;
        private ToolTip toolTip;
        private GroupBox grpExecuteLog;
        private Label lblID;
        private Label lblIDTitle;
        private Label lblReExecute;
        private Label lblTransaction;
        private PictureBox pctStatus;
        private RichTextBox rxtGuidance;
        private RichTextBox rxtMessage;
        private Label lblGuidance;
        private Label lblMessageTitle;
        private Label lblDataFileName;
        private Label lblExtend1;
        private Label lblFlow;
        private Label lblFile;
        private Label lblSendOrReceive;
        private Label lblUser;
        private Label lblProtocol;
        private Label lblLogDateTime;
        private Label lblDataFileNameTitle;
        private Label lblExtend1Title;
        private Label lblFlowTitle;
        private Label lblFileTitle;
        private Label lblSendOrReceiveTitle;
        private Label lblUserTitle;
        private Label lblProtocolTitle;
        private Label lblLogDateTimeTitle;
        private Button btnClose;
        private GroupBox grpOperationLog;
        private NeoDataGridView dgvOperationLog;
        private DataGridViewTextBoxColumn clmScheduleDateTime;
        private DataGridViewTextBoxColumn clmLogDateTime;
        private DataGridViewImageColumn clmStatusIcon;
        private DataGridViewTextBoxColumn clmLogID;
        private DataGridViewImageColumn clmStarterIcon;
        private DataGridViewTextBoxColumn clmMessage;
        private DataGridViewTextBoxColumn clmProtocol;
        private DataGridViewTextBoxColumn clmUser;
        private DataGridViewTextBoxColumn clmSendOrReceive;
        private DataGridViewTextBoxColumn clmFile;
        private DataGridViewTextBoxColumn clmFlow;
        private DataGridViewTextBoxColumn clmRelationID;
        private DataGridViewTextBoxColumn clmReExecute;
        private DataGridViewTextBoxColumn clmStatus;
        private DataGridViewTextBoxColumn clmGuidance;
        private DataGridViewTextBoxColumn clmExtend1;
        private DataGridViewTextBoxColumn clmExtend2;
        private DataGridViewTextBoxColumn clmTransaction;
        private DataGridViewTextBoxColumn clmStarter;

        /// <summary>
        /// Controls are created first, so later setup can touch them. Every string field starts
        /// empty and _StatusIcon stays null. LogDateTime must be set before Load: at
        /// DateTime.MinValue, AddDays(-1) in getOperationLogData throws.
        /// </summary>
        public frmOperationLogViewer()
        {
            InitializeComponent();

            _ColorSelectRow = string.Empty;
            _ColorLogOddLine = string.Empty;
            _ColorLogEvenLine = string.Empty;

            _ApplicationPath = string.Empty;
            _OutPutOperationLogFolder = string.Empty;
            _LogPaneSort = string.Empty;
            _FirstOrder = string.Empty;
            _SecondOrder = string.Empty;
            _RelationID = string.Empty;

            _LogDateTime = DateTime.MinValue;
            _Extend1 = string.Empty;
            _Protocol = string.Empty;
            _User = string.Empty;
            _SendOrReceive = string.Empty;
            _File = string.Empty;
            _Flow = string.Empty;
            _Message = string.Empty;
            _Guidance = string.Empty;
            _Status = string.Empty;
            _Transaction = string.Empty;
            _ReExecute = string.Empty;
            _LogID = string.Empty;
            _HeaderLogDateTime = string.Empty;

            _IsOperationPaneLogDateTimeAscending = false;
            _IsOperationPaneStatusAscending = false;
            _IsOperationPaneLogIDAscending = false;
            _IsOperationPaneMessageAscending = false;

            _DsOperationLog = null;
            _NeoMain = frmMain.GetInstance();
        }

        #region Property

        /// <summary>
        /// All properties are setters only; they take effect when Load runs dataBinding and
        /// repaintOperationLogPane.
        /// </summary>
        public string ColorSelectRow
        {
            set { _ColorSelectRow = value; }
        }

        public string ColorLogOddLine
        {
            set { _ColorLogOddLine = value; }
        }

        public string ColorLogEvenLine
        {
            set { _ColorLogEvenLine = value; }
        }

        public string ApplicationPath
        {
            set { _ApplicationPath = value; }
        }

        public string OutPutOperationLogFolder
        {
            set { _OutPutOperationLogFolder = value; }
        }

        /// <summary>
        /// Only the exact, case-sensitive value "date" turns on sortable columns and header-click
        /// sorting.
        /// </summary>
        public string LogPaneSort
        {
            set { _LogPaneSort = value; }
        }

        public string FirstOrder
        {
            set { _FirstOrder = value; }
        }

        public string SecondOrder
        {
            set { _SecondOrder = value; }
        }

        public string RelationID
        {
            set { _RelationID = value; }
        }

        public DateTime LogDateTime
        {
            set { _LogDateTime = value; }
        }

        public string Extend1
        {
            set { _Extend1 = value; }
        }

        public string Protocol
        {
            set { _Protocol = value; }
        }

        public string User
        {
            set { _User = value; }
        }

        public string SendOrReceive
        {
            set { _SendOrReceive = value; }
        }

        public string File
        {
            set { _File = value; }
        }

        public string Flow
        {
            set { _Flow = value; }
        }

        public string Message
        {
            set { _Message = value; }
        }

        public string Guidance
        {
            set { _Guidance = value; }
        }

        public string Status
        {
            set { _Status = value; }
        }

        /// <summary>
        /// Shown as given in pctStatus at the end of dataBinding.
        /// </summary>
        public Image StatusIcon
        {
            set { _StatusIcon = value; }
        }

        public string Transaction
        {
            set { _Transaction = value; }
        }

        public string ReExecute
        {
            set { _ReExecute = value; }
        }

        public string LogID
        {
            set { _LogID = value; }
        }

        /// <summary>
        /// Becomes both the header text and the header tooltip of the log date-time column in
        /// setSortOrder.
        /// </summary>
        public string HeaderLogDateTime
        {
            set { _HeaderLogDateTime = value; }
        }

        #endregion

        #region dataBinding

        /// <summary>
        /// Writes text into a control. With isWidthCheck it shortens the text to fit the control's
        /// starting width and adds an ellipsis, relying on the control growing with its text.
        /// Exceptions, including a null text, are logged and not rethrown.
        /// </summary>
        private void setText(Control control, string text, bool isWidthCheck)
        {
            Logging.DebugBegan();

            try
            {
                if (isWidthCheck)
                {
                    // Captured before any assignment, so this is the width the control had with
                    // its previous text.
                    var labelWidth = control.Width;
                    var textLength = text.Length;
                    var stringBuilder = new StringBuilder();
                    var resultText = string.Empty;
                    bool isWidthOver = false;
                    // Example: text "ABCDE" where "AB…" fits but "ABC…" is too wide. Steps 0 and 1
                    // accept "A" then "AB". Step 2 overflows, so "AB…" is shown with the full text
                    // as a tooltip. Empty text skips the loop and shows "".
                    for (int i = 0; i < textLength; i++)
                    {
                        // Tries the accepted prefix plus the next character and an ellipsis, and
                        // measures the control with it.
                        stringBuilder.Append(text[i]).Append("…");
                        control.Text = stringBuilder.ToString();

                        if (control.Width > labelWidth)
                        {
                            // Overflow on any character but the last falls back to the last prefix
                            // that fit, plus the ellipsis.
                            if (i != textLength - 1)
                            {
                                stringBuilder.Length = 0;
                                stringBuilder.Append(resultText).Append("…");
                                control.Text = stringBuilder.ToString();

                                toolTip.SetToolTip(control, text);
                            }
                            else
                            {
                                // Overflow only on the last character drops the ellipsis and shows
                                // the whole text, with no tooltip.
                                stringBuilder.Remove(stringBuilder.Length - 1, 1);
                                control.Text = stringBuilder.ToString();
                            }

                            isWidthOver = true;
                            break;
                        }

                        // Removes the trial ellipsis so the builder and resultText hold just the
                        // accepted prefix for the next step.
                        stringBuilder.Remove(stringBuilder.Length - 1, 1);
                        resultText = stringBuilder.ToString();
                        stringBuilder.Length = 0;
                        stringBuilder.Append(resultText);
                    }

                    // The whole text fits with an ellipsis at every step, so the plain text is
                    // shown.
                    if (!isWidthOver)
                    {
                        control.Text = text;
                    }
                }
                else
                {
                    control.Text = text;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Fills the detail panel from the fields. Width-checked controls are the user, file, flow,
        /// transaction, re-execute, Extend1 value and data file name. Message and guidance go into
        /// read-only rich text boxes untrimmed.
        /// </summary>
        private void dataBinding()
        {
            Logging.DebugBegan();

            // These calls sit outside the try, because setText catches its own exceptions.
            setText(lblLogDateTime, Common.FormatDateTime(Common.StatementsType.DateTime, _LogDateTime), false);
            setText(lblProtocol, _Protocol, false);

            setText(lblUser, _User, true);
            setText(lblSendOrReceive, _SendOrReceive, false);
            setText(lblFile, _File, true);
            setText(lblFlow, _Flow, true);
            setText(rxtMessage, _Message, false);
            setText(rxtGuidance, _Guidance, false);

            setText(lblTransaction, Common.GetTransactionName(_Transaction), true);
            // The re-execute text is worked out from both the re-execute value and the status.
            setText(lblReExecute, Common.GetReExecuteText(_ReExecute, _Status), true);
            setText(lblID, _LogID, false);

            try
            {
                // The title starts from the protocol name and is replaced below when Extend1
                // carries its own tag.
                if (_Protocol.Equals(Common.GetProtocolName(Common.Protocol.JXC)))
                {
                    lblExtend1Title.Text = Resources.OperationLogViewer.TextExtendJXC;
                }
                else if (_Protocol.Equals(Common.GetProtocolName(Common.Protocol.ZGN)))
                {
                    lblExtend1Title.Text = Resources.OperationLogViewer.TextExtendZGN;
                }
                else
                {
                    lblExtend1Title.Text = string.Empty;
                }

                // Extend1 is a comma list of tag, value and data file name. Example: "jxc,V,F"
                // gives the JXC title (the tag is compared upper-cased), value "V" and file name
                // "F". With no comma, value and file name are blank. An empty tag blanks the
                // title; an unknown tag keeps the protocol-based one.
                string[] extend1 = _Extend1.Split(',');

                if (extend1.Length > 1)
                {
                    if (string.IsNullOrEmpty(extend1[0]))
                    {
                        lblExtend1Title.Text = string.Empty;
                    }
                    else if (extend1[0].ToUpper().Equals(Common.Protocol.JXC.ToString()))
                    {
                        lblExtend1Title.Text = Resources.OperationLogViewer.TextExtendJXC;
                    }
                    else if (extend1[0].ToUpper().Equals(Common.Protocol.ZGN.ToString()))
                    {
                        lblExtend1Title.Text = Resources.OperationLogViewer.TextExtendZGN;
                    }

                    // The second part is shown width-checked. Parts after the third are ignored.
                    setText(lblExtend1, extend1[1], true);
                }
                else
                {
                    setText(lblExtend1, string.Empty, false);
                }

                setText(lblDataFileName, extend1.Length > 2 ? extend1[2] : string.Empty, true);
                // Set last inside the try, so an exception in the Extend1 handling leaves the
                // previous image in place.
                pctStatus.Image = _StatusIcon;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region 操作履歴情報画面

        /// <summary>
        /// Builds the grid's DataSet. It reads three daily XML files, keeps entries whose
        /// RelationID element equals _RelationID, and orders them by two element values. A missing
        /// folder makes GetFiles throw, and nothing here catches it.
        /// </summary>
        private DataSet getOperationLogData()
        {
            Logging.DebugBegan();

            string operationLogFolder = System.IO.Path.Combine(_ApplicationPath, _OutPutOperationLogFolder);

            string[] fileName = new string[3];
            // For a log time on day D, the names are D-1, D and D+1 in yyyyMMdd form plus ".xml";
            // days with no file are simply skipped.
            for (int i = 0; i < 3; i++)
            {
                fileName[i] = string.Format("{0}.xml", _LogDateTime.AddDays(i - 1).ToString("yyyyMMdd"));
            }
            var dir = new System.IO.DirectoryInfo(operationLogFolder);

            // File names are lower-cased before comparing; the built names are digits and ".xml".
            // Sorting by name descending reads the latest day first.
            var fileInfos = dir.GetFiles().Where(log => log.Name.ToLower().Equals(fileName[0]) ||
                                 log.Name.ToLower().Equals(fileName[1]) ||
                                 log.Name.ToLower().Equals(fileName[2])).OrderByDescending(log => log.Name);

            var logDataset = System.Xml.Linq.XElement.EmptySequence;

            foreach (var fileInfo in fileInfos)
            {
                // FileShare.ReadWrite lets a file open while another process still has it open for
                // writing.
                using (var fileStream = new System.IO.FileStream(fileInfo.FullName,
                                                                      System.IO.FileMode.Open,
                                                                      System.IO.FileAccess.Read,
                                                                      System.IO.FileShare.ReadWrite))
                {
                    using (var sr = new System.IO.StreamReader(fileStream, System.Text.Encoding.UTF8))
                    {
                        var additionList = System.Xml.Linq.XElement.Load(sr).Elements(Resources.OperationLogPane.DataMember);
                        // XElement uses reference equality, so Union never merges entries from
                        // different loads and works as a concatenation.
                        logDataset = logDataset.Union(additionList);
                        additionList = null;
                    }
                }
            }

            // Both keys compare as strings, not numbers or times: "10" sorts before "9". An entry
            // missing the RelationID element gives null and is dropped.
            var operationLogs = logDataset.Where(logs => (string)logs.Element("RelationID") == _RelationID)
                                                                .OrderBy(logs => (string)logs.Element(_FirstOrder))
                                                                .ThenBy(logs => (string)logs.Element(_SecondOrder));

            var ds = new DataSet();
            var dt = ds.Tables.Add(Resources.OperationLogPane.DataMember);

            // One string column per grid column Name. The bound grid columns use the same names as
            // DataPropertyName, so the table maps onto them directly.
            foreach (DataGridViewColumn col in this.dgvOperationLog.Columns)
            {
                dt.Columns.Add(col.Name, Type.GetType("System.String"));
            }

            foreach (var operationLog in operationLogs)
            {
                DataRow dr = dt.NewRow();

                foreach (string columnName in this._ColumnNames)
                {
                    try
                    {
                        // An element missing from the entry throws on .Value. That is swallowed,
                        // the cell stays DBNull and the row is still added.
                        dr[string.Format("clm{0}", columnName)] = operationLog.Element(columnName).Value;
                    }
                    catch (Exception)
                    {

                    }
                }
                dt.Rows.Add(dr);
            }

            return ds;
        }

        /// <summary>
        /// Applies the selection and alternating row colors. The status icon column has no
        /// DataPropertyName, so its cells are filled here from each row's Status text; they must be
        /// refilled after every rebind.
        /// </summary>
        private void setIconAndBackColor()
        {
            Logging.DebugBegan();

            try
            {
                dgvOperationLog.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromHtml("0x" + _ColorSelectRow);
                dgvOperationLog.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("0x" + _ColorLogOddLine);
                dgvOperationLog.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("0x" + _ColorLogEvenLine);

                for (int rowIndex = 0; rowIndex < dgvOperationLog.Rows.Count; rowIndex++)
                {
                    dgvOperationLog[string.Format("clm{0}Icon", "Status"), rowIndex].Value =
                        _NeoMain.CreateOperationLogStatus(Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "Status"), rowIndex].Value));
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// The order matters: glyphs are reset, data is loaded and bound, and only then are icons
        /// set, because setIconAndBackColor walks the bound rows. Scrollbar visibility is settled
        /// last.
        /// </summary>
        private void repaintOperationLogPane()
        {
            Logging.DebugBegan();

            dgvOperationLog.Invalidate();
            Utilitiy.InitializeSortGlyph(dgvOperationLog);

            _DsOperationLog = getOperationLogData();
            dgvOperationLog.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;
            dgvOperationLog.DataSource = _DsOperationLog;
            dgvOperationLog.DataMember = Resources.OperationLogPane.DataMember;
            dgvOperationLog.Refresh();
            setIconAndBackColor();

            Utilitiy.VisibleVerticalSchroolBar(dgvOperationLog);
        }

        /// <summary>
        /// Measures natural widths with AllCells autosizing, then turns autosizing off so the
        /// widths can be set by hand. The message column takes the space left over.
        /// </summary>
        private void adjustFileMaintenancePaneColumnWidth(bool isLoad)
        {
            Logging.DebugBegan();

            try
            {
                var allColumnHeaderWidth = dgvOperationLog.Width;

                // The vertical scrollbar's width (20 from the designer) is taken off the space the
                // columns can use.
                if (dgvOperationLog.VerticalSchroolBar.Visible)
                {
                    allColumnHeaderWidth = allColumnHeaderWidth - dgvOperationLog.VerticalSchroolBarWidth;
                }

                dgvOperationLog.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;

                var logDateTimeColumnWidth = dgvOperationLog.Columns[string.Format("clm{0}", "LogDateTime")].Width;
                var statusColumnWidth = dgvOperationLog.Columns[string.Format("clm{0}Icon", "Status")].Width;
                var logIDColumnWidth = dgvOperationLog.Columns[string.Format("clm{0}", "LogID")].Width;
                var messageColumnWidth = dgvOperationLog.Columns[string.Format("clm{0}", "Message")].Width;

                dgvOperationLog.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

                // Only on load do the three fixed columns get widths from Utilitiy.SetColumnWidth,
                // given their resource setting and measured width.
                if (isLoad)
                {
                    dgvOperationLog.Columns[string.Format("clm{0}", "LogDateTime")].Width =
                        Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.OperationLogPane.LogDateTimeColumnWidth), logDateTimeColumnWidth);

                    dgvOperationLog.Columns[string.Format("clm{0}Icon", "Status")].Width =
                        Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.OperationLogPane.StatusColumnWidth), statusColumnWidth);

                    dgvOperationLog.Columns[string.Format("clm{0}", "LogID")].Width =
                        Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.OperationLogPane.LogIDColumnWidth), logIDColumnWidth);
                }

                var otherColumnWidth = dgvOperationLog.Columns[string.Format("clm{0}", "LogDateTime")].Width +
                                                dgvOperationLog.Columns[string.Format("clm{0}Icon", "Status")].Width +
                                                dgvOperationLog.Columns[string.Format("clm{0}", "LogID")].Width;

                // Example: grid 800 with the scrollbar shown leaves 780. Fixed columns
                // 150+30+60=240 leave 540. A natural message width of 300 becomes 537 (3 px
                // spare). A natural width of 600 stays 600, and the grid scrolls sideways.
                if (messageColumnWidth < allColumnHeaderWidth - otherColumnWidth)
                {
                    dgvOperationLog.Columns[string.Format("clm{0}", "Message")].Width = allColumnHeaderWidth - otherColumnWidth - 3;
                }
                else
                {
                    dgvOperationLog.Columns[string.Format("clm{0}", "Message")].Width = messageColumnWidth;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Makes columns user-sortable only in "date" mode, and copies the header text into the
        /// date-time column. The loop stops before the last column, which keeps its designer sort
        /// mode.
        /// </summary>
        private void setSortOrder()
        {
            Logging.DebugBegan();

            if (_LogPaneSort.Equals("date"))
            {
                for (int columnIndex = 0; columnIndex < dgvOperationLog.ColumnCount - 1; columnIndex++)
                {
                    dgvOperationLog.Columns[columnIndex].SortMode = DataGridViewColumnSortMode.Automatic;
                }
            }
            else
            {
                for (int columnIndex = 0; columnIndex < dgvOperationLog.ColumnCount - 1; columnIndex++)
                {
                    dgvOperationLog.Columns[columnIndex].SortMode = DataGridViewColumnSortMode.NotSortable;
                }
            }

            dgvOperationLog.Columns["clmLogDateTime"].HeaderText = _HeaderLogDateTime;
            dgvOperationLog.Columns["clmLogDateTime"].ToolTipText = _HeaderLogDateTime;
        }

        /// <summary>
        /// Reads five cells of the first selected row. With FullRowSelect and no MultiSelect there
        /// is at most one. If no row is selected, SelectedRows[0] throws and nothing here catches
        /// it.
        /// </summary>
        private void showLogDetail()
        {
            _NeoMain.ShowLogDetail(Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "LogDateTime"), dgvOperationLog.SelectedRows[0].Index].Value),
                                                    Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "Status"), dgvOperationLog.SelectedRows[0].Index].Value),
                                                    Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "LogID"), dgvOperationLog.SelectedRows[0].Index].Value),
                                                    Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "Message"), dgvOperationLog.SelectedRows[0].Index].Value),
                                                    Common.TryParseString(dgvOperationLog[string.Format("clm{0}", "Guidance"), dgvOperationLog.SelectedRows[0].Index].Value));
        }
        #endregion

        #region 操作履歴情報画面イベント
        /// <summary>
        /// Details are filled first. AutoGenerateColumns is turned off before binding, so only
        /// designer columns appear. Column sizing needs bound rows, and setSortOrder runs last.
        /// </summary>
        private void frmOperationLogViewer_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            dataBinding();

            // The designer gives both image columns a string NullValue; it is replaced with null
            // here, before any rows are bound.
            dgvOperationLog.AutoGenerateColumns = false;
            ((DataGridViewImageColumn)dgvOperationLog.Columns[string.Format("clm{0}Icon", "Status")]).DefaultCellStyle.NullValue = null;
            ((DataGridViewImageColumn)dgvOperationLog.Columns[string.Format("clm{0}Icon", "Starter")]).DefaultCellStyle.NullValue = null;

            repaintOperationLogPane();
            adjustFileMaintenancePaneColumnWidth(true);
            setSortOrder();
        }

        private void dgvOperationLog_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            // RowIndex -1 is the header row, which has no entry to show.
            if (e.RowIndex != -1)
            {
                showLogDetail();
            }
        }

        private void dgvOperationLog_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            // A right-click on a data cell selects it, and so its whole row, so the menu's detail
            // item reads the clicked row.
            if ((e.ColumnIndex >= 0) && (e.RowIndex >= 0) && (e.Button == System.Windows.Forms.MouseButtons.Right))
            {
                dgvOperationLog[e.ColumnIndex, e.RowIndex].Selected = true;
                contextMenuStrip.Show(Control.MousePosition);
                detailToolStripMenuItem.Visible = true;
            }
        }

        private void detailToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            showLogDetail();
        }

        /// <summary>
        /// In "date" mode, rebuilds the DataView sort from the clicked column and rebinds.
        /// e.ColumnIndex is the column's Index, which user reordering does not change.
        /// </summary>
        private void dgvOperationLog_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                if (_LogPaneSort.Equals("date"))
                {
                    dgvOperationLog.Invalidate();
                    Utilitiy.InitializeSortGlyph(dgvOperationLog);

                    System.Data.DataView dView = _DsOperationLog.Tables[Resources.OperationLogPane.DataMember].DefaultView;
                    bool isOp = false;
                    StringBuilder stringBuilder = new StringBuilder();

                    // The indices follow the designer's column order. Index 2 is the status icon,
                    // which sorts by the Status text column. Other columns add no key, flip no
                    // flag and fall through to "clmLogDateTime DESC".
                    switch (e.ColumnIndex)
                    {
                        case 1:
                            stringBuilder.Append("clm").Append("LogDateTime");
                            isOp = _IsOperationPaneLogDateTimeAscending;
                            _IsOperationPaneLogDateTimeAscending = !isOp;
                            break;

                        case 2:
                            stringBuilder.Append("clm").Append("Status");
                            isOp = _IsOperationPaneStatusAscending;
                            _IsOperationPaneStatusAscending = !isOp;
                            break;

                        case 3:
                            stringBuilder.Append("clm").Append("LogID");
                            isOp = _IsOperationPaneLogIDAscending;
                            _IsOperationPaneLogIDAscending = !isOp;
                            break;

                        case 5:
                            stringBuilder.Append("clm").Append("Message");
                            isOp = _IsOperationPaneMessageAscending;
                            _IsOperationPaneMessageAscending = !isOp;
                            break;
                    }

                    // Example: the first click on LogID gives "clmLogID DESC, clmLogDateTime DESC"
                    // and the second gives "clmLogID ASC, clmLogDateTime ASC". All columns are
                    // strings, so sorting is textual.
                    if (isOp)
                    {
                        if (stringBuilder.Length > 0)
                        {
                            stringBuilder.Append(" ASC, ");
                        }
                        stringBuilder.Append("clm").Append("LogDateTime").Append(" ASC");
                    }
                    else
                    {
                        if (stringBuilder.Length > 0)
                        {
                            stringBuilder.Append(" DESC, ");
                        }
                        stringBuilder.Append("clm").Append("LogDateTime").Append(" DESC");
                    }

                    dView.Sort = stringBuilder.ToString();
                    dgvOperationLog.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;
                    dgvOperationLog.DataSource = dView;
                    dgvOperationLog.Refresh();
                    dgvOperationLog.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = isOp ? System.Windows.Forms.SortOrder.Descending : System.Windows.Forms.SortOrder.Ascending;
                    // Rebinding rebuilds the rows, so the icons and colors are applied again.
                    setIconAndBackColor();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// The button also carries DialogResult.Cancel, so a modal caller sees Cancel.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Close();
        }
        #endregion

        /// <summary>
        /// Disposes the components container, which owns the context menu and tooltip.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: text and positions come from the form's resources. The order of the
        /// column AddRange fixes the indices used by the header-click switch. The grid is
        /// read-only, single-select and selects whole rows.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmOperationLogViewer));
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            this.contextMenuStrip = new ContextMenuStrip(this.components);
            this.detailToolStripMenuItem = new ToolStripMenuItem();
            this.toolTip = new ToolTip(this.components);
            this.grpExecuteLog = new GroupBox();
            this.lblID = new Label();
            this.lblIDTitle = new Label();
            this.lblReExecute = new Label();
            this.lblTransaction = new Label();
            this.pctStatus = new PictureBox();
            this.rxtGuidance = new RichTextBox();
            this.rxtMessage = new RichTextBox();
            this.lblGuidance = new Label();
            this.lblMessageTitle = new Label();
            this.lblDataFileName = new Label();
            this.lblExtend1 = new Label();
            this.lblFlow = new Label();
            this.lblFile = new Label();
            this.lblSendOrReceive = new Label();
            this.lblUser = new Label();
            this.lblProtocol = new Label();
            this.lblLogDateTime = new Label();
            this.lblDataFileNameTitle = new Label();
            this.lblExtend1Title = new Label();
            this.lblFlowTitle = new Label();
            this.lblFileTitle = new Label();
            this.lblSendOrReceiveTitle = new Label();
            this.lblUserTitle = new Label();
            this.lblProtocolTitle = new Label();
            this.lblLogDateTimeTitle = new Label();
            this.btnClose = new Button();
            this.grpOperationLog = new GroupBox();
            this.dgvOperationLog = new NeoDataGridView();
            this.clmScheduleDateTime = new DataGridViewTextBoxColumn();
            this.clmLogDateTime = new DataGridViewTextBoxColumn();
            this.clmStatusIcon = new DataGridViewImageColumn();
            this.clmLogID = new DataGridViewTextBoxColumn();
            this.clmStarterIcon = new DataGridViewImageColumn();
            this.clmMessage = new DataGridViewTextBoxColumn();
            this.clmProtocol = new DataGridViewTextBoxColumn();
            this.clmUser = new DataGridViewTextBoxColumn();
            this.clmSendOrReceive = new DataGridViewTextBoxColumn();
            this.clmFile = new DataGridViewTextBoxColumn();
            this.clmFlow = new DataGridViewTextBoxColumn();
            this.clmRelationID = new DataGridViewTextBoxColumn();
            this.clmReExecute = new DataGridViewTextBoxColumn();
            this.clmStatus = new DataGridViewTextBoxColumn();
            this.clmGuidance = new DataGridViewTextBoxColumn();
            this.clmExtend1 = new DataGridViewTextBoxColumn();
            this.clmExtend2 = new DataGridViewTextBoxColumn();
            this.clmTransaction = new DataGridViewTextBoxColumn();
            this.clmStarter = new DataGridViewTextBoxColumn();
            this.contextMenuStrip.SuspendLayout();
            this.grpExecuteLog.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pctStatus)).BeginInit();
            this.grpOperationLog.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvOperationLog)).BeginInit();
            this.SuspendLayout();
            // 
            // contextMenuStrip
            // 
            this.contextMenuStrip.AccessibleDescription = null;
            this.contextMenuStrip.AccessibleName = null;
            resources.ApplyResources(this.contextMenuStrip, "contextMenuStrip");
            this.contextMenuStrip.BackgroundImage = null;
            this.contextMenuStrip.Font = null;
            this.contextMenuStrip.Items.AddRange(new ToolStripItem[] {
            this.detailToolStripMenuItem});
            this.contextMenuStrip.Name = "contextMenuStrip";
            this.toolTip.SetToolTip(this.contextMenuStrip, resources.GetString("contextMenuStrip.ToolTip"));
            // 
            // detailToolStripMenuItem
            // 
            this.detailToolStripMenuItem.AccessibleDescription = null;
            this.detailToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.detailToolStripMenuItem, "detailToolStripMenuItem");
            this.detailToolStripMenuItem.BackgroundImage = null;
            this.detailToolStripMenuItem.Name = "detailToolStripMenuItem";
            this.detailToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.detailToolStripMenuItem.Click += new EventHandler(this.detailToolStripMenuItem_Click);
            // 
            // toolTip
            // 
            this.toolTip.ShowAlways = true;
            // 
            // grpExecuteLog
            // 
            this.grpExecuteLog.AccessibleDescription = null;
            this.grpExecuteLog.AccessibleName = null;
            resources.ApplyResources(this.grpExecuteLog, "grpExecuteLog");
            this.grpExecuteLog.BackgroundImage = null;
            this.grpExecuteLog.Controls.Add(this.lblID);
            this.grpExecuteLog.Controls.Add(this.lblIDTitle);
            this.grpExecuteLog.Controls.Add(this.lblReExecute);
            this.grpExecuteLog.Controls.Add(this.lblTransaction);
            this.grpExecuteLog.Controls.Add(this.pctStatus);
            this.grpExecuteLog.Controls.Add(this.rxtGuidance);
            this.grpExecuteLog.Controls.Add(this.rxtMessage);
            this.grpExecuteLog.Controls.Add(this.lblGuidance);
            this.grpExecuteLog.Controls.Add(this.lblMessageTitle);
            this.grpExecuteLog.Controls.Add(this.lblDataFileName);
            this.grpExecuteLog.Controls.Add(this.lblExtend1);
            this.grpExecuteLog.Controls.Add(this.lblFlow);
            this.grpExecuteLog.Controls.Add(this.lblFile);
            this.grpExecuteLog.Controls.Add(this.lblSendOrReceive);
            this.grpExecuteLog.Controls.Add(this.lblUser);
            this.grpExecuteLog.Controls.Add(this.lblProtocol);
            this.grpExecuteLog.Controls.Add(this.lblLogDateTime);
            this.grpExecuteLog.Controls.Add(this.lblDataFileNameTitle);
            this.grpExecuteLog.Controls.Add(this.lblExtend1Title);
            this.grpExecuteLog.Controls.Add(this.lblFlowTitle);
            this.grpExecuteLog.Controls.Add(this.lblFileTitle);
            this.grpExecuteLog.Controls.Add(this.lblSendOrReceiveTitle);
            this.grpExecuteLog.Controls.Add(this.lblUserTitle);
            this.grpExecuteLog.Controls.Add(this.lblProtocolTitle);
            this.grpExecuteLog.Controls.Add(this.lblLogDateTimeTitle);
            this.grpExecuteLog.Font = null;
            this.grpExecuteLog.Name = "grpExecuteLog";
            this.grpExecuteLog.TabStop = false;
            this.toolTip.SetToolTip(this.grpExecuteLog, resources.GetString("grpExecuteLog.ToolTip"));
            // 
            // lblID
            // 
            this.lblID.AccessibleDescription = null;
            this.lblID.AccessibleName = null;
            resources.ApplyResources(this.lblID, "lblID");
            this.lblID.Font = null;
            this.lblID.Name = "lblID";
            this.toolTip.SetToolTip(this.lblID, resources.GetString("lblID.ToolTip"));
            // 
            // lblIDTitle
            // 
            this.lblIDTitle.AccessibleDescription = null;
            this.lblIDTitle.AccessibleName = null;
            resources.ApplyResources(this.lblIDTitle, "lblIDTitle");
            this.lblIDTitle.Font = null;
            this.lblIDTitle.Name = "lblIDTitle";
            this.toolTip.SetToolTip(this.lblIDTitle, resources.GetString("lblIDTitle.ToolTip"));
            // 
            // lblReExecute
            // 
            this.lblReExecute.AccessibleDescription = null;
            this.lblReExecute.AccessibleName = null;
            resources.ApplyResources(this.lblReExecute, "lblReExecute");
            this.lblReExecute.Font = null;
            this.lblReExecute.Name = "lblReExecute";
            this.toolTip.SetToolTip(this.lblReExecute, resources.GetString("lblReExecute.ToolTip"));
            // 
            // lblTransaction
            // 
            this.lblTransaction.AccessibleDescription = null;
            this.lblTransaction.AccessibleName = null;
            resources.ApplyResources(this.lblTransaction, "lblTransaction");
            this.lblTransaction.Font = null;
            this.lblTransaction.Name = "lblTransaction";
            this.toolTip.SetToolTip(this.lblTransaction, resources.GetString("lblTransaction.ToolTip"));
            // 
            // pctStatus
            // 
            this.pctStatus.AccessibleDescription = null;
            this.pctStatus.AccessibleName = null;
            resources.ApplyResources(this.pctStatus, "pctStatus");
            this.pctStatus.BackgroundImage = null;
            this.pctStatus.Font = null;
            this.pctStatus.ImageLocation = null;
            this.pctStatus.Name = "pctStatus";
            this.pctStatus.TabStop = false;
            this.toolTip.SetToolTip(this.pctStatus, resources.GetString("pctStatus.ToolTip"));
            // 
            // rxtGuidance
            // 
            this.rxtGuidance.AccessibleDescription = null;
            this.rxtGuidance.AccessibleName = null;
            resources.ApplyResources(this.rxtGuidance, "rxtGuidance");
            this.rxtGuidance.BackColor = SystemColors.Control;
            this.rxtGuidance.BackgroundImage = null;
            this.rxtGuidance.Font = null;
            this.rxtGuidance.Name = "rxtGuidance";
            this.rxtGuidance.ReadOnly = true;
            this.toolTip.SetToolTip(this.rxtGuidance, resources.GetString("rxtGuidance.ToolTip"));
            // 
            // rxtMessage
            // 
            this.rxtMessage.AccessibleDescription = null;
            this.rxtMessage.AccessibleName = null;
            resources.ApplyResources(this.rxtMessage, "rxtMessage");
            this.rxtMessage.BackColor = SystemColors.Control;
            this.rxtMessage.BackgroundImage = null;
            this.rxtMessage.Font = null;
            this.rxtMessage.Name = "rxtMessage";
            this.rxtMessage.ReadOnly = true;
            this.toolTip.SetToolTip(this.rxtMessage, resources.GetString("rxtMessage.ToolTip"));
            // 
            // lblGuidance
            // 
            this.lblGuidance.AccessibleDescription = null;
            this.lblGuidance.AccessibleName = null;
            resources.ApplyResources(this.lblGuidance, "lblGuidance");
            this.lblGuidance.Font = null;
            this.lblGuidance.Name = "lblGuidance";
            this.toolTip.SetToolTip(this.lblGuidance, resources.GetString("lblGuidance.ToolTip"));
            // 
            // lblMessageTitle
            // 
            this.lblMessageTitle.AccessibleDescription = null;
            this.lblMessageTitle.AccessibleName = null;
            resources.ApplyResources(this.lblMessageTitle, "lblMessageTitle");
            this.lblMessageTitle.Font = null;
            this.lblMessageTitle.Name = "lblMessageTitle";
            this.toolTip.SetToolTip(this.lblMessageTitle, resources.GetString("lblMessageTitle.ToolTip"));
            // 
            // lblDataFileName
            // 
            this.lblDataFileName.AccessibleDescription = null;
            this.lblDataFileName.AccessibleName = null;
            resources.ApplyResources(this.lblDataFileName, "lblDataFileName");
            this.lblDataFileName.Font = null;
            this.lblDataFileName.Name = "lblDataFileName";
            this.toolTip.SetToolTip(this.lblDataFileName, resources.GetString("lblDataFileName.ToolTip"));
            // 
            // lblExtend1
            // 
            this.lblExtend1.AccessibleDescription = null;
            this.lblExtend1.AccessibleName = null;
            resources.ApplyResources(this.lblExtend1, "lblExtend1");
            this.lblExtend1.Font = null;
            this.lblExtend1.Name = "lblExtend1";
            this.toolTip.SetToolTip(this.lblExtend1, resources.GetString("lblExtend1.ToolTip"));
            // 
            // lblFlow
            // 
            this.lblFlow.AccessibleDescription = null;
            this.lblFlow.AccessibleName = null;
            resources.ApplyResources(this.lblFlow, "lblFlow");
            this.lblFlow.Font = null;
            this.lblFlow.Name = "lblFlow";
            this.toolTip.SetToolTip(this.lblFlow, resources.GetString("lblFlow.ToolTip"));
            // 
            // lblFile
            // 
            this.lblFile.AccessibleDescription = null;
            this.lblFile.AccessibleName = null;
            resources.ApplyResources(this.lblFile, "lblFile");
            this.lblFile.Font = null;
            this.lblFile.Name = "lblFile";
            this.toolTip.SetToolTip(this.lblFile, resources.GetString("lblFile.ToolTip"));
            // 
            // lblSendOrReceive
            // 
            this.lblSendOrReceive.AccessibleDescription = null;
            this.lblSendOrReceive.AccessibleName = null;
            resources.ApplyResources(this.lblSendOrReceive, "lblSendOrReceive");
            this.lblSendOrReceive.Font = null;
            this.lblSendOrReceive.Name = "lblSendOrReceive";
            this.toolTip.SetToolTip(this.lblSendOrReceive, resources.GetString("lblSendOrReceive.ToolTip"));
            // 
            // lblUser
            // 
            this.lblUser.AccessibleDescription = null;
            this.lblUser.AccessibleName = null;
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Font = null;
            this.lblUser.Name = "lblUser";
            this.toolTip.SetToolTip(this.lblUser, resources.GetString("lblUser.ToolTip"));
            // 
            // lblProtocol
            // 
            this.lblProtocol.AccessibleDescription = null;
            this.lblProtocol.AccessibleName = null;
            resources.ApplyResources(this.lblProtocol, "lblProtocol");
            this.lblProtocol.Font = null;
            this.lblProtocol.Name = "lblProtocol";
            this.toolTip.SetToolTip(this.lblProtocol, resources.GetString("lblProtocol.ToolTip"));
            // 
            // lblLogDateTime
            // 
            this.lblLogDateTime.AccessibleDescription = null;
            this.lblLogDateTime.AccessibleName = null;
            resources.ApplyResources(this.lblLogDateTime, "lblLogDateTime");
            this.lblLogDateTime.Font = null;
            this.lblLogDateTime.Name = "lblLogDateTime";
            this.toolTip.SetToolTip(this.lblLogDateTime, resources.GetString("lblLogDateTime.ToolTip"));
            // 
            // lblDataFileNameTitle
            // 
            this.lblDataFileNameTitle.AccessibleDescription = null;
            this.lblDataFileNameTitle.AccessibleName = null;
            resources.ApplyResources(this.lblDataFileNameTitle, "lblDataFileNameTitle");
            this.lblDataFileNameTitle.Font = null;
            this.lblDataFileNameTitle.Name = "lblDataFileNameTitle";
            this.toolTip.SetToolTip(this.lblDataFileNameTitle, resources.GetString("lblDataFileNameTitle.ToolTip"));
            // 
            // lblExtend1Title
            // 
            this.lblExtend1Title.AccessibleDescription = null;
            this.lblExtend1Title.AccessibleName = null;
            resources.ApplyResources(this.lblExtend1Title, "lblExtend1Title");
            this.lblExtend1Title.Font = null;
            this.lblExtend1Title.Name = "lblExtend1Title";
            this.toolTip.SetToolTip(this.lblExtend1Title, resources.GetString("lblExtend1Title.ToolTip"));
            // 
            // lblFlowTitle
            // 
            this.lblFlowTitle.AccessibleDescription = null;
            this.lblFlowTitle.AccessibleName = null;
            resources.ApplyResources(this.lblFlowTitle, "lblFlowTitle");
            this.lblFlowTitle.Font = null;
            this.lblFlowTitle.Name = "lblFlowTitle";
            this.toolTip.SetToolTip(this.lblFlowTitle, resources.GetString("lblFlowTitle.ToolTip"));
            // 
            // lblFileTitle
            // 
            this.lblFileTitle.AccessibleDescription = null;
            this.lblFileTitle.AccessibleName = null;
            resources.ApplyResources(this.lblFileTitle, "lblFileTitle");
            this.lblFileTitle.Font = null;
            this.lblFileTitle.Name = "lblFileTitle";
            this.toolTip.SetToolTip(this.lblFileTitle, resources.GetString("lblFileTitle.ToolTip"));
            // 
            // lblSendOrReceiveTitle
            // 
            this.lblSendOrReceiveTitle.AccessibleDescription = null;
            this.lblSendOrReceiveTitle.AccessibleName = null;
            resources.ApplyResources(this.lblSendOrReceiveTitle, "lblSendOrReceiveTitle");
            this.lblSendOrReceiveTitle.Font = null;
            this.lblSendOrReceiveTitle.Name = "lblSendOrReceiveTitle";
            this.toolTip.SetToolTip(this.lblSendOrReceiveTitle, resources.GetString("lblSendOrReceiveTitle.ToolTip"));
            // 
            // lblUserTitle
            // 
            this.lblUserTitle.AccessibleDescription = null;
            this.lblUserTitle.AccessibleName = null;
            resources.ApplyResources(this.lblUserTitle, "lblUserTitle");
            this.lblUserTitle.Font = null;
            this.lblUserTitle.Name = "lblUserTitle";
            this.toolTip.SetToolTip(this.lblUserTitle, resources.GetString("lblUserTitle.ToolTip"));
            // 
            // lblProtocolTitle
            // 
            this.lblProtocolTitle.AccessibleDescription = null;
            this.lblProtocolTitle.AccessibleName = null;
            resources.ApplyResources(this.lblProtocolTitle, "lblProtocolTitle");
            this.lblProtocolTitle.Font = null;
            this.lblProtocolTitle.Name = "lblProtocolTitle";
            this.toolTip.SetToolTip(this.lblProtocolTitle, resources.GetString("lblProtocolTitle.ToolTip"));
            // 
            // lblLogDateTimeTitle
            // 
            this.lblLogDateTimeTitle.AccessibleDescription = null;
            this.lblLogDateTimeTitle.AccessibleName = null;
            resources.ApplyResources(this.lblLogDateTimeTitle, "lblLogDateTimeTitle");
            this.lblLogDateTimeTitle.Font = null;
            this.lblLogDateTimeTitle.Name = "lblLogDateTimeTitle";
            this.toolTip.SetToolTip(this.lblLogDateTimeTitle, resources.GetString("lblLogDateTimeTitle.ToolTip"));
            // 
            // btnClose
            // 
            this.btnClose.AccessibleDescription = null;
            this.btnClose.AccessibleName = null;
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.BackgroundImage = null;
            this.btnClose.DialogResult = DialogResult.Cancel;
            this.btnClose.Font = null;
            this.btnClose.Name = "btnClose";
            this.toolTip.SetToolTip(this.btnClose, resources.GetString("btnClose.ToolTip"));
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new EventHandler(this.btnClose_Click);
            // 
            // grpOperationLog
            // 
            this.grpOperationLog.AccessibleDescription = null;
            this.grpOperationLog.AccessibleName = null;
            resources.ApplyResources(this.grpOperationLog, "grpOperationLog");
            this.grpOperationLog.BackgroundImage = null;
            this.grpOperationLog.Controls.Add(this.dgvOperationLog);
            this.grpOperationLog.Font = null;
            this.grpOperationLog.Name = "grpOperationLog";
            this.grpOperationLog.TabStop = false;
            this.toolTip.SetToolTip(this.grpOperationLog, resources.GetString("grpOperationLog.ToolTip"));
            // 
            // dgvOperationLog
            // 
            this.dgvOperationLog.AccessibleDescription = null;
            this.dgvOperationLog.AccessibleName = null;
            this.dgvOperationLog.AllowUserToAddRows = false;
            this.dgvOperationLog.AllowUserToDeleteRows = false;
            this.dgvOperationLog.AllowUserToOrderColumns = true;
            this.dgvOperationLog.AllowUserToResizeRows = false;
            resources.ApplyResources(this.dgvOperationLog, "dgvOperationLog");
            this.dgvOperationLog.BackgroundImage = null;
            this.dgvOperationLog.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvOperationLog.Columns.AddRange(new DataGridViewColumn[] {
            this.clmScheduleDateTime,
            this.clmLogDateTime,
            this.clmStatusIcon,
            this.clmLogID,
            this.clmStarterIcon,
            this.clmMessage,
            this.clmProtocol,
            this.clmUser,
            this.clmSendOrReceive,
            this.clmFile,
            this.clmFlow,
            this.clmRelationID,
            this.clmReExecute,
            this.clmStatus,
            this.clmGuidance,
            this.clmExtend1,
            this.clmExtend2,
            this.clmTransaction,
            this.clmStarter});
            this.dgvOperationLog.Font = null;
            this.dgvOperationLog.MultiSelect = false;
            this.dgvOperationLog.Name = "dgvOperationLog";
            this.dgvOperationLog.RowHeadersVisible = false;
            this.dgvOperationLog.RowTemplate.Height = 21;
            this.dgvOperationLog.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.toolTip.SetToolTip(this.dgvOperationLog, resources.GetString("dgvOperationLog.ToolTip"));
            this.dgvOperationLog.VerticalSchroolBarWidth = 20;
            this.dgvOperationLog.CellMouseClick += new DataGridViewCellMouseEventHandler(this.dgvOperationLog_CellMouseClick);
            this.dgvOperationLog.CellDoubleClick += new DataGridViewCellEventHandler(this.dgvOperationLog_CellDoubleClick);
            this.dgvOperationLog.ColumnHeaderMouseClick += new DataGridViewCellMouseEventHandler(this.dgvOperationLog_ColumnHeaderMouseClick);
            // 
            // clmScheduleDateTime
            // 
            this.clmScheduleDateTime.DataPropertyName = "clmScheduleDateTime";
            dataGridViewCellStyle1.Format = "yyyy/MM/dd HH:mm";
            this.clmScheduleDateTime.DefaultCellStyle = dataGridViewCellStyle1;
            resources.ApplyResources(this.clmScheduleDateTime, "clmScheduleDateTime");
            this.clmScheduleDateTime.Name = "clmScheduleDateTime";
            this.clmScheduleDateTime.ReadOnly = true;
            // 
            // clmLogDateTime
            // 
            this.clmLogDateTime.DataPropertyName = "clmLogDateTime";
            resources.ApplyResources(this.clmLogDateTime, "clmLogDateTime");
            this.clmLogDateTime.Name = "clmLogDateTime";
            this.clmLogDateTime.ReadOnly = true;
            // 
            // clmStatusIcon
            // 
            dataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle2.NullValue = "System.Drawing.Bitmap";
            this.clmStatusIcon.DefaultCellStyle = dataGridViewCellStyle2;
            resources.ApplyResources(this.clmStatusIcon, "clmStatusIcon");
            this.clmStatusIcon.Name = "clmStatusIcon";
            this.clmStatusIcon.ReadOnly = true;
            this.clmStatusIcon.Resizable = DataGridViewTriState.True;
            this.clmStatusIcon.SortMode = DataGridViewColumnSortMode.Programmatic;
            // 
            // clmLogID
            // 
            this.clmLogID.DataPropertyName = "clmLogID";
            dataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleRight;
            this.clmLogID.DefaultCellStyle = dataGridViewCellStyle3;
            resources.ApplyResources(this.clmLogID, "clmLogID");
            this.clmLogID.Name = "clmLogID";
            this.clmLogID.ReadOnly = true;
            // 
            // clmStarterIcon
            // 
            dataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle4.NullValue = "System.Drawing.Bitmap";
            this.clmStarterIcon.DefaultCellStyle = dataGridViewCellStyle4;
            resources.ApplyResources(this.clmStarterIcon, "clmStarterIcon");
            this.clmStarterIcon.Name = "clmStarterIcon";
            this.clmStarterIcon.ReadOnly = true;
            this.clmStarterIcon.Resizable = DataGridViewTriState.True;
            this.clmStarterIcon.SortMode = DataGridViewColumnSortMode.Programmatic;
            // 
            // clmMessage
            // 
            this.clmMessage.DataPropertyName = "clmMessage";
            resources.ApplyResources(this.clmMessage, "clmMessage");
            this.clmMessage.Name = "clmMessage";
            this.clmMessage.ReadOnly = true;
            // 
            // clmProtocol
            // 
            this.clmProtocol.DataPropertyName = "clmProtocol";
            resources.ApplyResources(this.clmProtocol, "clmProtocol");
            this.clmProtocol.Name = "clmProtocol";
            this.clmProtocol.ReadOnly = true;
            // 
            // clmUser
            // 
            this.clmUser.DataPropertyName = "clmUser";
            resources.ApplyResources(this.clmUser, "clmUser");
            this.clmUser.Name = "clmUser";
            this.clmUser.ReadOnly = true;
            // 
            // clmSendOrReceive
            // 
            this.clmSendOrReceive.DataPropertyName = "clmSendOrReceive";
            resources.ApplyResources(this.clmSendOrReceive, "clmSendOrReceive");
            this.clmSendOrReceive.Name = "clmSendOrReceive";
            this.clmSendOrReceive.ReadOnly = true;
            // 
            // clmFile
            // 
            this.clmFile.DataPropertyName = "clmFile";
            resources.ApplyResources(this.clmFile, "clmFile");
            this.clmFile.Name = "clmFile";
            this.clmFile.ReadOnly = true;
            // 
            // clmFlow
            // 
            this.clmFlow.DataPropertyName = "clmFlow";
            resources.ApplyResources(this.clmFlow, "clmFlow");
            this.clmFlow.Name = "clmFlow";
            this.clmFlow.ReadOnly = true;
            // 
            // clmRelationID
            // 
            this.clmRelationID.DataPropertyName = "clmRelationID";
            resources.ApplyResources(this.clmRelationID, "clmRelationID");
            this.clmRelationID.Name = "clmRelationID";
            this.clmRelationID.ReadOnly = true;
            // 
            // clmReExecute
            // 
            this.clmReExecute.DataPropertyName = "clmReExecute";
            resources.ApplyResources(this.clmReExecute, "clmReExecute");
            this.clmReExecute.Name = "clmReExecute";
            this.clmReExecute.ReadOnly = true;
            // 
            // clmStatus
            // 
            this.clmStatus.DataPropertyName = "clmStatus";
            resources.ApplyResources(this.clmStatus, "clmStatus");
            this.clmStatus.Name = "clmStatus";
            this.clmStatus.ReadOnly = true;
            // 
            // clmGuidance
            // 
            this.clmGuidance.DataPropertyName = "clmGuidance";
            resources.ApplyResources(this.clmGuidance, "clmGuidance");
            this.clmGuidance.Name = "clmGuidance";
            this.clmGuidance.ReadOnly = true;
            // 
            // clmExtend1
            // 
            this.clmExtend1.DataPropertyName = "clmExtend1";
            resources.ApplyResources(this.clmExtend1, "clmExtend1");
            this.clmExtend1.Name = "clmExtend1";
            this.clmExtend1.ReadOnly = true;
            // 
            // clmExtend2
            // 
            this.clmExtend2.DataPropertyName = "clmExtend2";
            resources.ApplyResources(this.clmExtend2, "clmExtend2");
            this.clmExtend2.Name = "clmExtend2";
            this.clmExtend2.ReadOnly = true;
            // 
            // clmTransaction
            // 
            this.clmTransaction.DataPropertyName = "clmTransaction";
            resources.ApplyResources(this.clmTransaction, "clmTransaction");
            this.clmTransaction.Name = "clmTransaction";
            this.clmTransaction.ReadOnly = true;
            // 
            // clmStarter
            // 
            this.clmStarter.DataPropertyName = "clmStarter";
            resources.ApplyResources(this.clmStarter, "clmStarter");
            this.clmStarter.Name = "clmStarter";
            this.clmStarter.ReadOnly = true;
            // 
            // frmOperationLogViewer
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.BackgroundImage = null;
            this.Controls.Add(this.grpOperationLog);
            this.Controls.Add(this.grpExecuteLog);
            this.Controls.Add(this.btnClose);
            this.Font = null;
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmOperationLogViewer";
            this.ShowInTaskbar = false;
            this.toolTip.SetToolTip(this, resources.GetString("$this.ToolTip"));
            this.Load += new EventHandler(this.frmOperationLogViewer_Load);
            this.contextMenuStrip.ResumeLayout(false);
            this.grpExecuteLog.ResumeLayout(false);
            this.grpExecuteLog.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pctStatus)).EndInit();
            this.grpOperationLog.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvOperationLog)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
