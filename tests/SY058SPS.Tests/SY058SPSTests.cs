/*
 * Runs the keyed sale, credit, AVS sale, report and debit inquiry calls of SY058SPS against a
 * local gateway process and checks the string arrays and properties they fill. GatewayStandIn
 * launches that process on a free port and rewrites the four service URL settings so that every
 * client call goes there. It also switches the gateway between approving and declining. All tests
 * in the class share one gateway and the process-wide settings, so any test that redirects the
 * settings or approves a sale restores them in a finally block.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Data;
using System.Text;
using System.Xml;
using SY058SPS.Properties;
using Xunit;

// Starts the gateway stand-in (stubs/PaymentGateway) on a free port and points SY058SPS's four service
// URL settings at it. The stand-in declines unless a test asks it to approve.
public class GatewayStandIn : IDisposable
{
    public readonly string Url;
    readonly Process process;

    public GatewayStandIn()
    {
        int port = FreePort();
        // The gateway executable is expected beside the test assembly, found through its CodeBase
        // converted to a local path.
        string exe = Path.Combine(Path.GetDirectoryName(new Uri(typeof(GatewayStandIn).Assembly.CodeBase).LocalPath), "PaymentGateway.exe");
        // Under Mono an .exe cannot be started directly, so mono is launched with the quoted exe
        // path first and the port after it.
        bool mono = Type.GetType("Mono.Runtime") != null;
        process = Process.Start(new ProcessStartInfo(mono ? "mono" : exe, (mono ? "\"" + exe + "\" " : "") + port)
        {
            UseShellExecute = false,
            RedirectStandardOutput = true
        });
        // Blocks until the process writes its first line, so the constructor does not return
        // before the gateway has produced output.
        process.StandardOutput.ReadLine();
        // The rest of the output is drained in the background and never awaited, so a full pipe
        // buffer cannot stall the child process.
        process.StandardOutput.ReadToEndAsync();
        Url = "http://127.0.0.1:" + port + "/";
        PointAt(Url);
    }

    public static int FreePort()
    {
        // Port 0 makes the OS choose an unused port; the listener is stopped again so that the
        // port is free for someone else to bind.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        int port = ((IPEndPoint)listener.LocalEndpoint).Port;
        listener.Stop();
        return port;
    }

    /// <summary>
    /// Writes to the shared Settings.Default, so the redirection lasts for every later client until
    /// PointAt is called again.
    /// </summary>
    public static void PointAt(string url)
    {
        Settings.Default["zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING"] = url + "TRANSACTION_PROCESSING";
        Settings.Default["zaltevan_SPS_Library_net_sagepayments_recurring_www_RECURRING"] = url + "RECURRING";
        Settings.Default["zaltevan_SPS_Library_net_sagepayments_debit_www_DEBIT_CARD"] = url + "DEBIT_CARD";
        Settings.Default["zaltevan_SPS_Library_net_sagepayments_vterm_reporting_www_VTERM_REPORTING"] = url + "VTERM_REPORTING";
    }

    public void Approve(bool approve)
    {
        // The mode stays in the gateway across requests until it is switched back.
        new WebClient().DownloadString(Url + (approve ? "control/approve" : "control/decline"));
    }

    public void Dispose()
    {
        // Runs once xUnit disposes the class fixture, after the last test of the class.
        process.Kill();
    }
}

public class SY058SPSTests : IClassFixture<GatewayStandIn>
{
    readonly GatewayStandIn gateway;

    public SY058SPSTests(GatewayStandIn gateway)
    {
        this.gateway = gateway;
    }

    [Theory]
    [InlineData(false, "E", "000002")]
    [InlineData(true, "A", "000001")]
    public void KeyedSaleFillsTheNineResultFields(bool approve, string indicator, string code)
    {
        var client = new SY058SPS.SY058SPS();
        // Only the approving case switches the mode; finally restores decline even if the sale
        // throws, so later tests still see declines.
        if (approve) gateway.Approve(true);
        string[] result;
        try
        {
            result = client.BankCard_Retail_Keyed_Sale("MID", "KEY", "12.50", "4111111111111111", "1230");
        }
        finally
        {
            gateway.Approve(false);
        }

        Assert.Equal(9, result.Length);
        Assert.Equal(indicator, result[0]);
        Assert.Equal(code, result[1]);
        Assert.Equal(approve ? "APPROVED" : "DECLINED", result[2]);
        Assert.NotEmpty(result[7]);
        // The reference in index 7 and the order number in index 8 are expected to be the same
        // value.
        Assert.Equal(result[7], result[8]);
        // Last4Digit comes from the card number: "4111111111111111" gives "1111".
        Assert.Equal(new[] { indicator, code, result[2], result[7], result[8], "1111" },
            new[] { client.ApprovalIndicator, client.SPS_Code, client.SPS_Message, client.SPS_Reference, client.SPS_OrderNumber, client.Last4Digit });
    }

    [Fact]
    public void KeyedCreditAndKeyedSaleWithAvsKeepTheirCardsLast4Digits()
    {
        var client = new SY058SPS.SY058SPS();
        client.BankCard_Retail_Keyed_Sale("MID", "KEY", "12.50", "4111111111111111", "1230");

        // The card number is the tenth argument; "5555555555554444" must give "4444", not the
        // sale's "1111".
        client.BankCard_Credit_Or_Refund("MID", "KEY", "", "", "", "", "", "", "", "5555555555554444", "1230", "", "", "5.00", "", "", "", "", "", "", "", "", "", "", "");
        Assert.Equal("4444", client.Last4Digit);
        client.BankCard_Retail_Keyed_Sale_With_avs("MID", "KEY", "12.50", "378282246310005", "1230", "1 Main Street", "92618");
        Assert.Equal("0005", client.Last4Digit);
    }

    [Fact]
    public void CreditWithNoCorrespondingSaleBecomesAVoidOfTheSameReference()
    {
        var client = new SY058SPS.SY058SPS();

        string[] result = client.BankCard_Credit("MID", "KEY", "5.00", "424242");

        // 920001 (credit) is not handed back: the void of 424242 answers 920000 (not in the batch).
        Assert.Equal(new[] { "X", "920000", "424242" }, new[] { result[0], result[1], result[7] });
        // The SPS_Code property holds the void's code as well, not the credit's.
        Assert.Equal("920000", client.SPS_Code);
    }

    [Fact]
    public void ReportReturnsItsRowsFields()
    {
        string[] result = new SY058SPS.SY058SPS().View_Settled_Batch_Summary("MID", "KEY", "01/01/2024", "01/31/2024", true, false);

        // The gateway answers with one row that repeats the arguments, booleans written in
        // lowercase.
        Assert.Equal(new[] { "MID", "01/01/2024", "01/31/2024", "true", "false" }, result);
    }

    // A report of two rows, served by a listener of the test's own (the stand-in answers reports
    // with one row): the array holds both rows' fields, row after row.
    [Fact]
    public void ReportReturnsTheFieldsOfEveryRow()
    {
        var table = new DataTable("Table1");
        table.Columns.Add("BATCH");
        table.Columns.Add("NET");
        table.Rows.Add("1", "10.00");
        table.Rows.Add("2", "20.00");
        var ds = new DataSet("NewDataSet");
        ds.Tables.Add(table);
        var listener = new HttpListener();
        string url = "http://127.0.0.1:" + GatewayStandIn.FreePort() + "/";
        listener.Prefixes.Add(url);
        listener.Start();
        // A single BeginGetContext means only the first request gets an answer.
        listener.BeginGetContext(r =>
        {
            HttpListenerContext ctx = listener.EndGetContext(r);
            var body = new StringWriter();
            using (XmlWriter w = XmlWriter.Create(body, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/");
                w.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/");
                w.WriteStartElement("VIEW_SETTLED_BATCH_SUMMARY_90Response", "https://www.sagepayments.net/web_services/vterm_extensions/REPORTING");
                w.WriteStartElement("VIEW_SETTLED_BATCH_SUMMARY_90Result", "https://www.sagepayments.net/web_services/vterm_extensions/REPORTING");
                // The schema goes before the DiffGram data, the form in which a DataSet travels as
                // a SOAP result.
                ds.WriteXmlSchema(w);
                ds.WriteXml(w, XmlWriteMode.DiffGram);
            }
            byte[] bytes = Encoding.UTF8.GetBytes(body.ToString());
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }, null);
        // Redirects the settings only after the listener has started, so the client's request
        // reaches it.
        GatewayStandIn.PointAt(url);
        try
        {
            Assert.Equal(new[] { "1", "10.00", "2", "20.00" }, new SY058SPS.SY058SPS().View_Settled_Batch_Summary_90("MID", "KEY"));
        }
        finally
        {
            GatewayStandIn.PointAt(gateway.Url);
            listener.Close();
        }
    }

    [Fact]
    public void RequestToAStoppedGatewayThrows()
    {
        // Nothing listens on a port that FreePort has just released, so the connection is refused
        // and the call should throw WebException.
        GatewayStandIn.PointAt("http://127.0.0.1:" + GatewayStandIn.FreePort() + "/");
        try
        {
            Assert.Throws<WebException>(() => new SY058SPS.SY058SPS().Debit_Card_Batch_Inquiry("MID", "KEY"));
        }
        finally
        {
            GatewayStandIn.PointAt(gateway.Url);
        }
    }
}
