// Example: does the host's part for SY058SPS. It creates SY058SPS.SY058SPS, whose service URLs App.config
// points at the gateway stand-in (stubs/PaymentGateway, port 8790), and prints each answer.
using System;

class Program
{
    static int Main()
    {
        // The same merchant pair is passed to every gateway call below.
        const string mId = "EXAMPLE-MID", mKey = "EXAMPLE-KEY";
        SY058SPS.SY058SPS gateway = new SY058SPS.SY058SPS();
        // One catch covers every call, so the first failure prints its message and makes the exit
        // code 1, while answers printed before it stay on screen. A sale answer with fewer than
        // eight fields makes sale[7] throw and ends the run the same way.
        try
        {
            string[] sale = gateway.BankCard_Retail_Keyed_Sale(mId, mKey, "12.50", "4111111111111111", "1230");
            Print("Keyed card sale", sale);
            Console.WriteLine("  Last4Digit: " + gateway.Last4Digit);
            // The eighth field of the sale answer (index 7) is passed to both the void and the
            // transaction detail view.
            Print("Void", gateway.BankCard_Void(mId, mKey, sale[7]));
            Print("Check sale", gateway.Virtual_Check_PPD_Sale(mId, mKey, "", "Ann", "", "Lee", "", "1 Main St", "Dallas", "TX", "75201", "US",
                "ann@example.com", "123456789", "12345678", "DDA", "40.00", "0", "0", "ORD-1001", "", "", "", "", "", "", "", ""));
            Print("Debit batch inquiry", gateway.Debit_Card_Batch_Inquiry(mId, mKey));
            Print("Card transaction detail", gateway.View_Bankcard_Transaction_Detail(mId, mKey, sale[7]));
            Print("Recurring payer listing", gateway.View_Recurring_Payer_Listing(mId, mKey, 1001));
            return 0;
        }
        catch (Exception ex)
        {
            Console.WriteLine("Gateway call failed: " + ex.Message);
            return 1;
        }
    }

    /// <summary>
    /// Prints the answer's fields on one line joined by " | ". For example, {"A","B"} prints "what:
    /// A | B".
    /// </summary>
    static void Print(string what, string[] answer)
    {
        Console.WriteLine(what + ": " + string.Join(" | ", answer));
    }
}
