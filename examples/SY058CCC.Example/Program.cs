// A short example of the host's part for SY058CCC: a payment screen that holds
// CardPaymentControl, sets the inputs a host sets, and shows the Pvx* results of the control's
// authorization. A button creates SY058CCCSWIPE the way a host does, which runs its licence check.
// App.config points the gateway and licence URLs at the stand-in (stubs/PaymentGateway, port 8790).
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using SY058CCC;

namespace SY058CCC.Example
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            WriteInstallRecord();
            Application.EnableVisualStyles();
            Application.Run(new HostForm());
        }

        /// <summary>
        /// Stands in for the product record an installer leaves, which SY058CCCSWIPE looks up before
        /// it asks the licence service. It holds no serial key. On Mono the machine registry is a
        /// folder; unless MONO_REGISTRY_PATH names one, this record goes beside the program.
        /// </summary>
        static void WriteInstallRecord()
        {
            if (Type.GetType("Mono.Runtime") == null)
                return;
            if (Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") == null)
                Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry"));
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\Installer\UserData\S-1-5-18\PRODUCTS\SY058CCC\InstallProperties"))
            {
                key.SetValue("DisplayName", "melvoRia");
                key.SetValue("ProductID", "");
                key.SetValue("InstallDate", DateTime.Today.ToString("yyyyMMdd"));
            }
        }
    }

    class HostForm : Form
    {
        private CardPaymentControl card = new CardPaymentControl();
        private Button btnSwipeControl = new Button();
        private TextBox txtResults = new TextBox();
        private Timer tmrResults = new Timer();

        public HostForm()
        {
            Text = "Payment (host example)";
            ClientSize = new Size(460, 470);

            // The inputs the host sets before the cashier enters a card.
            card.MerchantId = "123456789012";
            card.MerchantKey = "ABCDEFGHIJKL";
            card.Amount = "12.50";
            card.SourceModule = "S/O";
            card.CustomerNumber = "01-ABF";
            card.OrderNumber = "0000123";
            card.SalesTax = "0.00";
            card.ShippingAmount = "0.00";
            card.TransactionType = "BANKCARD_SALE";
            card.CreditCardType = "NOT ASSIGNED";
            card.NameRequired = 1;
            card.AddressRequired = 1;
            card.ZipCodeRequired = 1;
            card.CVVRequired = 1;
            card.Last4Required = 0;
            card.TimeOut = 1;
            card.Location = new Point(8, 8);

            btnSwipeControl.Text = "Create the swipe-only control";
            btnSwipeControl.Left = 8;
            btnSwipeControl.Size = new Size(220, 24);
            btnSwipeControl.Click += new EventHandler(btnSwipeControl_Click);

            txtResults.Multiline = true;
            txtResults.ReadOnly = true;
            txtResults.ScrollBars = ScrollBars.Vertical;
            txtResults.Left = 8;
            txtResults.Height = 214;
            txtResults.Text = "No authorization yet.";

            Controls.Add(card);
            Controls.Add(btnSwipeControl);
            Controls.Add(txtResults);
            // The control scales itself to the font once it is added, so the rest goes below it.
            btnSwipeControl.Top = card.Bottom + 8;
            txtResults.Top = btnSwipeControl.Bottom + 8;
            txtResults.Width = card.Width;
            ClientSize = new Size(card.Right + 8, txtResults.Bottom + 8);

            // The control raises no event when it has an answer, so the host looks at its results.
            tmrResults.Interval = 200;
            tmrResults.Tick += new EventHandler(tmrResults_Tick);
            tmrResults.Start();
        }

        private string lastShown = "";

        private void tmrResults_Tick(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(card.PvxApprovalIndicator))
                return;
            string results = "Last authorization:" + Environment.NewLine
                + "PvxApprovalIndicator: " + card.PvxApprovalIndicator + Environment.NewLine
                + "PvxSPS_Code: " + card.PvxSPS_Code + Environment.NewLine
                + "PvxSPS_Message: " + card.PvxSPS_Message + Environment.NewLine
                + "ErrorMessage: " + card.ErrorMessage + Environment.NewLine
                + "PvxFrontEndIndicator: " + card.PvxFrontEndIndicator + Environment.NewLine
                + "PvxCVVIndicator: " + card.PvxCVVIndicator + Environment.NewLine
                + "PvxAVSIndicator: " + card.PvxAVSIndicator + Environment.NewLine
                + "PvxRiskIndicator: " + card.PvxRiskIndicator + Environment.NewLine
                + "PvxSPS_Reference: " + card.PvxSPS_Reference + Environment.NewLine
                + "PvxSPS_OrderNumber: " + card.PvxSPS_OrderNumber + Environment.NewLine
                + "Last4Digit: " + card.Last4Digit + "   ExpireDate: " + card.ExpireDate + Environment.NewLine
                + "NameOnCard: " + card.NameOnCard + "   ZipCode: " + card.ZipCode + Environment.NewLine
                + "PaymentType: " + card.PaymentType + "   wasSwiped: " + card.wasSwiped;
            if (results != lastShown)
            {
                lastShown = results;
                txtResults.Text = results;
            }
        }

        private void btnSwipeControl_Click(object sender, EventArgs e)
        {
            try
            {
                SY058CCCSWIPE swipe = new SY058CCCSWIPE(null);
                if (swipe.ControlInit == 1)
                {
                    swipe.Location = btnSwipeControl.Location;
                    Controls.Add(swipe);
                    btnSwipeControl.Visible = false;
                    txtResults.Top = swipe.Bottom + 8;
                    ClientSize = new Size(ClientSize.Width, txtResults.Bottom + 8);
                }
                else
                {
                    txtResults.Text = "SY058CCCSWIPE did not start: its licence check refused it (ControlInit = 0).";
                }
            }
            catch (Exception ex)
            {
                txtResults.Text = "SY058CCCSWIPE could not be created: " + ex.Message;
            }
        }
    }
}
