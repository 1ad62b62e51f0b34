using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AuthorizingControl
{
    /// <summary>
    /// Modal progress window for a payment request. START_WORK runs the method given through
    /// SET_WORKER_METHOD on a new BackgroundWorker, and ShowDialog then blocks until the worker has
    /// ended: the window closes itself once the worker is no longer busy, even when that happened
    /// before the window was shown. Cancel, closing the window, or TimeOut minutes passing ask the
    /// worker to stop; the window still waits for it to end. The same instance can be shown again.
    /// </summary>
    public class AuthorizingWindow : Form
    {
        private ProgressBar progressBar;
        private Label lblStatus;
        private Button btnCancel;
        private Timer tmrWatch;
        private BackgroundWorker bw;
        private DoWorkEventHandler workerMethod;
        private int iTimeOut = 0;
        private DateTime startTime;

        public AuthorizingWindow()
        {
            InitializeComponent();
        }

        /// <summary>
        /// True shows a running (marquee) bar, because the request reports no steps.
        /// </summary>
        public bool CONTINOUS_PROGRESS
        {
            set { progressBar.Style = value ? ProgressBarStyle.Marquee : ProgressBarStyle.Blocks; }
        }

        /// <summary>
        /// The DoWork method of the next START_WORK. It replaces the one given before.
        /// </summary>
        public DoWorkEventHandler SET_WORKER_METHOD
        {
            set { workerMethod = value; }
        }

        /// <summary>
        /// Minutes after which the worker is asked to stop; 0 waits without limit.
        /// </summary>
        public int TimeOut
        {
            set { iTimeOut = value; }
        }

        public void START_WORK()
        {
            lblStatus.Text = "Authorizing, please wait...";
            btnCancel.Enabled = true;
            bw = new BackgroundWorker();
            bw.WorkerReportsProgress = true;
            bw.WorkerSupportsCancellation = true;
            bw.DoWork += workerMethod;
            bw.ProgressChanged += new ProgressChangedEventHandler(bw_ProgressChanged);
            startTime = DateTime.Now;
            bw.RunWorkerAsync();
            tmrWatch.Start();
        }

        private void bw_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            if (e.UserState != null)
                lblStatus.Text = e.UserState.ToString();
        }

        private void tmrWatch_Tick(object sender, EventArgs e)
        {
            if (!bw.IsBusy)
            {
                tmrWatch.Stop();
                this.Close();
            }
            else if (iTimeOut > 0 && DateTime.Now - startTime > TimeSpan.FromMinutes(iTimeOut))
            {
                CancelWork();
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            CancelWork();
        }

        private void CancelWork()
        {
            if (bw.IsBusy && !bw.CancellationPending)
            {
                lblStatus.Text = "Cancelling...";
                btnCancel.Enabled = false;
                bw.CancelAsync();
            }
        }

        private void AuthorizingWindow_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The caller reads the worker's result once ShowDialog returns, so the window stays
            // until the worker has ended.
            if (bw != null && bw.IsBusy)
            {
                e.Cancel = true;
                CancelWork();
            }
        }

        private void InitializeComponent()
        {
            this.progressBar = new ProgressBar();
            this.lblStatus = new Label();
            this.btnCancel = new Button();
            this.tmrWatch = new Timer();
            this.SuspendLayout();
            // 
            // lblStatus
            // 
            this.lblStatus.Location = new System.Drawing.Point(12, 12);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Size = new System.Drawing.Size(276, 20);
            this.lblStatus.Text = "Authorizing, please wait...";
            // 
            // progressBar
            // 
            this.progressBar.Location = new System.Drawing.Point(12, 36);
            this.progressBar.Name = "progressBar";
            this.progressBar.Size = new System.Drawing.Size(276, 20);
            this.progressBar.MarqueeAnimationSpeed = 30;
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(213, 64);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // tmrWatch
            // 
            this.tmrWatch.Interval = 100;
            this.tmrWatch.Tick += new EventHandler(this.tmrWatch_Tick);
            // 
            // AuthorizingWindow
            // 
            this.ClientSize = new System.Drawing.Size(300, 96);
            this.Controls.Add(this.lblStatus);
            this.Controls.Add(this.progressBar);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Name = "AuthorizingWindow";
            this.Text = "Authorizing";
            this.FormClosing += new FormClosingEventHandler(this.AuthorizingWindow_FormClosing);
            this.ResumeLayout(false);
        }
    }
}
