/*
 * Declares the COM-visible contract that outside callers use to reach this component. It has
 * read-only string properties and a long list of operations on card, check, debit-card, reporting
 * and recurring-billing data. Every operation takes the merchant identifier and key as its first
 * two arguments. Most operations return a string array. The recurring create and update calls
 * return a DataSet, and one delete call returns a bool. Nearly all parameters are strings, so
 * arguments passed in the wrong position still compile and are only caught, if at all, when the
 * call runs.
 */
using System;
using System.Runtime.InteropServices;
using System.Data;

namespace SY058SPS
{
  /// <summary>
  /// The fixed Guid is this interface's COM identity. Clients built against it expect this exact
  /// member layout under this ID. No InterfaceType attribute is given, so the interface is exposed
  /// as dual. Early-bound callers then reach members by declaration order, and late-bound callers
  /// reach them by DispId. Reordering, inserting or renumbering members breaks existing clients
  /// even when names are kept, so new members belong at the end with unused DispIds.
  /// </summary>
  [ComVisible(true), Guid("D95D5334-7592-4648-A1B1-53A4D6369590")]
  public interface ISY058SPS
  {

    /// <summary>
    /// The properties are get-only, so COM clients can read them but never assign them. None
    /// carries a DispId attribute, so the runtime assigns their dispatch numbers rather than taking
    /// them from this file. This interface shows only the getters; the values they hold depend on
    /// the implementing class.
    /// </summary>
    string ApprovalIndicator
    {get;}

    string SPS_Code
    {get;}

    string SPS_Message
    {get;}

    string FrontEndIndicator
    {get;}

    string CVVIndicator
    {get;}

    string AVSIndicator
    {get;}

    string RiskIndicator
    {get;}

    string SPS_Reference
    {get;}

    string SPS_OrderNumber
    {get;}

    string ServiceIndicator
    {get;}

    string SPS_Mode
    {get;}

    string Last4Digit
    {get;}

    /// <summary>
    /// DLLVersion ends the property block. Moving a property after the methods would shift every
    /// method's vtable slot for early-bound clients.
    /// </summary>
    string DLLVersion
    {get;}

    /// <summary>
    /// This is the only method whose credential parameters are written in lowercase. IDispatch name
    /// lookup by late-bound callers is normally case-insensitive, and positional callers are
    /// unaffected by the spelling.
    /// </summary>
    [DispId(1)]
    string[] Bankcard_Retail_Swipe_Sale(string m_id, string m_key, string t_amt, string t_trackdata);

    /// <summary>
    /// This is the 25-argument card layout shared by DispIds 2, 3, 4, 14 and 15. It runs
    /// credentials, billing name and address, email, card number, expiry and CVV, then customer
    /// number, amount, shipping, tax, order number, phone, fax and the shipping block. A client can
    /// reuse one argument list across all five.
    /// </summary>
    [DispId(2)]
    string[] BankCard_Sale(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(3)]
    string[] BankCard_Credit_Or_Refund(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(4)]
    string[] BankCard_Authonly(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    /// <summary>
    /// Force uses the same layout as Sale, but T_AUTH is inserted between T_TAX and T_ORDERNUM,
    /// making 26 arguments. A Sale call copied here without shifting would pass the order number as
    /// T_AUTH and the telephone as T_ORDERNUM.
    /// </summary>
    [DispId(5)]
    string[] BankCard_Force(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    /// <summary>
    /// This is the check layout shared by the PPD, RCK and TEL sales and by the PPD credit. It has
    /// an originator ID, a split name (first, middle initial, last, suffix), the address, routing
    /// number, account and account type, then the amount and shipping fields.
    /// </summary>
    [DispId(6)]
    string[] Virtual_Check_PPD_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(7)]
    string[] Virtual_Check_PPD_Credit(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    /// <summary>
    /// The CCD variants add C_EIN right after C_ORIGINATOR_ID. Every later argument therefore sits
    /// one position further right than in the PPD layout.
    /// </summary>
    [DispId(8)]
    string[] Virtual_Check_CCD_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(9)]
    string[] Virtual_Check_CCD_Credit(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    /// <summary>
    /// Web sale keeps the PPD layout and appends SSN, driver's licence state code, licence number
    /// and date of birth at the end. It has 32 arguments, and DispId 16 has the same signature.
    /// </summary>
    [DispId(10)]
    string[] Virtual_Check_Web_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB);

    [DispId(11)]
    string[] Virtual_Check_RCK_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    /// <summary>
    /// ARC sale inserts C_CHECK_NUMBER after C_ACCT_TYPE, before the amount. This is a different
    /// position from the CCD insertion.
    /// </summary>
    [DispId(12)]
    string[] Virtual_Check_ARC_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string C_CHECK_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(13)]
    string[] Virtual_Check_TEL_Sale(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(14)]
    string[] BankCard_Recurring_Sale(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(15)]
    string[] Bankcard_Recurring_Authonly(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY);

    [DispId(16)]
    string[] Virtual_Check_PPD_Sale_With_Authentication(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB);

    /// <summary>
    /// Prior-auth sale takes no card or customer data, only amounts plus the authorization code and
    /// a reference from an earlier transaction.
    /// </summary>
    [DispId(17)]
    string[] BankCard_Prior_Auth_Sale(string M_ID, string M_KEY, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_REFERENCE);

    /// <summary>
    /// Voids for checks here and for cards at DispId 25 take only a reference string, with no
    /// amount.
    /// </summary>
    [DispId(18)]
    string[] Virtual_Check_Void(string M_ID, string M_KEY, string T_REFERENCE);

    /// <summary>
    /// This is the keyed auth with address verification. It takes the plain keyed arguments (DispId
    /// 20) and appends C_ADDRESS and C_ZIP after the expiry. DispId 23 repeats this pattern for a
    /// sale.
    /// </summary>
    [DispId(19)]
    string[] BankCard_Retail_Keyed_Authonly_With_avs(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP);

    [DispId(20)]
    string[] BankCard_Retail_Keyed_Authonly(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP);

    [DispId(21)]
    string[] BankCard_Retail_Swiped_Authonly(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA);

    [DispId(22)]
    string[] Verify_eft_Service(string M_ID, string M_KEY);

    [DispId(23)]
    string[] BankCard_Retail_Keyed_Sale_With_avs(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP);

    /// <summary>
    /// Keyed force appends T_AUTH as the last argument. The full-card force at DispId 5 places it
    /// before the order number instead.
    /// </summary>
    [DispId(24)]
    string[] BankCard_Retail_Keyed_Force(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string T_AUTH);

    [DispId(25)]
    string[] BankCard_Void(string M_ID, string M_KEY, string T_REFERENCE);

    [DispId(26)]
    string[] Virtual_Check_Credit_By_Reference(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE);

    /// <summary>
    /// Both Verify calls (DispId 22 and 27) take only credentials.
    /// </summary>
    [DispId(27)]
    string[] Verify_BankCard_Service(string M_ID, string M_KEY);

    [DispId(28)]
    string[] BankCard_Retail_Keyed_Credit(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP);

    /// <summary>
    /// Unlike BankCard_Credit_Or_Refund, this credit takes no card data. It identifies the target
    /// by T_REFERENCE and takes T_AMT before it, so the order is amount then reference.
    /// </summary>
    [DispId(29)]
    string[] BankCard_Credit(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE);

    [DispId(30)]
    string[] BankCard_Retail_Swiped_Credit(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA);

    [DispId(31)]
    string[] BankCard_Retail_Keyed_Sale(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP);

    /// <summary>
    /// This is the only method with bool parameters. The two flags select which transaction
    /// families the summary includes. START_DATE and END_DATE are plain strings, and their format
    /// is not checked by this declaration.
    /// </summary>
    [DispId(32)]
    string[] View_Settled_Batch_Summary(string M_ID, string M_KEY, string START_DATE, string END_DATE, bool INCLUDE_BANKCARD, bool INCLUDE_VIRTUAL_CHECK);

    [DispId(33)]
    string[] View_Virtual_Check_Rejects_By_Date(string M_ID, string M_KEY, string START_DATE, string END_DATE);

    [DispId(34)]
    string[] View_Virtual_Check_Transaction_Detail(string M_ID, string M_KEY, string REFERENCE);

    [DispId(35)]
    string[] View_Settled_Batch_Summary_90(string M_ID, string M_KEY);

    [DispId(36)]
    string[] View_Virtual_Check_Rejects(string M_ID, string M_KEY, string REJECT_DATE);

    [DispId(37)]
    string[] View_Bankcard_Settled_Batch_Listing(string M_ID, string M_KEY, string BATCH_REFERENCE);

    [DispId(38)]
    string[] View_Bankcard_Transaction_Detail(string M_ID, string M_KEY, string REFERENCE);

    /// <summary>
    /// T_AMT is passed as a string here, as in the transaction calls, while the recurring calls
    /// below pass AMOUNT as a double.
    /// </summary>
    [DispId(39)]
    string[] View_Current_Batch_Listing(string M_ID, string M_KEY, string REFERENCE, string T_AMT);

    [DispId(40)]
    string[] View_Virtual_Check_Settled_Batch_Listing(string M_ID, string M_KEY, string BATCH_REFERENCE);

    [DispId(41)]
    string[] View_Virtual_Check_Repayments_30(string M_ID, string M_KEY);

    /// <summary>
    /// This has the same eight-parameter signature as Advance_Transaction_Search_100 at DispId 43.
    /// Swapping the two calls still compiles, and only the DispId tells them apart for late-bound
    /// callers.
    /// </summary>
    [DispId(42)]
    string[] Transaction_Status_Changed_Search(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE, string ORDER_NUMBER, string REFERENCE);

    [DispId(43)]
    string[] Advance_Transaction_Search_100(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE, string ORDER_NUMBER, string REFERENCE);

    [DispId(44)]
    string[] View_Virtual_Check_Originator_Listing(string M_ID, string M_KEY);

    /// <summary>
    /// The basic search takes only the first four filters of the advanced search, in the same
    /// order.
    /// </summary>
    [DispId(45)]
    string[] Basic_Transaction_Search_100(string M_ID, string M_KEY, string CUSTOMER_NAME, string AMOUNT, string START_DATE, string END_DATE);

    /// <summary>
    /// DispIds jump from 45 to 56 here. Existing numbers must stay tied to their members. Recurring
    /// payer calls identify the customer by an int CUSTOMER_ID. Card expiry is split into separate
    /// month and year strings instead of the single C_EXP used by the transaction calls.
    /// </summary>
    [DispId(56)]
    DataSet Create_Recurring_Bankcard_Payer(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR);

    [DispId(57)]
    string[] View_Recurring_Schedule_Listing(string M_ID, string M_KEY);

    [DispId(58)]
    string[] View_Bankcard_Processed(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber);

    /// <summary>
    /// This is the only member returning bool. Callers get a single flag back instead of the string
    /// array or DataSet the other calls return.
    /// </summary>
    [DispId(59)]
    bool Delete_vt_Payer(string M_ID, string M_KEY, int PAYER_ID);

    /// <summary>
    /// Flags such as CUSTOMER_TYPE and HOLD are ints, not bools, so COM callers must pass numbers.
    /// Update_Recurring_Customer (DispId 68) takes the same list with CUSTOMER_ID inserted first.
    /// </summary>
    [DispId(60)]
    DataSet Create_Recurring_Customer(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE);

    /// <summary>
    /// The search uses the daily-schedule fields without a description or start date. The create
    /// call (DispId 80) places START_DATE between DAILY_INTERVAL and NON_BUSINESS_DAYS, so the two
    /// argument lists do not line up.
    /// </summary>
    [DispId(61)]
    string[] Search_Recurring_Daily_Schedule(string M_ID, string M_KEY, int DAILY_INTERVAL, int NON_BUSINESS_DAYS);

    [DispId(62)]
    string[] View_Recurring_Transaction_Detail(string M_ID, string M_KEY, int RECURRING_ID);

    [DispId(63)]
    DataSet Create_Recurring_Group(string M_ID, string M_KEY, string GROUP_DESCRIPTION);

    [DispId(64)]
    string[] View_Recurring_Transaction_Listing(string M_ID, string M_KEY, int ACTIVE, int GROUP_ID, int SCHEDULE_ID, int SORT);

    [DispId(65)]
    string[] View_Recurring_Bankcard_Processed(string M_ID, string M_KEY, string StartDate, string EndDate);

    [DispId(66)]
    string[] View_VirtualCheck_Processed(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber);

    /// <summary>
    /// The Payer_ sale, check sale and authonly (DispId 67, 72, 76) share one signature. The stored
    /// payer is selected by CUSTOMER_ID and PAYER_ID, and the per-call amounts are strings.
    /// </summary>
    [DispId(67)]
    string[] Payer_Bankcard_Sale(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM);

    [DispId(68)]
    DataSet Update_Recurring_Customer(string M_ID, string M_KEY, int CUSTOMER_ID, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE);

    /// <summary>
    /// This combined check call has 31 arguments. It adds RTE, ACCOUNT and ACCOUNT_TYPE, group and
    /// schedule IDs, a double AMOUNT, and TIMES_TO_PROCESS with an int INDEFINITE. It ends with
    /// REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS and START_DATE.
    /// </summary>
    [DispId(69)]
    DataSet Create_Recurring_VirtualCheck_Payer_And_Transaction(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS, string START_DATE);

    /// <summary>
    /// Create and search for monthly schedules (DispId 70 and 82) pass MONTHLY_INTERVAL,
    /// DAY_OF_MONTH, NON_BUSINESS_DAYS and START_OFFSET in the same order. The create call puts a
    /// description first.
    /// </summary>
    [DispId(70)]
    DataSet Create_Recurring_Monthly_Schedule(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET);

    [DispId(71)]
    string[] View_Recurring_Group_Listing(string M_ID, string M_KEY);

    [DispId(72)]
    string[] Payer_VirtualCheck_Sale(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM);

    [DispId(73)]
    string[] View_Recurring_Payer_Listing(string M_ID, string M_KEY, int CUSTOMER_ID);

    /// <summary>
    /// The start date is set per payer through PAYER_ID and passed as a string, here spelled
    /// STARTDATE without an underscore.
    /// </summary>
    [DispId(74)]
    DataSet Set_Recurring_Start_Date(string M_ID, string M_KEY, int PAYER_ID, string STARTDATE);

    [DispId(75)]
    DataSet Update_Recurring_Bankcard_Payer(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR);

    [DispId(76)]
    string[] Payer_Bankcard_authonly(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM);

    [DispId(77)]
    DataSet Create_Recurring_VirtualCheck_Payer(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE);

    /// <summary>
    /// This is the only recurring call that takes CUSTOMER_ID as a string. Every other CUSTOMER_ID
    /// parameter is an int, so callers reusing an int variable need a conversion here.
    /// </summary>
    [DispId(78)]
    string[] View_Recurring_Customer_Detail(string M_ID, string M_KEY, string CUSTOMER_ID);

    [DispId(79)]
    string[] View_Recurring_Payer_Detail(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID);

    [DispId(80)]
    DataSet Create_Recurring_Daily_Schedule(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int DAILY_INTERVAL, string START_DATE, int NON_BUSINESS_DAYS);

    /// <summary>
    /// This is the card counterpart of DispId 69, with 29 arguments. Card number and split expiry
    /// replace the bank fields, and ORIGINATOR_ID and ORIGINATOR_TRAN_CLASS are absent. START_DATE
    /// therefore follows REFERENCE directly.
    /// </summary>
    [DispId(81)]
    DataSet Create_Recurring_Bankcard_Payer_And_Transaction(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string START_DATE);

    [DispId(82)]
    string[] Search_Recurring_Monthly_Schedule(string M_ID, string M_KEY, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET);

    /// <summary>
    /// Compared with Create_Recurring_Transaction (DispId 92), the update inserts RECURRING_ID
    /// first and ACTIVE after SCHEDULE_ID. Every argument from AMOUNT onward moves two places
    /// right.
    /// </summary>
    [DispId(83)]
    DataSet Update_Recurring_Transaction(string M_ID, string M_KEY, int RECURRING_ID, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, int ACTIVE, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS);

    [DispId(84)]
    string[] View_Recurring_Customer_Listing(string M_ID, string M_KEY);

    /// <summary>
    /// The bank fields come in the order ACCOUNT_TYPE, ROUTING_NUMBER, ACCOUNT_NUMBER.
    /// Create_Recurring_VirtualCheck_Payer (DispId 77) uses RTE, ACCOUNT, ACCOUNT_TYPE, so copying
    /// a create call's argument list here would put the type into the routing slot.
    /// </summary>
    [DispId(85)]
    DataSet Update_Recurring_VirtualCheck_Payer(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string ACCOUNT_TYPE, string ROUTING_NUMBER, string ACCOUNT_NUMBER);

    [DispId(86)]
    string[] View_Recurring_VirtualCheck_Processed(string M_ID, string M_KEY, string StartDate, string EndDate);

    [DispId(87)]
    string[] Get_Recurring_Expiration_Report(string M_ID, string M_KEY);

    /// <summary>
    /// The settlement count and net total are passed as strings, like the other amount fields.
    /// </summary>
    [DispId(88)]
    string[] Debit_Card_Batch_Settlement(string M_ID, string M_KEY, string BATCH_COUNT, string BATCH_NET);

    [DispId(89)]
    string[] Debit_Card_Credit(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER);

    [DispId(90)]
    string[] Debit_Card_Batch_Inquiry(string M_ID, string M_KEY);

    /// <summary>
    /// The debit sale adds T_TAX and T_CASH_BACK_AMT between T_AMT and T_ORDERNUM. The debit credit
    /// at DispId 89 has neither, so its order number is the fifth argument rather than the seventh.
    /// </summary>
    [DispId(91)]
    string[] Debit_Card_Sale(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_TAX, string T_CASH_BACK_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER);

    /// <summary>
    /// This creates a schedule entry for an existing customer and payer, using the same fields as
    /// Update_Recurring_Transaction. It has no RECURRING_ID and no ACTIVE flag, and it keeps the
    /// same order from AMOUNT onward.
    /// </summary>
    [DispId(92)]
    DataSet Create_Recurring_Transaction(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS);
  }
}
