/*
 * Checks card fields and names a card's network from its length and leading digits.
 * validate_fields returns true when a field fails its check, so callers treat true as an error
 * flag; an unknown validationType leaves it false. CreditCardIIN switches on the length the caller
 * passes and tests prefixes through bInRange, returning an empty string when nothing matches.
 */
using System;

namespace SY058CCC
{
    public class ValidationLayer
    {
        public bool validate_fields(int dataLength, string dataString, string validationType)
        {
            bool _result = false;
            // The same dataString is checked differently per type; dataLength is used only by
            // "exDate" and "last4".
            switch (validationType)
            {
                case "cc":
                    // An optional leading sign is accepted, so "+4111" counts as valid; the length
                    // is not checked here.
                    System.Text.RegularExpressions.Regex regex_cc = new System.Text.RegularExpressions.Regex("^[-+]?[0-9]+$");

                    if (regex_cc.IsMatch(dataString))
                        _result = false;
                    else
                        _result = true;
                    break;
                case "exDate":
                    System.Text.RegularExpressions.Regex regex_ex = new System.Text.RegularExpressions.Regex(@"^((0[1-9])|(1[0-2]))\/(\d{2})$");

                    // Only five characters in MM/YY form go on to the expiry comparison; anything
                    // else is flagged.
                    if (dataLength == 5)
                    {
                        if (regex_ex.IsMatch(dataString))
                        {
                            DateTime dtval = DateTime.Today;  //dtval now contains the Date and Time set to today's date.

                            int inputMonth = Convert.ToInt32(dataString.Substring(0, 2));
                            int inputYear = Convert.ToInt32(dataString.Substring(3, 2));
                            int runningMonth = dtval.Month;
                            // Keeps the last two digits of the four-digit year so it compares with
                            // the two-digit input year.
                            int runningYear = Convert.ToInt32(dtval.Year.ToString().Substring(2, 2));

                            if (inputYear < runningYear)
                                _result = true;
                            else if (inputYear == runningYear)
                            {
                                // The current month is still valid: if today's month is 6, "06" in
                                // this year gives false and "05" gives true.
                                if (inputMonth < runningMonth)
                                    _result = true;
                                else
                                    _result = false;
                            }
                            else
                                _result = false;
                        }
                        else
                            _result = true;


                    }
                    else
                        _result = true;
                    break;
                case "cvv":
                    //cvv is numeric
                    System.Text.RegularExpressions.Regex regex_cvv = new System.Text.RegularExpressions.Regex(@"^\d+$");

                    if (regex_cvv.IsMatch(dataString))
                        _result = false;
                    else
                        _result = true;
                    break;
                case "last4":
                    //lastfour is numeric
                    System.Text.RegularExpressions.Regex regex_lastfour = new System.Text.RegularExpressions.Regex(@"^\d+$");

                    if (regex_lastfour.IsMatch(dataString))
                    {
                        // A value of four or more digits passes; only a short or non-numeric one
                        // is flagged.
                        if (dataLength < 4)
                            _result = true;
                        else
                            _result = false;
                    }
                    else
                        _result = true;
                        
                    break;
            }

            return _result;
        }

        public string CreditCardIIN(int ccLength, string ccNumber)
        {
            string strcardType = string.Empty;

            // The length comes from the caller and is not compared with ccNumber, while Substring
            // and Convert.ToInt32 throw if the number is shorter or its prefix is not numeric.
            switch (ccLength)
            {
                case 14:
                    // Three-digit prefixes 300 to 305 are tested before the two-digit "36".
                    if (bInRange(Convert.ToInt32(ccNumber.Substring(0, 3)), 300, 305))
                        strcardType = "DINERS CLUB CARTE BLANCHE";
                    else if (ccNumber.Substring(0,2) == "36")
                        strcardType = "DINERS CLUB INTERNATIONAL";

                    break;
                case 15:
                    if (ccNumber.Substring(0,2) == "34")
                        strcardType = "AMEX";
                    else if (ccNumber.Substring(0,2) == "37")
                        strcardType = "AMEX";

                    break;
                case 16:
                    // These checks are not else-linked, so a later match overwrites an earlier
                    // one, and JCB is tested last.
                    if (ccNumber.Substring(0,1) == "4")
                        strcardType = "VISA";
                    if (bInRange(Convert.ToInt32(ccNumber.Substring(0,2)), 51, 55))
                        strcardType = "MASTERCARD";

                    if (ccNumber.Substring(0,4) == "6011")
                        strcardType = "DISCOVER";
                    // For "6221261234567890", 622126 falls in this range, and no later prefix test
                    // matches, so DISCOVER is returned.
                    if (bInRange(Convert.ToInt32(ccNumber.Substring(0,6)), 622126, 622925))
                        strcardType = "DISCOVER";
                    if (bInRange(Convert.ToInt32(ccNumber.Substring(0,3)), 644, 649))
                        strcardType = "DISCOVER";
                    if (ccNumber.Substring(0,2) == "65")
                        strcardType = "DISCOVER";

                    if (bInRange(Convert.ToInt32(ccNumber.Substring(0,4)), 3528, 3589))
                        strcardType = "JCB";

                    break;
                default:
                    strcardType = string.Empty;
                    break;
            }
            return strcardType;
        }

        /// <summary>
        /// Both bounds are inclusive: 51 and 55 each give true, 50 and 56 give false.
        /// </summary>
        private bool bInRange(int input, int min, int max)
        {
            if (input >= min && input <= max)
                return true;

            return false;
        }
                
    }
}
