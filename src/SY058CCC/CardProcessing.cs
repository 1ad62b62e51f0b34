using System;

namespace SY058CCC
{
    /// <summary>
    /// Turns a control's card request into DataLogicLayer.Processing's flat field list. Fields a
    /// card request does not carry go as empty strings. The result is Processing's: the gateway's
    /// fields, an empty array for a type it does not know, or one exception text.
    /// </summary>
    public class CardProcessing
    {
        /// <summary>
        /// A keyed card is sent under the host's transaction type. A swiped card sends its track
        /// text (given in place of the card number) under the swiped form of that type.
        /// </summary>
        public string[] CreditCardProcessing(bool isSwipe, string transactionType, string sourceModule, string merchantId, string merchantKey,
                                             string name, string address, string city, string state, string zip, string cardNumber, string expDate,
                                             string cvv, string amount, string customerNumber, string tax, string orderNumber, string shippingAmount)
        {
            string trackData = string.Empty;
            if (isSwipe)
            {
                transactionType = SwipedType(transactionType);
                trackData = cardNumber;
                cardNumber = string.Empty;
            }

            DataLogicLayer dl = new DataLogicLayer();
            return ConnectionText(dl.Processing(sourceModule, transactionType, merchantId, merchantKey,
                                 "", "", "", "",
                                 "", "", "", name, address, city, state, zip, "", "", "",
                                 "", "", cardNumber, expDate, cvv, amount, customerNumber, shippingAmount, tax, "", orderNumber,
                                 "", "", "", "", "", "", "", "", "", "", "", "",
                                 trackData, "", "", "", "", "", ""));
        }

        /// <summary>
        /// A PIN-debit request: track 2, the PIN block read from the pad, and the cash back, sent
        /// under the debit form of the host's transaction type.
        /// </summary>
        public string[] DebitCardProcessing(string transactionType, string sourceModule, string merchantId, string merchantKey,
                                            string amount, string cashBack, string trackData, string tax, string pinBlock)
        {
            DataLogicLayer dl = new DataLogicLayer();
            return ConnectionText(dl.Processing(sourceModule, DebitType(transactionType), merchantId, merchantKey,
                                 "", "", "", "",
                                 "", "", "", "", "", "", "", "", "", "", "",
                                 "", "", "", "", "", amount, "", "", tax, "", "",
                                 "", "", "", "", "", "", "", "", "", "", "", "",
                                 trackData, "", "", "", pinBlock, "", cashBack));
        }

        /// <summary>
        /// The controls know a refused connection by the .NET Framework text for it. Mono words the
        /// same failure "Error: ConnectFailure (...)", so it is given the .NET text here.
        /// </summary>
        private string[] ConnectionText(string[] result)
        {
            if (result.Length == 1 && result[0] != null && result[0].StartsWith("Error: ConnectFailure"))
                result[0] = "Unable to connect to the remote server";
            return result;
        }

        private string SwipedType(string transactionType)
        {
            switch (("" + transactionType).ToUpper())
            {
                case "BANKCARD_SALE":
                    return "BANKCARD_RETAIL_SWIPE_SALE";
                case "BANKCARD_AUTHONLY":
                    return "BANKCARD_RETAIL_SWIPED_AUTHONLY";
                case "BANKCARD_CREDIT_OR_REFUND":
                    return "BANKCARD_RETAIL_SWIPED_CREDIT";
                default:
                    return transactionType;
            }
        }

        private string DebitType(string transactionType)
        {
            switch (("" + transactionType).ToUpper())
            {
                case "BANKCARD_SALE":
                case "BANKCARD_RETAIL_SWIPE_SALE":
                    return "DEBIT_CARD_SALE";
                case "BANKCARD_CREDIT_OR_REFUND":
                case "BANKCARD_RETAIL_SWIPED_CREDIT":
                    return "DEBIT_CARD_CREDIT";
                default:
                    return transactionType;
            }
        }
    }
}
