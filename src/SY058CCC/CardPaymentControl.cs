/*
 * Collects one card payment in a COM-visible WinForms user control, sends it for authorization and
 * exposes the answer through properties. The host sets merchant data, the amount and the
 * requirement flags through setters. The user then types a card, swipes one into the card box, or
 * swipes a debit card and enters a PIN on an OPOS PIN pad. AuthorizeFunction (credit) and
 * OposPinPad_DataEvent (debit) each show an AuthorizingWindow that runs bw_Dowork, which calls
 * CardProcessing and leaves the answer in arrRetVal for the caller to read once the dialog closes.
 * A non-empty PvxSPS_Code marks a processed entry, which blocks Authorize and clearFields until a
 * private reset empties it.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;
using System.Threading;
using System.Runtime.InteropServices;
using System.Net;
using System.Net.Sockets;
using OposPINPad_1_5_Lib;
using AuthorizingControl;

namespace SY058CCC
{
    [Guid("AFF9A600-E245-4450-916A-62760DDA6239")]
    [ComSourceInterfaces(typeof(SY058CCCInterface))]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public partial class CardPaymentControl : System.Windows.Forms.UserControl, SY058CCCInterface
    {
        /// <summary>
        /// Null until openPinPad creates it on a debit swipe. openPinPad closes any earlier
        /// instance before replacing it, and bw_Dowork reads the encrypted PIN from it when it
        /// sends a debit request.
        /// </summary>
        OPOSPINPadClass OposPinPad;
        private string strMerchantId = string.Empty;
        private string strMerchantKey = string.Empty;
        /// <summary>
        /// Kept as text and parsed with Convert.ToDecimal, which uses the current culture, when a
        /// debit is opened on the pad and when an approved amount is shown. "0.00" is what goes out
        /// if the host never sets Amount.
        /// </summary>
        private string strAmount = "0.00";
        private string strSourceModule = string.Empty;
        private string strMethodType = string.Empty;
        private string strCustomerNumber = string.Empty;
        private string strOrderNumber = string.Empty;
        private string strTax = string.Empty;
        /// <summary>
        /// The card box text split on ';'. The debit path needs exactly two pieces, and both
        /// openPinPad and bw_Dowork take the track from index 1.
        /// </summary>
        private string[] trackdata;
        /// <summary>
        /// Every key typed into the card box is appended here, the closing Enter included, so after
        /// a swipe it holds the raw track text that the swipe path parses and sends. The reset
        /// helpers and the debit error paths empty it.
        /// </summary>
        private string t_data = string.Empty;
        private string strCashBackAmount = string.Empty;
        private string strTransactionType = string.Empty;
        private string strVersion = string.Empty;
        private string strErrorMessage = string.Empty;
        private string strControlType = string.Empty;
        private string strShippingAmount = string.Empty;
        private string strCreditCardType = string.Empty;
        /// <summary>
        /// These back the Pvx properties. A gateway answer fills them and clearPvxData empties
        /// them.
        /// </summary>
        private string strPvxApprovalIndicator = string.Empty;
        private string strPvxAVSIndicator = string.Empty;
        private string strPvxCVVIndicator = string.Empty;
        private string strPvxFrontEndIndicator = string.Empty;
        private string strPvxRiskIndicator = string.Empty;
        /// <summary>
        /// Doubles as the processed flag. While it is non-empty, AuthorizeFunction refuses to send
        /// and clearFields refuses to reset.
        /// </summary>
        private string strPvxSPS_Code = string.Empty;
        private string strPvxSPS_Message = string.Empty;
        private string strPvxSPS_OrderNumber = string.Empty;
        private string strPvxSPS_Reference = string.Empty;
        private string strPvxSPS_ServiceIndicator = string.Empty;
        private string strPvxSPS_Mode = string.Empty;
        /// <summary>
        /// Values the host reads back after an answer: the last four digits, the expiry as MMYY,
        /// and the name, street and zip as they were typed.
        /// </summary>
        private string strLast4Digit = string.Empty;
        private string strExpireDate = string.Empty;
        private string strNameOnCard = string.Empty;  
        private string strStreetAddress = string.Empty;
        private string strZipCode = string.Empty;
        private string strPinBlock = string.Empty;
        /// <summary>
        /// Stays "Credit" until a debit approval sets it to "Debit". It is read through
        /// PaymentType.
        /// </summary>
        private string strPaymentType = "Credit";
        private bool bSetMeFocus = false;
        /// <summary>
        /// Requirement flags set by the host, where 1 means the field must be filled. validateForm
        /// and the Validating handlers test for == 1, so any other value counts as not required
        /// there.
        /// </summary>
        private int iLast4Required = 0;
        private int iAddressRequired = 0;
        private int iNameRequired = 0;
        private int iZipCodeRequired = 0;
        private int iCVVRequired = 0;
        /// <summary>
        /// Handed to the authorizing window as its TimeOut each time a request starts.
        /// </summary>
        private int iTimeOut = 1;
        private int iReturn = 0;
        private bool bCardChanged = false;
        /// <summary>
        /// The values sent in a typed credit request. validateForm fills them from the boxes, or
        /// with "Not Supplied" when a field is not required, so it has to run before bw_Dowork.
        /// </summary>
        string strNameCard = string.Empty;
        string strAddress = string.Empty;
        string strCity = string.Empty;
        string strState = string.Empty;
        string strZip = string.Empty;
        /// <summary>
        /// Carries the result from bw_Dowork to the UI code. Empty means no answer yet, one element
        /// is a failure text, and more elements are gateway fields. bw_Dowork sends again on each
        /// pass while it is empty, so the paths that end an attempt reset it.
        /// </summary>
        private string[] arrRetVal = new string[] { };
        /// <summary>
        /// arrErrorMsg collects the missing-field texts, and isValidToProcess collects one bool per
        /// check. validateForm recreates both on each call.
        /// </summary>
        private ArrayList arrErrorMsg = new ArrayList();
        private System.Collections.ArrayList isValidToProcess = new System.Collections.ArrayList();
        /// <summary>
        /// isSwipe is set from isSwipeRes by isSwipeFun when Enter ends a recognized swipe. It
        /// picks the swipe branch in AuthorizeFunction and bw_Dowork and turns off the typed-entry
        /// checks in the Validating handlers.
        /// </summary>
        bool isSwipe = false;
        bool isSwipeRes = false;
        /// <summary>
        /// One window is reused for each credit authorization. The debit path creates its own
        /// window.
        /// </summary>
        AuthorizingWindow frmAuth = new AuthorizingWindow();

        /// <summary>
        /// Builds the child controls from the designer part. The host still has to set the merchant
        /// values, amount and flags before an authorization can succeed.
        /// </summary>
        public CardPaymentControl()
        {
            InitializeComponent();
        }
        /// <summary>
        /// A focused button gets Enter as a key press with '\r', so Enter runs the same
        /// authorization as a click. Other keys, and keys an earlier handler already marked as
        /// handled, are ignored.
        /// </summary>
        private void btnAuthorize_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (!e.Handled)
            {
                if (e.KeyChar == '\r')
                {
                    AuthorizeFunction(sender, e);
                }
            }
        }
        
        private void btnAuthorize_Click(System.Object sender, System.EventArgs e)
        {
            AuthorizeFunction(sender, e);
        }
        /// <summary>
        /// Handles credit authorization for typed or swiped cards. It first checks that nothing has
        /// been processed, that credit is selected and that the zip rule holds, then validates the
        /// form and runs bw_Dowork through the modal window. The answer left in arrRetVal then
        /// leads to one of three outcomes: a connection message, an error message that resets the
        /// entry, or an approval that fills the result boxes and locks the inputs.
        /// </summary>
        private void AuthorizeFunction(System.Object sender, System.EventArgs e)
        {
            // PvxSPS_Code is set only from a gateway answer, so a non-empty value means an answer
            // with a code was already received for this entry.
            if (string.IsNullOrEmpty(strPvxSPS_Code))
            {
                if (optCredit.Checked)
                {
                    // && binds before ||, so this reads as "required and filled, or not required".
                    // With ZipCodeRequired at 1 and an empty box, control goes to the final else,
                    // where validateForm shows the missing-fields message.
                    if (ZipCodeRequired == 1 && !string.IsNullOrEmpty(txtZipCode.Text) || ZipCodeRequired == 0)
                    {
                        // isSwipe was set by isSwipeFun when Enter ended a swipe in the card box.
                        // Otherwise the box holds typed digits.
                        if (!isSwipe)
                        {
                            //Check if the fields follow the criteria
                            if (!string.IsNullOrEmpty(txtCardNumber.Text))
                            {
                                // Clears the error icon that txtCardNumber_Validating may have
                                // set, because a non-empty number is about to be checked in full
                                // here.
                                errHandler.SetError(this.txtCardNumber, "");

                                //CARD NUMBER IS EXISTING
                                var cardLength = txtCardNumber.Text.Length;
                                string cardNumber = txtCardNumber.Text;

                                // Only the length is tested here, and the digits themselves are
                                // checked in txtCardNumber_Validating. A 12-digit entry gets the
                                // length message, while 13 to 16 digits go on to the card type
                                // check.
                                if (cardLength >= 13 && cardLength <= 16)
                                {
                                    ValidationLayer validateLayer = new ValidationLayer();
                                    // CreditCardIIN names the card type from the length and the
                                    // number. An empty result is treated as no match below.
                                    string cardType = validateLayer.CreditCardIIN(cardLength, cardNumber);

                                    // The host-set CreditCardType decides which cards are
                                    // accepted. "NOT ASSIGNED" takes any number whose type
                                    // CreditCardIIN recognizes (a non-empty result), and any other
                                    // value needs exactly the same type string. With "NOT
                                    // ASSIGNED", a recognized type passes and an empty type fails
                                    // both tests.
                                    if (strCreditCardType == "NOT ASSIGNED" && cardType != "" || strCreditCardType == cardType)
                                    {
                                        // validateForm also fills strNameCard, strAddress,
                                        // strCity, strState and strZip, which the worker sends, so
                                        // it must run before START_WORK.
                                        if (validateForm())
                                        {
                                            trackdata = this.txtCardNumber.Text.Split(';');
                                            frmAuth.CONTINOUS_PROGRESS = true;
                                            // The worker reads the form and writes arrRetVal. The
                                            // answer is read only after ShowDialog returns, so
                                            // this step depends on the window closing once the
                                            // work ends or is cancelled.
                                            frmAuth.SET_WORKER_METHOD = new System.ComponentModel.DoWorkEventHandler(this.bw_Dowork);
                                            frmAuth.TimeOut = iTimeOut;
                                            frmAuth.START_WORK();
                                            frmAuth.ShowDialog();
                                            // Takes the current array reference. The later resets
                                            // of arrRetVal replace the field and leave this
                                            // snapshot as it was.
                                            string[] response = arrRetVal;

                                            // A request that cannot connect comes back as a
                                            // one-element array holding the exception text. That
                                            // text is matched literally against these two
                                            // messages.
                                            string connectionOne = "The remote name could not be resolved: 'www.sagepayments.net'";
                                            string connectionTwo = "Unable to connect to the remote server";
                                            // One element means a text instead of gateway fields.
                                            // Only the two connection texts wipe the boxes and Pvx
                                            // data, and in every one-element case nothing is
                                            // marked as processed.
                                            if (response.Length == 1)
                                            {
                                                string statusMessage = response[0];
                                                if (statusMessage == connectionOne || statusMessage == connectionTwo)
                                                {
                                                    DisplayMessage("Please check your internet connection. Code:723024");
                                                    arrRetVal = new string[] { };// clear array
                                                    ErrorMessage = "";// clear error message
                                                    clearPartialFields();
                                                    clearPvxData();
                                                }
                                                arrRetVal = new string[] { };// any other failure text: a later Authorize sends again
                                            }
                                            // More than one element is read as a gateway answer.
                                            // Indexes 0 to 8 hold the indicator, code, message,
                                            // front-end, CVV, AVS, risk, reference and order
                                            // number.
                                            if (response.Length > 1)
                                            {
                                                // These copy the raw box text for the host
                                                // properties. strAddress is reused here after the
                                                // request was sent, so from now on it holds the
                                                // typed street, not "Not Supplied".
                                                if (string.IsNullOrEmpty(txtCardHolderName.Text)) strNameOnCard = ""; else strNameOnCard = txtCardHolderName.Text;
                                                if (string.IsNullOrEmpty(txtStreetAddress.Text)) strAddress = ""; else strAddress = txtStreetAddress.Text;
                                                if (string.IsNullOrEmpty(txtZipCode.Text)) strZipCode = ""; else strZipCode = txtZipCode.Text;

                                                NameOnCard = strNameOnCard;
                                                Address = strAddress;
                                                ZipCode = strZipCode;
                                                // Relies on the slash at index 2, which
                                                // txtExpDate_Leave inserts for digit-only input.
                                                // Removing that one character turns "MM/YY" into
                                                // "MMYY".
                                                ExpireDate = txtExpDate.Text.Remove(2, 1);
                                                // Takes the last four characters of the typed
                                                // number; for 16 digits this is Substring(12, 4).
                                                string last4 = txtCardNumber.Text.Substring(cardLength - 4, 4);
                                                Last4Digit = last4;
                                                PvxApprovalIndicator = response[0];
                                                // Repeats the connection test for a multi-element
                                                // answer whose first element is one of the
                                                // connection texts.
                                                if (response[0] != connectionOne && response[0] != connectionTwo)
                                                {
                                                    PvxSPS_Code = response[1];
                                                    PvxSPS_Message = response[2];
                                                    PvxFrontEndIndicator = response[3];
                                                    PvxCVVIndicator = response[4];
                                                    PvxAVSIndicator = response[5];
                                                    PvxRiskIndicator = response[6];
                                                    PvxSPS_Reference = response[7];
                                                    PvxSPS_OrderNumber = response[8];
                                                    DataLogicLayer dl = new DataLogicLayer();
                                                    // ResponseErrorMessage turns the response code into
                                                    // readable text. The host can also read that text
                                                    // through ErrorMessage.
                                                    ErrorMessage = dl.ResponseErrorMessage(response[1]);
                                                    // The amount shown on approval is the requested
                                                    // Amount, not a value from the answer.
                                                    decimal amount = Convert.ToDecimal(strAmount);

                                                    // "E" is matched in either case, while "X" and "A"
                                                    // must be upper case. Each error branch wipes the
                                                    // entry and the Pvx data, so PvxSPS_Code is empty
                                                    // again and a new authorization can start.
                                                    if (response[0].ToUpper() == "E")
                                                    {
                                                        DisplayMessage("There was an error processing the credit card. Error details: " + ErrorMessage + "(" + response[1] + "). Code: 723037");
                                                        arrRetVal = new string[] { };// clear array
                                                        ErrorMessage = "";// clear error message
                                                        clearPartialFields();
                                                        clearPvxData();
                                                    }
                                                    else if (response[0] == "X")
                                                    {
                                                        DisplayMessage("Unable to process (" + response[1] + ").  Code:723045 " + ErrorMessage);
                                                        arrRetVal = new string[] { };// clear array
                                                        ErrorMessage = "";// clear error message
                                                        clearPartialFields();
                                                        clearPvxData();
                                                    }
                                                    else if (response[0] == "A")
                                                    {
                                                        // After an approval the Pvx values stay set, so a
                                                        // later Authorize reports the transaction as already
                                                        // processed and clearFields refuses to reset.
                                                        txtReturnCode.Text = response[1];
                                                        // {0:C} formats the amount as currency in the
                                                        // current culture.
                                                        txtApproveAmount.Text = string.Format("{0:C}", amount);
                                                        //TILL-3013 Disable all fields after process
                                                        disableAllFields();
                                                        btnAuthorize.Enabled = false;
                                                    }
                                                    else
                                                    {
                                                        // Any other indicator only shows the message. The
                                                        // Pvx values, PvxSPS_Code included, stay set, so
                                                        // this entry also counts as processed.
                                                        custom_messagebox.Show(ErrorMessage, response[1]);
                                                    }
                                                }
                                                else
                                                {
                                                    DisplayMessage("Please check your internet connection. Code:723025");

                                                    arrRetVal = new string[] { };// clear array
                                                    ErrorMessage = "";// clear error message
                                                    clearPartialFields();
                                                    clearPvxData();
                                                }
                                            }

                                            // Runs after every outcome of a sent request, approval
                                            // included, and empties only the input boxes.
                                            // txtReturnCode and txtApproveAmount keep the result.
                                            cleartext();//TILL-3187 Clear TextBox
                                        }
                                    }
                                    else
                                    {
                                        // On a type mismatch the card box and the partial state
                                        // are cleared and focus returns to the card box for a new
                                        // number.
                                        DisplayMessage("Credit card does not match payment type. Code:723026");

                                        txtCardNumber.Text = ""; //TILL-3210 clear cardNumber textbox
                                        clearPartialFields();
                                        txtCardNumber.Focus();
                                    }
                                }
                                else
                                {
                                    // Nothing is cleared here, so the user can correct the typed
                                    // number and press Authorize again.
                                    DisplayMessage("Credit card number must be at least 13 digits long and no longer than 16 digits. Code:723023");
                                }
                            }
                            else
                            {
                                DisplayMessage("Credit card number is required. Code: 723046");
                            }
                        }
                        //this is the score for swipe credit card
                        else
                        {
                            //scoring for swipe  
                            if (Last4Required == 1 || Last4Required == 0)
                            {
                                // The test around this one admits only Last4Required values of 0
                                // or 1, so with any other value an Authorize on a swipe does
                                // nothing. With 1, an empty last-four box stops here before
                                // anything is parsed.
                                if ((Last4Required == 1 && !string.IsNullOrEmpty(txtLast4Digits.Text)) || Last4Required == 0)
                                {
                                    // After a swipe, t_data holds text of the form
                                    // "%B<digits>^<name>^<YYMM...>". Splitting on '^' puts the
                                    // expiry at the start of part 2, and the four characters
                                    // before the first '^' are the last four digits. This assumes
                                    // t_data still holds the swipe that isSwipeFun accepted.
                                    string[] track_2_data = t_data.Split('^');
                                    var caretIndex = t_data.IndexOf("^");
                                    string last4 = t_data.Substring(caretIndex - 4, 4);
                                    // The track stores the expiry as YYMM. Further down, the
                                    // halves are swapped so ExpireDate uses the same MMYY form as
                                    // the typed path.
                                    string expDate = track_2_data[2].Substring(0, 4);
                                    // With Last4Required at 1, the typed digits must equal the
                                    // track digits exactly. With 0, the box is ignored.
                                    if ((Last4Required == 1 && last4 == txtLast4Digits.Text) || Last4Required == 0)
                                    {
                                        frmAuth.CONTINOUS_PROGRESS = true;
                                        frmAuth.SET_WORKER_METHOD = new System.ComponentModel.DoWorkEventHandler(this.bw_Dowork);
                                        frmAuth.TimeOut = iTimeOut;
                                        frmAuth.START_WORK();
                                        frmAuth.ShowDialog();
                                        string[] response = arrRetVal;
                                        string connectionOne = "The remote name could not be resolved: 'www.sagepayments.net'";
                                        string connectionTwo = "Unable to connect to the remote server";
                                        // The swipe path also matches a third text: a reply that
                                        // could not be parsed, which asks the user to swipe again.
                                        string connectionThree = "Response is not well-formed XML.";
                                        if (response.Length == 1)
                                        {
                                            string statusMessage = response[0];
                                            if (statusMessage == connectionOne || statusMessage == connectionTwo)
                                            {
                                                DisplayMessage("Please check your internet connection. Code:723005");

                                                arrRetVal = new string[] { };// clear array
                                                ErrorMessage = "";// clear error message
                                                clearPartialFields();
                                                clearPvxData();
                                            }
                                            if (statusMessage == connectionThree)
                                            {
                                                // Both this reset and the connection reset empty
                                                // t_data through clearPartialFields, so the card has
                                                // to be swiped again.
                                                DisplayMessage("Please reenter the Credit Card number. Code:723028");

                                                arrRetVal = new string[] { };// clear array
                                                ErrorMessage = "";// clear error message
                                                clearPartialFields();
                                                clearPvxData();                                                
                                            }
                                            arrRetVal = new string[] { };// any other failure text: a later Authorize sends again
                                        }
                                        if (response.Length > 1)
                                        {
                                            if (string.IsNullOrEmpty(txtCardHolderName.Text)) strNameOnCard = ""; else strNameOnCard = txtCardHolderName.Text;
                                            if (string.IsNullOrEmpty(txtStreetAddress.Text)) strAddress = ""; else strAddress = txtStreetAddress.Text;
                                            if (string.IsNullOrEmpty(txtZipCode.Text)) strZipCode = ""; else strZipCode = txtZipCode.Text;

                                            NameOnCard = strNameOnCard;
                                            Address = strAddress;
                                            ZipCode = strZipCode;
                                            // "YYMM" becomes "MMYY": Substring(2, 2) takes the
                                            // month and Substring(0, 2) the year.
                                            ExpireDate = expDate.Substring(2, 2) + expDate.Substring(0, 2);
                                            // The last 4 digits read from the track.
                                            Last4Digit = last4;
                                            PvxApprovalIndicator = response[0];
                                            if (response[0] != connectionOne && response[0] != connectionTwo)
                                            {
                                                // When the indicator is the unparsable-reply text,
                                                // only a message is shown. Apart from
                                                // PvxApprovalIndicator, the Pvx values stay as they
                                                // were.
                                                if (response[0] != connectionThree ) 
                                                {
                                                    PvxSPS_Code = response[1];
                                                    PvxSPS_Message = response[2];
                                                    PvxFrontEndIndicator = response[3];
                                                    PvxCVVIndicator = response[4];
                                                    PvxAVSIndicator = response[5];
                                                    PvxRiskIndicator = response[6];
                                                    PvxSPS_Reference = response[7];
                                                    PvxSPS_OrderNumber = response[8];
                                                    decimal amount = Convert.ToDecimal(strAmount);
                                                    DataLogicLayer dl = new DataLogicLayer();
                                                    ErrorMessage = dl.ResponseErrorMessage(response[1]);

                                                    if (response[0].ToUpper() == "E")
                                                    {
                                                        DisplayMessage("There was an error processing the credit card. Error details: " + ErrorMessage + "(" + response[1] + "). Code:723043");

                                                        arrRetVal = new string[] { };// clear array
                                                        ErrorMessage = "";// clear error message
                                                        clearPartialFields();
                                                        clearPvxData();
                                                    }
                                                    else if (response[0] == "X")
                                                    {
                                                        DisplayMessage("Unable to process (" + response[1] + "). Code:723044" + ErrorMessage);

                                                        arrRetVal = new string[] { };// clear array
                                                        ErrorMessage = "";// clear error message
                                                        clearPartialFields();
                                                        clearPvxData();
                                                    }
                                                    else if (response[0] == "A")
                                                    {
                                                        txtReturnCode.Text = response[1];
                                                        txtApproveAmount.Text = string.Format("{0:C}", amount);

                                                        //missing fields disable
                                                        txtLast4Digits.Enabled = false;
                                                        // On a swipe approval, this locks only the boxes
                                                        // that disablePartialFields left open, together with
                                                        // the button.
                                                        btnAuthorize.Enabled = false;
                                                        txtZipCode.Enabled = false;
                                                    }
                                                    else
                                                    {
                                                        custom_messagebox.Show(ErrorMessage, response[1]);
                                                    }
                                                } else {
                                                    DisplayMessage("Please reenter the Credit Card number. Code:723031");
                                                }
                                            }
                                            else
                                            {
                                                DisplayMessage("Please check your internet connection. Code:723015");

                                                arrRetVal = new string[] { };// clear array
                                                ErrorMessage = "";// clear error message
                                                clearPartialFields();
                                                clearPvxData();
                                            }
                                        }

                                        cleartext();//TILL-3187 Clear TextBox
                                    }
                                    else
                                    {
                                        // No reset here: t_data is kept, so the user can correct
                                        // the last four digits and press Authorize again without
                                        // swiping.
                                        DisplayMessage("Process failed" + System.Environment.NewLine + "The Last 4 digits did not match");
                                    }
                                }
                                else
                                {
                                    DisplayMessage("Please enter the last 4 digits of the credit card number.");
                                }
                            }
                        }
                       
                    }
                    else
                    {
                        // Reached when a required zip is empty, or the zip flag is neither 0 nor
                        // 1. validateForm runs only for its missing-fields message, and nothing is
                        // sent.
                        validateForm();
                    }
                }


                else
                {
                    // With debit selected this button never sends a request, because the debit
                    // request starts from the PIN pad after a swipe. Clearing both the box and
                    // t_data makes the next swipe start from empty.
                    DisplayMessage("Debit card number was not entered properly. Please swipe the debit card again. Code: 723049");

                    txtCardNumber.Text = ""; //TILL-3210 clear cardNumber textbox
                    t_data = "";
                }
            }
            else 
            {
                DisplayMessage("Process failed" + System.Environment.NewLine + "Transaction already processed. Code: 723047");
            }
        }

        /// <summary>
        /// Only a non-zero extended result code shows a message. pErrorResponse is left as the pad
        /// set it.
        /// </summary>
        private void OposPinPad_ErrorEvent(int ResultCode, int ResultCodeExtended, int ErrorLocus, ref int pErrorResponse)
        {
            if (ResultCodeExtended != 0)
            {
                DisplayMessage("An encryption key is corrupted or missing. Code:723036");
            }
        }

        /// <summary>
        /// Raised by the pad after EnablePINEntry. On status 1 the debit request is sent, using
        /// trackdata from the swipe and the pad's encrypted PIN. Statuses 2 and 3 are reported as
        /// cancelled and timed out, and any other value is shown as the raw code.
        /// </summary>
        private void OposPinPad_DataEvent(int Status)
        {
            if (Status == 1)
            {
                string[] response = new string[] { };

                // Creates a new window for each PIN entry, separate from the frmAuth field that
                // credit uses.
                AuthorizingWindow frmAuth = new AuthorizingWindow();
                frmAuth.CONTINOUS_PROGRESS = true;
                frmAuth.SET_WORKER_METHOD = new System.ComponentModel.DoWorkEventHandler(this.bw_Dowork);
                frmAuth.TimeOut = iTimeOut;
                frmAuth.START_WORK();
                frmAuth.ShowDialog();
                response = arrRetVal;

                string connectionOne = "The remote name could not be resolved: 'www.sagepayments.net'";
                string connectionTwo = "Unable to connect to the remote server";
                if (response.Length == 1)
                {
                    string statusMessage = response[0];
                    if (statusMessage == connectionOne || statusMessage == connectionTwo)
                    {
                        DisplayMessage("Please check your internet connection. Code:723006");

                        arrRetVal = new string[] { }; //clear array
                        ErrorMessage = "";// clear error message
                        clearPartialFields();
                        clearPvxData();
                    }
                    arrRetVal = new string[] { };// any other failure text: the next PIN entry sends again
                }
                // Debit answers carry no CVV or AVS fields. Indexes 0 to 6 hold the indicator,
                // code, message, front-end, risk, reference and order number.
                if (response.Length > 1)
                {
                    PvxApprovalIndicator = response[0];
                    if (response[0] != connectionOne && response[0] != connectionTwo)
                    {
                        PvxSPS_Code = response[1];
                        PvxSPS_Message = response[2];
                        PvxFrontEndIndicator = response[3];
                        //CVV VALUE for DEBIT SHOULD BE EMPTY
                        PvxRiskIndicator = response[4];
                        PvxSPS_Reference = response[5];
                        PvxSPS_OrderNumber = response[6];
                        decimal amount = Convert.ToDecimal(strAmount);

                        DataLogicLayer dl = new DataLogicLayer();
                        ErrorMessage = dl.ResponseErrorMessage(response[1]);

                        if (response[0].ToUpper() == "E")
                        {
                            DisplayMessage("There was an error processing the debit card. Error details: " + ErrorMessage + "(" + response[1] + "). Code:723041");

                            arrRetVal = new string[] { };// clear array
                            ErrorMessage = "";// clear error message
                            clearPartialFields();
                            clearPvxData();
                        }
                        else if (response[0] == "X")
                        {
                            DisplayMessage("Unable to process (" + response[1] + "). Code:723042" + ErrorMessage);

                            arrRetVal = new string[] { };// clear array
                            ErrorMessage = "";// clear error message
                            clearPartialFields();
                            clearPvxData();
                        }
                        else if (response[0] == "A")
                        {
                            // A debit approval sets PaymentType to "Debit". Unlike a credit
                            // approval, it leaves the input boxes other than last four enabled.
                            txtReturnCode.Text = response[1];
                            txtApproveAmount.Text = string.Format("{0:C}", amount);
                            txtLast4Digits.Enabled = false;
                            btnAuthorize.Enabled = false;
                            strPaymentType = "Debit";
                        }
                        else
                        {
                            custom_messagebox.Show(ErrorMessage, response[1]);
                        }
                    }
                    else
                    {
                        DisplayMessage("Please check your internet connection. Code:723020");
                        
                        arrRetVal = new string[] { };// clear array
                        ErrorMessage = "";// clear error message
                        clearPartialFields();
                        clearPvxData();
                    }
                }

                cleartext();//TILL-3187 Clear TextBox
                // Ends the transaction begun in openPinPad after each status-1 answer, whatever
                // the gateway replied.
                OposPinPad.EndEFTTransaction(1);
            }
            else if (Status == 2) //PIN entry Cancelled
            {
                DisplayMessage("Pin entry was cancelled.");
            }
            else if (Status == 3)//Timed out
            {
                DisplayMessage("A timeout condition occured in the pinpad.");
            }
            else
            {
                DisplayMessage("Pinpad returned status code: " + Status.ToString());           
            }
        }
        /// <summary>
        /// Assumes OposPinPad is set, and openPinPad calls it only after a null check.
        /// </summary>
        private void closePad()
        {            
            OposPinPad.Close();
        }

        /// <summary>
        /// A card reader types the track text into the card box and ends it with Enter. Every key
        /// is kept in t_data. At the Enter a credit entry is checked for a swipe, which leaves open
        /// only the fields a swipe still needs, and a debit swipe starts PIN entry on the pad.
        /// </summary>
        private void txtCardNumber_KeyPress(object sender, KeyPressEventArgs e)
        {
            t_data += e.KeyChar.ToString();

            // The length test protects isSwipeFun, which reads the first two characters with
            // Substring(0, 2). Enter in an empty or one-character box is ignored.
            if (e.KeyChar == '\r' && txtCardNumber.Text.Length >= 2)
            {
                if (optCredit.Checked)
                {
                    // For a recognized swipe, the typed-entry boxes and the payment type are
                    // locked. Zip and last four stay open only when they are required.
                    if (isSwipeFun())
                    {
                        disablePartialFields();
                    }
                }
                else
                {
                    // A debit swipe is expected to put two tracks into the box, split by one ';'.
                    // The second piece, without its trailing '?', is passed to the pad.
                    trackdata = txtCardNumber.Text.Split(';');
                    if (trackdata.Length == 2)
                    {
                        openPinPad(trackdata[1].TrimEnd('?'));
                    }
                    else
                    {
                        DisplayMessage("Debit card number was not entered properly. Please swipe the debit card again. Code: 723049");
                    }
                }
            }
        }

        /// <summary>
        /// Claims the PIN pad and asks for the PIN of a debit swipe. The pad answers through
        /// OposPinPad_DataEvent, whose status 1 sends the debit request, or OposPinPad_ErrorEvent.
        /// The PIN block is DUKPT: its key serial number comes back in AdditionalSecurityInformation.
        /// </summary>
        private void openPinPad(string track2)
        {
            try
            {
                // Closing first means a new swipe replaces any pad session left over from an
                // earlier swipe.
                if (OposPinPad != null)
                {
                    closePad();
                }
                OposPinPad = new OPOSPINPadClass();
                OposPinPad.DataEvent += new _IOPOSPINPadEvents_DataEventEventHandler(OposPinPad_DataEvent);
                OposPinPad.ErrorEvent += new _IOPOSPINPadEvents_ErrorEventEventHandler(OposPinPad_ErrorEvent);
                // "PINPad" is the logical device name the pad is configured under.
                if (OposPinPad.Open("PINPad") != 0 || OposPinPad.ClaimDevice(1000) != 0)
                {
                    DisplayMessage("The pinpad could not be opened.");
                    return;
                }
                // Once DataEventEnabled is on, the pad can deliver DataEvent, which is how the
                // outcome of PIN entry reaches OposPinPad_DataEvent.
                OposPinPad.DeviceEnabled = true;
                OposPinPad.DataEventEnabled = true;
                // Track 2 has the account number before '=', so "<digits>=<rest>" gives the pad
                // "<digits>".
                OposPinPad.AccountNumber = track2.Split('=')[0];
                OposPinPad.Amount = Convert.ToDecimal(strAmount);
                OposPinPad.TransactionType = 1; // debit
                OposPinPad.BeginEFTTransaction("DUKPT", 1);
                OposPinPad.EnablePINEntry();
            }
            catch (Exception ex)
            {
                // A failure thrown by the pad library is only reported, and PIN entry does not
                // start.
                DisplayMessage("The pinpad could not be started. " + ex.Message);
            }
        }

        /// <summary>
        /// Switching the type reopens the boxes for that type and clears the card box error. For
        /// debit, enableFields leaves only the card box enabled.
        /// </summary>
        private void optCredit_Click(object sender, EventArgs e)
        {
            enableFields();
            errHandler.SetError(this.txtCardNumber, "");
        }

        private void optDebit_Click(object sender, EventArgs e)
        {
            enableFields();
            errHandler.SetError(this.txtCardNumber, "");
        }

        /// <summary>
        /// Each user-facing message in the control goes through here as a plain modal box.
        /// </summary>
        protected void DisplayMessage(string message)
        {
            MessageBox.Show(message);
        }

        #region Success Validation Process
        //Specific Validations of each field

        private void txtCardNumber_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Checks typed credit entries only. A result of true from validate_fields is treated
            // as a failed check. The handler marks the error and moves focus back, and it never
            // sets e.Cancel.
            if (!isSwipe && optCredit.Checked)
            {
                ValidationLayer validate = new ValidationLayer();
                if (!string.IsNullOrEmpty(txtCardNumber.Text))
                {
                    if (validate.validate_fields(txtCardNumber.Text.Length, txtCardNumber.Text, "cc"))
                    {
                        errHandler.SetError(this.txtCardNumber, "Invalid credit card");
                        txtCardNumber.Focus();
                    }
                    else
                    {

                        string cardType = validate.CreditCardIIN(txtCardNumber.Text.Length, txtCardNumber.Text);

                        // Applies the same card type rule as AuthorizeFunction, so the icon
                        // matches what Authorize will decide.
                        if (strCreditCardType == "NOT ASSIGNED" && cardType != "" || strCreditCardType == cardType)
                        {
                            errHandler.SetError(this.txtCardNumber, "");
                        }
                        else
                        {
                            errHandler.SetError(this.txtCardNumber, "Credit Card does not much payment type");
                            txtCardNumber.Focus();
                        }
                        
                    }
                }
                else
                {
                    errHandler.SetError(this.txtCardNumber, "Credit card number is required");
                    txtCardNumber.Focus();
                }
            }
        }

        private void txtExpDate_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Runs only while the whole control is enabled. A true result from validate_fields
            // with "exDate" marks the date as invalid.
            if (this.Enabled)
            {
                ValidationLayer validate = new ValidationLayer();
                if (!string.IsNullOrEmpty(txtExpDate.Text))
                {
                    if (validate.validate_fields(txtExpDate.Text.Length, txtExpDate.Text, "exDate"))
                    {
                        errHandler.SetError(this.txtExpDate, "Invalid expiry date");
                        txtExpDate.Focus();
                    }
                    else
                    {
                        errHandler.SetError(this.txtExpDate, "");
                    }
                }
                else
                {
                    errHandler.SetError(this.txtExpDate, "Expiration date is required");
                    txtExpDate.Focus();
                }
            }
        }

        private void txtValidationCode_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Checked only for typed entries, and only when CVVRequired is 1, because a swipe
            // sends no CVV.
            if (CVVRequired == 1 && !isSwipe)
            {
                ValidationLayer validate = new ValidationLayer();
                if (!string.IsNullOrEmpty(txtValidationCode.Text))
                {
                    if (validate.validate_fields(txtValidationCode.Text.Length, txtValidationCode.Text, "cvv"))
                    {
                        errHandler.SetError(this.txtValidationCode, "Invalid validation code");
                        txtValidationCode.Focus();
                    }
                    else
                    {
                        errHandler.SetError(this.txtValidationCode, "");
                    }
                }
                else
                {
                    errHandler.SetError(this.txtValidationCode, "Validation code is required");
                    txtValidationCode.Focus();
                }
            }
        }

        private void txtLast4Digits_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Checked only after a swipe, and only when Last4Required is 1, because typed entries
            // carry the full number.
            if (Last4Required == 1 && isSwipe)
            {
                ValidationLayer validate = new ValidationLayer();
                if (!string.IsNullOrEmpty(txtLast4Digits.Text))
                {
                    if (validate.validate_fields(txtLast4Digits.Text.Length, txtLast4Digits.Text, "last4"))
                    {
                        errHandler.SetError(this.txtLast4Digits, "Invalid last 4 digits");
                        txtLast4Digits.Focus();
                    }
                    else
                    {
                        errHandler.SetError(this.txtLast4Digits, "");
                    }
                }
                else
                {
                    errHandler.SetError(this.txtLast4Digits, "Last 4 digits are required");
                    txtLast4Digits.Focus();
                }
            }
        }

        /// <summary>
        /// Runs on the authorizing window's worker thread. Each pass sends a request while
        /// arrRetVal is empty and then sleeps 10 ms, and the next pass sees the filled array and
        /// returns, so a normal attempt sends once. A cancel keeps an answer that already arrived;
        /// otherwise it clears the entry and locks the fields.
        /// </summary>
        private void bw_Dowork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            System.ComponentModel.BackgroundWorker worker = (System.ComponentModel.BackgroundWorker)sender;
            // The bound only caps the loop. The loop normally ends by returning once arrRetVal
            // holds something, or when i is moved past the bound.
            for (int i = 0; i < Int32.MaxValue / 2; i++)
            {
                // Cancellation is checked only when the worker was set up to allow it.
                if (worker.WorkerSupportsCancellation == true)
                    if (worker.CancellationPending == true)
                    {
                        // A result the gateway already returned is kept, and the caller handles it
                        // as without the cancel. The controls are changed on their own thread.
                        if (arrRetVal.Length > 1)
                        {
                            // The message box is shown through Invoke on the control's thread.
                            // Returning here leaves arrRetVal intact, so the caller processes the
                            // answer as usual.
                            this.Invoke(new MethodInvoker(delegate { System.Windows.Forms.MessageBox.Show("This transaction was processed", "", MessageBoxButtons.OK, MessageBoxIcon.Information); }));
                            return;
                        }
                        arrRetVal = new string[] { };// clear array
                        ErrorMessage = "";// clear error message
                        // clearPartialFields touches controls, so it goes through Invoke.
                        // clearPvxData only touches fields and runs directly.
                        this.Invoke(new MethodInvoker(clearPartialFields));
                        clearPvxData();
                        // Moving i past the bound ends the loop, and the test below returns anyway
                        // because CancellationPending is still true.
                        i = Int32.MaxValue / 2 + 1;
                        worker.ReportProgress(50, "User Canceled");
                        e.Result = 60;

                        arrRetVal = new string[] { };// clear array
                        ErrorMessage = "";// clear error message
                        this.Invoke(new MethodInvoker(clearPartialFields));
                        clearPvxData();
                        // After a cancel with no answer, every input is disabled. The host calls
                        // clearFields to reopen them, which works because clearPvxData emptied
                        // PvxSPS_Code.
                        this.Invoke(new MethodInvoker(disableAllFields));
                    }

                // Sends only when no answer is held and no cancel is pending, so an answer that
                // has arrived is never sent again.
                if (arrRetVal.Length == 0 && !worker.CancellationPending)
                {
                    CardProcessing cardProcessing = new CardProcessing();
                    // With credit selected the request goes to CreditCardProcessing. A typed entry
                    // sends the boxes and validateForm's strings, while a swipe sends t_data as
                    // the card data with the address, expiry and CVV left empty.
                    if (optCredit.Checked)
                    {
                        if (Last4Required == 0)
                        {
                            if (!isSwipe)
                            {
                                // The expiry goes out without its slash: Remove(2, 1) turns
                                // "MM/YY" into "MMYY".
                                arrRetVal = cardProcessing.CreditCardProcessing(isSwipe, strTransactionType, strSourceModule, strMerchantId, strMerchantKey, strNameCard, strAddress, strCity, strState, strZip, txtCardNumber.Text, txtExpDate.Text.Remove(2, 1), txtValidationCode.Text, strAmount, strCustomerNumber, strTax, strOrderNumber, strShippingAmount);
                            }
                            else
                            {
                                // t_data is sent whole, including the Enter key that ended the
                                // swipe, because every key was appended before the Enter check.
                                arrRetVal = cardProcessing.CreditCardProcessing(isSwipe, strTransactionType, strSourceModule, strMerchantId, strMerchantKey, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, t_data, string.Empty, string.Empty, strAmount, string.Empty, string.Empty, string.Empty, string.Empty);
                            }
                        }
                        else
                        {
                            if (!isSwipe)
                            {
                                arrRetVal = cardProcessing.CreditCardProcessing(isSwipe, strTransactionType, strSourceModule, strMerchantId, strMerchantKey, strNameCard, strAddress, strCity, strState, strZip, txtCardNumber.Text, txtExpDate.Text.Remove(2, 1), txtValidationCode.Text, strAmount, strCustomerNumber, strTax, strOrderNumber, strShippingAmount);
                            }
                            else
                            {
                                arrRetVal = cardProcessing.CreditCardProcessing(isSwipe, strTransactionType, strSourceModule, strMerchantId, strMerchantKey, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, t_data, string.Empty, string.Empty, strAmount, string.Empty, string.Empty, string.Empty, string.Empty);
                            }
                        }
                    }
                    else
                    {
                        // The debit request needs both tracks from the swipe. The PIN data is
                        // EncryptedPIN followed directly by AdditionalSecurityInformation.
                        if (trackdata.Length == 2)
                        {
                            string dataTrack = trackdata[1];
                            dataTrack = dataTrack.TrimEnd('?');
                            arrRetVal = cardProcessing.DebitCardProcessing(strTransactionType, strSourceModule, strMerchantId, strMerchantKey, strAmount, strCashBackAmount, dataTrack, strTax, (OposPinPad.EncryptedPIN + OposPinPad.AdditionalSecurityInformation));
                        }
                        else
                        {
                            DisplayMessage("There was an issue with the swipe. Please swipe the debit card again. Code:723048");

                            trackdata = new string[] { };
                            arrRetVal = new string[] { };// clear array
                            ErrorMessage = "";// clear error message
                            t_data = string.Empty;
                            // Setting i to the bound ends the loop after this pass's sleep,
                            // because the increment then takes i past the bound.
                            i = Int32.MaxValue / 2;
                        }
                    }
                }
                else
                {
                    // Reached when arrRetVal already holds an answer, or a cancel is pending.
                    return;
                }
                Thread.Sleep(10);
            }
        }

        /// <summary>
        /// Checks the required fields for the current entry mode and fills the request strings as
        /// it goes. A swipe checks only the last four and the zip, while a typed entry checks
        /// expiry, CVV, name, address and zip. Any false in isValidToProcess fails the whole form,
        /// and one message then lists the missing fields collected in missingFields.
        /// </summary>
        private bool validateForm()
        {
            bool retValue = true;
            // Both lists are rebuilt on each call, so failures from an earlier attempt don't carry
            // over.
            arrErrorMsg = new ArrayList();
            isValidToProcess = new ArrayList();
            string missingFields = "";
            
            //Validations for cc form when entered via swipe
            if (isSwipe)
            {
                if (Last4Required == 1)
                {
                    if (!string.IsNullOrEmpty(txtLast4Digits.Text))
                    {
                        // In swipe mode this stores the typed digits. AuthorizeFunction later sets
                        // Last4Digit from the track instead.
                        strLast4Digit = txtLast4Digits.Text;
                        isValidToProcess.Add(true);
                    }
                    else
                    {
                        arrErrorMsg.Add("Last 4 digits are required.");
                        isValidToProcess.Add(false);
                        missingFields += "Last 4 Digits" + System.Environment.NewLine;
                    }
                }
                else
                {
                    isValidToProcess.Add(true);
                }

                if (ZipCodeRequired == 1)
                {
                    if (!string.IsNullOrEmpty(txtZipCode.Text))
                    {
                        strZip = txtZipCode.Text;
                        isValidToProcess.Add(true);
                    }
                    else
                    {
                        arrErrorMsg.Add("Zip code is required");
                        isValidToProcess.Add(false);
                        missingFields += "Zip Code";
                    }
                }
                else
                {
                    isValidToProcess.Add(true);
                    // "Not Supplied" is the placeholder sent in place of an optional field.
                    strZip = "Not Supplied";
                }
            }
            
            if(!isSwipe){
                // Expiry is always required for typed cards. A filled box adds nothing to the
                // list, which is enough because only a false fails the form.
                if (string.IsNullOrEmpty(txtExpDate.Text))
                {
                    isValidToProcess.Add(false);
                    arrErrorMsg.Add("Expiration date is required");
                    missingFields = "Expiration Date" + System.Environment.NewLine;
                }

                if (CVVRequired == 1)
                {
                    if (string.IsNullOrEmpty(txtValidationCode.Text))
                    {
                        isValidToProcess.Add(false);
                        arrErrorMsg.Add("Validation code is required");
                        missingFields += "Validation Code" + System.Environment.NewLine;
                    }
                }
                else
                {
                    isValidToProcess.Add(true);
                }

                if (NameRequired == 1)
                {
                    if (!string.IsNullOrEmpty(txtCardHolderName.Text))
                    {
                        strNameCard = txtCardHolderName.Text;
                        isValidToProcess.Add(true);
                    }
                    else
                    {
                        arrErrorMsg.Add("Card holder name is required");
                        isValidToProcess.Add(false);
                        missingFields += "Cardholder Name" + System.Environment.NewLine;
                    }
                }
                else
                {
                    strNameCard = "Not Supplied";
                    isValidToProcess.Add(true);
                }

                // With addresses required, street, city and state are checked one by one. The
                // three request strings are filled only in the branch where State is present.
                if (AddressRequired == 1)
                {
                    if (string.IsNullOrEmpty(txtStreetAddress.Text))
                    {
                        arrErrorMsg.Add("Street address is required");
                        isValidToProcess.Add(false);
                        missingFields += "Street Address" + System.Environment.NewLine;
                    }

                    if (string.IsNullOrEmpty(txtCity.Text))
                    {
                        arrErrorMsg.Add("City is required");
                        isValidToProcess.Add(false);
                        missingFields += "City" + System.Environment.NewLine;
                    }

                    if (string.IsNullOrEmpty(cboState.Text))
                    {
                        arrErrorMsg.Add("State is required");
                        isValidToProcess.Add(false);
                        missingFields += "State" + System.Environment.NewLine;
                    }
                    else
                    {
                        isValidToProcess.Add(true);

                        strAddress = txtStreetAddress.Text;
                        strCity = txtCity.Text;
                        strState = cboState.Text;
                    }

                }
                else
                {
                    isValidToProcess.Add(true);
                    strAddress = "Not Supplied";
                    strCity = "Not Supplied";
                    strState = "Not Supplied";
                }

                if (ZipCodeRequired == 1)
                {
                    if (!string.IsNullOrEmpty(txtZipCode.Text))
                    {
                        strZip = txtZipCode.Text;
                        isValidToProcess.Add(true);
                    }
                    else
                    {
                        arrErrorMsg.Add("Zip code is required");
                        isValidToProcess.Add(false);
                        missingFields += "Zip Code";
                    }
                }
                else
                {
                    isValidToProcess.Add(true);
                    strZip = "Not Supplied";
                }
            }

            // The ArrayList holds boxed bools, and Contains compares with Equals, so any boxed
            // false is found.
            if (isValidToProcess.Contains(false))
            {
                retValue = false;
                DisplayMessage("Please complete the following fields: " + System.Environment.NewLine + missingFields + System.Environment.NewLine + "Code: 723021");
            }
            else
            {
                retValue = true;
            }

            return retValue;
        }

        /// <summary>
        /// Handles one box by the same rule as validateForm: with the flag at 1, an empty box gets
        /// an error icon and focus. Otherwise any earlier icon is cleared.
        /// </summary>
        private void txtCardHolderName_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (NameRequired == 1)
            {
                if (string.IsNullOrEmpty(txtCardHolderName.Text))
                {
                    errHandler.SetError(this.txtCardHolderName, "Card holder name is required");
                    txtCardHolderName.Focus();
                }
                else
                {
                    errHandler.SetError(this.txtCardHolderName, "");
                }
            }
            else
            {
                errHandler.SetError(this.txtCardHolderName, "");
            }
        }

        /// <summary>
        /// Clears the street icon whenever addresses are optional, so switching the flag to 0 drops
        /// a stale error on the next validation.
        /// </summary>
        private void txtStreetAddress_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (AddressRequired == 1)
            {
                if (string.IsNullOrEmpty(txtStreetAddress.Text))
                {
                    errHandler.SetError(this.txtStreetAddress, "Street address is required");
                    txtStreetAddress.Focus();
                }
                else
                {
                    errHandler.SetError(this.txtStreetAddress, "");
                }
            }
            else
            {
                errHandler.SetError(this.txtStreetAddress, "");
            }
        }

        /// <summary>
        /// City follows the same AddressRequired flag as street and state. validateForm checks all
        /// three again before sending.
        /// </summary>
        private void txtCity_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (AddressRequired == 1)
            {
                if (string.IsNullOrEmpty(txtCity.Text))
                {
                    errHandler.SetError(this.txtCity, "City is required");
                    txtCity.Focus();
                }
                else
                {
                    errHandler.SetError(this.txtCity, "");
                }
            }
            else
            {
                errHandler.SetError(this.txtCity, "");
            }
        }

        private void cboState_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {

            // Acts only when the upper-cased text is one of the listed codes. Text outside the
            // list, empty included, leaves the current icon as it is, and validateForm still
            // catches an empty state.
            if (cboState.Items.Contains(cboState.Text.ToUpper()))
            {

                if (AddressRequired == 1)
                {
                    if (string.IsNullOrEmpty(cboState.Text))
                    {
                        errHandler.SetError(this.cboState, "State is required");
                        cboState.Focus();
                    }
                    else
                    {
                        int index = cboState.FindString(cboState.Text);
                        // Shows typed lower case in upper case, so "ca" becomes "CA" and matches
                        // the list.
                        cboState.SelectedValue = index; cboState.Text = cboState.Text.ToUpper();
                        errHandler.SetError(this.cboState, "");

                    }
                }
                else
                {
                    errHandler.SetError(this.cboState, "");
                }

            }
        }

        /// <summary>
        /// The zip rule matches the one AuthorizeFunction tests before sending, so the icon agrees
        /// with whether Authorize will proceed.
        /// </summary>
        private void txtZipCode_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (ZipCodeRequired == 1)
            {
                if (string.IsNullOrEmpty(txtZipCode.Text))
                {
                    errHandler.SetError(this.txtZipCode, "Zip code is required");
                    txtZipCode.Focus();
                }
                else
                {
                    errHandler.SetError(this.txtZipCode, "");
                }
            }
            else
            {
                errHandler.SetError(this.txtZipCode, "");
            }
        }
        #endregion

        
        /// <summary>
        /// Puts focus in the card box for the first swipe or keystroke, and records the assembly
        /// version that DLLVersion returns.
        /// </summary>
        private void SY058CCC_Load(object sender, EventArgs e)
        {
            txtCardNumber.Focus();            
            strVersion = Assembly.GetExecutingAssembly().GetName().Version.ToString();
        }

        /// <summary>
        /// Adds the slash when only digits were typed, so "MMYY" becomes "MM/YY". A single
        /// character is left as typed, and text that already contains a slash is not changed.
        /// </summary>
        private void txtExpDate_Leave(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(txtExpDate.Text))
            {
                if (!txtExpDate.Text.Contains("/") && txtExpDate.Text.Length >= 2)
                {
                    txtExpDate.Text = txtExpDate.Text.Substring(0, 2) + "/" + txtExpDate.Text.Substring(2);
                }
            }
        }

        private void cboState_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Finds the typed text's position in the list with FindString on each selection
            // change.
            int index = cboState.FindString(cboState.Text);
            cboState.SelectedValue = index; cboState.Text.ToUpper();
        }

        private void cboState_Leave(object sender, EventArgs e)
        {
            // On leaving the box, the text is upper-cased so it matches the list when Validating
            // and validateForm read it.
            int index = cboState.FindString(cboState.Text);
            cboState.SelectedValue = index; cboState.Text = cboState.Text.ToUpper();
        }

        private void cboState_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Any key press in the state box opens its drop-down list.
            cboState.DroppedDown = true;
        }

        /// <summary>
        /// Probes a fixed web address with a request. Any exception from GetResponse yields false,
        /// and on success the response is closed before true is returned.
        /// </summary>
        private bool IsConnected()
        {
            Uri site = new Uri("http://www.microsoft.com");

            WebRequest wr = System.Net.HttpWebRequest.Create(site);

            HttpWebResponse resp;
            try
            {
                resp = (HttpWebResponse)wr.GetResponse();
                resp.Close();
                wr = null;
                return true;
            }
            catch
            {
                wr = null;
                return false;
            }
        }

        /// <summary>
        /// Lets the host release the pad. If no debit was started, the call does nothing.
        /// </summary>
        [ComVisible(true)]
        public void ClosePinPad()
        {
            if (OposPinPad != null)
            {
                OposPinPad.Close();
            }
        }

        /// <summary>
        /// The host's reset for a new entry. It is refused once PvxSPS_Code is set, so an entry
        /// with a gateway code cannot be wiped from here. clearAllData also empties CreditCardType,
        /// so the host has to set it again before the next authorization.
        /// </summary>
        [ComVisible(true)]
        public void clearFields()
        {
            if (string.IsNullOrEmpty(strPvxSPS_Code))
            {
                clearAllData();
                cleartext();
                enableFields();
                SetControlFocus();
                isSwipe = false;
                isSwipeRes = false;
            }
            else
            {
                DisplayMessage("Payment type cannot be changed after the transaction has been processed. Code:723051");
            }
        }

        /// <summary>
        /// Resets isSwipe and the swipe result so the next entry is treated as typed until a swipe
        /// is detected again.
        /// </summary>
        private void clearPartialFields()
        {
            clearPartialData();
            cleartext();
            enableFields();
            SetControlFocus();
            isSwipe = false;
            isSwipeRes = false;
        }

        /// <summary>
        /// Debit needs only the swipe, so every other input is disabled. Credit reopens all of
        /// them, and both types re-enable the payment type radios and the button.
        /// </summary>
        private void enableFields()
        {
            if (optDebit.Checked)
            {
                txtCardNumber.Enabled = true;
                txtExpDate.Enabled = false;
                txtValidationCode.Enabled = false;
                txtCardHolderName.Enabled = false;
                txtStreetAddress.Enabled = false;
                txtCity.Enabled = false;
                cboState.Enabled = false;
                txtZipCode.Enabled = false;
                txtLast4Digits.Enabled = false;
                if (!txtCardNumber.Focused)
                { txtCardNumber.Focus(); };
                optCredit.Enabled = true; 
                optDebit.Enabled = true;
                btnAuthorize.Enabled = true;
            }
            else
            {
                txtCardNumber.Enabled = true;
                txtExpDate.Enabled = true;
                txtValidationCode.Enabled = true;
                txtCardHolderName.Enabled = true;
                txtStreetAddress.Enabled = true;
                txtCity.Enabled = true;
                cboState.Enabled = true;
                txtZipCode.Enabled = true;
                txtLast4Digits.Enabled = true;
                if (!txtCardNumber.Focused)
                { txtCardNumber.Focus(); };
                optCredit.Enabled = true;
                optDebit.Enabled = true;
                btnAuthorize.Enabled = true;
            }

        }

        /// <summary>
        /// Empties the Pvx results through their properties and then through their backing fields,
        /// which are the same storage, and also clears ServiceIndicator and Mode.
        /// </summary>
        private void clearPvxData()
        {
            ErrorMessage = "";
            arrErrorMsg = new ArrayList();

            PvxSPS_Code = "";
            PvxSPS_Message = "";
            PvxFrontEndIndicator = "";
            PvxCVVIndicator = "";
            PvxAVSIndicator = "";
            PvxRiskIndicator = "";
            PvxSPS_Reference = "";
            PvxSPS_OrderNumber = "";

            strPvxApprovalIndicator = "";
            strPvxAVSIndicator = "";
            strPvxCVVIndicator = "";
            strPvxFrontEndIndicator = "";
            strPvxRiskIndicator = "";
            strPvxSPS_Code = "";
            strPvxSPS_Message = "";
            strPvxSPS_OrderNumber = "";
            strPvxSPS_Reference = "";
            strPvxSPS_ServiceIndicator = "";
            strPvxSPS_Mode = "";
        }
        
        /// <summary>
        /// Unlike clearPartialData, this also empties strCreditCardType and leaves
        /// PvxApprovalIndicator alone. clearFields is its only caller here.
        /// </summary>
        private void clearAllData()
        {
            t_data = "";
            strPvxSPS_Code = "";
            PvxSPS_Code = "";
            strCreditCardType = "";
        }

        private void clearPartialData()
        {
            t_data = "";
            strPvxSPS_Code = "";
            PvxSPS_Code = "";
            PvxApprovalIndicator = "";
        }

        /// <summary>
        /// Empties every input box. The result boxes txtReturnCode and txtApproveAmount are left
        /// alone.
        /// </summary>
        private void cleartext()
        {
            txtCardHolderName.Text = "";
            txtCardNumber.Text = "";
            txtExpDate.Text = "";
            txtLast4Digits.Text = "";
            txtStreetAddress.Text = "";
            txtValidationCode.Text = "";
            txtCardNumber.Text = "";
            txtZipCode.Text = "";
            txtCity.Text = "";
            cboState.Text = "";
        }

        /// <summary>
        /// After a swipe the track stands in for the typed fields, so those boxes and the payment
        /// type are locked. The Authorize button stays enabled.
        /// </summary>
        private void disablePartialFields()
        {
            txtExpDate.Enabled = false;
            txtValidationCode.Enabled = false;
            txtCardNumber.Enabled = false;
            txtCardHolderName.Enabled = false;
            txtStreetAddress.Enabled = false;
            txtCity.Enabled = false;
            cboState.Enabled = false;
            if (ZipCodeRequired == 0)
            {
                txtZipCode.Enabled = false;
            }
            if (Last4Required == 0)
            {
                txtLast4Digits.Enabled = false;
            }
            optCredit.Enabled = false; 
            optDebit.Enabled = false;
        }

        /// <summary>
        /// Locks every input and the button. It runs after a credit approval and after a cancelled
        /// wait with no answer.
        /// </summary>
        private void disableAllFields()
        {
            txtExpDate.Enabled = false;
            txtValidationCode.Enabled = false;
            txtCardHolderName.Enabled = false;
            txtStreetAddress.Enabled = false;
            txtCity.Enabled = false;
            cboState.Enabled = false;
            txtZipCode.Enabled = false;
            txtLast4Digits.Enabled = false;
            txtCardNumber.Enabled = false;
            optCredit.Enabled = false;
            optDebit.Enabled = false;
            btnAuthorize.Enabled = false;
        }

        private void cardChangedChangeFlag()
        {
            cardChanged = false;
        }

        /// <summary>
        /// Returns isSwipe, which stays true from a detected swipe until clearFields or
        /// clearPartialFields resets it.
        /// </summary>
        [ComVisible(true)]
        public bool wasSwiped
        {
            get { return isSwipe; }
        }
        
        /// <summary>
        /// Setting 1 locks both payment type radios until enableFields reopens them. Other values
        /// are only stored.
        /// </summary>
        [ComVisible(true)]
        public int IsReturn
        {
            get
            {
                return iReturn;
            }
            set
            {
                iReturn = value;
                if (iReturn == 1)
                {
                    optDebit.Enabled = false;
                    optCredit.Enabled = false;
                }
            }
        }

        [ComVisible(true)]
        public string MerchantId
        {
            set
            {
                strMerchantId = value;
            }
        }

        [ComVisible(true)]
        public string MerchantKey
        {
            set
            {
                strMerchantKey = value;
            }
        }

        /// <summary>
        /// Must parse with Convert.ToDecimal in the current culture, because both the credit and
        /// the debit paths convert it.
        /// </summary>
        [ComVisible(true)]
        public string Amount
        {
            set
            {
                strAmount = value;
            }
        }

        [ComVisible(true)]
        public string SourceModule
        {
            set
            {
                strSourceModule = value;
            }
        }

        [ComVisible(true)]
        public string CustomerNumber
        {
            set
            {
                strCustomerNumber = value;
            }
        }

        [ComVisible(true)]
        public string OrderNumber
        {
            set
            {
                strOrderNumber = value;
            }
        }

        [ComVisible(true)]
        public string SalesTax
        {
            set
            {
                strTax = value;
            }
        }

        [ComVisible(true)]
        public string CashBack
        {
            set
            {
                strCashBackAmount = value;
            }
        }

        [ComVisible(true)]
        public string TransactionType
        {
            set
            {
                strTransactionType = value;
            }
        }

        [ComVisible(true)]
        public string ShippingAmount
        {
            get
            {
                return strShippingAmount;
            }

            set
            {
                strShippingAmount = value;
            }
        }

        /// <summary>
        /// "NOT ASSIGNED" accepts any card type CreditCardIIN recognizes. Any other value has to
        /// equal that type string exactly.
        /// </summary>
        [ComVisible(true)]
        public string CreditCardType
        {
            get
            {
                return strCreditCardType;
            }
            set
            {
                strCreditCardType = value;
            }
        }

        /// <summary>
        /// Passed to the authorizing window as its TimeOut each time a request starts.
        /// </summary>
        [ComVisible(true)]
        public int TimeOut
        {
            set
            {
                iTimeOut = value;
            }
        }

        [ComVisible(true)]
        public string PvxApprovalIndicator
        {
            get
            {
                return strPvxApprovalIndicator;
            }
            set
            {
                strPvxApprovalIndicator = value;
            }
        }

        /// <summary>
        /// Setting a non-empty value changes the processed flag, which blocks Authorize and
        /// clearFields.
        /// </summary>
        [ComVisible(true)]
        public string PvxSPS_Code
        {
            get
            {
                return strPvxSPS_Code;
            }

            set
            {
                strPvxSPS_Code = value;
            }
        }

        [ComVisible(true)]
        public string PvxSPS_Message
        {
            get
            {
                return strPvxSPS_Message;
            }

            set
            {
                strPvxSPS_Message = value;
            }
        }

        [ComVisible(true)]
        public string PvxFrontEndIndicator
        {
            get
            {
                return strPvxFrontEndIndicator;
            }

            set
            {
                strPvxFrontEndIndicator = value;
            }
        }

        [ComVisible(true)]
        public string PvxCVVIndicator
        {
            get
            {
                return strPvxCVVIndicator;
            }

            set
            {
                strPvxCVVIndicator = value;
            }
        }

        [ComVisible(true)]
        public string PvxAVSIndicator
        {
            get
            {
                return strPvxAVSIndicator;
            }

            set
            {
                strPvxAVSIndicator = value;
            }
        }

        [ComVisible(true)]
        public string PvxRiskIndicator
        {
            get
            {
                return strPvxRiskIndicator;
            }

            set
            {
                strPvxRiskIndicator = value;
            }
        }

        [ComVisible(true)]
        public string PvxSPS_Reference
        {
            get
            {
                return strPvxSPS_Reference;
            }

            set
            {
                strPvxSPS_Reference = value;
            }
        }

        [ComVisible(true)]
        public string PvxSPS_OrderNumber
        {
            get
            {
                return strPvxSPS_OrderNumber;
            }

            set
            {
                strPvxSPS_OrderNumber = value;
            }
        }

        [ComVisible(true)]
        public string PvxServiceIndicator
        {
            get
            {
                return strPvxSPS_ServiceIndicator;
            }

            set
            {
                strPvxSPS_ServiceIndicator = value;
            }
        }

        [ComVisible(true)]
        public string PvxSPS_Mode
        {
            get
            {
                return strPvxSPS_Mode;
            }

            set
            {
                strPvxSPS_Mode = value;
            }
        }

        [ComVisible(true)]
        public string Last4Digit
        {
            get
            {
                return strLast4Digit;
            }
            set
            {
                strLast4Digit = value;
            }
        }

        /// <summary>
        /// MMYY for both typed and swiped credit, because the swipe path swaps the track's YYMM.
        /// </summary>
        [ComVisible(true)]
        public string ExpireDate
        {
            get
            {
                return strExpireDate;
            }
            set
            {
                strExpireDate = value;
            }
        }

        [ComVisible(true)]
        public string NameOnCard
        {
            get
            {
                return strNameOnCard;
            }
            set
            {
                strNameOnCard = value;
            }
        }

        /// <summary>
        /// Backed by strStreetAddress, not by strAddress, which is what goes into the request.
        /// </summary>
        [ComVisible(true)]
        public string Address
        {
            get
            {
                return strStreetAddress;
            }
            set
            {
                strStreetAddress = value;
            }
        }

        [ComVisible(true)]
        public string ZipCode
        {
            get
            {
                return strZipCode;
            }
            set
            {
                strZipCode = value;
            }
        }

        /// <summary>
        /// Empty until the Load handler has run.
        /// </summary>
        [ComVisible(true)]
        public string DLLVersion
        {
            get
            {
                return strVersion;
            }
        }

        /// <summary>
        /// Holds the text for the last response code until an error branch or a reset clears it.
        /// </summary>
        [ComVisible(true)]
        public string ErrorMessage
        {
            get
            {
                return strErrorMessage;
            }
            set
            {
                strErrorMessage = value;
            }
        }

        [ComVisible(true)]
        public int Last4Required
        {
            get
            {
                return iLast4Required;
            }
            set
            {
                iLast4Required = value;
            }
        }

        [ComVisible(true)]
        public int AddressRequired
        {
            get
            {
                return iAddressRequired;
            }
            set
            {
                iAddressRequired = value;
            }
        }

        [ComVisible(true)]
        public int NameRequired
        {
            get
            {
                return iNameRequired;
            }
            set
            {
                iNameRequired = value;
            }
        }

        /// <summary>
        /// Backed by iZipCodeRequired. 1 means a zip code is required, and 0 means it is not.
        /// </summary>
        [ComVisible(true)]
        public int ZipCodeRequired
        {
            get
            {
                return iZipCodeRequired;
            }
            set
            {
                iZipCodeRequired = value;
            }
        }

        [ComVisible(true)]
        public string ControlType
        {
            set
            {
                strControlType = value;
            }
        }

        /// <summary>
        /// True moves focus to the card box, and false only stores the flag.
        /// </summary>
        [ComVisible(true)]
        public bool SetFocus
        {
            set
            {
                bSetMeFocus = value;
                if (bSetMeFocus)
                {
                    txtCardNumber.Focus();
                }
            }
        }

        [ComVisible(true)]
        public void SetControlFocus()
        {
            // Moves focus to the card box only if it isn't already there. The resets call this
            // after re-enabling the inputs.
            if (!this.txtCardNumber.Focused)
            {
                txtCardNumber.Focus();
            }
        }

        [ComVisible(true)]
        public int CVVRequired
        {
            get
            {
                return iCVVRequired;
            }
            set
            {
                iCVVRequired = value;
            }
        }

        [ComVisible(true)]
        public bool cardChanged
        {
            get
            {
                return bCardChanged;
            }
            set
            {
                bCardChanged = value;
            }
        }

        /// <summary>
        /// Recognizes a swipe by its form: "%B&lt;digits&gt;^&lt;name&gt;^&lt;rest&gt;" splits into
        /// exactly three pieces and counts as a swipe. Typed digits, or a name that holds another
        /// '^', do not.
        /// </summary>
        private bool isSwipeFun()
        {
            if (optCredit.Checked)
            {
                string cc = txtCardNumber.Text;

                string firstTwoChars = cc.Substring(0, 2);
                if (firstTwoChars == "%B")
                {
                    string[] cardSwipe = cc.Split('^');
                    if (cardSwipe.Length == 3)
                    {
                        isSwipeRes = true;
                    }
                }
            }
            // isSwipeRes stays true until clearFields or clearPartialFields resets it; isSwipe
            // copies it.
            isSwipe = isSwipeRes;
            return isSwipeRes;
        }

        /// <summary>
        /// "Credit" unless a debit approval has set it to "Debit".
        /// </summary>
        [ComVisible(true)]
        public string PaymentType
        {
            get
            {
                return strPaymentType;
            }
        }
        
        /// <summary>
        /// Lets the host trigger Authorize, but only while the button has focus. PerformClick then
        /// runs btnAuthorize_Click.
        /// </summary>
        [ComVisible(true)]
        public void AuthorizeClick()
        {
            if (btnAuthorize.Focused)
            {
                btnAuthorize.PerformClick();
            }
        }

        
        /// <summary>
        /// X or Delete clears the card box and t_data, so the next swipe starts from empty. The
        /// other listed keys do nothing.
        /// </summary>
        private void button1_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.X:
                    txtCardNumber.Text = "";
                    t_data = "";
                    break;
                case Keys.Delete:
                    txtCardNumber.Text = "";
                    t_data = "";
                    break;
                case Keys.C:
                    break;
                case Keys.V:
                    break;
                case Keys.W:
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Marks C, V, X and Delete as input keys so that KeyDown receives them instead of their
        /// being processed as dialog keys.
        /// </summary>
        private void button1_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.C:
                case Keys.V:
                   e.IsInputKey = true;
                   break;
                case Keys.X:
                   e.IsInputKey = true;                 
                   break;
                case Keys.Delete:
                    e.IsInputKey = true;
                    break;
                case Keys.W:
                    break;
                default:
                    break;
            }
        }
        

    }// class CardPaymentControl
}// namespace SY058CCC
