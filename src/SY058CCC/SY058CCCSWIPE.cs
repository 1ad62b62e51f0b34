/*
 * Reads a magnetic card swipe that the reader types into a text box, and sends a credit or debit
 * authorization for the amount the host set through its COM-visible properties. The constructor
 * first runs licence checks against the local installer registry and a web service, and builds the
 * controls only when every check passes. Keystrokes collect in t_data and are parsed at Enter;
 * Authorize then runs bw_Dowork behind a modal progress window for credit, or opens the PIN pad
 * for debit, whose data event runs the same worker. arrRetVal is the state they share: empty means
 * nothing has been sent, one element is a failure text and more than one element is the reply,
 * which fills the Pvx properties. The clear and response helpers reset that state so that the next
 * swipe can be sent.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Threading;
using System.Windows.Forms;
using System.Resources;
using System.Reflection;
using System.Net;

using System.IO;
using OposPINPad_1_5_Lib;

using System.Runtime.InteropServices;
using System.Net.Security;

using System.Net.NetworkInformation;
using AuthorizingControl;
using SY058CCC.wsmelvoria;

using System.IO.Compression;

namespace SY058CCC
{
    public partial class SY058CCCSWIPE : UserControl, SY058CCCInterface
    {
        #region -- global variables --

        /// <summary>
        /// Built anew in openPinPad, which closes any earlier instance first; bw_Dowork reads its
        /// EncryptedPIN for a debit request.
        /// </summary>
        private OPOSPINPadClass OposPinPad;
        /// <summary>
        /// The box text split on ';' at Enter, so "%B...?;1234=2704?" gives two parts; part 1 is
        /// the second track that debit sends.
        /// </summary>
        private string[] trackdata;
        /// <summary>
        /// First element of GetSerialKey, set in the constructor; it is null when no matching
        /// installer entry was found.
        /// </summary>
        private string strSerialKey;

        private string strMerchantId        = string.Empty;
        private string strMerchantKey       = string.Empty;
        /// <summary>
        /// Passed as text to the card service and turned into a decimal for the PIN pad, so a value
        /// that is not numeric makes openPinPad throw inside its try.
        /// </summary>
        private string strAmount            = "0.00";
        private string strSourceModule      = string.Empty;
        private string strMethodType        = string.Empty;
        private string strCustomerNumber    = string.Empty;
        private string strOrderNumber       = string.Empty;
        private string strTax               = string.Empty;
        /// <summary>
        /// Every key typed into txtTrackData, the closing '\r' included; btnAuthorize parses it and
        /// the credit request sends it as the track. clearAllData and clearPartialData empty it.
        /// </summary>
        private string t_data               = string.Empty;
        private string strCashBackAmount    = string.Empty;
        private string strTransactionType   = string.Empty;
        private string strVersion           = string.Empty;
        private string strErrorMessage      = string.Empty;
        private string strControlType       = string.Empty;
        private string strShippingAmount    = string.Empty;

        private bool bSetMeFocus            = false;

        private string strCreditCardType    = string.Empty;
        private string strPvxApprovalIndicator      = string.Empty;
        private string strPvxAVSIndicator           = string.Empty;
        private string strPvxCVVIndicator           = string.Empty;
        private string strPvxFrontEndIndicator      = string.Empty;
        private string strPvxRiskIndicator          = string.Empty;
        private string strPvxSPS_Code               = string.Empty;
        private string strPvxSPS_Message            = string.Empty;
        private string strPvxSPS_OrderNumber        = string.Empty;
        private string strPvxSPS_Reference          = string.Empty;
        private string strPvxSPS_ServiceIndicator   = string.Empty;
        private string strPvxSPS_Mode               = string.Empty;

        private string strLast4Digit        = string.Empty;
        private string strExpireDate        = string.Empty;
        private string strNameOnCard        = string.Empty;
        private string strStreetAddress     = string.Empty;
        private string strZipCode           = string.Empty;
        private string strPinBlock          = string.Empty;

        /// <summary>
        /// Only Last4Required changes the UI; the address, name and zip flags are stored and
        /// returned but not read anywhere else in this class.
        /// </summary>
        private int iLast4Required          =  0;
        private int iAddressRequired        =  0;
        private int iNameRequired           =  0;
        private int iZipCodeRequired        =  0;
        /// <summary>
        /// Handed to each AuthorizingWindow before it starts the worker.
        /// </summary>
        private int iTimeOut                =  0;

        private string strNameCard          = string.Empty;
        private string strAddress           = string.Empty;
        private string strCity              = string.Empty;
        private string strState             = string.Empty;
        private string strZip               = string.Empty;

        /// <summary>
        /// Set only by approvalResponse after an approved credit card, and exposed read-only as
        /// ExDate and CardNumber.
        /// </summary>
        private string strExDate              = string.Empty;
        private string strCardNumber                = string.Empty;

        /// <summary>
        /// The reply of the last request. bw_Dowork sends only while it is empty, so it must be
        /// reset (internetResponse, declinedResponse, the failure branches) before a new request
        /// can go out.
        /// </summary>
        private string[] arrRetVal              = new string[] { };
        private string[] arrRetValTest          = new string[] { };
        /// <summary>
        /// Emptied by clearPvxData.
        /// </summary>
        private System.Collections.ArrayList arrErrorMsg
                                                = new System.Collections.ArrayList();
        private System.Collections.ArrayList isValidToProcess
                                                = new System.Collections.ArrayList();

        /// <summary>
        /// True only when the text at Enter starts with "%B" and splits into three '^' fields;
        /// btnAuthorize refuses to go on while it is false.
        /// </summary>
        private bool isSwipe                    = false;
        /// <summary>
        /// Collects every key typed into the last-4 box.
        /// </summary>
        private string str4Digits               = string.Empty;
        private bool isProcess                  = false;
        /// <summary>
        /// Stays 0 unless all four constructor checks pass and InitializeComponent runs, then
        /// becomes 1.
        /// </summary>
        private int boolControlInit             = 0;

        #endregion

        #region -- SETTER-GETTER --

        /// <summary>
        /// While this is 0 the child controls were never created and their fields are null, so
        /// members that touch txtLast4Digits or txtTrackData (Last4Required, SetFocus, clearFields)
        /// should only be used once it reads 1.
        /// </summary>
        [ComVisible(true)]
        public int ControlInit { get { return this.boolControlInit; } }

        /// <summary>
        /// MMYY: the track's "2704" (YYMM) is swapped by btnAuthorize into "0427" before
        /// approvalResponse stores it here.
        /// </summary>
        [ComVisible(true)]
        public string ExDate { get { return this.strExDate; } }

        /// <summary>
        /// The digits between "%B" and the first '^' of the swipe, stored on a credit approval.
        /// </summary>
        [ComVisible(true)]
        public string CardNumber { get { return this.strCardNumber; } }

        ///<summary>Merchant ID used by the component for processing.
        ///This is mandatory.</summary>
        [ComVisible(true)]
        public string MerchantId { set { this.strMerchantId = value; } }

        ///<summary>Merchant Key used by the component for processing.
        ///This property is mandatory.</summary>
        [ComVisible(true)]
        public string MerchantKey { set { this.strMerchantKey = value; } }

        ///<summary>Amount used by the component for processing.
        ///This property is mandatory.</summary>
        [ComVisible(true)]
        public string Amount { set { this.strAmount = value; } }
        
        ///<summary>Source Module used by the component for processing</summary>
        [ComVisible(true)]
        public string SourceModule { set { this.strSourceModule = value; } }

        ///<summary>Customer Number</summary>
        [ComVisible(true)]
        public string CustomerNumber { set { this.strCustomerNumber = value; } }
        
        ///<summary>Order Number</summary>
        [ComVisible(true)]
        public string OrderNumber { set { this.strOrderNumber = value; } }
        
        ///<summary>Sales Tax</summary>
        [ComVisible(true)]
        public string SalesTax { set { this.strTax = value; } }

        ///<summary>Cash back amount</summary>
        [ComVisible(true)]
        public string CashBack { set { this.strCashBackAmount = value; } }

        ///<summary>This refers to what the transaction type will the component process</summary>
        [ComVisible(true)]
        public string TransactionType { set { this.strTransactionType = value; } }

        ///<summary>This is the last 4 digits</summary>
        [ComVisible(true)]
        public string Last4Digit { set { this.strLast4Digit = value; } get { return this.strLast4Digit; } }

        ///<summary>Expiration date</summary>
        [ComVisible(true)]
        public string ExpireDate { set { this.strExpireDate = value; } get { return this.strExpireDate; } }

        #endregion

        #region -- Pvx variables --

        /// <summary>
        /// Getter-Setter for Approval Indicator Data Fields
        /// E: Declined
        /// A: Approved
        /// X: Error
        /// 
        /// Indicator will return any of the above values </summary>
        [ComVisible(true)]
        public string PvxApprovalIndicator 
        { 
            // Element 0 of a reply; cleared by clearPartialData and clearPvxData.
            get { return this.strPvxApprovalIndicator; } 
            set { this.strPvxApprovalIndicator = value; } 
        }

        /// <summary>
        /// Response code returned by the payment server.</summary>
        [ComVisible(true)]
        public string PvxSPS_Code 
        { 
            // Element 1 of a reply. clearFields and txtLast4Digits_KeyPress treat a non-empty
            // value as a transaction that has been processed.
            get { return this.strPvxSPS_Code; }
            set { this.strPvxSPS_Code = value; }
        }

        /// <summary>
        /// Response message returned by the payment server.</summary>
        [ComVisible(true)]
        public string PvxSPS_Message 
        { 
            get { return this.strPvxSPS_Message; }
            set { this.strPvxSPS_Message = value; }
        }

        /// <summary>
        /// Front end indicator returned by the payment server.</summary>
        [ComVisible(true)]
        public string PvxFrontEndIndicator 
        { 
            get { return this.strPvxFrontEndIndicator; }
            set { this.strPvxFrontEndIndicator = value; }
        }

        /// <summary>
        /// Response to a CVV2/CVC2 request.</summary>
        [ComVisible(true)]
        public string PvxCVVIndicator 
        { 
            get { return this.strPvxCVVIndicator; }
            // Filled only by a credit reply (element 4); the debit reply layout has no CVV or AVS
            // field.
            set { this.strPvxCVVIndicator = value; }
        }
        
        /// <summary>
        /// Response to an address verification request.
        /// </summary>
        [ComVisible(true)]
        public string PvxAVSIndicator 
        { 
            get { return this.strPvxAVSIndicator; }
            // Element 5 of a credit reply; a debit reply never sets it.
            set { this.strPvxAVSIndicator = value; }
        }
        
        /// <summary>
        /// Risk Level returned by the server.
        /// </summary>
        [ComVisible(true)]
        public string PvxRiskIndicator 
        { 
            // Element 6 of a credit reply but element 4 of a debit reply.
            get { return this.strPvxRiskIndicator; }
            set { this.strPvxRiskIndicator = value; }
        }
        
        /// <summary>
        /// Reference value returned by the server for the transaction.</summary>
        [ComVisible(true)]
        public string PvxSPS_Reference 
        { 
            get { return this.strPvxSPS_Reference; }
            set { this.strPvxSPS_Reference = value; }
        }
        
        /// <summary>
        /// Element 8 of a credit reply, element 6 of a debit reply.
        /// </summary>
        [ComVisible(true)]
        public string PvxSPS_OrderNumber 
        { 
            get { return this.strPvxSPS_OrderNumber; }
            set { this.strPvxSPS_OrderNumber = value; }
        }

        /// <summary>
        /// No reply in this class sets it; clearPvxData empties it through the field.
        /// </summary>
        [ComVisible(true)]
        public string PvxServiceIndicator 
        { 
            get { return this.strPvxSPS_ServiceIndicator; }
            set {this. strPvxSPS_ServiceIndicator = value; }
        }

        /// <summary>
        /// Like PvxServiceIndicator, only read by the host and emptied by clearPvxData.
        /// </summary>
        [ComVisible(true)]
        public string PvxSPS_Mode 
        { 
            get { return this.strPvxSPS_Mode; }
            set { this.strPvxSPS_Mode = value; }
        }

        #endregion

        #region -- Card holder and UI settings --

        /// <summary> NameOnCard Contains the name of the card holder.</summary> 
        [ComVisible(true)]
        public string NameOnCard { set { this.strNameOnCard = value; } get { return this.strNameOnCard; } }
        
        /// <summary> Address Contains the street address of the card holder.</summary>
        [ComVisible(true)]
        public string Address { set { this.strAddress = value; } get { return this.strAddress; } }
        
        ///<summary> ZIPCode Contains the zip code of the card holder</summary>
        [ComVisible(true)]
        public string ZipCode { set { this.strZipCode = value; } get { return this.strZipCode; } }

        ///<summary>Contains the error message provided by melvoRia</summary>
        [ComVisible(true)]
        public string ErrorMessage { set { this.strErrorMessage = value; } get { return this.strErrorMessage; } }

        
        ///<summary>Type of control being used for this transaction</summary>
        [ComVisible(true)]
        public string ControlType { set { this.strControlType = value; } }

        /// <summary> Determines if the UI will ask the CUST last4 CC# or not
        ///Default: 0
        ///0: Don't ask
        ///1: Ask </summary>
        [ComVisible(true)]
        public int Last4Required 
        { 
            get { return this.iLast4Required; }
            // Only 0 and 1 are stored; any other value leaves both the flag and the enabled state
            // of the box unchanged.
            set 
            { 
                if(value == 0) 
                {
                    this.iLast4Required = value; 
                    this.txtLast4Digits.Enabled = false;
                }

                if(value == 1) 
                {
                    this.iLast4Required = value;
                    this.txtLast4Digits.Enabled = true;                
                }
            } 
        }

        ///<Summary> Determines if the UI will ask the CUST for Address
        ///Default: 0
        ///
        ///0: Don't ask
        ///1: Ask
        ///</Summary>
        [ComVisible(true)]
        public int AddressRequired { set { this.iAddressRequired = value; } get { return this.iAddressRequired; } }

        ///<Summary> Determines if the UI will ask the CUST for Name on the card
        ///Default: 0
        ///
        ///0: Don't ask
        ///1: Ask 
        ///</Summary> 
        [ComVisible(true)]
        public int NameRequired { set { this.iNameRequired = value; } get { return this.iNameRequired; } }

        ///<Summary> Determines if the UI will ask the CUST for Zipcode on the card
        ///Default: 0
        ///0: Don't ask
        ///1: Ask 
        ///</Summary>
        [ComVisible(true)]
        public int ZipCodeRequired { set { this.iZipCodeRequired = value; } get { return this.iZipCodeRequired; } }

        ///<summary>Get melvoRia version</summary>
        [ComVisible(true)]
        public string DLLVersion { get { return this.strVersion; } }

        ///<Summary> SetFocus allows the developer using this control to set the focus to the user control.
        /// This function will set focus to the card holder number text box</Summary>
        [ComVisible(true)]
        public bool SetFocus 
        { 
            // Only true moves focus to the card text box; false is just stored.
            set 
            { 
                this.bSetMeFocus = value;

                if(this.bSetMeFocus == true)
                    this.txtTrackData.Focus();
            }
        }

        /// <summary>
        /// The shipping amount
        /// </summary>
        [ComVisible(true)]
        public string ShippingAmount { get { return this.strShippingAmount; }
                                       set { this.strShippingAmount = value; } }

        /// <summary>
        /// The credit card type
        /// </summary>
        [ComVisible(true)]
        public string CreditCardType { get { return this.strCreditCardType; } 
                                       set { this.strCreditCardType = value; } }

        /// <summary>
        /// Moves focus only when the card box does not have it already.
        /// </summary>
        [ComVisible(true)]
        public void SetControlFocus()
        {
            if (this.txtTrackData.Focused == false)
                this.txtTrackData.Focus();
        }
        [ComVisible(true)]
        public int TimeOut
        {
            // Write-only; the value reaches the progress window on the next authorization.
            set { this.iTimeOut = value; }
        }

        #endregion

        #region -- Public methods --

        /// <summary>
        /// Each of the four licence checks shows its own message and adds one to doesSwipeContinue,
        /// so every failing check is reported, not just the first one.
        /// </summary>
        public SY058CCCSWIPE(object objAuthorize)
        {
            // Element 0 is the product id and element 1 the install date in YYYYMMDD form.
            string[] indicator = this.GetSerialKey();

            this.strSerialKey = indicator[0];

            int doesSwipeContinue = 0;

            wsmelvoria.wsmelvoria ws = new wsmelvoria.wsmelvoria();

            // The date comes from the web service, so the check does not rest on the local clock.
            DateTime currentDateTime = ws.GetDate();          

            // The empty branch is the accepted case: the install date is earlier than or equal to
            // the service date; a later install date counts as a failure.
            if (Convert.ToDateTime(ConstractDate(indicator[1])).CompareTo(currentDateTime) < 0 ||
                Convert.ToDateTime(this.ConstractDate(indicator[1])).CompareTo(currentDateTime) == 0)
            {
            }
            else
            {
                MessageBox.Show("Installed date is invalid");

                doesSwipeContinue += 1;
            }


            if (!ws.ValidateSerialKey(indicator[0]))
            {
                MessageBox.Show("Invalid serial key");
                doesSwipeContinue += 1;
            }

            bool trialValid = ws.isTrialVersionExpired(indicator[0]);

            if (trialValid)
            {
                MessageBox.Show("Trial version has expired.");
                doesSwipeContinue += 1;
            }

            // Called with an empty merchant id; the method reads the registry again for the
            // product id that it sends.
            bool isUserMIDValid = this.isValidServiceUser("");

            if (!isUserMIDValid)
            {
                MessageBox.Show("There is an issue with your account. Please contact ZALTEVAN.");
                doesSwipeContinue += 1;
            }

            // With any failure the control stays empty and ControlInit keeps returning 0.
            if(doesSwipeContinue == 0)
            {
                InitializeComponent();
                boolControlInit = 1;
            }

        }

        //<summary>Display dialog notification</summary>
        private void DisplayMessage(string message) 
        { 
            MessageBox.Show(message); 
        }

        /// <summary>
        /// Runs on the worker thread that AuthorizingWindow starts. A normal run sends one request,
        /// stores it in arrRetVal, and breaks on the next pass because arrRetVal is no longer
        /// empty; a cancel clears the UI through Invoke and ends the loop.
        /// </summary>
        private void bw_Dowork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;
            // The bound is only a ceiling; the loop ends through break or through the cancel
            // branch pushing i past the bound.
            for (int i = 0; i < int.MaxValue / 2; i++)
            {
                // After the cancel branch the check below also sees CancellationPending and
                // breaks, so nothing is sent after a cancel.
                if (worker.WorkerSupportsCancellation)
                    if (worker.CancellationPending)
                    {
                        // The controls are changed on their own thread.
                        this.Invoke(new MethodInvoker(this.cleartext));
                        this.Invoke(new MethodInvoker(this.disableControl));
                        //To exit the loop
                        i = int.MaxValue / 2 + 1;

                        #region -- Custom messages --
                        // Reports progress 50 with the text and sets Result to 60 for the progress
                        // window.
                        worker.ReportProgress(50, "User Canceled");
                        e.Result = 60;//Send notification that the user cancel the process

                        // A reply already stored means the request went through, so the user is
                        // told the cancel came too late.
                        if (this.arrRetVal.Length > 1)
                        {
                            this.Invoke(new MethodInvoker(delegate { MessageBox.Show("Its too late to cancel this transaction",
                                                    "",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information); }));
                            this.Invoke(new MethodInvoker(this.cleartext));
                            this.Invoke(new MethodInvoker(this.disableControl));
                        }

                        // With no reply yet, all state is reset so that the next swipe starts
                        // fresh; clearPvxData touches only fields and needs no Invoke.
                        if (this.arrRetVal.Length == 0)
                        {
                            this.arrRetVal = new string[] { };
                            this.ErrorMessage = "";
                            this.Invoke(new MethodInvoker(this.clearPartialFields));
                            this.clearPvxData();
                        }
                        #endregion

                    }

                // Sends only while nothing is stored; once a reply or failure text is there, the
                // else branch leaves the loop.
                if (this.arrRetVal.Length == 0 && worker.CancellationPending == false)
                {
                    CardProcessing cProcessCard = new CardProcessing();

                    if (this.optCredit.Checked == true)
                    {
                        // Credit sends the swipe flag, the raw t_data keystrokes as track data,
                        // the amount and the shipping amount, with empty strings for the fields a
                        // swipe does not supply.
                        this.arrRetVal = cProcessCard.CreditCardProcessing(isSwipe,
                                                                            strTransactionType,
                                                                            strSourceModule,
                                                                            strMerchantId,
                                                                            strMerchantKey,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            t_data,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            strAmount,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            string.Empty,
                                                                            strShippingAmount);
                    }
                    else
                    {
                        #region -- debit processing --

                        // Debit sends the second ';' part of the swipe together with the encrypted
                        // PIN that the pad produced.
                        this.arrRetVal = cProcessCard.DebitCardProcessing(strTransactionType,
                                                                           strSourceModule,
                                                                           strMerchantId,
                                                                           strMerchantKey,
                                                                           strAmount,
                                                                           strCashBackAmount,
                                                                           trackdata[1],
                                                                           strTax,
                                                                            OposPinPad.EncryptedPIN);

                        #endregion
                    }
                }
                else break;

                // Short pause between passes, so cancellation is checked about every 10 ms.
                Thread.Sleep(10);
            }//end loop
        }//end void bw_doWork
        #endregion

        #region -- Event handlers --

        /// <summary>
        /// Credit is the default choice each time the control loads.
        /// </summary>
        private void SY058CCCSWIPE_Load(object sender, EventArgs e)
        {
            this.optCredit.Checked = true;

            this.txtTrackData.Focus();
        }

        /// <summary>
        /// The reader types the track text into the box and ends it with Enter. Every key is kept
        /// in t_data. At the Enter the text counts as a swipe when it starts with "%B" and holds
        /// three '^' fields, and trackdata keeps its ';'-separated tracks for a debit request.
        /// </summary>
        private void txtTrackData_KeyPress(object sender, KeyPressEventArgs e)
        {
            this.t_data += e.KeyChar.ToString();

            if (e.KeyChar == '\r')
            {
                string text = this.txtTrackData.Text;
                // "%B123^NAME^2704..." splits into 3 parts and counts as a swipe; text with a
                // fourth '^' or without "%B" does not.
                this.isSwipe = text.StartsWith("%B") && text.Split('^').Length == 3;
                this.trackdata = text.Split(';');
            }
        }

        /// <summary>
        /// Checks the typed last 4 digits against the track when the host requires them. A credit
        /// card is then authorized behind the progress window and the reply fills the result
        /// properties; a debit card starts PIN entry, and OposPinPad_DataEvent sends it.
        /// </summary>
        private void btnAuthorize_Click(object sender, EventArgs e)
        {
            if (!this.isSwipe)
            {
                DisplayMessage("Card was not swiped properly. Please swipe the card again.");
                return;
            }

            // "%B1234567890123456^NAME^2704..." gives "3456", the card number and "2704" (YYMM).
            string[] track = this.t_data.Split('^');
            // The four characters right before the first '^'.
            string last4 = this.t_data.Substring(this.t_data.IndexOf("^") - 4, 4);
            string expDate = track[2].Substring(0, 4);

            // Checked only when the host requires it, and compared exactly with the box text.
            if (this.Last4Required == 1 && last4 != this.txtLast4Digits.Text)
            {
                DisplayMessage("Process failed" + System.Environment.NewLine + "The Last 4 digits did not match");
                return;
            }

            // Debit is not sent here: with exactly two ';' parts the PIN pad opens and
            // OposPinPad_DataEvent sends the request after the PIN is entered.
            if (this.optCredit.Checked == false)
            {
                if (this.trackdata.Length == 2)
                    this.openPinPad(this.trackdata[1]);
                else
                    DisplayMessage("Debit card number was not entered properly. Please swipe the debit card again. Code: 723049");
                return;
            }

            // ShowDialog blocks until the window closes, so arrRetVal holds the worker's result
            // when it is read below.
            AuthorizingWindow frmAuthorizing = new AuthorizingWindow();
            frmAuthorizing.CONTINOUS_PROGRESS = true;
            frmAuthorizing.SET_WORKER_METHOD = new DoWorkEventHandler(bw_Dowork);
            frmAuthorizing.TimeOut = this.iTimeOut;
            frmAuthorizing.START_WORK();
            frmAuthorizing.ShowDialog();
            string[] arrServiceRes = this.arrRetVal;

            // Network failures come back as these exact texts; any other one-element result is
            // treated as a service failure without a message.
            string remoteServerNameException = "The remote name could not be resolved: 'www.sagepayments.net'";
            string inetRequiredException = "Unable to connect to the remote server";

            // One element is a failure text, not a reply.
            if (arrServiceRes.Length == 1)
            {
                if (arrServiceRes[0] == remoteServerNameException || arrServiceRes[0] == inetRequiredException)
                    this.internetResponse("723005");
                this.arrRetVal = new string[] { };// any other failure text: a later Authorize sends again
            }

            // A credit reply has at least nine elements; the order is listed below.
            if (arrServiceRes.Length > 1)
            {
                // Reply layout: approval, code, message, front end, CVV, AVS, risk, reference and
                // order number.
                this.PvxApprovalIndicator = arrServiceRes[0];
                this.PvxSPS_Code = arrServiceRes[1];
                this.PvxSPS_Message = arrServiceRes[2];
                this.PvxFrontEndIndicator = arrServiceRes[3];
                this.PvxCVVIndicator = arrServiceRes[4];
                this.PvxAVSIndicator = arrServiceRes[5];
                this.PvxRiskIndicator = arrServiceRes[6];
                this.PvxSPS_Reference = arrServiceRes[7];
                this.PvxSPS_OrderNumber = arrServiceRes[8];
                this.Last4Digit = last4;
                // "2704" (YYMM) becomes "0427" (MMYY).
                this.ExpireDate = expDate.Substring(2, 2) + expDate.Substring(0, 2);

                DataLogicLayer lyrCodeException = new DataLogicLayer();
                // Set before the branch so that declinedResponse can show it in its message.
                this.ErrorMessage = lyrCodeException.ResponseErrorMessage(arrServiceRes[1]);

                // "E" is compared without case, "X" and "A" exactly. With any other indicator
                // arrRetVal keeps the reply, so a later Authorize does not send again: the worker
                // breaks at once and the same reply is handled again.
                if (arrServiceRes[0].ToUpper() == "E")
                    this.declinedResponse(arrServiceRes[1]);
                else if (arrServiceRes[0] == "X")
                    this.declinedResponse(arrServiceRes[1]);
                else if (arrServiceRes[0] == "A")
                    this.approvalResponse(arrServiceRes[1], this.ExpireDate, track[0].Substring(track[0].IndexOf("%B") + 2));
                else
                    custom_messagebox.Show(this.ErrorMessage, arrServiceRes[1]);

                // The last-4 box is emptied after every full reply, whatever the indicator.
                this.txtLast4Digits.Text = "";
            }
        }

        /// <summary>
        /// Claims the PIN pad and asks for the PIN of a debit swipe; track2 is "number=date...".
        /// The pad answers through OposPinPad_DataEvent or OposPinPad_ErrorEvent.
        /// </summary>
        private void openPinPad(string track2)
        {
            try
            {
                // Closing the old instance releases the device so that the new instance can open
                // and claim it.
                if (this.OposPinPad != null)
                    this.OposPinPad.Close();

                this.OposPinPad = new OPOSPINPadClass();
                this.OposPinPad.DataEvent += new _IOPOSPINPadEvents_DataEventEventHandler(OposPinPad_DataEvent);
                this.OposPinPad.ErrorEvent += new _IOPOSPINPadEvents_ErrorEventEventHandler(OposPinPad_ErrorEvent);
                // "PINPad" is the logical device name the pad is configured under.
                if (this.OposPinPad.Open("PINPad") != 0 || this.OposPinPad.ClaimDevice(1000) != 0)
                {
                    DisplayMessage("The pinpad could not be opened.");
                    return;
                }
                // DataEventEnabled must be on for the pad to deliver OposPinPad_DataEvent.
                this.OposPinPad.DeviceEnabled = true;
                this.OposPinPad.DataEventEnabled = true;
                // "1234=2704..." gives account number "1234".
                this.OposPinPad.AccountNumber = track2.Split('=')[0];
                // Convert.ToDecimal throws on an amount that is not numeric; the catch below
                // reports it.
                this.OposPinPad.Amount = Convert.ToDecimal(strAmount);
                this.OposPinPad.TransactionType = 1; // debit
                // Starts a DUKPT PIN transaction on key 1; it is closed by EndEFTTransaction in
                // the data event.
                this.OposPinPad.BeginEFTTransaction("DUKPT", 1);
                // Returns at once; the PIN arrives later through the data event.
                this.OposPinPad.EnablePINEntry();
            }
            catch (Exception ex)
            {
                DisplayMessage("The pinpad could not be started. " + ex.Message);
            }
        }

        /// <summary>
        /// Validation runs only when the box holds four characters and no transaction code is set
        /// yet; validate_fields returning true means the digits are invalid.
        /// </summary>
        private void txtLast4Digits_KeyPress(object sender, KeyPressEventArgs e)
        {
            TextBox txtCardLast4 = (TextBox)sender;

            if (e.Handled == false)
            {
                this.str4Digits += e.KeyChar.ToString();
            }

            if (txtCardLast4.Text.Length == 4)
            {
                if (string.IsNullOrEmpty(this.strPvxSPS_Code))
                {
                    ValidationLayer lyrValidation = new ValidationLayer();

                    //Test 4 digits
                    if (lyrValidation.validate_fields(txtCardLast4.Text.Length, txtCardLast4.Text, "last4") == true)
                    {
                        errFieldValidate.SetError(txtLast4Digits, "Invalid last 4 digits");
                        txtLast4Digits.Focus();
                    }
                    else
                    {
                        errFieldValidate.SetError(txtLast4Digits, "");
                    }
                }
            }
        }

        /// <summary>
        /// A non-zero extended result is reported as a key problem; any other error is ignored.
        /// </summary>
        void OposPinPad_ErrorEvent(int ResultCode, int ResultCodeExtended, int ErrorLocus, ref int pErrorResponse)
        {
            if (ResultCodeExtended != 0)
            {
                DisplayMessage("An encryption key is corrupted or missing.");
                return;
            }
        }

        /// <summary>
        /// Status 1 sends the debit request and handles the reply; 2 (cancelled), 3 (timeout) and
        /// other codes only show a message and leave the device claimed until openPinPad closes it.
        /// </summary>
        void OposPinPad_DataEvent(int Status)
        {
            if (Status == 1) //With Data
            {
                string[] arrServiceRes = new string[]{};

                // With no last-4 check the network texts are tested; the other branch has the same
                // flow without that test.
                if (this.Last4Required == 0)
                {
                    AuthorizingWindow frmAuthorizing = new AuthorizingWindow();
                    frmAuthorizing.CONTINOUS_PROGRESS = true;
                    frmAuthorizing.SET_WORKER_METHOD
                        = new DoWorkEventHandler(bw_Dowork);
                    frmAuthorizing.TimeOut = this.iTimeOut;

                    frmAuthorizing.START_WORK();
                    frmAuthorizing.ShowDialog();

                    // Snapshot of the worker's result after the modal window closes.
                    arrServiceRes = this.arrRetVal;

                    string remoteServerNameException = "The remote name could not be resolved: 'www.sagepayments.net'";
                    string inetRequiredException = "Unable to connect to the remote server";

                    if (arrServiceRes.Length == 1)
                    {
                        string returnException = arrServiceRes[0];

                        if (returnException == remoteServerNameException
                            || returnException == inetRequiredException)
                        {
                            this.internetResponse("723017");
                        }
                        // Reset so that the next PIN entry sends again rather than being stopped
                        // by the stored text.
                        this.arrRetVal = new string[] { };// any other failure text: the next PIN entry sends again
                    }

                    // A debit reply is shorter: approval, code, message, front end, risk,
                    // reference and order number, seven elements with no CVV or AVS.
                    if (arrServiceRes.Length > 1)
                    {
                        this.PvxApprovalIndicator = arrServiceRes[0];

                        // Guards against a network text landing in element 0; it gets code 723030
                        // instead of reply handling.
                        if (arrServiceRes[0] != remoteServerNameException
                            && arrServiceRes[0] != inetRequiredException)
                        {
                            this.PvxSPS_Code        = arrServiceRes[1];
                            this.PvxSPS_Message     = arrServiceRes[2];
                            this.PvxFrontEndIndicator= arrServiceRes[3];
                            this.PvxRiskIndicator   = arrServiceRes[4];
                            this.PvxSPS_Reference   = arrServiceRes[5];
                            this.PvxSPS_OrderNumber = arrServiceRes[6];
                            decimal amount = Convert.ToDecimal(strAmount);

                            #region -- Invalid Response --

                            DataLogicLayer lyrCodeException = new DataLogicLayer();
                            this.ErrorMessage = lyrCodeException.ResponseErrorMessage(arrServiceRes[1]);


                            if (arrServiceRes[0].ToUpper() == "E")
                                this.declinedResponse(arrServiceRes[1]);
                            else if (arrServiceRes[0] == "X")
                                this.declinedResponse(arrServiceRes[1]);
                            else if (arrServiceRes[0] == "A")
                                this.approvalResponsePinPad(arrServiceRes[1]);
                            else
                            {
                                custom_messagebox.Show(this.ErrorMessage, arrServiceRes[1]);
                            }

                            #endregion

                            // Both boxes are emptied after any full reply.
                            this.txtTrackData.Text = "";
                            this.txtLast4Digits.Text = "";
                        }
                        else this.internetResponse("723030");

                    }

                    // The transaction is ended and the device released after every outcome of
                    // status 1, so a later openPinPad can claim it again.
                    this.OposPinPad.EndEFTTransaction(1);
                    this.OposPinPad.ReleaseDevice();
                }

                #region -- data entry pin with cc last 4 request --

                else
                {
                    // Same authorization flow as above, without the network-text checks.
                    AuthorizingWindow frmAuthorizing = new AuthorizingWindow();
                    frmAuthorizing.CONTINOUS_PROGRESS = true;
                    frmAuthorizing.SET_WORKER_METHOD = new DoWorkEventHandler(bw_Dowork);
                    frmAuthorizing.TimeOut = this.iTimeOut;

                    frmAuthorizing.START_WORK();
                    frmAuthorizing.ShowDialog();
                    arrServiceRes = this.arrRetVal;

                    // Tests the field itself, which is the same array as the snapshot.
                    if (arrRetVal.Length > 1)
                    {
                        this.PvxApprovalIndicator = arrServiceRes[0];
                        this.PvxSPS_Code = arrServiceRes[1];
                        this.PvxSPS_Message = arrServiceRes[2];
                        this.PvxFrontEndIndicator = arrServiceRes[3];
                        this.PvxRiskIndicator = arrServiceRes[4];
                        this.PvxSPS_Reference = arrServiceRes[5];
                        this.PvxSPS_OrderNumber = arrServiceRes[6];
                        decimal amount = Convert.ToDecimal(strAmount);

                        #region -- Invalid Response --

                        DataLogicLayer lyrCodeException = new DataLogicLayer();
                        this.ErrorMessage = lyrCodeException.ResponseErrorMessage(arrServiceRes[1]);


                        if (arrServiceRes[0].ToUpper() == "E")
                            this.declinedResponse(arrServiceRes[1]);
                        else if (arrServiceRes[0] == "X")
                            this.declinedResponse(arrServiceRes[1]);
                        else if (arrServiceRes[0] == "A")
                            this.approvalResponsePinPad(arrServiceRes[1]);
                        else
                        {
                            custom_messagebox.Show(this.ErrorMessage, arrServiceRes[1]);
                        }

                        #endregion

                        this.txtTrackData.Text = "";
                        this.txtLast4Digits.Text = "";
                    }
                    else this.arrRetVal = new string[] { };// a failure text: the next PIN entry sends again

                    // Ends the transaction and releases the pad, as in the other branch.
                    this.OposPinPad.EndEFTTransaction(1);
                    this.OposPinPad.ReleaseDevice();
                }
                #endregion

            }
            else if (Status == 2) //Cancelled
                DisplayMessage("Pin entry was cancelled.");
            else if (Status == 3) //Timed Out
                DisplayMessage("A timeout condition occured in the pinpad.");
            else
                DisplayMessage("Pinpad returned status code: " + Status.ToString());
            
        }

        /// <summary>
        /// Runs only on a non-empty box; validate_fields true means invalid, and focus goes back to
        /// the box so the user fixes it before moving on.
        /// </summary>
        private void txtLast4Digits_Leave(object sender, EventArgs e)
        {
            if (this.txtLast4Digits.Text.Length > 0)
                {
                    ValidationLayer lyrValidation = new ValidationLayer();
                    //Test 4 digits
                    if (lyrValidation.validate_fields(this.txtLast4Digits.Text.Length, txtLast4Digits.Text, "last4") == true)
                    {
                        errFieldValidate.SetError(txtLast4Digits, "Invalid last 4 digits");
                        txtLast4Digits.Focus();

                        return;
                    }
                    else
                    {
                        errFieldValidate.SetError(txtLast4Digits, "");
                    }
                }
        }

        /// <summary>
        /// Clears the last-4 error, both boxes, t_data, the transaction code and the approval
        /// indicator, then enables the inputs again.
        /// </summary>
        private void btnClear_Click(object sender, EventArgs e)
        {
            this.errFieldValidate.SetError(txtLast4Digits, "");
            this.SetControlFocus();

            this.cleartext();
            this.clearPartialData();

            this.enableFields();
            this.ErrorMessage = "";
        }

        /// <summary>
        /// Any exception from the GET request, such as no network, makes it return false.
        /// </summary>
        private bool IsConnected()
        {
            Uri url = new Uri("http://www.sagepayments.net");
            WebRequest w = WebRequest.Create(url);
            try
            {
                WebResponse r = w.GetResponse();

                r.Close();
                w = null;
                return true;
            }
            catch
            {
                w = null;
                return false;
            }
        }

        /// <summary>
        /// Shows the code, then drops the stored result and all reply data so that the next attempt
        /// sends a new request.
        /// </summary>
        private void internetResponse(string Code)
        {
            DisplayMessage("Please check your internet connection. Code: " 
                                + Code);

            this.arrRetVal = new string[] { };
            this.ErrorMessage = "";
            this.clearPartialFields();
            this.clearPvxData();
        }

        /// <summary>
        /// Masks the card box and locks the inputs; the response code is not used.
        /// </summary>
        private void approvalResponsePinPad(string responseCode)
        {
            this.txtTrackData.Text = "**** **** **** ****";

            this.disableControl();
        }

        /// <summary>
        /// After this the control stays locked: the inputs and buttons are disabled, and
        /// clearFields refuses while PvxSPS_Code is set.
        /// </summary>
        private void approvalResponse(string responseCode, string exDate, string cardNumber)
        { 
            this.txtTrackData.Text = "**** **** **** ****";

            this.strExDate = exDate;
            this.strCardNumber = cardNumber;

            this.disableControl();   
        }

        /// <summary>
        /// Shows the code with the message from ResponseErrorMessage, then resets the reply and the
        /// fields so that a new swipe can be sent.
        /// </summary>
        private void declinedResponse(string responseCode)
        {
            DisplayMessage("Unable to process (" + responseCode + "). " + this.ErrorMessage);

            this.arrRetVal = new string[] { };
            this.ErrorMessage = "";
            this.clearPartialFields();
            this.clearPvxData();
        }

        #endregion

        #region -- [SPECIAL METHODS] Overriden methods --

        /// <summary>
        /// Refuses once a transaction code is set, so the card data cannot change after processing;
        /// otherwise it resets the data and the boxes and enables the inputs again.
        /// </summary>
        [ComVisible(true)]
        public void clearFields()
        {
            if (string.IsNullOrEmpty(this.strPvxSPS_Code))
            {
                this.clearAllData();
                this.cleartext();

                this.enableFields();

                this.SetControlFocus();
            }
            else //If strPvxCode has transaction code return value, means we cannot change information related on processing
                DisplayMessage("Payment type cannot be changed after the transaction has been processed. Code:723052");

        }
        #endregion

        #region -- Special overriden methods for data entry --

        /// <summary>
        /// Resets the swipe text, the code and the card type; the other reply fields are left to
        /// clearPvxData.
        /// </summary>
        private void clearAllData()
        {
            this.t_data = "";
            this.strPvxSPS_Code = "";
            this.PvxSPS_Code = "";
            this.strCreditCardType = "";
        }

        /// <summary>
        /// Locks every input so that no second request can be made for the same swipe.
        /// </summary>
        private void disableControl()
        {
            this.txtTrackData.Enabled = false;
            this.btnClear.Enabled = false;
            this.btnAuthorize.Enabled = false;

            if (this.txtLast4Digits.Enabled == true)
                this.txtLast4Digits.Enabled = false;

        }

        /// <summary>
        /// Data first, then boxes, then enabling and focus, so that the control is ready for a new
        /// swipe.
        /// </summary>
        private void clearPartialFields()
        {
            this.clearPartialData();
            this.cleartext();
            this.enableFields();

            this.SetControlFocus();
            this.btnClear.Enabled = true; //critical

        }

        /// <summary>
        /// Empties only the two text boxes; t_data is cleared separately.
        /// </summary>
        private void cleartext()
        {           
            this.txtLast4Digits.Text = "";

            this.txtTrackData.Text = "";
        }
        #endregion

        #region -- SPECIAL CLEAR METHODS FOR DATA ENTRY --

        /// <summary>
        /// Clears the swipe text, the code and the approval indicator, which is what clearFields
        /// and the key handler test.
        /// </summary>
        private void clearPartialData()
        {
            this.t_data = "";
            this.strPvxSPS_Code = "";
            this.PvxSPS_Code = "";
            this.PvxApprovalIndicator = "";
        }

        /// <summary>
        /// The last-4 box is enabled again only when Last4Required is 1.
        /// </summary>
        private void enableFields()
        {
                if (this.Last4Required == 1)
                {
                    this.txtLast4Digits.Enabled = true;
                }

            this.txtTrackData.Enabled = true;
            this.btnClear.Enabled = true;
            this.SetControlFocus();
        }
        #endregion

        #region -- [SPECIAL METHODS] clear pvx data --
        /// <summary>
        /// [PVX_data] This method will clear all Pvx data 
        ///  </summary>
        private void clearPvxData()
        {
            // Clears through the properties and then through the fields; only the field
            // assignments reach the service indicator and the mode.
            ErrorMessage = "";
            arrErrorMsg = new System.Collections.ArrayList();
            PvxSPS_Code = "";
            PvxSPS_Message = "";
            PvxFrontEndIndicator = "";
            PvxSPS_OrderNumber = "";
            PvxSPS_Reference = "";
            PvxCVVIndicator = "";
            PvxAVSIndicator = "";
            PvxRiskIndicator = "";

            //Set strValues to ""
            strPvxApprovalIndicator = "";
            strPvxAVSIndicator = "";
            strPvxCVVIndicator = "";
            strPvxRiskIndicator = "";
            strPvxSPS_Code = "";
            strPvxSPS_Message = "";
            strPvxFrontEndIndicator = "";
            strPvxSPS_OrderNumber = "";
            strPvxSPS_Reference = "";
            strPvxSPS_ServiceIndicator = "";
            strPvxSPS_Mode = "";
        }
        #endregion

        #region -- SPECIAL V2 method declarations --
        /// <summary>
        /// True when the reply has more than one element, the same test the handlers use for a full
        /// reply.
        /// </summary>
        private bool tranProcessed(string[] arrServiceRes)
        {
            bool tranStae = false;

            if (arrServiceRes.Length > 1)
                tranStae = true;

            return tranStae;
        }

        private void label1_Click(object sender, EventArgs e)
        {

        }

        #endregion

        #region -- licensing --

        #region -- authorized

        /// <summary>
        /// Scans the installer product entries under LocalMachine for the first one whose
        /// InstallProperties DisplayName matches the fixed name, and returns its ProductID and
        /// InstallDate. With no match both elements stay null.
        /// </summary>
        private string[] GetSerialKey()
        {
            string[] strSerial = new String[2];
            string strSubkey = @"SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\Installer\UserData\S-1-5-18\PRODUCTS\";

            using (Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strSubkey))
            {
                foreach (string skName in key.GetSubKeyNames())
                {
                    using (Microsoft.Win32.RegistryKey sk = key.OpenSubKey(skName))
                    {
                        try
                        {
                            // An entry without InstallProperties throws here; the catch shows the
                            // message and the scan goes on with the next entry.
                            Microsoft.Win32.RegistryKey oSubKey = sk.OpenSubKey("InstallProperties");
                            if (oSubKey.GetValue("ProductID") != null)
                            {
                                string melvoRia = (string)oSubKey.GetValue("DisplayName");
                                if (melvoRia == "melvoRia")
                                {
                                    string productId = (string)oSubKey.GetValue("ProductID");
                                    string installDate = (string)oSubKey.GetValue("InstallDate");
                                    strSerial[0] = productId;
                                    strSerial[1] = installDate;
                                    // Leaves the foreach at the first match, so later entries with
                                    // the same name are ignored.
                                    break;
                                }
                            }

                        }
                        catch (Exception eX)
                        {
                            MessageBox.Show(eX.Message);
                        }
                    }
                }
            }

            return strSerial;
        }


        /// <summary>
        /// "YYYYMMDD" becomes "YYYY-MM-DD"; the day is everything after position 6, and a string
        /// shorter than six characters throws.
        /// </summary>
        private string ConstractDate(string strDate)
        {

            string year = strDate.Substring(0, 4);
            string month = strDate.Substring(4, 2);
            string day = strDate.Substring(6);

            return year + "-" + month + "-" + day;

        }

        /// <summary>
        /// Reads the product id from the registry again and returns the service's answer for the
        /// given merchant id and that id.
        /// </summary>
        private bool isValidServiceUser(string mid)
        {
            wsmelvoria.wsmelvoria ws = new wsmelvoria.wsmelvoria();


            string[] installedDate = this.GetSerialKey();

            if (ws.checkServiceUser(mid, installedDate[0]))
            {
                return true;
            }
            else
            {
                return false;
            }

        }
        #endregion

        #endregion
    }
}
