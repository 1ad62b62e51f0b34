/*
 * Wraps the payment gateway's four web service clients (transaction processing, debit card,
 * recurring and reporting) in one COM-visible class. Each method creates a new client, passes its
 * arguments through unchanged and reads the first table of the DataSet that comes back. Card and
 * cheque transaction methods copy named columns of row 0 into a fixed nine-slot or six-slot array,
 * and the Verify_* methods into a two-slot array. They also write those values into private fields
 * that the read-only properties return. Report, recurring and debit methods flatten every row and
 * column into one array, or return the DataSet itself, and leave those fields alone.
 * BankCard_Credit can fall through to BankCard_Void, and View_Current_Batch_Listing picks one of
 * those two, so calls can chain.
 */
using System;
using System.Data;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using System.Reflection;
using SY058SPS.net.sagepayments.www;
using SY058SPS.net.sagepayments_debit.www;
using SY058SPS.net.sagepayments_recurring.www;
using SY058SPS.net.sagepayments_vterm_reporting.www;

namespace SY058SPS
{
    /// <summary>
    /// COM-visible class. The Guid gives it a fixed class identity for COM callers, so changing it
    /// breaks existing registrations. Every call creates its own web service client. The str*
    /// fields hold only the last response, so one instance should not be shared by concurrent
    /// callers.
    /// </summary>
    [Guid("52B4DC5C-4E86-45f2-B26D-7E09FD11D4CE")]
    public class SY058SPS : ISY058SPS
    {
        /// <summary>
        /// Response fields are overwritten only by methods that read them. A method that skips a
        /// field leaves the earlier call's value in place.
        /// </summary>
        private string strApprovalIndicator;
        /// <summary>
        /// Holds the raw CODE column text of the latest transaction response. BankCard_Credit reads
        /// its decision value from the response table, not from this field, so a stale value here
        /// never steers that branch.
        /// </summary>
        private string strCode;
        /// <summary>
        /// MESSAGE column text of the latest card or cheque transaction. Verify_* and report calls
        /// leave it as it was.
        /// </summary>
        private string strMessage;
        /// <summary>
        /// Written only by the nine-field card methods. The six-field cheque methods do not read
        /// this column, so after a cheque call it still holds the last card value.
        /// </summary>
        private string strFrontEndIndicator;
        /// <summary>
        /// Like strFrontEndIndicator, this is refreshed only by nine-field card methods, including
        /// the reference-based ones such as BankCard_Void and BankCard_Prior_Auth_Sale.
        /// </summary>
        private string strCvvIndicator;
        /// <summary>
        /// Card-only like the two fields above. It is also written by
        /// BankCard_Retail_Keyed_Authonly_With_avs and BankCard_Retail_Keyed_Sale_With_avs, which
        /// send address and ZIP.
        /// </summary>
        private string strAvsIndicator;
        /// <summary>
        /// Unlike the front end, CVV and AVS fields, this one is written by both the card and the
        /// cheque transaction methods, because both layouts include RISK_INDICATOR.
        /// </summary>
        private string strRiskIndicator;
        /// <summary>
        /// REFERENCE column of the latest card or cheque response. A caller can pass it later as
        /// T_REFERENCE to BankCard_Void, BankCard_Credit, Virtual_Check_Void or
        /// Virtual_Check_Credit_By_Reference.
        /// </summary>
        private string strReference;
        /// <summary>
        /// ORDER_NUMBER column of the latest transaction response, written by both card and cheque
        /// methods.
        /// </summary>
        private string strOrderNumber;
        /// <summary>
        /// Set only by methods that receive a keyed card number. Swiped, reference-based and cheque
        /// calls leave the earlier value in place.
        /// </summary>
        private string strLast4Digit;
        /// <summary>
        /// ServiceIndicator and Mode are set only by the Verify_* methods.
        /// </summary>
        private string strServiceIndicator;
        /// <summary>
        /// Paired with strServiceIndicator, and both are written in the same Verify_* call. They
        /// never disagree about which call produced them unless that call throws between the two
        /// assignments.
        /// </summary>
        private string strMode;
        /// <summary>
        /// Filled once in the constructor from the executing assembly's version.
        /// </summary>
        private string strVersion;
        /// <summary>
        /// Null until a card or cheque transaction method completes on this instance, because
        /// string fields start as null. After that it reflects the most recent such call, including
        /// a void run inside BankCard_Credit or View_Current_Batch_Listing.
        /// </summary>
        public string ApprovalIndicator
        {
            get
            {
                return strApprovalIndicator;
            }
        }
        /// <summary>
        /// After BankCard_Credit takes its void path, this returns the void response's code, not
        /// "920001". The code that triggered the switch is not kept anywhere.
        /// </summary>
        public string SPS_Code
        {
            get
            {
                return strCode;
            }
        }
        /// <summary>
        /// Same lifetime as SPS_Code. It is overwritten by every card and cheque transaction method
        /// that returns normally.
        /// </summary>
        public string SPS_Message
        {
            get
            {
                return strMessage;
            }
        }
        /// <summary>
        /// Set only by nine-field card calls. Reading it after a cheque call returns the value from
        /// the last card call, or null if there was none.
        /// </summary>
        public string FrontEndIndicator
        {
            get
            {
                return strFrontEndIndicator;
            }
        }
        /// <summary>
        /// Card-only value, refreshed even by calls that send no CVV, such as BankCard_Void and the
        /// swiped methods, because they still read the CVV_INDICATOR column.
        /// </summary>
        public string CVVIndicator
        {
            get
            {
                return strCvvIndicator;
            }
        }
        /// <summary>
        /// Card-only value. It is refreshed by every nine-field card call, whether or not address
        /// and ZIP were sent.
        /// </summary>
        public string AVSIndicator
        {
            get
            {
                return strAvsIndicator;
            }
        }
        /// <summary>
        /// Written by both card and cheque transactions, so it always matches the same call as
        /// SPS_Code, unlike the three card-only indicators.
        /// </summary>
        public string RiskIndicator
        {
            get
            {
                return strRiskIndicator;
            }
        }
        /// <summary>
        /// Reference returned by the gateway for the latest transaction. After a void it is the
        /// void response's REFERENCE, which the code does not compare with the T_REFERENCE that was
        /// sent.
        /// </summary>
        public string SPS_Reference
        {
            get
            {
                return strReference;
            }
        }
        /// <summary>
        /// ORDER_NUMBER from the latest transaction response, as text. The value sent as T_ORDERNUM
        /// is not copied here, so this is whatever the gateway returned.
        /// </summary>
        public string SPS_OrderNumber
        {
            get
            {
                return strOrderNumber;
            }
        }
        /// <summary>
        /// Null until Verify_eft_Service or Verify_BankCard_Service runs. Transaction methods never
        /// reset it, so it can be older than SPS_Code.
        /// </summary>
        public string ServiceIndicator
        {
            get
            {
                return strServiceIndicator;
            }
        }
        /// <summary>
        /// Second value of the Verify_* pair. It comes from the MODE column of the same response as
        /// ServiceIndicator.
        /// </summary>
        public string SPS_Mode
        {
            get
            {
                return strMode;
            }
        }
        /// <summary>
        /// The field only ever receives a four-character tail of a keyed card number, and the full
        /// number is not stored on the instance. Swiped, reference-based and payer-based calls
        /// leave it unchanged.
        /// </summary>
        public string Last4Digit
        {
            get
            {
                return strLast4Digit;
            }
        }
        /// <summary>
        /// Returns the dotted Version text of this assembly, such as 1.0.0.0. It is set once and
        /// never changes for the life of the instance.
        /// </summary>
        public string DLLVersion
        {
            get
            {
                return strVersion;
            }
        }
        /// <summary>
        /// COM activation needs a public parameterless constructor, which this is. It makes no
        /// gateway request, so creating an instance never contacts the network.
        /// </summary>
        public SY058SPS()
        {
            // Reads the version of this DLL, not the caller's, because it uses
            // GetExecutingAssembly.
            strVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString();
        }
        /// <summary>
        /// Swiped card sale. Returns nine response fields in this fixed order: approval, code,
        /// message, front end, CVV, AVS, risk, reference, order number. Callers index the array by
        /// these positions, so the order must stay the same in every nine-field method. Rows[0]
        /// throws if the gateway returns an empty table. A failed web call throws before any stored
        /// field changes.
        /// </summary>
        public string[] Bankcard_Retail_Swipe_Sale(string m_id, string m_key, string t_amt, string t_trackdata)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            // Each call builds its own client, so no client state is carried from one method to
            // the next. The client is not disposed here.
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Amount and track data are strings and are sent without checks or formatting, so any
            // validation of them takes place at the gateway.
            m_ds = svc.BANKCARD_RETAIL_SWIPED_SALE(m_id, m_key, t_amt, t_trackdata);
            // Only the first table is read. Tables[0] throws IndexOutOfRangeException if the
            // DataSet contains no table, and a null DataSet gives a NullReferenceException on this
            // line.
            m_dt = m_ds.Tables[0];
            // The size 9 matches the nine columns read below. Each name must exist in the table,
            // or the DataRow indexer throws ArgumentException before any field is written.
            string[] dataArray = new string[9];
            // ToString turns a DBNull value into an empty string, so a column that is present but
            // empty reads as "" rather than null, both in the array and in the stored field.
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // Stores the same nine values for the property getters. Last4Digit is not set here
            // because only track data is passed in.
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // The array and the fields hold the same strings, so a COM caller can read either the
            // return value or the properties after this call.
            return dataArray;
        }
        /// <summary>
        /// Keyed card sale with full billing and shipping details. Returns the nine-field layout
        /// described on Bankcard_Retail_Swipe_Sale.
        /// </summary>
        public string[] BankCard_Sale(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // All 25 arguments go to the service in the order they arrive. Since every one is a
            // string, exchanging two of them, for example C_ZIP and C_COUNTRY, still compiles and
            // sends the wrong data.
            m_ds = svc.BANKCARD_SALE(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            // These nine column names and their slots match Bankcard_Retail_Swipe_Sale exactly.
            // That is what lets callers index every card method's result the same way.
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // Keeps the last four characters of the card number. It throws if the number is null
            // or shorter than four characters. Example: "4111111111111111" gives "1111". The call
            // runs after the gateway request, so a throw here leaves the approval and code fields
            // from the previous call.
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // The returned array was filled before Last4Digit was computed, but a throw on a short
            // card number means the caller never receives it, even though the gateway has already
            // answered.
            return dataArray;
        }
        /// <summary>
        /// Keyed credit or refund. Returns the nine-field layout and keeps the card's last four
        /// digits in Last4Digit.
        /// </summary>
        public string[] BankCard_Credit_Or_Refund(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // This uses the BANKCARD_CREDIT_OR_REFUND operation with full card details.
            // BankCard_Credit instead identifies the transaction by reference and amount and may
            // turn into a void.
            m_ds = svc.BANKCARD_CREDIT_OR_REFUND(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // Same tail rule as BankCard_Sale. For example, "123456789012345" has length 15, so
            // Substring(11, 4) gives "2345". A three-character number gives a start of -1 and
            // throws ArgumentOutOfRangeException.
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Authorisation only, with the same arguments and layout as BankCard_Sale.
        /// </summary>
        public string[] BankCard_Authonly(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Same 25 arguments in the same order as BankCard_Sale. Only the service operation
            // differs, and the result uses the same nine-slot layout.
            m_ds = svc.BANKCARD_AUTHONLY(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // The caller gets the response of the authorisation; the stored reference from it is
            // what BankCard_Prior_Auth_Sale later takes as T_REFERENCE, along with T_AUTH.
            return dataArray;
        }
        /// <summary>
        /// Like BankCard_Sale plus T_AUTH, an authorisation code obtained beforehand. T_AUTH sits
        /// between T_TAX and T_ORDERNUM in both signatures.
        /// </summary>
        public string[] BankCard_Force(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_AUTH is passed as the 17th argument, right after T_TAX. Moving it would still
            // compile, because its neighbours are strings too.
            m_ds = svc.BANKCARD_FORCE(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_AUTH, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Electronic cheque methods return six fields: approval, code, message, risk, reference,
        /// order number. They have no front end, CVV or AVS slots, so the index of reference
        /// differs from the card layout (4, not 7).
        /// </summary>
        public string[] Virtual_Check_PPD_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // C_RTE, C_ACCT and C_ACCT_TYPE carry the bank details. They are sent as given and,
            // unlike the card tail in Last4Digit, nothing from them is kept on the instance.
            m_ds = svc.VIRTUAL_CHECK_PPD_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            // There are six slots here. Reading index 7 or 8 on this result, as a card-layout
            // caller might, throws IndexOutOfRangeException, so callers must know which family
            // they called.
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            // RISK_INDICATOR sits at index 3 in the cheque layout but at index 6 in the card
            // layout. Reference and order number shift from 7 and 8 to 4 and 5.
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // Front end, CVV, AVS and Last4Digit are not touched, so those properties still hold
            // values from the last card call.
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Same 28 arguments and six-slot layout as Virtual_Check_PPD_Sale. Only the operation,
        /// VIRTUAL_CHECK_PPD_CREDIT, differs.
        /// </summary>
        public string[] Virtual_Check_PPD_Credit(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            m_ds = svc.VIRTUAL_CHECK_PPD_CREDIT(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// The CCD variants add C_EIN after C_ORIGINATOR_ID. Its position in the argument list
        /// matters because every parameter is a string.
        /// </summary>
        public string[] Virtual_Check_CCD_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // C_EIN is the fourth argument, between C_ORIGINATOR_ID and C_FIRST_NAME. Every later
            // argument sits one position further on than in the PPD calls.
            m_ds = svc.VIRTUAL_CHECK_CCD_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_EIN, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Credit counterpart of Virtual_Check_CCD_Sale, with the same 29 arguments, C_EIN in
        /// fourth place, and the same six-slot result.
        /// </summary>
        public string[] Virtual_Check_CCD_Credit(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            m_ds = svc.VIRTUAL_CHECK_CCD_CREDIT(M_ID, M_KEY, C_ORIGINATOR_ID, C_EIN, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Takes the identity fields C_SSN, C_DL_STATE_CODE, C_DL_NUMBER and C_DOB at the end of
        /// the list. They are passed through unchanged.
        /// </summary>
        public string[] Virtual_Check_Web_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // 32 arguments. The four identity fields come last, after C_SHIP_COUNTRY, in the order
            // SSN, licence state, licence number, date of birth. None are stored on the instance.
            m_ds = svc.VIRTUAL_CHECK_WEB_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY, C_SSN, C_DL_STATE_CODE, C_DL_NUMBER, C_DOB);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Same argument list as Virtual_Check_PPD_Sale, sent to the VIRTUAL_CHECK_RCK_SALE
        /// operation, with the six-slot cheque result.
        /// </summary>
        public string[] Virtual_Check_RCK_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            m_ds = svc.VIRTUAL_CHECK_RCK_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// The ARC variant adds C_CHECK_NUMBER after C_ACCT_TYPE.
        /// </summary>
        public string[] Virtual_Check_ARC_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string C_CHECK_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // C_CHECK_NUMBER is the 17th argument, after C_ACCT_TYPE and before T_AMT. Placing it
            // elsewhere still compiles because all its neighbours are strings.
            m_ds = svc.VIRTUAL_CHECK_ARC_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, C_CHECK_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Same argument list as the PPD sale, sent to VIRTUAL_CHECK_TEL_SALE, with the six-slot
        /// result and the same partial update of stored fields.
        /// </summary>
        public string[] Virtual_Check_TEL_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            m_ds = svc.VIRTUAL_CHECK_TEL_SALE(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Recurring card sale. Same arguments and nine-field layout as BankCard_Sale.
        /// </summary>
        public string[] BankCard_Recurring_Sale(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // This recurring sale goes through the TRANSACTION_PROCESSING client, not the
            // RECURRING client used by the payer and schedule methods further down.
            m_ds = svc.BANKCARD_RECURRING_SALE(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Recurring counterpart of BankCard_Authonly, with the same 25 arguments. It also stores
        /// Last4Digit from C_CARDNUMBER after the response is read.
        /// </summary>
        public string[] Bankcard_Recurring_Authonly(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            m_ds = svc.BANKCARD_RECURRING_AUTHONLY(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// PPD sale that also sends the four identity fields. Returns the six-field cheque layout.
        /// </summary>
        public string[] Virtual_Check_PPD_Sale_With_Authentication(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Same 32-argument order as Virtual_Check_Web_Sale, with the identity fields last,
            // sent to VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION.
            m_ds = svc.VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION(M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY, C_SSN, C_DL_STATE_CODE, C_DL_NUMBER, C_DOB);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Completes an earlier authorisation identified by T_AUTH and T_REFERENCE. No card number
        /// is passed, so Last4Digit keeps its earlier value.
        /// </summary>
        public string[] BankCard_Prior_Auth_Sale(string M_ID, string M_KEY, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_AUTH comes before T_REFERENCE, and both are strings, so exchanging them compiles
            // and sends each value in the other's place.
            m_ds = svc.BANKCARD_PRIOR_AUTH_SALE(M_ID, M_KEY, T_AMT, T_SHIPPING, T_TAX, T_AUTH, T_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            // The front end, CVV and AVS columns are still read and stored, so those properties
            // reflect this response even though no card data was sent.
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Voids a cheque transaction by reference. Returns the six-field cheque layout.
        /// </summary>
        public string[] Virtual_Check_Void(string M_ID, string M_KEY, string T_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Only the reference is sent. The six-slot result and the stored fields come from the
            // void response, and the card-only fields keep their earlier values.
            m_ds = svc.VIRTUAL_CHECK_VOID(M_ID, M_KEY, T_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Keyed auth-only that also sends address and ZIP for the AVS check.
        /// </summary>
        public string[] BankCard_Retail_Keyed_Authonly_With_avs(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Address and ZIP go to the gateway only; the AVS outcome comes back in the
            // AVS_INDICATOR column, which lands in slot 5 and in AVSIndicator.
            m_ds = svc.BANKCARD_RETAIL_KEYED_AUTHONLY_WITH_AVS(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, C_ADDRESS, C_ZIP);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        public string[] BankCard_Retail_Keyed_Authonly(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Keyed authorisation without address data. The AVS_INDICATOR column is still read and
            // stored, whatever value the gateway puts there.
            m_ds = svc.BANKCARD_RETAIL_KEYED_AUTHONLY(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        public string[] BankCard_Retail_Swiped_Authonly(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_AMT comes before T_TRACKDATA, the same order as Bankcard_Retail_Swipe_Sale.
            // Last4Digit is not updated because no card number is passed.
            m_ds = svc.BANKCARD_RETAIL_SWIPED_AUTHONLY(M_ID, M_KEY, T_AMT, T_TRACKDATA);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Returns two fields: service indicator and mode. Sets only ServiceIndicator and SPS_Mode;
        /// every other property keeps its value.
        /// </summary>
        public string[] Verify_eft_Service(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Only the merchant id and key are sent. Nothing here makes a sale, and the
            // transaction properties are not touched.
            m_ds = svc.VERIFY_EFT_SERVICE(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[2];
            // SERVICE_INDICATOR and MODE are the only columns read. A table without them throws
            // ArgumentException before either field is written.
            dataArray[0] = m_dt.Rows[0]["SERVICE_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["MODE"].ToString();
            strServiceIndicator = m_dt.Rows[0]["SERVICE_INDICATOR"].ToString();
            strMode = m_dt.Rows[0]["MODE"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Keyed sale with AVS.
        /// </summary>
        public string[] BankCard_Retail_Keyed_Sale_With_avs(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Same seven arguments as BankCard_Retail_Keyed_Authonly_With_avs, sent to the sale
            // operation instead of the authorisation one.
            m_ds = svc.BANKCARD_RETAIL_KEYED_SALE_WITH_AVS(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, C_ADDRESS, C_ZIP);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Keyed force using a prior authorisation code T_AUTH.
        /// </summary>
        public string[] BankCard_Retail_Keyed_Force(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string T_AUTH)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_AUTH is the last argument here, whereas in BankCard_Force it sits between T_TAX
            // and T_ORDERNUM.
            m_ds = svc.BANKCARD_RETAIL_KEYED_FORCE(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, T_AUTH);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Voids a card transaction by reference. BankCard_Credit and View_Current_Batch_Listing
        /// also call it, so its return layout and field updates apply to them too.
        /// </summary>
        public string[] BankCard_Void(string M_ID, string M_KEY, string T_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_REFERENCE selects the transaction to void. The response's own REFERENCE goes to
            // slot 7 and SPS_Reference, and the code does not compare the two.
            m_ds = svc.BANKCARD_VOID(M_ID, M_KEY, T_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            // When BankCard_Credit or View_Current_Batch_Listing calls this method, these
            // assignments are the last ones made, so they set what the properties show afterwards.
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Credits a cheque by reference for T_AMT. Returns the six-field layout.
        /// </summary>
        public string[] Virtual_Check_Credit_By_Reference(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // T_AMT comes before T_REFERENCE, the reverse of how BankCard_Prior_Auth_Sale orders
            // its amount-free reference arguments. Both are strings.
            m_ds = svc.VIRTUAL_CHECK_CREDIT_BY_REFERENCE(M_ID, M_KEY, T_AMT, T_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[6];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[5] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Card counterpart of Verify_eft_Service, with the same two-field result.
        /// </summary>
        public string[] Verify_BankCard_Service(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Same two-column read as Verify_eft_Service. Calling both in turn leaves
            // ServiceIndicator and SPS_Mode holding the second call's answer.
            m_ds = svc.VERIFY_BANKCARD_SERVICE(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[2];
            dataArray[0] = m_dt.Rows[0]["SERVICE_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["MODE"].ToString();
            strServiceIndicator = m_dt.Rows[0]["SERVICE_INDICATOR"].ToString();
            strMode = m_dt.Rows[0]["MODE"].ToString();
            return dataArray;
        }
        public string[] BankCard_Retail_Keyed_Credit(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Keyed credit with only amount, number and expiry. It stores Last4Digit the same way
            // as the other keyed methods.
            m_ds = svc.BANKCARD_RETAIL_KEYED_CREDIT(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Credit by reference. When the gateway answers with code "920001", the credit response is
        /// discarded: the same reference is voided and the void's result is returned. In that case
        /// all stored fields come from BankCard_Void. The comparison is an exact, case-sensitive
        /// string match.
        /// </summary>
        public string[] BankCard_Credit(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            // Allocated before the request because both branches fill it: the first branch slot by
            // slot, the second by replacing it with the array from BankCard_Void.
            string[] dataArray = new string[9];
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // First gateway request. If the code check picks the void path, a second request
            // follows with the same M_ID, M_KEY and T_REFERENCE, and T_AMT is not sent again.
            m_ds = svc.BANKCARD_CREDIT(M_ID, M_KEY, T_AMT, T_REFERENCE);
            m_dt = m_ds.Tables[0];
            // This check reads Rows[0] before the branch, so an empty table throws before either
            // path runs.
            if (m_dt.Rows[0]["CODE"].ToString() != "920001")
            {
                // Any code other than "920001" takes this branch. It mirrors the plain card
                // methods, except that Last4Digit is not touched because no card number is sent.
                dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
                dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
                dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
                dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
                dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
                dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
                dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
                dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
                dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
                strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
                strCode = m_dt.Rows[0]["CODE"].ToString();
                strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
                strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
                strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
                strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
                strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
                strReference = m_dt.Rows[0]["REFERENCE"].ToString();
                strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            }
            else
            {
                // Passes the original T_REFERENCE, not a reference from the credit response.
                dataArray = BankCard_Void(M_ID, M_KEY, T_REFERENCE);
            }
            // Both branches yield nine slots in the card layout, so callers cannot tell from the
            // shape whether a credit or a void produced the result; only SPS_Code and the message
            // show it.
            return dataArray;
        }
        /// <summary>
        /// Swiped credit. Last4Digit is not updated.
        /// </summary>
        public string[] BankCard_Retail_Swiped_Credit(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Swiped credit with the amount first, then track data, matching the other swiped
            // bankcard methods.
            m_ds = svc.BANKCARD_RETAIL_SWIPED_CREDIT(M_ID, M_KEY, T_AMT, T_TRACKDATA);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        public string[] BankCard_Retail_Keyed_Sale(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            TRANSACTION_PROCESSING svc = new TRANSACTION_PROCESSING();
            // Plain keyed sale with amount, number and expiry. Slot layout and field updates match
            // BankCard_Retail_Keyed_Credit.
            m_ds = svc.BANKCARD_RETAIL_KEYED_SALE(M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[9];
            dataArray[0] = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            dataArray[1] = m_dt.Rows[0]["CODE"].ToString();
            dataArray[2] = m_dt.Rows[0]["MESSAGE"].ToString();
            dataArray[3] = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            dataArray[4] = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            dataArray[5] = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            dataArray[6] = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            dataArray[7] = m_dt.Rows[0]["REFERENCE"].ToString();
            dataArray[8] = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            strLast4Digit = C_CARDNUMBER.Substring((C_CARDNUMBER.Length - 4), 4);
            strApprovalIndicator = m_dt.Rows[0]["APPROVAL_INDICATOR"].ToString();
            strCode = m_dt.Rows[0]["CODE"].ToString();
            strMessage = m_dt.Rows[0]["MESSAGE"].ToString();
            strFrontEndIndicator = m_dt.Rows[0]["FRONT_END_INDICATOR"].ToString();
            strCvvIndicator = m_dt.Rows[0]["CVV_INDICATOR"].ToString();
            strAvsIndicator = m_dt.Rows[0]["AVS_INDICATOR"].ToString();
            strRiskIndicator = m_dt.Rows[0]["RISK_INDICATOR"].ToString();
            strReference = m_dt.Rows[0]["REFERENCE"].ToString();
            strOrderNumber = m_dt.Rows[0]["ORDER_NUMBER"].ToString();
            return dataArray;
        }
        /// <summary>
        /// Report methods return a flat array with one slot per table column, filled in column
        /// order from the row values, row after row. With no rows every slot stays null.
        /// The stored response properties are never changed here.
        /// </summary>
        public string[] View_Settled_Batch_Summary(string M_ID, string M_KEY, string START_DATE, string END_DATE, bool INCLUDE_BANKCARD, bool INCLUDE_VIRTUAL_CHECK)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            // Reporting calls use the VTERM_REPORTING client. The two bool flags are passed as
            // they are, and the date strings are not parsed or checked here.
            VTERM_REPORTING svc = new VTERM_REPORTING();
            m_ds = svc.VIEW_SETTLED_BATCH_SUMMARY(M_ID, M_KEY, START_DATE, END_DATE, INCLUDE_BANKCARD, INCLUDE_VIRTUAL_CHECK);
            m_dt = m_ds.Tables[0];
            // One slot per column for each row (one row's worth when none came back).
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            // i walks the flat array: after row r and column c it has advanced to r × columns + c
            // + 1. With 3 columns and 2 rows the array has 6 slots, and row 1, column 2 lands at
            // index 1 × 3 + 2 = 5.
            int i = 0;
            // The outer loop is rows and the inner is columns, so the result is row-major. No
            // column names are returned, so callers must know the service's column order to read
            // it.
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    // Each value goes through ToString, so DBNull becomes an empty string and
                    // numbers and dates use the current culture's format.
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            // With zero rows and three columns the caller gets three nulls, while a row with empty
            // values gives empty strings, so null is how an empty report is told apart. With zero
            // columns the array is empty.
            return dataArray;
        }
        public string[] View_Virtual_Check_Rejects_By_Date(string M_ID, string M_KEY, string START_DATE, string END_DATE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Both dates are strings passed unparsed, and the result uses the same row-major
            // flattening as View_Settled_Batch_Summary.
            m_ds = svc.VIEW_VIRTUAL_CHECK_REJECTS_BY_DATE(M_ID, M_KEY, START_DATE, END_DATE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Virtual_Check_Transaction_Detail(string M_ID, string M_KEY, string REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // REFERENCE selects one cheque transaction. The result still uses the generic
            // flattening, so all its columns appear in service order.
            m_ds = svc.VIEW_VIRTUAL_CHECK_TRANSACTION_DETAIL(M_ID, M_KEY, REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Takes no date range; the range is chosen by the gateway call.
        /// </summary>
        public string[] View_Settled_Batch_Summary_90(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Only the merchant id and key are sent. The result is flattened row after row like
            // the other reports.
            m_ds = svc.VIEW_SETTLED_BATCH_SUMMARY_90(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Virtual_Check_Rejects(string M_ID, string M_KEY, string REJECT_DATE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // REJECT_DATE is a single date string, unlike the start and end pair in
            // View_Virtual_Check_Rejects_By_Date.
            m_ds = svc.VIEW_VIRTUAL_CHECK_REJECTS(M_ID, M_KEY, REJECT_DATE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Bankcard_Settled_Batch_Listing(string M_ID, string M_KEY, string BATCH_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // BATCH_REFERENCE names the settled batch. Each returned row becomes one run of column
            // values in the flat array.
            m_ds = svc.VIEW_BANKCARD_SETTLED_BATCH_LISTING(M_ID, M_KEY, BATCH_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Bankcard_Transaction_Detail(string M_ID, string M_KEY, string REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Card counterpart of View_Virtual_Check_Transaction_Detail, flattened the same way
            // and leaving the stored properties untouched.
            m_ds = svc.VIEW_BANKCARD_TRANSACTION_DETAIL(M_ID, M_KEY, REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Despite its name, this changes money. If REFERENCE is in the current unsettled batch it
        /// is voided; otherwise a credit for T_AMT is issued. T_AMT is used only on the credit
        /// path.
        /// </summary>
        public string[] View_Current_Batch_Listing(string M_ID, string M_KEY, string REFERENCE, string T_AMT)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Fetches the whole current batch and filters it locally, because the service call
            // takes no reference argument.
            m_ds = svc.VIEW_CURRENT_BATCH_LISTING(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            // Holds the rows of the current batch whose reference column equals REFERENCE. Select
            // returns an empty array, not null, when nothing matches.
            System.Data.DataRow[] selRows;
            // Both branches below replace this array with the nine-slot result of BankCard_Void or
            // BankCard_Credit.
            string[] dataArray = new string[9];
            // The reference is placed inside a DataTable.Select filter literal. Doubling each
            // single quote keeps a quote in REFERENCE from ending the literal. A null REFERENCE
            // becomes an empty string, which matches no row and so leads to the credit path.
            // Example: O'1 becomes reference='O''1'.
            string conditions = "reference='" + (REFERENCE ?? "").Replace("'", "''") + "'";
            // Select compares the column named "reference". Column-name lookup in a DataTable
            // filter is case-insensitive unless two columns differ only in case.
            selRows = m_dt.Select(conditions);
            if (selRows.Length > 0)
            {
                // For example, a batch listing reference 'A1' once leads to one void for 'A1',
                // while a reference absent from the batch goes to the credit branch with T_AMT.
                foreach ( DataRow row in selRows)
                {
                    // Each matching row issues a void with the same REFERENCE, and the array keeps
                    // only the last result.
                    dataArray = BankCard_Void(M_ID, M_KEY, REFERENCE);

                }
            }
            else
            {
                // BankCard_Credit may itself switch to a void when it gets code "920001".
                dataArray = BankCard_Credit(M_ID, M_KEY, T_AMT, REFERENCE);
            }
            // The stored properties now reflect whichever of BankCard_Void or BankCard_Credit ran
            // last, so they describe the money-moving call, not the listing.
            return dataArray;
        }
        public string[] View_Virtual_Check_Settled_Batch_Listing(string M_ID, string M_KEY, string BATCH_REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Cheque counterpart of View_Bankcard_Settled_Batch_Listing, identified by
            // BATCH_REFERENCE and flattened the same way.
            m_ds = svc.VIEW_VIRTUAL_CHECK_SETTLED_BATCH_LISTING(M_ID, M_KEY, BATCH_REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Virtual_Check_Repayments_30(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Takes only the merchant id and key. The result is flattened row-major without column
            // names.
            m_ds = svc.VIEW_VIRTUAL_CHECK_REPAYMENTS_30(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Transaction_Status_Changed_Search(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE, string ORDER_NUMBER, string REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // All six search criteria are strings sent unchanged, with AMOUNT as text rather than
            // a number, unlike the double amounts of the recurring methods.
            m_ds = svc.TRANSACTION_STATUS_CHANGED_SEARCH(M_ID, M_KEY, CUSTOMER_NAME, AMOUNT, START_DATE, END_DATE, ORDER_NUMBER, REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Advance_Transaction_Search_100(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE, string ORDER_NUMBER, string REFERENCE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // The wrapper is named Advance_Transaction_Search_100 but calls
            // ADVANCED_TRANSACTION_SEARCH_100, so search for the service operation by its own
            // spelling. Arguments match Transaction_Status_Changed_Search.
            m_ds = svc.ADVANCED_TRANSACTION_SEARCH_100(M_ID, M_KEY, CUSTOMER_NAME, AMOUNT, START_DATE, END_DATE, ORDER_NUMBER, REFERENCE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Virtual_Check_Originator_Listing(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Lists cheque originators for the merchant. Values from the listing can be sent as
            // C_ORIGINATOR_ID or ORIGINATOR_ID in the cheque and recurring calls.
            m_ds = svc.VIEW_VIRTUAL_CHECK_ORIGINATOR_LISTING(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Basic_Transaction_Search_100(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            VTERM_REPORTING svc = new VTERM_REPORTING();
            // Takes four of the six criteria of the advanced search, with no order number or
            // reference.
            m_ds = svc.BASIC_TRANSACTION_SEARCH_100(M_ID, M_KEY, CUSTOMER_NAME, AMOUNT, START_DATE, END_DATE);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Recurring-service methods that return a DataSet hand back the gateway's result
        /// unchanged. Callers read its tables themselves, and no stored property is updated.
        /// </summary>
        public DataSet Create_Recurring_Bankcard_Payer(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR)
        {
            // CUSTOMER_ID is an int here, so a COM caller must pass a 32-bit integer, not text.
            RECURRING svc = new RECURRING();
            // The gateway's DataSet is returned as it is; nothing here reads a table or row, so an
            // empty or error result reaches the caller without an exception from this class.
            return svc.CREATE_RECURRING_BANKCARD_PAYER(M_ID, M_KEY, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR);
        }
        public string[] View_Recurring_Schedule_Listing(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // From here on the RECURRING client serves the calls; these list and search methods
            // use the same flattening as the reports.
            m_ds = svc.VIEW_RECURRING_SCHEDULE_LISTING(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Bankcard_Processed(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Takes OrderNumber after the two dates. View_Recurring_Bankcard_Processed takes only
            // the dates.
            m_ds = svc.VIEW_BANKCARD_PROCESSED(M_ID, M_KEY, StartDate, EndDate, OrderNumber);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Returns the service's boolean result directly. A failed call throws rather than
        /// returning false.
        /// </summary>
        public bool Delete_vt_Payer(string M_ID, string M_KEY, int PAYER_ID)
        {
            RECURRING svc = new RECURRING();
            // PAYER_ID is an int. The bool comes straight from the service, and nothing on the
            // instance changes.
            return svc.DELETE_VT_PAYER(M_ID, M_KEY, PAYER_ID);
        }
        public DataSet Create_Recurring_Customer(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE)
        {
            RECURRING svc = new RECURRING();
            // CUSTOMER_TYPE and HOLD are ints, while all other fields, including REFERENCE, are
            // strings, all sent in the order shown.
            return svc.CREATE_RECURRING_CUSTOMER(M_ID, M_KEY, CUSTOMER_TYPE, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, HOLD, HOLD_MESSAGE, REFERENCE);
        }
        public string[] Search_Recurring_Daily_Schedule(string M_ID, string M_KEY, int DAILY_INTERVAL, int NON_BUSINESS_DAYS)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Both criteria are ints. This search has no start date, unlike
            // Create_Recurring_Daily_Schedule.
            m_ds = svc.SEARCH_RECURRING_DAILY_SCHEDULE(M_ID, M_KEY, DAILY_INTERVAL, NON_BUSINESS_DAYS);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Recurring_Transaction_Detail(string M_ID, string M_KEY, int RECURRING_ID)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // RECURRING_ID is an int and selects one recurring transaction; the detail is
            // flattened like the lists.
            m_ds = svc.VIEW_RECURRING_TRANSACTION_DETAIL(M_ID, M_KEY, RECURRING_ID);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Create_Recurring_Group(string M_ID, string M_KEY, string GROUP_DESCRIPTION)
        {
            RECURRING svc = new RECURRING();
            // Sends only a description. The DataSet comes back unread, so any group id it carries
            // must be read by the caller.
            return svc.CREATE_RECURRING_GROUP(M_ID, M_KEY, GROUP_DESCRIPTION);
        }
        public string[] View_Recurring_Transaction_Listing(string M_ID, string M_KEY, int ACTIVE, int GROUP_ID, int SCHEDULE_ID, int SORT)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // ACTIVE, GROUP_ID, SCHEDULE_ID and SORT are four ints in a row, so exchanging any two
            // still compiles.
            m_ds = svc.VIEW_RECURRING_TRANSACTION_LISTING(M_ID, M_KEY, ACTIVE, GROUP_ID, SCHEDULE_ID, SORT);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Recurring_Bankcard_Processed(string M_ID, string M_KEY, string StartDate, string EndDate)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Two date strings only; the variant with an order-number filter is
            // View_Bankcard_Processed.
            m_ds = svc.VIEW_RECURRING_BANKCARD_PROCESSED(M_ID, M_KEY, StartDate, EndDate);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_VirtualCheck_Processed(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Cheque counterpart of View_Bankcard_Processed, with the same three string filters in
            // the same order.
            m_ds = svc.VIEW_VIRTUALCHECK_PROCESSED(M_ID, M_KEY, StartDate, EndDate, OrderNumber);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Charges a stored payer. Unlike the transaction methods, the result uses the flattened
        /// report layout, so indexes follow the service's column order, and the stored response
        /// properties are not updated.
        /// </summary>
        public string[] Payer_Bankcard_Sale(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // CUSTOMER_ID and PAYER_ID are adjacent ints, so exchanging them compiles. The four
            // money and order values are strings.
            m_ds = svc.PAYER_BANKCARD_SALE(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Update_Recurring_Customer(string M_ID, string M_KEY, int CUSTOMER_ID, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE)
        {
            RECURRING svc = new RECURRING();
            // CUSTOMER_ID comes before CUSTOMER_TYPE; both are ints, so their order must match the
            // service signature.
            return svc.UPDATE_RECURRING_CUSTOMER(M_ID, M_KEY, CUSTOMER_ID, CUSTOMER_TYPE, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, HOLD, HOLD_MESSAGE, REFERENCE);
        }
        /// <summary>
        /// The argument order must match the service exactly. Many adjacent parameters are ints or
        /// strings of the same type, so a swap still compiles.
        /// </summary>
        public DataSet Create_Recurring_VirtualCheck_Payer_And_Transaction(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS, string START_DATE)
        {
            RECURRING svc = new RECURRING();
            // AMOUNT is a double here, unlike the string amounts of the transaction methods, so
            // COM callers must pass a number for it.
            return svc.CREATE_RECURRING_VIRTUALCHECK_PAYER_AND_TRANSACTION(M_ID, M_KEY, ACTIVE, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, RTE, ACCOUNT, ACCOUNT_TYPE, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS, START_DATE);
        }
        public DataSet Create_Recurring_Monthly_Schedule(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET)
        {
            RECURRING svc = new RECURRING();
            // MONTHLY_INTERVAL, DAY_OF_MONTH, NON_BUSINESS_DAYS and START_OFFSET are four adjacent
            // ints sent as given; no range is checked here.
            return svc.CREATE_RECURRING_MONTHLY_SCHEDULE(M_ID, M_KEY, SCHEDULE_DESCRIPTION, MONTHLY_INTERVAL, DAY_OF_MONTH, NON_BUSINESS_DAYS, START_OFFSET);
        }
        public string[] View_Recurring_Group_Listing(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Lists recurring groups. Group ids from it feed GROUP_ID in the recurring transaction
            // methods.
            m_ds = svc.VIEW_RECURRING_GROUP_LISTING(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// Cheque counterpart of Payer_Bankcard_Sale. It uses the same flattened layout and does
        /// not update the stored properties.
        /// </summary>
        public string[] Payer_VirtualCheck_Sale(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Same eight arguments, in the same order, as Payer_Bankcard_Sale, sent to
            // PAYER_VIRTUALCHECK_SALE.
            m_ds = svc.PAYER_VIRTUALCHECK_SALE(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Recurring_Payer_Listing(string M_ID, string M_KEY, int CUSTOMER_ID)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // CUSTOMER_ID is an int here; View_Recurring_Customer_Detail takes it as a string.
            m_ds = svc.VIEW_RECURRING_PAYER_LISTING(M_ID, M_KEY, CUSTOMER_ID);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Set_Recurring_Start_Date(string M_ID, string M_KEY, int PAYER_ID, string STARTDATE)
        {
            RECURRING svc = new RECURRING();
            // STARTDATE is a string sent without parsing, so its format must be one the gateway
            // accepts.
            return svc.SET_RECURRING_START_DATE(M_ID, M_KEY, PAYER_ID, STARTDATE);
        }
        public DataSet Update_Recurring_Bankcard_Payer(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR)
        {
            RECURRING svc = new RECURRING();
            // Takes the same field order as Create_Recurring_Bankcard_Payer, except that the int
            // identifier is PAYER_ID rather than CUSTOMER_ID.
            return svc.UPDATE_RECURRING_BANKCARD_PAYER(M_ID, M_KEY, PAYER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR);
        }
        /// <summary>
        /// Authorisation only against a stored payer, flattened the same way as
        /// Payer_Bankcard_Sale.
        /// </summary>
        public string[] Payer_Bankcard_authonly(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Same arguments as Payer_Bankcard_Sale. The result is flattened, so approval fields
            // are not at fixed slots.
            m_ds = svc.PAYER_BANKCARD_AUTHONLY(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Create_Recurring_VirtualCheck_Payer(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE)
        {
            RECURRING svc = new RECURRING();
            // The bank details come last in the order RTE, ACCOUNT, ACCOUNT_TYPE.
            return svc.CREATE_RECURRING_VIRTUALCHECK_PAYER(M_ID, M_KEY, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, RTE, ACCOUNT, ACCOUNT_TYPE);
        }
        /// <summary>
        /// CUSTOMER_ID is a string here but an int in the other recurring methods.
        /// </summary>
        public string[] View_Recurring_Customer_Detail(string M_ID, string M_KEY, string CUSTOMER_ID)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Passes CUSTOMER_ID as a string, so a COM caller supplies text here and an integer in
            // the other recurring calls.
            m_ds = svc.VIEW_RECURRING_CUSTOMER_DETAIL(M_ID, M_KEY, CUSTOMER_ID);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] View_Recurring_Payer_Detail(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // CUSTOMER_ID then PAYER_ID, both ints; exchanging them compiles.
            m_ds = svc.VIEW_RECURRING_PAYER_DETAIL(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Create_Recurring_Daily_Schedule(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int DAILY_INTERVAL, string START_DATE, int NON_BUSINESS_DAYS)
        {
            RECURRING svc = new RECURRING();
            // START_DATE sits between DAILY_INTERVAL and NON_BUSINESS_DAYS, a string between two
            // ints.
            return svc.CREATE_RECURRING_DAILY_SCHEDULE(M_ID, M_KEY, SCHEDULE_DESCRIPTION, DAILY_INTERVAL, START_DATE, NON_BUSINESS_DAYS);
        }
        public DataSet Create_Recurring_Bankcard_Payer_And_Transaction(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string START_DATE)
        {
            RECURRING svc = new RECURRING();
            // Like the cheque variant, but with card number and expiry month and year in place of
            // bank details, and no originator fields before START_DATE.
            return svc.CREATE_RECURRING_BANKCARD_PAYER_AND_TRANSACTION(M_ID, M_KEY, ACTIVE, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, START_DATE);
        }
        public string[] Search_Recurring_Monthly_Schedule(string M_ID, string M_KEY, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Same four ints, in the same order, as Create_Recurring_Monthly_Schedule, without the
            // description.
            m_ds = svc.SEARCH_RECURRING_MONTHLY_SCHEDULE(M_ID, M_KEY, MONTHLY_INTERVAL, DAY_OF_MONTH, NON_BUSINESS_DAYS, START_OFFSET);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Update_Recurring_Transaction(string M_ID, string M_KEY, int RECURRING_ID, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, int ACTIVE, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS)
        {
            RECURRING svc = new RECURRING();
            // Six ints run from RECURRING_ID to ACTIVE. ACTIVE comes after SCHEDULE_ID here,
            // whereas the create-payer-and-transaction methods take it before CUSTOMER_ID.
            return svc.UPDATE_RECURRING_TRANSACTION(M_ID, M_KEY, RECURRING_ID, CUSTOMER_ID, PAYER_ID, GROUP_ID, SCHEDULE_ID, ACTIVE, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS);
        }
        public string[] View_Recurring_Customer_Listing(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Lists customers for the merchant; customer ids from it feed the CUSTOMER_ID
            // arguments above.
            m_ds = svc.VIEW_RECURRING_CUSTOMER_LISTING(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// ACCOUNT_TYPE, ROUTING_NUMBER and ACCOUNT_NUMBER come in that order here.
        /// Create_Recurring_VirtualCheck_Payer takes RTE, ACCOUNT and ACCOUNT_TYPE instead.
        /// </summary>
        public DataSet Update_Recurring_VirtualCheck_Payer(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string ACCOUNT_TYPE, string ROUTING_NUMBER, string ACCOUNT_NUMBER)
        {
            RECURRING svc = new RECURRING();
            // Arguments are sent in the order received, so the account type, routing and account
            // number order given above must be kept by callers.
            return svc.UPDATE_RECURRING_VIRTUALCHECK_PAYER(M_ID, M_KEY, PAYER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, ACCOUNT_TYPE, ROUTING_NUMBER, ACCOUNT_NUMBER);
        }
        public string[] View_Recurring_VirtualCheck_Processed(string M_ID, string M_KEY, string StartDate, string EndDate)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Cheque counterpart of View_Recurring_Bankcard_Processed, with two date strings and
            // no order-number filter.
            m_ds = svc.VIEW_RECURRING_VIRTUALCHECK_PROCESSED(M_ID, M_KEY, StartDate, EndDate);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Get_Recurring_Expiration_Report(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            RECURRING svc = new RECURRING();
            // Only the merchant id and key are sent; the report is flattened like the other lists.
            m_ds = svc.GET_RECURRING_EXPIRATION_REPORT(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public DataSet Create_Recurring_Transaction(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS)
        {
            RECURRING svc = new RECURRING();
            // Takes no ACTIVE flag and no START_DATE, unlike the combined payer-and-transaction
            // create methods.
            return svc.CREATE_RECURRING_TRANSACTION(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS);
        }
        /// <summary>
        /// Debit card methods use the DEBIT_CARD client and the flattened layout. They never update
        /// the stored response properties.
        /// </summary>
        public string[] Debit_Card_Batch_Settlement(string M_ID, string M_KEY, string BATCH_COUNT, string BATCH_NET)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            DEBIT_CARD svc = new DEBIT_CARD();
            // BATCH_COUNT and BATCH_NET are strings passed as given; no totals are computed here.
            m_ds = svc.BATCH_SETTLEMENT(M_ID, M_KEY, BATCH_COUNT, BATCH_NET);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Debit_Card_Credit(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            DEBIT_CARD svc = new DEBIT_CARD();
            // T_TRACKDATA comes before T_AMT, the reverse of the swiped bankcard methods, where
            // the amount is first.
            m_ds = svc.CREDIT(M_ID, M_KEY, T_TRACKDATA, T_AMT, T_ORDERNUM, T_PIN, T_TERMINAL_NUMBER);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach ( DataRow row in m_dt.Rows)
            {
                foreach( DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        public string[] Debit_Card_Batch_Inquiry(string M_ID, string M_KEY)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            DEBIT_CARD svc = new DEBIT_CARD();
            // Sends only the merchant id and key and flattens the batch table like the reports.
            m_ds = svc.BATCH_INQUIRY(M_ID, M_KEY);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            return dataArray;
        }
        /// <summary>
        /// T_CASH_BACK_AMT sits between T_TAX and T_ORDERNUM. All values are passed as strings and
        /// are not parsed here.
        /// </summary>
        public string[] Debit_Card_Sale(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_TAX, string T_CASH_BACK_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER)
        {
            DataSet m_ds = new DataSet();
            DataTable m_dt;
            DEBIT_CARD svc = new DEBIT_CARD();
            // Nine arguments, with PIN and terminal number after the order number. The flattened
            // result does not fill the stored approval properties.
            m_ds = svc.SALE(M_ID, M_KEY, T_TRACKDATA, T_AMT, T_TAX, T_CASH_BACK_AMT, T_ORDERNUM, T_PIN, T_TERMINAL_NUMBER);
            m_dt = m_ds.Tables[0];
            string[] dataArray = new string[(m_dt.Columns.Count * Math.Max(1, m_dt.Rows.Count))];
            int i = 0;
            foreach (DataRow row in m_dt.Rows)
            {
                foreach (DataColumn col in m_dt.Columns)
                {
                    dataArray[i] = row[col].ToString();
                    i++;
                }
            }
            // Callers read approval and code by column position in the flattened array, since this
            // result has no fixed nine-slot layout.
            return dataArray;
        }
    }
}
