/*
 * A form that keeps a queue of pending SFTP uploads, read from a per-user comma-separated file and
 * shown in a grid, and uploads them one at a time on a BackgroundWorker. An upload starts at the
 * saved start time or on Force Start, and stops at the stop time, on Force Stop or when a file
 * fails. Each worker run sends only the first grid row; SFTP transfer events report percentages,
 * and -1 tells the UI thread to insert a `tracks` row in MySQL. RunWorkerCompleted then drops that
 * row and its line and starts the next run until the queue is empty. The shared `abort` flag links
 * the buttons, the timer, the progress handler and DoWork, and the queue left over is written back
 * to the file on exit.
 */
using System;
using System.IO;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using MySql.Data.MySqlClient;
using Tamir.SharpSsh;
using Tamir.SharpSsh.jsch;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Ralsanex
{
    public partial class Scheduler : Form
    {
        /// <summary>
        /// Owns the timer and tray icon created in InitializeComponent, which Dispose releases.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private GroupBox groupBoxScheduler;
        private GroupBox groupBoxUploadList;
        private DataGridView dataGridViewScheduler;
        private Button buttonForceStop;
        private StatusStrip statusStripScheduler;
        private ToolStripStatusLabel status;
        private ProgressBar progressBarUpload;
        private System.ComponentModel.BackgroundWorker backgroundWorkerScheduledUploader;
        private Label labelStartTime;
        private CheckBox checkBoxShutDown;
        private Label labelStopTime;
        private Button buttonModify;
        private DataGridViewTextBoxColumn conid;
        private DataGridViewTextBoxColumn trackno;
        private DataGridViewTextBoxColumn fname;
        private DataGridViewTextBoxColumn servername;
        private DataGridViewTextBoxColumn refno;
        private Button buttonForceStart;
        private System.Windows.Forms.Timer timerScheduledUploader;
        private Button buttonMinimize;
        private NotifyIcon notifyIconScheduler;
        private Label labelNote;
        private TextBox stoptext;
        private TextBox starttext;
        private Button buttonExit;

        /// <summary>
        /// Local and server paths of the file being sent, also used by trackentry's error message.
        /// </summary>
        private string fromfile;
        private string tofile;
        /// <summary>
        /// Set by Force Stop, the stop time and a failed Put; cleared by Force Start and by
        /// DoWork's abort branch.
        /// </summary>
        private bool abort;
        private Sftp _sftp;
        private string constr;
        private string fn;
        private MySqlConnection dbconn;
        private MySqlDataReader reader;
        /// <summary>
        /// One command reused for every insert, so its parameters are cleared before each use.
        /// </summary>
        private MySqlCommand cmd;
        private int percent;
        /// <summary>
        /// Transferred size in whole megabytes, rounded, e.g. 5,242,880 bytes gives 5.
        /// </summary>
        private int bts;
        /// <summary>
        /// Shown and brought to the front once closing is confirmed.
        /// </summary>
        public Form gobackto;
        /// <summary>
        /// True while the options group is unlocked, and it decides whether Modify saves.
        /// </summary>
        private bool setopts;
        /// <summary>
        /// Raw queue lines in the same order as the grid rows, so index 0 of each is the file being
        /// uploaded.
        /// </summary>
        private ArrayList schfile;
        private TimeSpan ctime;
        /// <summary>
        /// Reused for parsing both the start and the stop text on each tick.
        /// </summary>
        private TimeSpan stime;
        // The minutes in which the timer last started and stopped the upload.
        private DateTime startedin;
        private DateTime stoppedin;

        /// <summary>
        /// The command is created once from the connection here and reused by trackentry for every
        /// insert.
        /// </summary>
        public Scheduler()
        {
            FormClosing += Scheduler_FormClosing;
            Load += Scheduler_Load;
            abort = false;
            constr = "server=" + Properties.Settings.Default.host + ";uid=DB_USER;pwd=DB_PASSWORD;database=example_concerts";
            fn = Environment.CurrentDirectory + @"\" + Properties.Settings.Default.username + "-scheduler";
            dbconn = new MySqlConnection(constr);
            cmd = dbconn.CreateCommand();
            setopts = false;
            schfile = new ArrayList();
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Grid columns are added as conid, trackno, fname, servername, refno, which are the
        /// indices 0 to 4 that DoWork and ProgressChanged read; the timer ticks every 1000 ms from
        /// creation.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(Scheduler));
            groupBoxScheduler = new GroupBox();
            stoptext = new TextBox();
            starttext = new TextBox();
            labelNote = new Label();
            checkBoxShutDown = new CheckBox();
            labelStopTime = new Label();
            labelStartTime = new Label();
            buttonModify = new Button();
            groupBoxUploadList = new GroupBox();
            buttonExit = new Button();
            buttonMinimize = new Button();
            buttonForceStart = new Button();
            buttonForceStop = new Button();
            dataGridViewScheduler = new DataGridView();
            conid = new DataGridViewTextBoxColumn();
            trackno = new DataGridViewTextBoxColumn();
            fname = new DataGridViewTextBoxColumn();
            servername = new DataGridViewTextBoxColumn();
            refno = new DataGridViewTextBoxColumn();
            statusStripScheduler = new StatusStrip();
            status = new ToolStripStatusLabel();
            progressBarUpload = new ProgressBar();
            backgroundWorkerScheduledUploader = new System.ComponentModel.BackgroundWorker();
            timerScheduledUploader = new System.Windows.Forms.Timer(components);
            notifyIconScheduler = new NotifyIcon(components);
            groupBoxScheduler.SuspendLayout();
            groupBoxUploadList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)dataGridViewScheduler).BeginInit();
            statusStripScheduler.SuspendLayout();
            SuspendLayout();

            // groupBoxScheduler
            groupBoxScheduler.Controls.Add(stoptext);
            groupBoxScheduler.Controls.Add(starttext);
            groupBoxScheduler.Controls.Add(labelNote);
            groupBoxScheduler.Controls.Add(checkBoxShutDown);
            groupBoxScheduler.Controls.Add(labelStopTime);
            groupBoxScheduler.Controls.Add(labelStartTime);
            groupBoxScheduler.ForeColor = Color.FromArgb(0, 82, 152);
            groupBoxScheduler.Location = new Point(11, 12);
            groupBoxScheduler.Name = "groupBoxScheduler";
            groupBoxScheduler.Size = new Size(573, 117);
            groupBoxScheduler.TabIndex = 0;
            groupBoxScheduler.TabStop = false;
            groupBoxScheduler.Text = "Scheduler Options";

            // stoptext
            stoptext.Font = new Font("Tahoma", 11.25F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            stoptext.Location = new Point(241, 46);
            stoptext.Name = "stoptext";
            stoptext.Size = new Size(52, 26);
            stoptext.TabIndex = 122;
            stoptext.LostFocus += StartStop_LostFocus;

            // starttext
            starttext.Font = new Font("Tahoma", 11.25F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            starttext.Location = new Point(241, 16);
            starttext.Name = "starttext";
            starttext.Size = new Size(52, 26);
            starttext.TabIndex = 122;
            starttext.LostFocus += StartStop_LostFocus;

            // labelNote
            labelNote.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, (byte)0);
            labelNote.Location = new Point(299, 43);
            labelNote.Name = "labelNote";
            labelNote.Size = new Size(264, 35);
            labelNote.TabIndex = 9;
            labelNote.Text = "NOTE: Your system clock must be set with correct time for the scheduler to work properly.";

            // checkBoxShutDown
            checkBoxShutDown.AutoSize = true;
            checkBoxShutDown.Location = new Point(303, 20);
            checkBoxShutDown.Name = "checkBoxShutDown";
            checkBoxShutDown.Size = new Size(242, 20);
            checkBoxShutDown.TabIndex = 7;
            checkBoxShutDown.Text = "Shutdown after all uploads complete";
            checkBoxShutDown.UseVisualStyleBackColor = true;

            // labelStopTime
            labelStopTime.AutoSize = true;
            labelStopTime.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            labelStopTime.ForeColor = Color.FromArgb(0, 82, 152);
            labelStopTime.Location = new Point(6, 49);
            labelStopTime.Name = "labelStopTime";
            labelStopTime.Size = new Size(218, 16);
            labelStopTime.TabIndex = 5;
            labelStopTime.Text = "Stop Time (HH:MM 24HR format)";

            // labelStartTime
            labelStartTime.AutoSize = true;
            labelStartTime.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            labelStartTime.ForeColor = Color.FromArgb(0, 82, 152);
            labelStartTime.Location = new Point(6, 21);
            labelStartTime.Name = "labelStartTime";
            labelStartTime.Size = new Size(232, 16);
            labelStartTime.TabIndex = 5;
            labelStartTime.Text = "Start Time (HH:MM - 24HR format)";

            // buttonModify
            buttonModify.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            buttonModify.BackColor = Color.LightGray;
            buttonModify.BackgroundImage = (Image)resources.GetObject("Button1.BackgroundImage");
            buttonModify.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            buttonModify.ForeColor = Color.White;
            buttonModify.Location = new Point(462, 92);
            buttonModify.Name = "buttonModify";
            buttonModify.Size = new Size(117, 30);
            buttonModify.TabIndex = 5;
            buttonModify.Text = "Modify Options";
            buttonModify.UseVisualStyleBackColor = false;
            buttonModify.Click += buttonModify_Click;

            // groupBoxUploadList
            groupBoxUploadList.Controls.Add(buttonExit);
            groupBoxUploadList.Controls.Add(buttonMinimize);
            groupBoxUploadList.Controls.Add(buttonForceStart);
            groupBoxUploadList.Controls.Add(buttonForceStop);
            groupBoxUploadList.Controls.Add(dataGridViewScheduler);
            groupBoxUploadList.ForeColor = Color.FromArgb(0, 82, 152);
            groupBoxUploadList.Location = new Point(11, 135);
            groupBoxUploadList.Name = "groupBoxUploadList";
            groupBoxUploadList.Size = new Size(576, 332);
            groupBoxUploadList.TabIndex = 0;
            groupBoxUploadList.TabStop = false;
            groupBoxUploadList.Text = "Scheduled Upload List";

            // buttonExit
            buttonExit.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            buttonExit.BackColor = Color.LightGray;
            buttonExit.BackgroundImage = (Image)resources.GetObject("Button5.BackgroundImage");
            buttonExit.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            buttonExit.ForeColor = Color.White;
            buttonExit.Location = new Point(289, 296);
            buttonExit.Name = "buttonExit";
            buttonExit.Size = new Size(136, 30);
            buttonExit.TabIndex = 5;
            buttonExit.Text = "Exit Scheduler";
            buttonExit.UseVisualStyleBackColor = false;
            buttonExit.Click += buttonExit_Click;

            // buttonMinimize
            buttonMinimize.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            buttonMinimize.BackColor = Color.LightGray;
            buttonMinimize.BackgroundImage = (Image)resources.GetObject("Button3.BackgroundImage");
            buttonMinimize.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            buttonMinimize.ForeColor = Color.White;
            buttonMinimize.Location = new Point(434, 296);
            buttonMinimize.Name = "buttonMinimize";
            buttonMinimize.Size = new Size(136, 30);
            buttonMinimize.TabIndex = 5;
            buttonMinimize.Text = "Minimize to Tray";
            buttonMinimize.UseVisualStyleBackColor = false;
            buttonMinimize.Click += buttonMinimize_Click;

            // buttonForceStart
            buttonForceStart.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            buttonForceStart.BackColor = Color.LightGray;
            buttonForceStart.BackgroundImage = (Image)resources.GetObject("Button2.BackgroundImage");
            buttonForceStart.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            buttonForceStart.ForeColor = Color.White;
            buttonForceStart.Location = new Point(6, 296);
            buttonForceStart.Name = "buttonForceStart";
            buttonForceStart.Size = new Size(136, 30);
            buttonForceStart.TabIndex = 5;
            buttonForceStart.Text = "Force Start Upload";
            buttonForceStart.UseVisualStyleBackColor = false;
            buttonForceStart.Click += buttonForceStart_Click;

            // buttonForceStop
            buttonForceStop.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            buttonForceStop.BackColor = Color.LightGray;
            buttonForceStop.BackgroundImage = (Image)resources.GetObject("Button4.BackgroundImage");
            buttonForceStop.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, (byte)0);
            buttonForceStop.ForeColor = Color.White;
            buttonForceStop.Location = new Point(149, 296);
            buttonForceStop.Name = "buttonForceStop";
            buttonForceStop.Size = new Size(133, 30);
            buttonForceStop.TabIndex = 5;
            buttonForceStop.Text = "Force Stop Upload";
            buttonForceStop.UseVisualStyleBackColor = false;
            buttonForceStop.Click += buttonForceStop_Click;

            // dataGridViewScheduler
            dataGridViewScheduler.AllowUserToAddRows = false;
            dataGridViewScheduler.AllowUserToDeleteRows = false;
            dataGridViewScheduler.AllowUserToResizeRows = false;
            dataGridViewScheduler.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            dataGridViewScheduler.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            dataGridViewScheduler.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewScheduler.Columns.AddRange(new DataGridViewColumn[] { conid, trackno, fname, servername, refno });
            dataGridViewScheduler.EditMode = DataGridViewEditMode.EditProgrammatically;
            dataGridViewScheduler.Location = new Point(6, 21);
            dataGridViewScheduler.MultiSelect = false;
            dataGridViewScheduler.Name = "dataGridViewScheduler";
            dataGridViewScheduler.ReadOnly = true;
            dataGridViewScheduler.RowHeadersVisible = false;
            dataGridViewScheduler.RowTemplate.Resizable = DataGridViewTriState.True;
            dataGridViewScheduler.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dataGridViewScheduler.Size = new Size(565, 269);
            dataGridViewScheduler.TabIndex = 4;

            // conid
            conid.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
            conid.HeaderText = "Con ID";
            conid.Name = "conid";
            conid.ReadOnly = true;
            conid.Width = 80;

            // trackno
            trackno.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
            trackno.HeaderText = "T.No";
            trackno.Name = "trackno";
            trackno.ReadOnly = true;
            trackno.SortMode = DataGridViewColumnSortMode.NotSortable;
            trackno.Width = 40;

            // fname
            fname.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            fname.HeaderText = "Local File Name";
            fname.Name = "fname";
            fname.ReadOnly = true;
            fname.SortMode = DataGridViewColumnSortMode.NotSortable;

            // servername
            servername.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            servername.HeaderText = "Server Filename";
            servername.Name = "servername";
            servername.ReadOnly = true;

            // refno
            refno.HeaderText = "refno";
            refno.Name = "refno";
            refno.ReadOnly = true;
            refno.Visible = false;

            // statusStripScheduler
            statusStripScheduler.BackColor = Color.White;
            statusStripScheduler.Items.AddRange(new ToolStripItem[] { status });
            statusStripScheduler.Location = new Point(0, 473);
            statusStripScheduler.Name = "statusStripScheduler";
            statusStripScheduler.Size = new Size(600, 22);
            statusStripScheduler.TabIndex = 120;
            statusStripScheduler.Text = "StatusStrip1";

            // status
            status.Font = new Font("Tahoma", 10F, FontStyle.Bold);
            status.Name = "status";
            status.Size = new Size(182, 17);
            status.Text = "Ralsanex Uploader";

            // progressBarUpload
            progressBarUpload.Location = new Point(489, 474);
            progressBarUpload.Name = "progressBarUpload";
            progressBarUpload.Size = new Size(93, 16);
            progressBarUpload.Style = ProgressBarStyle.Continuous;
            progressBarUpload.TabIndex = 121;

            // backgroundWorkerScheduledUploader
            backgroundWorkerScheduledUploader.WorkerReportsProgress = true;
            backgroundWorkerScheduledUploader.WorkerSupportsCancellation = true;
            backgroundWorkerScheduledUploader.RunWorkerCompleted += backgroundWorkerScheduledUploader_RunWorkerCompleted;
            backgroundWorkerScheduledUploader.ProgressChanged += backgroundWorkerScheduledUploader_ProgressChanged;
            backgroundWorkerScheduledUploader.DoWork += backgroundWorkerScheduledUploader_DoWork;

            // timerScheduledUploader
            timerScheduledUploader.Enabled = true;
            timerScheduledUploader.Interval = 1000;
            timerScheduledUploader.Tick += timerScheduledUploader_Tick;

            // notifyIconScheduler
            notifyIconScheduler.BalloonTipIcon = ToolTipIcon.Info;
            notifyIconScheduler.BalloonTipText = resources.GetString("NotifyIcon1.BalloonTipText");
            notifyIconScheduler.BalloonTipTitle = "Ralsanex Uploader";
            notifyIconScheduler.Icon = (Icon)resources.GetObject("NotifyIcon1.Icon");
            notifyIconScheduler.Text = "NotifyIcon1";
            notifyIconScheduler.MouseDoubleClick += notifyIconScheduler_MouseDoubleClick;

            // Scheduler
            AutoScaleDimensions = new SizeF(8F, 16F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            ClientSize = new Size(600, 495);
            Controls.Add(progressBarUpload);
            Controls.Add(statusStripScheduler);
            Controls.Add(buttonModify);
            Controls.Add(groupBoxUploadList);
            Controls.Add(groupBoxScheduler);
            Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, (byte)0);
            MaximizeBox = false;
            Name = "Scheduler";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Upload Scheduler";
            groupBoxScheduler.ResumeLayout(false);
            groupBoxScheduler.PerformLayout();
            groupBoxUploadList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)dataGridViewScheduler).EndInit();
            statusStripScheduler.ResumeLayout(false);
            statusStripScheduler.PerformLayout();
            ResumeLayout(false);
            PerformLayout();
        }

        /// <summary>
        /// The setter moves the three transfer handlers from the old client to the new one, so only
        /// the current client reports progress.
        /// </summary>
        private Sftp sftp
        {
            get { return _sftp; }
            set
            {
                if (_sftp != null)
                {
                    _sftp.OnTransferStart -= sftp_OnTransferStart;
                    _sftp.OnTransferProgress -= sftp_OnTransferProgress;
                    _sftp.OnTransferEnd -= sftp_OnTransferEnd;
                }
                _sftp = value;
                if (_sftp != null)
                {
                    _sftp.OnTransferStart += sftp_OnTransferStart;
                    _sftp.OnTransferProgress += sftp_OnTransferProgress;
                    _sftp.OnTransferEnd += sftp_OnTransferEnd;
                }
            }
        }

        /// <summary>
        /// The queue file is deleted and each remaining line appended with "\r", which
        /// File.ReadAllLines reads back as a line break. With an empty queue the file is deleted
        /// and not recreated, so the next load reports nothing scheduled; Close from loaddata and
        /// Exit also pass through this prompt.
        /// </summary>
        private void Scheduler_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (MessageBox.Show(
                "WARNING!!!\r" +
                "Scheduled uploads will not occur if the scheduler is closed.\r" +
                "Click on 'Minimize to tray' to run the scheduler in background.\r" +
                "Are you sure you want to exit scheduler?",
                Application.ProductName, MessageBoxButtons.YesNo,
                MessageBoxIcon.Warning) == DialogResult.Yes)
            {
                if (File.Exists(fn))
                    File.Delete(fn);
                foreach (string line in schfile)
                {
                    File.AppendAllText(fn, line + "\r");
                }
                gobackto.Show();
                gobackto.BringToFront();
            }
            else
                e.Cancel = true;
        }

        /// <summary>
        /// The options group stays locked until Modify is pressed; loaddata then fills the grid or
        /// closes the form.
        /// </summary>
        private void Scheduler_Load(object sender, EventArgs e)
        {
            starttext.Text = Properties.Settings.Default.schstart;
            stoptext.Text = Properties.Settings.Default.schstop;
            checkBoxShutDown.Checked = Properties.Settings.Default.shutdown;
            groupBoxScheduler.Enabled = false;
            timerScheduledUploader.Enabled = true;
            loaddata();
        }

        /// <summary>
        /// Each run uploads only row 0, using the client passed as args[0]; RunWorkerCompleted
        /// removes the row and starts the next run.
        /// </summary>
        private void backgroundWorkerScheduledUploader_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            ArrayList args = e.Argument as ArrayList;
            // abort is checked when a job starts and again after its upload. A transfer already
            // running is stopped from sftp_OnTransferProgress.
            if (abort == true)
            {
                backgroundWorkerScheduledUploader.CancelAsync();
                sftp.Cancel();
                // Setting e.Cancel makes RunWorkerCompleted see Cancelled and keep the queue;
                // abort is reset so the next start is not cancelled at once.
                e.Cancel = true;
                abort = false;
                MessageBox.Show("Upload aborted! Please click on 'Upload File(s)' button to resume.", Application.ProductName);
                // Refresh is marshalled to the UI thread because this code runs on the worker
                // thread.
                Invoke(new MethodInvoker(Refresh));
                return;
            }
            else if (dataGridViewScheduler.RowCount > 0)
            {
                fromfile = dataGridViewScheduler[2, 0].Value.ToString();
                tofile = dataGridViewScheduler[3, 0].Value.ToString();
                try
                {
                    upload(args[0] as Sftp, fromfile, tofile);
                    // A stopped or failed upload (upload sets abort) is not recorded: the abort
                    // branch above cancels the run, so the queue keeps the file.
                    if (abort == true)
                    {
                        backgroundWorkerScheduledUploader_DoWork(sender, e);
                        return;
                    }
                    // -1 marks a whole file sent; ProgressChanged records it on the UI thread.
                    backgroundWorkerScheduledUploader.ReportProgress(-1);
                }
                catch (SftpException ex)
                {
                    MessageBox.Show("There was a problem with the upload!\rLocal Filename: " + fromfile + "\rServer Filename: " + tofile + "\r\rTechnical Details: " + ex.message, Application.ProductName);
                    // -5 matches neither branch in ProgressChanged, so it changes no display.
                    backgroundWorkerScheduledUploader.ReportProgress(-5);
                    return;
                }
            }
        }

        /// <summary>
        /// Runs on the UI thread: values 0 to 100 move the bar and status, and -1 inserts the
        /// tracks record for row 0.
        /// </summary>
        private void backgroundWorkerScheduledUploader_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            if (e.ProgressPercentage >= 0)
            {
                progressBarUpload.Value = e.ProgressPercentage;
                status.Text = "File upload in progress. Current File: " + dataGridViewScheduler[3, 0].Value.ToString() + " - " + e.ProgressPercentage.ToString() + "%";
            }
            if (e.ProgressPercentage == -1)
            {
                cmd.Parameters.Clear();
                cmd.Parameters.AddWithValue("@conid", dataGridViewScheduler[0, 0].Value);
                cmd.Parameters.AddWithValue("@uploader", Properties.Settings.Default.uploader);
                cmd.Parameters.AddWithValue("@refno", dataGridViewScheduler[4, 0].Value);
                // Track number text is converted to an integer, e.g. "3" gives 3.
                cmd.Parameters.AddWithValue("@trackno", Conversions.ToInteger(dataGridViewScheduler[1, 0].Value));
                trackentry("INSERT INTO `tracks` (`CONCERT_ID`, UPLOADER,`REF_NO`, `TRACK_NO`) VALUES (@conid, @uploader, @refno, @trackno)");
            }
        }

        private void backgroundWorkerScheduledUploader_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // A cancelled run sent no file whole (DoWork has shown "Upload aborted!"), so the queue
            // keeps its entries.
            if (e.Cancelled)
                return;
            dataGridViewScheduler.Rows.RemoveAt(0);
            // A stopped or failed upload cancels the run above, so the queue advances by exactly
            // one entry per uploaded file.
            schfile.RemoveAt(0);
            if (dataGridViewScheduler.RowCount > 0)
            {
                try
                {
                    // The next run reuses the same connected client without reconnecting.
                    backgroundWorkerScheduledUploader.RunWorkerAsync(new ArrayList { sftp });
                }
                catch (Exception)
                {
                    MessageBox.Show("An error occured when trying to upload. Please try again later.", Application.ProductName);
                }
            }
            else
            {
                Cursor = Cursors.Arrow;
                sftp.Close();
                groupBoxScheduler.Enabled = true;
                Refresh();
                // With the timer off the start time no longer fires until the form loads again,
                // since Load re-enables it.
                timerScheduledUploader.Enabled = false;
                if (checkBoxShutDown.Checked)
                {
                    // Schedules a shutdown in 60 seconds; Cancel in the message box runs shutdown
                    // -a to call it off.
                    Interaction.Shell("shutdown.exe -s -t 60", AppWinStyle.Hide);
                    if (MessageBox.Show("File(s) uploaded successfully! Computer will shutdown in a minute!To prevent the computer from shutting down click on CANCEL", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) == DialogResult.Cancel)
                        Interaction.Shell("shutdown.exe -a", AppWinStyle.Hide);
                }
                else
                    MessageBox.Show("File(s) uploaded successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Each second, compares the time of day with the HH:MM start and stop times: at the start
        /// time it starts the upload as Force Start does, when the queue has rows and no upload
        /// runs; at the stop time it stops it as Force Stop does. Each acts once in its minute,
        /// so a Force Stop in the start minute is not undone by the next tick.
        /// </summary>
        private void timerScheduledUploader_Tick(object sender, EventArgs e)
        {
            DateTime now = DateTime.Now;
            // Truncates to the minute, e.g. 14:05:37 today gives 14:05:00 today, which is matched
            // against startedin and stoppedin; an empty or unparseable box never triggers.
            DateTime minute = now.Date.AddHours(now.Hour).AddMinutes(now.Minute);
            ctime = now.TimeOfDay;
            if (TimeSpan.TryParse(starttext.Text, out stime) && ctime.Hours == stime.Hours && ctime.Minutes == stime.Minutes
                && dataGridViewScheduler.RowCount > 0 && !backgroundWorkerScheduledUploader.IsBusy && minute != startedin)
            {
                startedin = minute;
                buttonForceStart_Click(sender, e);
            }
            if (TimeSpan.TryParse(stoptext.Text, out stime) && ctime.Hours == stime.Hours && ctime.Minutes == stime.Minutes
                && minute != stoppedin)
            {
                stoppedin = minute;
                buttonForceStop_Click(sender, e);
            }
        }

        /// <summary>
        /// Only raises the flag: a running transfer sees it at its next progress event, and if
        /// nothing runs it stays set until Force Start clears it.
        /// </summary>
        private void buttonForceStop_Click(object sender, EventArgs e)
        {
            abort = true;
        }

        /// <summary>
        /// Transfer events fire on the worker thread during Put; percent is rounded, e.g. 512 of
        /// 2048 bytes gives 25.
        /// </summary>
        private void sftp_OnTransferEnd(string src, string dst, int transferredBytes, int totalBytes, string message)
        {
            percent = (int)Math.Round(transferredBytes / (double)totalBytes * 100d);
            bts = (int)Math.Round(transferredBytes / 1024d / 1024d);
            backgroundWorkerScheduledUploader.ReportProgress(percent);
        }

        private void sftp_OnTransferProgress(string src, string dst, int transferredBytes, int totalBytes, string message)
        {
            // Requests cancel on the client; DoWork's check after upload then takes the abort
            // branch and the file stays queued.
            if (abort == true)
                sftp.Cancel();
            percent = (int)Math.Round(transferredBytes / (double)totalBytes * 100d);
            bts = (int)Math.Round(transferredBytes / 1024d / 1024d);
            backgroundWorkerScheduledUploader.ReportProgress(percent);
        }

        private void sftp_OnTransferStart(string src, string dst, int transferredBytes, int totalBytes, string message)
        {
            percent = (int)Math.Round(transferredBytes / (double)totalBytes * 100d);
            bts = (int)Math.Round(transferredBytes / 1024d / 1024d);
            backgroundWorkerScheduledUploader.ReportProgress(percent);
        }

        /// <summary>
        /// First press unlocks the options; the second locks them again and saves the start and
        /// stop text to settings.
        /// </summary>
        private void buttonModify_Click(object sender, EventArgs e)
        {
            if (setopts == false)
            {
                groupBoxScheduler.Enabled = true;
                setopts = true;
                buttonModify.Text = "Save Options";
            }
            else
            {
                buttonModify.Text = "Modify Options";
                groupBoxScheduler.Enabled = false;
                setopts = false;
                Properties.Settings.Default.schstart = starttext.Text;
                Properties.Settings.Default.schstop = stoptext.Text;
                Properties.Settings.Default.Save();
                MessageBox.Show("Schedule timings saved!", Application.ProductName);
            }
        }

        private void buttonForceStart_Click(object sender, EventArgs e)
        {
            // A start while the queue is uploading is ignored.
            if (backgroundWorkerScheduledUploader.IsBusy)
                return;
            // Clears a flag left by an earlier Force Stop so the new run is not cancelled at once.
            abort = false;
            // A fresh client is created on each start, after the last one is closed. The sftp
            // setter wires its transfer events.
            if (sftp != null)
                sftp.Close();
            sftp = new Sftp(Properties.Settings.Default.host, Properties.Settings.Default.username, Properties.Settings.Default.password);
            var arraylist = new ArrayList();
            try
            {
                if (!sftp.Connected)
                    sftp.Connect();
            }
            catch (Exception ex)
            {
                // On a failed connect the worker is not started and the queue stays as it is.
                MessageBox.Show("An error occured while trying to connect to the server.\r\rReason:" + ex.Message, Application.ProductName);
                this.Refresh();
                return;
            }
            arraylist.Add(sftp);
            // The client goes to the worker inside an ArrayList, and DoWork reads it back as
            // args[0].
            backgroundWorkerScheduledUploader.RunWorkerAsync(arraylist);
        }

        /// <summary>
        /// Each line is split on commas into the five columns, e.g. "12,3,C:\music\a.mp3,a.mp3,77"
        /// gives conid 12, track 3, local path, server name and refno 77, so no field may contain a
        /// comma.
        /// </summary>
        private void loaddata()
        {
            if (File.Exists(fn))
            {
                schfile.AddRange(File.ReadAllLines(fn));
                foreach (string line in schfile)
                {
                    dataGridViewScheduler.Rows.Add(line.Split(','));
                }
            }
            else
            {
                MessageBox.Show("No files are scheduled to be uploaded!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                Close();
            }
        }

        /// <summary>
        /// Closes two other project forms, hides this one and shows the tray icon; the timer keeps
        /// ticking while hidden.
        /// </summary>
        private void buttonMinimize_Click(object sender, EventArgs e)
        {
            My.MyProject.Forms.browser.Close();
            My.MyProject.Forms.uploadalbum.Close();
            Hide();
            notifyIconScheduler.Visible = true;
            notifyIconScheduler.ShowBalloonTip(1000);
        }

        private void notifyIconScheduler_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            Show();
            notifyIconScheduler.Visible = false;
        }

        /// <summary>
        /// Called on the UI thread from ProgressChanged with cmd's parameters already bound; Open
        /// is retried until the state is Open, and no affected rows reports -5.
        /// </summary>
        private void trackentry(string entry)
        {
            try
            {
                dbconn.Open();
                cmd.CommandText = entry;
                while (true)
                {
                    if (dbconn.State == ConnectionState.Open)
                    {
                        reader = cmd.ExecuteReader();
                        break;
                    }
                    dbconn.Open();
                }

                if (reader.RecordsAffected <= 0)
                    backgroundWorkerScheduledUploader.ReportProgress(-5);
            }
            catch (MySqlException ex)
            {
                MessageBox.Show("There was a problem with the upload!\rLocal Filename: " + fromfile + "\rServer Filename: " + tofile + "\r\rTechnical Details: " + ex.Message, Application.ProductName);
                backgroundWorkerScheduledUploader.ReportProgress(-5);
            }
            finally
            {
                // Closed after each entry, so the next Open finds it closed.
                dbconn.Close();
            }
        }

        /// <summary>
        /// A failed Put shows its error, reports -5 and sets abort, so DoWork cancels the run and
        /// the file stays queued.
        /// </summary>
        private void upload(Sftp sftpnew, string fromfile, string tofile)
        {
            try
            {
                sftpnew.Put(fromfile, tofile);
            }
            catch (SftpException ex)
            {
                MessageBox.Show("There was a problem with the upload!\rLocal Filename: " + fromfile + "\rServer Filename: " + tofile + "\r\rTechnical Details:" + ex.message, Application.ProductName);
                backgroundWorkerScheduledUploader.ReportProgress(-5);
                // A failed file stops the queue as Force Stop does.
                abort = true;
            }
        }

        private void StartStop_LostFocus(object sender, EventArgs e)
        {
            var field = sender as TextBox;
            checktime(field.Text, field);
        }

        /// <summary>
        /// The text must be exactly HH:MM in 24-hour time, e.g. "09:30" passes but "9:30" and
        /// "24:00" fail and the box is cleared and refocused; an empty box only shows a message.
        /// </summary>
        private void checktime(string time, TextBox field)
        {
            try
            {
                if (field.Text.Trim() != "")
                {
                    // The whole text must be HH:MM with hours from 00 to 23 and minutes from 00
                    // to 59.
                    if (!Regex.IsMatch(time, @"^(2[0-3]|[0-1][0-9]):[0-5][0-9]$"))
                    {
                        MessageBox.Show("You have entered an invalid time! Please follow HH:MM (24hr format)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        field.Text = "";
                        field.Focus();
                    }
                }
                else
                {
                    MessageBox.Show("Start/Stop time is mandatory! Please follow HH:MM (24hr format)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (ArgumentException)
            {
                MessageBox.Show("Error while checking for validity of time", Application.ProductName);
            }
        }

        /// <summary>
        /// Closing goes through Scheduler_FormClosing, which asks for confirmation and saves the
        /// queue.
        /// </summary>
        private void buttonExit_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
