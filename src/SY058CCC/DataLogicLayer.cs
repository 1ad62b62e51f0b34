/*
 * Dispatches a payment request to one method of an SY058SPS object, chosen by a transaction-type
 * string, and returns that method's string array. A second method turns a response code string
 * into readable text. Processing receives every customer, card, check, shipping, batch and debit
 * field as a string. Each transaction type forwards only the subset it needs, in the positional
 * order its target method expects. No state is kept between calls: each Processing call builds a
 * fresh SY058SPS object, and ResponseErrorMessage is a fixed lookup. Any exception during dispatch
 * is caught and its message is returned as a one-element array instead of propagating.
 */
using System;
using System.Web.Services.Protocols;

namespace SY058CCC
{
    /// <summary>
    /// Declares no fields, so one instance can serve any number of calls. Each method depends only
    /// on its arguments and, for Processing, on what the SY058SPS object returns.
    /// </summary>
    public class DataLogicLayer
    {
        #region Controler class for conntact UI and CCCharges class

        /// <summary>
        /// Nothing is parsed, trimmed or validated here. Values such as strAmount, cc_expiry and
        /// track_data reach the target method exactly as given. The returned array is one of three
        /// things: whatever the selected method returns, an empty array when no case matches, or a
        /// single element holding an exception message.
        /// </summary>
        public string[] Processing(string strSourceModule, string strTransactionType, string strMerchantId, string strMerchantKey,
                                string c_originatorID, string c_ein, string c_check_number, string c_fname,
                                string c_mname, string c_lname, string c_suffix, string c_name, string c_Address, string c_city, string c_state, string c_zip, string c_country, string c_email, string c_rte,
                                string c_acct, string c_acct_type, string cc_number, string cc_expiry, string cc_cvv, string strAmount, string t_customernumber, string t_shippng, string t_tax, string t_auth, string t_ordernumber,
                                string c_phone, string c_fax, string c_ship_name, string c_ship_address, string c_ship_city, string c_ship_state, string c_ship_zip, string c_ship_country, string c_ssn, string c_dl_state_code, string c_dl_number, string c_dob,
                                string track_data, string t_reference, string strBatch_Count, string strBatch_Net, string t_pin, string terminal_no, string t_cash_back_amt)
        {
            // Starts as an empty array because the switch below has no default branch. An
            // unrecognised type such as "BANKCARD_SWIPE" therefore falls through and comes back
            // with length 0.
            string[] result = new string[0];

            // The try covers both constructing the SY058SPS object and the dispatched call, so a
            // failure in either ends up in the catch below.
            try
            {
                // A new instance is created per call, so nothing from a previous request is reused
                // through this object.
                SY058SPS.SY058SPS objSPS = new SY058SPS.SY058SPS();

                // Uppercasing makes the match case-insensitive, so "bankcard_sale" and
                // "BankCard_Sale" both select the BANKCARD_SALE case. A null type throws
                // NullReferenceException here, and the catch turns it into a one-element array
                // holding that exception's message.
                switch (strTransactionType.ToUpper())
                {
                    // Sends only the amount and the raw track_data, with no keyed card, cardholder
                    // or address fields. This label spells SWIPE, while the swiped auth-only and
                    // credit labels below spell SWIPED, so callers must send each spelling
                    // exactly.
                    case "BANKCARD_RETAIL_SWIPE_SALE":
                        result = objSPS.Bankcard_Retail_Swipe_Sale(strMerchantId, strMerchantKey, strAmount, track_data);
                        break;           

                    // The card-not-present cases pass the same 25 arguments in this order:
                    // credentials, single c_name, address block, card number, expiry, CVV,
                    // customer number, amounts, order number, contact details and shipping block.
                    // Every parameter is a string, so swapping two arguments still compiles; check
                    // the order against the target method's signature whenever a case is edited.
                    case "BANKCARD_SALE":
                        result = objSPS.BankCard_Sale(strMerchantId, strMerchantKey, c_name, c_Address, c_city, c_state,
                                             c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv, t_customernumber,
                                             strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Uses the same 25-argument list as BANKCARD_SALE; only the called method
                    // differs.
                    case "BANKCARD_CREDIT_OR_REFUND":
                        result = objSPS.BankCard_Credit_Or_Refund(strMerchantId, strMerchantKey, c_name, c_Address, c_city, c_state,
                                             c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv, t_customernumber,
                                             strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Same 25-argument list as BANKCARD_SALE, sent to the auth-only method.
                    case "BANKCARD_AUTHONLY":
                        result = objSPS.BankCard_Authonly(strMerchantId, strMerchantKey, c_name, c_Address, c_city, c_state,
                                           c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv, t_customernumber,
                                           strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;

                    // Matches BANKCARD_SALE's list except that t_auth sits between t_tax and
                    // t_ordernumber, making 26 arguments. Every later argument shifts one place
                    // compared with the sale case. The 900021 text below describes this
                    // authorization code as required for Force transactions.
                    case "BANKCARD_FORCE":
                        result = objSPS.BankCard_Force(strMerchantId, strMerchantKey, c_name, c_Address, c_city, c_state,
                                         c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv, t_customernumber,
                                         strAmount, t_shippng, t_tax, t_auth, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;


                    // The check cases replace c_name with c_originatorID and the split name fields
                    // c_fname, c_mname, c_lname and c_suffix. They also replace the card fields
                    // with c_rte, c_acct and c_acct_type, and pass no t_customernumber. This PPD
                    // list has 28 arguments.
                    case "VIRTUAL_CHECK_PPD_SALE":
                        result = objSPS.Virtual_Check_PPD_Sale(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname,
                                          c_lname, c_suffix, c_Address, c_city, c_state, c_zip, c_country, c_email,
                                          c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Same 28 arguments, in the same order, as the PPD sale case.
                    case "VIRTUAL_CHECK_PPD_CREDIT":
                        result = objSPS.Virtual_Check_PPD_Credit(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname,
                                         c_lname, c_suffix, c_Address, c_city, c_state, c_zip, c_country, c_email,
                                         c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // The CCD cases insert c_ein right after c_originatorID, giving 29 arguments.
                    // Everything after it sits one position later than in the PPD cases.
                    case "VIRTUAL_CHECK_CCD_SALE":
                        result = objSPS.Virtual_Check_CCD_Sale(strMerchantId, strMerchantKey, c_originatorID, c_ein, c_fname, c_mname,
                                        c_lname, c_suffix, c_Address, c_city, c_state, c_zip, c_country, c_email,
                                        c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Same 29-argument list as the CCD sale case, with c_ein in the fourth
                    // position.
                    case "VIRTUAL_CHECK_CCD_CREDIT":
                        result = objSPS.Virtual_Check_CCD_Credit(strMerchantId, strMerchantKey, c_originatorID, c_ein, c_fname, c_mname,
                                       c_lname, c_suffix, c_Address, c_city, c_state, c_zip, c_country, c_email, c_rte,
                                       c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Takes the 28-argument PPD list and appends c_ssn, c_dl_state_code,
                    // c_dl_number and c_dob at the end, for 32 arguments.
                    case "VIRTUAL_CHECK_WEB_SALE":
                        result = objSPS.Virtual_Check_Web_Sale(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname, c_lname, c_suffix,
                                        c_Address, c_city, c_state, c_zip, c_country, c_email, c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax,
                                        t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country, c_ssn, c_dl_state_code, c_dl_number, c_dob);
                        break;
                    // Same 28-argument shape as the PPD sale case.
                    case "VIRTUAL_CHECK_RCK_SALE":
                        result = objSPS.Virtual_Check_RCK_Sale(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname, c_lname, c_suffix, c_Address, c_city, c_state, c_zip,
                                                             c_country, c_email, c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city,
                                                             c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // The only case that forwards c_check_number. It sits between c_acct_type and
                    // strAmount, so the list has 29 arguments and the amount moves back one place.
                    case "VIRTUAL_CHECK_ARC_SALE":
                        result = objSPS.Virtual_Check_ARC_Sale(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname, c_lname, c_suffix, c_Address, c_city, c_state, c_zip,
                                                               c_country, c_email, c_rte, c_acct, c_acct_type, c_check_number, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city,
                                                               c_ship_state, c_ship_zip, c_ship_country);
                        break;
                    // Same 28-argument shape as the PPD sale case.
                    case "VIRTUAL_CHECK_TEL_SALE":
                        result = objSPS.Virtual_Check_TEL_Sale(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname, c_lname, c_suffix, c_Address, c_city, c_state, c_zip,
                                                               c_country, c_email, c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone, c_fax, c_ship_name, c_ship_address, c_ship_city,
                                                               c_ship_state, c_ship_zip, c_ship_country);
                        break;

                    // Same 25-argument list and order as BANKCARD_SALE.
                    case "BANKCARD_RECURRING_SALE":
                        result = objSPS.BankCard_Recurring_Sale(strMerchantId, strMerchantKey, c_name, c_Address, c_city,
                                             c_state, c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv,
                                             t_customernumber, strAmount, t_shippng, t_tax, t_ordernumber, c_phone,
                                             c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;

                    // Same 25-argument list as BANKCARD_SALE; note the target method name is cased
                    // Bankcard, not BankCard.
                    case "BANKCARD_RECURRING_AUTHONLY":
                        result = objSPS.Bankcard_Recurring_Authonly(strMerchantId, strMerchantKey, c_name, c_Address, c_city,
                                             c_state, c_zip, c_country, c_email, cc_number, cc_expiry, cc_cvv,
                                             t_customernumber, strAmount, t_shippng, t_tax, t_ordernumber, c_phone,
                                             c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country);
                        break;

                    // Same 32-argument list as VIRTUAL_CHECK_WEB_SALE, ending with c_ssn,
                    // c_dl_state_code, c_dl_number and c_dob.
                    case "VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION":
                        result = objSPS.Virtual_Check_PPD_Sale_With_Authentication(strMerchantId, strMerchantKey, c_originatorID, c_fname, c_mname,
                                         c_lname, c_suffix, c_Address, c_city, c_state, c_zip, c_country, c_email,
                                         c_rte, c_acct, c_acct_type, strAmount, t_shippng, t_tax, t_ordernumber, c_phone,
                                         c_fax, c_ship_name, c_ship_address, c_ship_city, c_ship_state, c_ship_zip, c_ship_country,
                                         c_ssn, c_dl_state_code, c_dl_number, c_dob);
                        break;

                    // Passes t_auth and t_reference together with amount, shipping and tax. No
                    // card or customer fields are sent.
                    case "BANKCARD_PRIOR_AUTH_SALE":
                        result = objSPS.BankCard_Prior_Auth_Sale(strMerchantId, strMerchantKey, strAmount, t_shippng, t_tax, t_auth, t_reference);
                        break;

                    // Sends only the credentials and t_reference. The 900022 text below describes
                    // the reference as required for Void by Reference.
                    case "VIRTUAL_CHECK_VOID":
                        result = objSPS.Virtual_Check_Void(strMerchantId, strMerchantKey, t_reference);
                        break;


                    // Adds only c_Address and c_zip to the amount, card number and expiry, for 7
                    // arguments. The 920002 text below is the address verification failure
                    // message.
                    case "BANKCARD_RETAIL_KEYED_AUTHONLY_WITH_AVS":
                        result = objSPS.BankCard_Retail_Keyed_Authonly_With_avs(strMerchantId, strMerchantKey, strAmount,
                                                        cc_number, cc_expiry, c_Address, c_zip);
                        break;
                    // Keyed auth-only without address data: credentials, amount, card number and
                    // expiry, 5 arguments.
                    case "BANKCARD_RETAIL_KEYED_AUTHONLY":
                        result = objSPS.BankCard_Retail_Keyed_Authonly(strMerchantId, strMerchantKey, strAmount,
                                                       cc_number, cc_expiry);
                        break;
                    // Same shape as the swipe sale case: credentials, amount and track_data only.
                    case "BANKCARD_RETAIL_SWIPED_AUTHONLY":
                        result = objSPS.BankCard_Retail_Swiped_Authonly(strMerchantId, strMerchantKey, strAmount, track_data);
                        break;
                    // Only the merchant id and key are sent; no amount or card data.
                    case "VERIFY_EFT_SERVICE":
                        result = objSPS.Verify_eft_Service(strMerchantId, strMerchantKey);
                        break;
                    // Same 7-argument shape as the keyed auth-only with AVS case.
                    case "BANKCARD_RETAIL_KEYED_SALE_WITH_AVS":
                        result = objSPS.BankCard_Retail_Keyed_Sale_With_avs(strMerchantId, strMerchantKey, strAmount,
                                                    cc_number, cc_expiry, c_Address, c_zip);
                        break;
                    // Keyed force appends t_auth after cc_expiry, unlike the 26-argument
                    // BANKCARD_FORCE case, which carries full address and shipping data.
                    case "BANKCARD_RETAIL_KEYED_FORCE":
                        result = objSPS.BankCard_Retail_Keyed_Force(strMerchantId, strMerchantKey, strAmount,
                                                cc_number, cc_expiry, t_auth);
                        break;
                    // Card void takes only credentials and t_reference, like the check void above.
                    case "BANKCARD_VOID":
                        result = objSPS.BankCard_Void(strMerchantId, strMerchantKey, t_reference);
                        break;
                    // Adds strAmount before t_reference, so the credit amount can be given
                    // alongside the referenced transaction.
                    case "VIRTUAL_CHECK_CREDIT_BY_REFERENCE":
                        result = objSPS.Virtual_Check_Credit_By_Reference(strMerchantId, strMerchantKey, strAmount, t_reference);
                        break; 
                    // Same credentials-only shape as VERIFY_EFT_SERVICE.
                    case "VERIFY_BANKCARD_SERVICE":
                        result = objSPS.Verify_BankCard_Service(strMerchantId, strMerchantKey);
                        break; 
                    // Same 5-argument shape as the keyed sale and keyed auth-only cases.
                    case "BANKCARD_RETAIL_KEYED_CREDIT":
                        result = objSPS.BankCard_Retail_Keyed_Credit(strMerchantId, strMerchantKey, strAmount,
                                                     cc_number, cc_expiry);
                        break;
                    // Takes only amount and t_reference, unlike BANKCARD_CREDIT_OR_REFUND, which
                    // needs the full card, address and shipping list.
                    case "BANKCARD_CREDIT":
                        result = objSPS.BankCard_Credit(strMerchantId, strMerchantKey, strAmount, t_reference);
                        break;
                    // Swiped credit sends amount and track_data, in the same order as the other
                    // retail swipe cases.
                    case "BANKCARD_RETAIL_SWIPED_CREDIT":
                        result = objSPS.BankCard_Retail_Swiped_Credit(strMerchantId, strMerchantKey, strAmount, track_data);
                        break;
                    // Keyed sale: credentials, amount, card number and expiry, with no CVV or
                    // address.
                    case "BANKCARD_RETAIL_KEYED_SALE":
                        result = objSPS.BankCard_Retail_Keyed_Sale(strMerchantId, strMerchantKey, strAmount,
                                                   cc_number, cc_expiry);
                        break;
                    // Credentials only, like the verify cases.
                    case "DEBIT_CARD_BATCH_INQUIRY":
                        result = objSPS.Debit_Card_Batch_Inquiry(strMerchantId, strMerchantKey);
                        break;
                    // The only case that forwards strBatch_Count and strBatch_Net; no amount or
                    // card data is sent.
                    case "DEBIT_CARD_BATCH_SETTLEMENT":
                        result = objSPS.Debit_Card_Batch_Settlement(strMerchantId, strMerchantKey, strBatch_Count, strBatch_Net);
                        break;
                    // Debit passes track_data before strAmount, the reverse of the retail swipe
                    // cases, and adds t_ordernumber, t_pin and terminal_no.
                    case "DEBIT_CARD_CREDIT":
                        result = objSPS.Debit_Card_Credit(strMerchantId, strMerchantKey, track_data, strAmount,
                                        t_ordernumber, t_pin, terminal_no);
                        break;
                    // Like the debit credit, but inserts t_tax and t_cash_back_amt between
                    // strAmount and t_ordernumber, for 9 arguments. This is the only case using
                    // t_cash_back_amt.
                    case "DEBIT_CARD_SALE":
                        result = objSPS.Debit_Card_Sale(strMerchantId, strMerchantKey, track_data, strAmount, t_tax,
                                        t_cash_back_amt, t_ordernumber, t_pin, terminal_no);
                        break;
                }
            }
            catch (Exception ex)
            {
                // Replaces whatever result held with exactly one element, so a failure always
                // yields a length of 1. The element is the exception text, not a code. Passing it
                // to ResponseErrorMessage therefore gives "Unknown error" unless the text equals a
                // listed code.
                result = new string[1];
                result[0] = ex.Message;
            }

            // Returns the dispatched array unchanged; no element is inspected or translated here.
            return result;
        }

        /// <summary>
        /// Maps an exact code string to fixed display text through one switch. Matching is ordinal
        /// and case-sensitive with no trimming: "900005" returns the zip code message, while "
        /// 900005" falls to the default. Leading zeros count, so "1" is unknown but "000001" is
        /// listed.
        /// </summary>
        public string ResponseErrorMessage(string errCode)
        {
            // Every branch, including the default, assigns a non-empty literal, so this initial
            // empty value is never returned.
            string errMessage = string.Empty;

            // A null errCode matches no case and reaches the default, returning "Unknown error"
            // rather than throwing.
            switch (errCode)
            {
                #region Web service error code
                // Has five digits, unlike the six-digit codes below. "000000" is not listed and
                // maps to "Unknown error".
                case "00000":
                    errMessage = "Server Error, Please contact Sage for assistance or more information.";
                    break;
                // Same text as 999999 further down. Environment.NewLine splits the text into two
                // lines, so the line break is CRLF or LF depending on the platform running the
                // code.
                case "711711":
                    errMessage = "Please log into the Virtual Terminal to review your transaction history to determine the status of this" + Environment.NewLine + "transaction. If you need assistance, please contact Technical Support at 877-470-4001.";
                    break;
                // 900000 through 900035 are consecutive, each naming one input field or rule. Most
                // of these fields match arguments that Processing forwards, such as t_ordernumber,
                // c_zip and cc_number.
                case "900000":
                    errMessage = "Order number value is invalid or was left blank";
                    break;
                case "900001":
                    errMessage = "Name value is invalid or was left blank";
                    break;
                case "900002":
                    errMessage = "Address value is invalid or was left blank";
                    break;
                case "900003":
                    errMessage = "City value is invalid or was left blank";
                    break;
                case "900004":
                    errMessage = "State value is invalid or was left blank";
                    break;
                case "900005":
                    errMessage = "Zip code value is invalid or was left blank";
                    break;
                case "900006":
                    errMessage = "Country value is invalid or was left blank";
                    break;
                case "900007":
                    errMessage = "Telephone value is invalid or was left blank";
                    break;
                case "900008":
                    errMessage = "Fax value is invalid or was left blankk";
                    break;
                case "900009":
                    errMessage = "Email value is invalid or was left blank";
                    break;
                case "900010":
                    // Unlike 900000 to 900009, the shipping texts say only "invalid", not "left
                    // blank".
                    errMessage = "Shipping address name value is invalid";
                    break;
                case "900011":
                    errMessage = "Shipping Address value is invalid";
                    break;
                case "900012":
                    errMessage = "Shipping city value is invalid";
                    break;
                case "900013":
                    errMessage = "Shipping state value is invalid";
                    break;
                case "900014":
                    errMessage = "Shipping zip code value is invalid";
                    break;
                case "900015":
                    errMessage = "Shipping country value is invalid";
                    break;
                case "900016":
                    errMessage = "Credit card number value is invalid";
                    break;
                case "900017":
                    errMessage = "Expiration date value is invalid";
                    break;
                case "900018":
                    errMessage = "CVV(card verification value)value is invalid or was left blank(if set to required)";
                    break;
                case "900019":
                    // Mentions shipping and tax, which Processing forwards as t_shippng and t_tax
                    // alongside strAmount in the card-not-present and check cases.
                    errMessage = "Grand Total must equal > $0.00. Please check subtotal, shipping and tax values";
                    break;
                case "900020":
                    errMessage = "Transaction Code value is in an invalid format or was left blank";
                    break;
                case "900021":
                    errMessage = "Authorization code is invalid or was left blank(required for Force transactions)";
                    break;
                case "900022":
                    errMessage = "Reference value is invalid or was left blank(Required for Force or Void by Reference)";
                    break;
                case "900023":
                    // Track data is what the swiped retail and debit cases in Processing send in
                    // place of keyed card fields.
                    errMessage = "Track Data value is invalid or was left blank(required for debit and retail transactions)";
                    break;
                case "900024":
                    errMessage = "Tracking number is invalid";
                    break;
                case "900025":
                    errMessage = "Customer number value is invalid(used only for PCLIII transactions)";
                    break;
                case "900026":
                    errMessage = "Shipping company value is invalid";
                    break;
                case "900027":
                    errMessage = "Recurring value is invalid (must be = 0 or 1)";
                    break;
                case "900028":
                    errMessage = "Recurring value is invalid";
                    break;
                case "900029":
                    errMessage = "Recurring internal value is invalid(must be numeric)";
                    break;
                case "900030":
                    errMessage = "Recurring indefinite value is invalid or was left blank";
                    break;
                case "900031":
                    errMessage = "Recurring time to process value is invalid (must be numeric)";
                    break;
                case "900032":
                    errMessage = "Recurring non business days value is invalid";
                    break;
                case "900033":
                    errMessage = "Recurring Group was left blank or group not found";
                    break;
                case "900034":
                    errMessage = "Recurring start date value is invalid or was left blank";
                    break;
                case "900035":
                    // Relates to t_pin, which Processing forwards only in the debit credit and
                    // debit sale cases.
                    errMessage = "Pin number entered is incorrect(required for Pin-debit transactions)";
                    break;
                #endregion
                #region Merchant account error codes
                // 910000 to 910005 are consecutive merchant account restrictions; 911911 is a
                // separate entry with no neighbours.
                case "910000":
                    errMessage = "The transaction you are trying to submit is not allowed. Please contact Technical Support, 877-470-4001";
                    break;
                case "910001":
                    errMessage = "Visa card type transactions are not allowed";
                    break;
                case "910002":
                    errMessage = "MasterCard card type transactions are not allowed";
                    break;
                case "910003":
                    errMessage = "American Express card type transactions are not allowed";
                    break;
                case "910004":
                    errMessage = "Discover card type transactions are not allowed";
                    break;
                case "910005":
                    errMessage = "Card type transactions are not allowed";
                    break;
                // Covers the credentials that every case in Processing passes as its first two
                // arguments, strMerchantId and strMerchantKey.
                case "911911":
                    errMessage = "M_id or M_key incorrect, XML Web Services not enabled in VT, or Post request is not at least 128-bit encrypted";
                    break;
                #endregion
                #region Transaction specific error codes
                // 920000 to 920002 are consecutive; 920050 and 999999 stand apart, and codes
                // between them fall to the default.
                case "920000":
                    errMessage = "Item not found. Please contact Technical Support for assistance, 877-470-4001";
                    break;
                case "920001":
                    errMessage = "No corresponding sale found within last 6 months, credit couldn't be issued";
                    break;
                case "920002":
                    errMessage = "Address Verification Service failure";
                    break;
                case "920050":
                    errMessage = "A debit transaction can not be voided";
                    break;
                // Shares its full text with 711711, so callers cannot tell these two codes apart
                // from the message alone.
                case "999999":
                    errMessage = "Please log into the Virtual Terminal to review your transaction history to determine the status of this" + Environment.NewLine + "transaction. If you need assistance, please contact Technical Support at 877-470-4001.";
                    break;
                #endregion
                #region Debit card error codes
                // Despite the region name, this block includes approval texts. 000001, 000003 and
                // 000006 through 000010 map to "Credit Card Approved"; 000002, 000004 and 000005
                // map to "Credit Card Declined". A known code here does not by itself mean
                // failure.
                case "000001":
                    errMessage = "Credit Card Approved";
                    break;
                case "000002":
                    errMessage = "Credit Card Declined";
                    break;
                case "000003":
                    errMessage = "Credit Card Approved";
                    break;
                case "000004":
                    errMessage = "Credit Card Declined";
                    break;
                case "000005":
                    errMessage = "Credit Card Declined";
                    break;
                case "000006":
                    errMessage = "Credit Card Approved";
                    break;
                case "000007":
                    errMessage = "Credit Card Approved";
                    break;
                case "000008":
                    errMessage = "Credit Card Approved";
                    break;
                case "000009":
                    errMessage = "Credit Card Approved";
                    break;
                case "000010":
                    errMessage = "Credit Card Approved";
                    break;
                // From here the codes are not contiguous. Gaps such as 000011, 000014 or 000020
                // are not listed and fall to the default.
                case "000012":
                    errMessage = "Invalid transacton";
                    break;
                case "000013":
                    errMessage = "Invalid amount";
                    break;
                case "000015":
                    errMessage = "No such issuer. There is an issue with the Debit Sharing Group this card belongs to";
                    break;
                case "000019":
                    errMessage = "Re-enter transaction";
                    break;
                case "000021":
                    errMessage = "Unable to back out transaction";
                    break;
                case "000028":
                    errMessage = "No Reply. File is temporarily unavailable";
                    break;
                case "000039":
                    errMessage = "No credit account";
                    break;
                case "000041":
                    errMessage = "Lost card, pick up (fraud account)";
                    break;
                case "000043":
                    errMessage = "Stolen card, pick up (fraud account)";
                    break;
                case "000051":
                    errMessage = "Insufficient funds";
                    break;
                case "000052":
                    errMessage = "No checking account";
                    break;
                case "000053":
                    errMessage = "No savings account";
                    break;
                case "000054":
                    errMessage = "Expired card";
                    break;
                case "000055":
                    errMessage = "Incorrect PIN";
                    break;
                case "000057":
                    errMessage = "Transaction ont permitted-Card";
                    break;
                case "000058":
                    errMessage = "Transaction ont permitted-Terminal";
                    break;
                case "000061":
                    errMessage = "Exceeds withdrawal limit";
                    break;
                case "000062":
                    errMessage = "Invalid service code, restricted";
                    break;
                case "000063":
                    errMessage = "Security violation";
                    break;
                case "000065":
                    errMessage = "Activity limit exceeded";
                    break;
                case "000075":
                    errMessage = "PIN tries exceeded";
                    break;
                case "000076":
                    errMessage = "Unable to location, no match";
                    break;
                case "000077":
                    errMessage = "Inconsistent data, rev., or repeat";
                    break;
                case "000078":
                    errMessage = "No account";
                    break;
                case "000079":
                    errMessage = "Already reversed at switch";
                    break;
                case "000080":
                    errMessage = "Invalid date";
                    break;
                case "000081":
                    errMessage = "Cryptographic error";
                    break;
                case "000082":
                    errMessage = "Cash back limit exceeded";
                    break;
                // 000083 and 000086 return identical text, so the message alone does not tell
                // which code arrived.
                case "000083":
                    errMessage = "Cannot verify PIN";
                    break;
                case "000086":
                    errMessage = "Cannot verify PIN";
                    break;
                case "000091":
                    errMessage = "Issuer or switch is unavaliable";
                    break;
                case "000092":
                    errMessage = "Destination not found";
                    break;
                case "000093":
                    errMessage = "Violation, cannot complete";
                    break;
                case "000094":
                    errMessage = "Unable to locate, no match";
                    break;
                case "000095":
                    errMessage = "System malfunction";
                    break;
                #endregion
                // Also reached for the empty string and for any exception text that Processing
                // placed in its one-element result.
                default:
                    errMessage = "Unknown error";
                    break;

            }

            return errMessage;
        }
        #endregion
    }
}
