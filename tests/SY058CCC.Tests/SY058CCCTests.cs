using System;
using System.Collections.Generic;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using SY058CCC;
using Xunit;

// The controls show modal windows on the test's thread, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Starts the gateway and licence stand-in (stubs/PaymentGateway) on a free port, points the
// gateway client's and the licence client's URL settings at it, and keeps the calls it logs.
public class StandIn : IDisposable
{
    /// <summary>
    /// The base address ends with a slash, and endpoint and control page names are appended to it.
    /// </summary>
    public readonly string Url;
    readonly int port;
    readonly List<string> log = new List<string>();
    Process process;

    public StandIn()
    {
        // Binding to port 0 lets the system choose a free port, which is then released so the
        // child process can listen on it.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        port = ((IPEndPoint)listener.LocalEndpoint).Port;
        listener.Stop();
        Url = "http://127.0.0.1:" + port + "/";
        Start();

        SY058SPS.Properties.Settings.Default["zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING"] = Url + "TRANSACTION_PROCESSING";
        SY058SPS.Properties.Settings.Default["zaltevan_SPS_Library_net_sagepayments_debit_www_DEBIT_CARD"] = Url + "DEBIT_CARD";
        // The control assembly's settings class is looked up by type name, and its static Default
        // is read through reflection.
        var licence = (ApplicationSettingsBase)typeof(CardPaymentControl).Assembly
            .GetType("SY058CCC.Properties.Settings").GetProperty("Default").GetValue(null, null);
        licence["SY058CCC_wsmelvoria_wsmelvoria"] = Url + "wsmelvoria";
    }

    public void Start()
    {
        // CodeBase is a URI, so it is turned into a local path to find PaymentGateway.exe next to
        // the test assembly.
        string exe = Path.Combine(Path.GetDirectoryName(new Uri(typeof(StandIn).Assembly.CodeBase).LocalPath), "PaymentGateway.exe");
        bool mono = Type.GetType("Mono.Runtime") != null;
        process = new Process();
        // Under Mono the exe runs through the mono launcher, with its quoted path first and the
        // port second; otherwise the port is the only argument.
        process.StartInfo = new ProcessStartInfo(mono ? "mono" : exe, (mono ? "\"" + exe + "\" " : "") + port)
        {
            UseShellExecute = false,
            RedirectStandardOutput = true
        };
        // Output lines arrive on another thread, so every read or write of log holds lock(log).
        process.OutputDataReceived += (s, e) => { if (e.Data != null) lock (log) log.Add(e.Data); };
        process.Start();
        process.BeginOutputReadLine();
        // This waits at most 100 × 100 ms, about 10 s, for a line containing "listening", and goes
        // on even if none appears.
        for (int i = 0; i < 100 && !Calls().Any(l => l.Contains("listening")); i++)
            Thread.Sleep(100);
        // Startup output is discarded so that tests see only the calls made after this point.
        TakeCalls();
    }

    public void Stop()
    {
        // The wait ensures the process has ended before the stopped-gateway test calls Start again
        // on the same port.
        process.Kill();
        process.WaitForExit();
    }

    public void Approve(bool approve)
    {
        new WebClient().DownloadString(Url + (approve ? "control/approve" : "control/decline"));
        TakeCalls();
    }

    public string[] Calls()
    {
        lock (log) return log.ToArray();
    }

    public string[] TakeCalls()
    {
        // The 100 ms pause lets output lines still being delivered asynchronously reach the log
        // before it is copied and cleared.
        Thread.Sleep(100);
        lock (log)
        {
            string[] calls = log.ToArray();
            log.Clear();
            return calls;
        }
    }

    public void Dispose()
    {
        Stop();
    }
}

/// <summary>
/// As a class fixture, one StandIn serves every test here, and it is disposed, stopping the
/// process, after the last one.
/// </summary>
public class SY058CCCTests : IClassFixture<StandIn>
{
    /// <summary>
    /// Track 1 and track 2, as a reader sends them, carry the same card number as the keyed tests,
    /// so Last4Digit is 1111.
    /// </summary>
    const string SwipedCard = "%B4111111111111111^SMITH/JOHN^29121010000000000000?;4111111111111111=29121010000000000000?";
    readonly StandIn standIn;

    public SY058CCCTests(StandIn standIn)
    {
        this.standIn = standIn;
    }

    // The host's part: a form holding the control, with the inputs a host sets.
    static CardPaymentControl Host()
    {
        var form = new Form();
        var card = new CardPaymentControl();
        card.MerchantId = "123456789012";
        card.MerchantKey = "ABCDEFGHIJKL";
        card.Amount = "12.50";
        card.OrderNumber = "0000123";
        card.TransactionType = "BANKCARD_SALE";
        card.CreditCardType = "NOT ASSIGNED";
        card.NameRequired = 1;
        card.AddressRequired = 1;
        card.ZipCodeRequired = 1;
        card.CVVRequired = 1;
        form.Controls.Add(card);
        // The form is shown and messages are pumped once so the control and its boxes exist on
        // screen before the tests use them.
        form.Show();
        Application.DoEvents();
        return card;
    }

    static void Enter(Control card, string box, string text)
    {
        // Find searches nested children by name. The [0] throws if no control has that name.
        card.Controls.Find(box, true)[0].Text = text;
    }

    static void EnterKeyedCard(Control card, string number)
    {
        Enter(card, "txtCardNumber", number);
        Enter(card, "txtExpDate", "12/29");
        Enter(card, "txtValidationCode", "123");
        Enter(card, "txtCardHolderName", "John Smith");
        Enter(card, "txtStreetAddress", "1 Main Street");
        Enter(card, "txtCity", "Irvine");
        Enter(card, "cboState", "CA");
        Enter(card, "txtZipCode", "92618");
    }

    // Types into a box key by key, as a card reader does, the reader's Enter included.
    static void TypeAsReader(Control card, string box, string keys)
    {
        var textBox = (TextBox)card.Controls.Find(box, true)[0];
        // OnKeyPress is protected, so it is invoked by reflection to raise KeyPress as a real key
        // would. Because that does not insert the character, each key except the final "\r" is
        // appended separately.
        MethodInfo onKeyPress = typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance);
        foreach (char key in keys + "\r")
        {
            onKeyPress.Invoke(textBox, new object[] { new KeyPressEventArgs(key) });
            if (key != '\r') textBox.AppendText(key.ToString());
        }
    }

    // Runs the action while a timer closes each message box it shows, keeping the messages.
    // On Mono a message box is a form whose text is in msgbox_text.
    static List<string> ClosingMessages(Action action, Action<string> whileShown = null)
    {
        var messages = new List<string>();
        // A Windows Forms timer ticks on the UI thread, here the test thread, and keeps ticking
        // while a modal message box pumps messages. So action returns only after the boxes are
        // closed.
        var timer = new System.Windows.Forms.Timer { Interval = 50 };
        timer.Tick += (s, e) =>
        {
            // The matching forms are copied with ToList before any is closed, so OpenForms is not
            // changed while it is being enumerated.
            foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm" && f.Visible).ToList())
            {
                string text = (string)box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);
                messages.Add(text);
                // whileShown runs while the box is still open, so it sees the control's values as
                // they are when the message is shown, before any later reset.
                if (whileShown != null) whileShown(text);
                box.Close();
            }
        };
        timer.Start();
        try
        {
            action();
        }
        finally
        {
            timer.Stop();
            timer.Dispose();
        }
        return messages;
    }

    static List<string> Authorize(CardPaymentControl card, Action<string> whileShown = null)
    {
        // Focus goes to the button before the click handler runs, as it would for a user's click.
        card.Controls.Find("btnAuthorize", true)[0].Focus();
        return ClosingMessages(card.AuthorizeClick, whileShown);
    }

    [Theory]
    [InlineData("BANKCARD_SALE")]
    [InlineData("BANKCARD_RECURRING_SALE")]
    public void DeclinedKeyedSaleFillsThePvxResultsWhileItIsReported(string type)
    {
        CardPaymentControl card = Host();
        card.TransactionType = type;
        EnterKeyedCard(card, "4111111111111111");
        string[] shown = null;
        // The Pvx values are captured while the decline message is shown, because the control
        // clears them afterwards, as the last assert checks.
        List<string> messages = Authorize(card, m => shown = new[] { card.PvxApprovalIndicator, card.PvxSPS_Code, card.PvxSPS_OrderNumber, card.ErrorMessage, card.Last4Digit, card.ExpireDate });

        Assert.Contains("TRANSACTION_PROCESSING " + type, standIn.TakeCalls());
        Assert.Equal(new[] { "There was an error processing the credit card. Error details: Credit Card Declined(000002). Code: 723037" }, messages);
        // "1111" is the last four digits of 4111111111111111, and "1229" comes from the "12/29"
        // entered by EnterKeyedCard.
        Assert.Equal(new[] { "E", "000002", "0000123", "Credit Card Declined", "1111", "1229" }, shown);
        // A declined card is cleared so that another can be tried.
        Assert.Equal("", card.PvxSPS_Code);
    }

    [Fact]
    public void ApprovedKeyedSaleKeepsThePvxResults()
    {
        CardPaymentControl card = Host();
        EnterKeyedCard(card, "4111111111111111");
        standIn.Approve(true);
        List<string> messages;
        try
        {
            messages = Authorize(card);
        }
        finally
        {
            standIn.Approve(false);
        }

        Assert.Empty(messages);
        Assert.Equal("A", card.PvxApprovalIndicator);
        Assert.Equal("000001", card.PvxSPS_Code);
        Assert.Equal("0000123", card.PvxSPS_OrderNumber);
        Assert.False(string.IsNullOrEmpty(card.PvxSPS_Reference));
        Assert.Equal("1111", card.Last4Digit);
        Assert.Equal("000001", card.Controls.Find("txtReturnCode", true)[0].Text);
        // A processed card cannot be sent again.
        Assert.False(card.Controls.Find("btnAuthorize", true)[0].Enabled);
    }

    // Sent whether or not the host asks for the zip code.
    [Theory]
    [InlineData(1)]
    [InlineData(0)]
    public void SwipedCardIsSentAsTrackDataUnderTheSwipedSale(int zipRequired)
    {
        CardPaymentControl card = Host();
        card.ZipCodeRequired = zipRequired;
        TypeAsReader(card, "txtCardNumber", SwipedCard);
        // A swipe sets wasSwiped and disables the expiry box, since the date comes from the track.
        Assert.True(card.wasSwiped);
        Assert.False(card.Controls.Find("txtExpDate", true)[0].Enabled);
        Enter(card, "txtZipCode", "92618");

        List<string> messages = Authorize(card);

        Assert.Contains("TRANSACTION_PROCESSING BANKCARD_RETAIL_SWIPED_SALE", standIn.TakeCalls());
        Assert.Equal(new[] { "There was an error processing the credit card. Error details: Credit Card Declined(000002). Code:723043" }, messages);
    }

    // After a swipe the fields open again when the swipe is declined, or when the host calls
    // clearFields to start over.
    [Theory]
    [InlineData(false)]
    [InlineData(true)]
    public void CardTypedAfterADeclinedSwipeIsSentAsTyped(bool hostClears)
    {
        CardPaymentControl card = Host();
        TypeAsReader(card, "txtCardNumber", SwipedCard);
        if (hostClears)
        {
            // clearFields empties the payment type too, so the host sets it again.
            card.clearFields();
            card.CreditCardType = "NOT ASSIGNED";
        }
        else
        {
            Enter(card, "txtZipCode", "92618");
            Authorize(card);
        }
        // Calls from the swipe part are discarded, so the assert below sees only the typed card's
        // request.
        standIn.TakeCalls();

        // Typed by hand, with Enter in the card box.
        TypeAsReader(card, "txtCardNumber", "4111111111111111");
        EnterKeyedCard(card, "4111111111111111");
        Authorize(card);

        Assert.False(card.wasSwiped);
        Assert.Contains("TRANSACTION_PROCESSING BANKCARD_SALE", standIn.TakeCalls());
    }

    [Fact]
    public void ApprovedSwipeReportsTheTracksLast4Digits()
    {
        CardPaymentControl card = Host();
        TypeAsReader(card, "txtCardNumber", SwipedCard);
        Enter(card, "txtZipCode", "92618");
        standIn.Approve(true);
        try
        {
            Assert.Empty(Authorize(card));
        }
        finally
        {
            standIn.Approve(false);
        }

        Assert.Equal(new[] { "A", "1111" }, new[] { card.PvxApprovalIndicator, card.Last4Digit });
    }

    [Theory]
    [InlineData("41111", "Credit card number must be at least 13 digits long and no longer than 16 digits. Code:723023")]
    [InlineData("1234567890123", "Credit card does not match payment type. Code:723026")]
    [InlineData("", "Credit card number is required. Code: 723046")]
    public void BadCardNumberIsRefusedBeforeAnyRequest(string number, string message)
    {
        CardPaymentControl card = Host();
        // The three cases are a 5-digit number, a 13-digit number that does not match the payment
        // type, and an empty box.
        EnterKeyedCard(card, number);

        Assert.Equal(new[] { message }, Authorize(card));
        // No logged calls shows that each check runs before any request is sent.
        Assert.Empty(standIn.TakeCalls());
    }

    [Fact]
    public void StoppedGatewayGivesTheConnectionMessageAndAllowsAnotherTry()
    {
        CardPaymentControl card = Host();
        EnterKeyedCard(card, "4111111111111111");
        // Killing the process makes the request fail to connect. Start in finally brings it back
        // on the same port, so the URL settings stay valid.
        standIn.Stop();
        List<string> messages;
        try
        {
            messages = Authorize(card);
        }
        finally
        {
            standIn.Start();
        }
        Assert.Equal(new[] { "Please check your internet connection. Code:723024" }, messages);

        EnterKeyedCard(card, "4111111111111111");
        Authorize(card);
        Assert.Contains("TRANSACTION_PROCESSING BANKCARD_SALE", standIn.TakeCalls());
    }

    // Authorizes through a gateway address that holds the request until the authorizing window's
    // Cancel has been clicked, then passes it on to the stand-in, or drops it.
    List<string> AuthorizeAndCancel(CardPaymentControl card, bool passOn)
    {
        // This second listener acts as a proxy that holds the request, so Cancel can be clicked
        // while the control is still waiting.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        var held = new ManualResetEvent(false);
        var cancelled = new ManualResetEvent(false);
        new Thread(() =>
        {
            TcpClient client = listener.AcceptTcpClient();
            // held tells the UI timer that the request has arrived. The thread then blocks until
            // Cancel has been clicked.
            held.Set();
            cancelled.WaitOne();
            if (!passOn)
            {
                // Closing the client drops the request without any answer.
                client.Close();
                return;
            }
            NetworkStream gateway = new TcpClient("127.0.0.1", new Uri(standIn.Url).Port).GetStream();
            client.GetStream().CopyToAsync(gateway);
            gateway.CopyTo(client.GetStream());
        }) { IsBackground = true }.Start();
        const string setting = "zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING";
        SY058SPS.Properties.Settings.Default[setting] = "http://127.0.0.1:" + ((IPEndPoint)listener.LocalEndpoint).Port + "/TRANSACTION_PROCESSING";
        var timer = new System.Windows.Forms.Timer { Interval = 50 };
        timer.Tick += (s, e) =>
        {
            Form window = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == "AuthorizingWindow");
            // Cancel is clicked only once the window is open and the request is held. WaitOne(0)
            // checks without blocking the UI thread.
            if (window == null || !held.WaitOne(0)) return;
            timer.Stop();
            ((Button)window.Controls.Find("btnCancel", true)[0]).PerformClick();
            cancelled.Set();
        };
        timer.Start();
        try
        {
            return Authorize(card);
        }
        finally
        {
            timer.Dispose();
            listener.Stop();
            SY058SPS.Properties.Settings.Default[setting] = standIn.Url + "TRANSACTION_PROCESSING";
        }
    }

    // With Windows Forms' cross-thread check on: an answer that comes back after the cancel is
    // kept and reported; without one the cancel resets the fields and locks them.
    [Theory]
    [InlineData(true, new[] { "This transaction was processed" }, "A")]
    [InlineData(false, new string[0], "")]
    public void CancelWhileTheGatewayHoldsTheRequest(bool answered, string[] messages, string approval)
    {
        CardPaymentControl card = Host();
        EnterKeyedCard(card, "4111111111111111");
        standIn.Approve(true);
        // With this check on, any access to a control from another thread throws, so the answer
        // that comes after the cancel must reach the fields on the UI thread. It is turned back
        // off in finally.
        Control.CheckForIllegalCrossThreadCalls = true;
        try
        {
            Assert.Equal(messages, AuthorizeAndCancel(card, answered));
        }
        finally
        {
            Control.CheckForIllegalCrossThreadCalls = false;
            standIn.Approve(false);
        }
        Assert.Equal(approval, card.PvxApprovalIndicator);
        // In both cases the authorize button stays disabled after the cancel.
        Assert.False(card.Controls.Find("btnAuthorize", true)[0].Enabled);
    }

    [Fact]
    public void AnswerThatIsNoSoapReplyStillAllowsAnotherTry()
    {
        CardPaymentControl card = Host();
        EnterKeyedCard(card, "4111111111111111");
        // The stand-in's control page answers plain text, which the client cannot read.
        SY058SPS.Properties.Settings.Default["zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING"] = standIn.Url + "control/decline";
        try
        {
            Authorize(card);
        }
        finally
        {
            SY058SPS.Properties.Settings.Default["zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING"] = standIn.Url + "TRANSACTION_PROCESSING";
        }
        // Calls logged by the failed attempt are discarded before the second try.
        standIn.TakeCalls();

        EnterKeyedCard(card, "4111111111111111");
        Authorize(card);
        Assert.Contains("TRANSACTION_PROCESSING BANKCARD_SALE", standIn.TakeCalls());
    }

    [Fact]
    public void OrderNumberCodeHasItsMessage()
    {
        Assert.Equal("Order number value is invalid or was left blank", new DataLogicLayer().ResponseErrorMessage("900000"));
    }

    [Fact]
    public void SwipeControlIsRefusedByTheLicenceService()
    {
        // The product record an installer leaves, holding no serial key, in a registry folder of
        // the test's own (Mono keeps the machine registry where MONO_REGISTRY_PATH says).
        string store = Path.Combine(Path.GetTempPath(), "SY058CCC.Tests-registry-" + Process.GetCurrentProcess().Id);
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", store);
        using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\Installer\UserData\S-1-5-18\PRODUCTS\SY058CCC\InstallProperties"))
        {
            key.SetValue("DisplayName", "melvoRia");
            // An empty ProductID means the record holds no serial key.
            key.SetValue("ProductID", "");
            key.SetValue("InstallDate", DateTime.Today.ToString("yyyyMMdd"));
        }
        // This confirms that the key was written under the temporary store rather than elsewhere.
        Assert.True(Directory.Exists(Path.Combine(store, "LocalMachine")));

        SY058CCCSWIPE swipe = null;
        List<string> messages;
        try
        {
            // The constructor shows its licence messages while being built, so it runs inside
            // ClosingMessages.
            messages = ClosingMessages(() => swipe = new SY058CCCSWIPE(null));
        }
        finally
        {
            Directory.Delete(store, true);
        }

        Assert.Equal(new[] { "Invalid serial key", "Trial version has expired.", "There is an issue with your account. Please contact ZALTEVAN." }, messages);
        // ControlInit stays 0 after the licence service refuses the control.
        Assert.Equal(0, swipe.ControlInit);
        // The licence service is called in this order, one call per check.
        Assert.Equal(new[] { "wsmelvoria GetDate", "wsmelvoria ValidateSerialKey", "wsmelvoria isTrialVersionExpired", "wsmelvoria checkServiceUser" }, standIn.TakeCalls());
    }
}
