// Stand-in for the payment gateway's SOAP web services (TRANSACTION_PROCESSING, RECURRING, DEBIT_CARD,
// VTERM_REPORTING, called by SY058SPS) and for the licence web service (wsmelvoria, called by
// SY058CCC). It is not the gateway: it moves no money and keeps nothing after it stops.
//
//   mono PaymentGateway.exe <port>        listens on http://127.0.0.1:<port>/ only
//
// URL layout (point the clients' URL settings at these):
//   http://127.0.0.1:<port>/TRANSACTION_PROCESSING   http://127.0.0.1:<port>/RECURRING
//   http://127.0.0.1:<port>/DEBIT_CARD               http://127.0.0.1:<port>/VTERM_REPORTING
//   http://127.0.0.1:<port>/wsmelvoria               the licence service: it always refuses
//   http://127.0.0.1:<port>/control/approve          test-only: approve every later transaction
//   http://127.0.0.1:<port>/control/decline          test-only: decline again (the state it starts in)
//
// Requests are SOAP 1.1, document/literal wrapped; the operation is the element inside soap:Body.
// - A transaction answers one row: APPROVAL_INDICATOR "E", CODE "000002" (declined) unless the
//   control request set approval ("A", "000001"), a REFERENCE of its own, and ORDER_NUMBER (T_ORDERNUM
//   when sent). A void, credit or prior-auth sale names a reference; one not in the current batch
//   answers "X" with 920000 (920001 for a credit). Approved transactions join the batch; approved voids
//   leave it.
// - VIEW_CURRENT_BATCH_LISTING lists the batch; VERIFY_* answer SERVICE_INDICATOR and MODE "TEST";
//   DELETE_VT_PAYER answers false unless approving; any other report or listing answers one row
//   holding what it was sent (without M_KEY).
// - Licence: GetDate gives today; ValidateSerialKey and checkServiceUser false; isTrialVersionExpired true.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

class PaymentGateway
{
    const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
    static bool approve;
    static int lastReference = 100000;
    static readonly Dictionary<string, string> batch = new Dictionary<string, string>(); // reference -> amount

    static void Main(string[] args)
    {
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + int.Parse(args[0]) + "/");
        listener.Start();
        Console.WriteLine("Payment gateway stand-in listening on http://127.0.0.1:" + args[0] + "/");
        while (true)
        {
            HttpListenerContext ctx = listener.GetContext();
            try
            {
                Answer(ctx);
            }
            catch (Exception ex)
            {
                Console.WriteLine("fault: " + ex.Message);
                Write(ctx, 500, Envelope(w =>
                {
                    w.WriteStartElement("soap", "Fault", SoapNs);
                    w.WriteElementString("faultcode", "soap:Client");
                    w.WriteElementString("faultstring", ex.Message);
                    w.WriteEndElement();
                }));
            }
        }
    }

    static void Answer(HttpListenerContext ctx)
    {
        string path = ctx.Request.Url.AbsolutePath.Trim('/');
        if (path == "control/approve" || path == "control/decline")
        {
            approve = path == "control/approve";
            Console.WriteLine(path);
            Write(ctx, 200, Encoding.UTF8.GetBytes(path));
            return;
        }
        var doc = new XmlDocument();
        doc.Load(ctx.Request.InputStream);
        XmlElement call = null;
        foreach (XmlNode n in doc.GetElementsByTagName("Body", SoapNs)[0].ChildNodes)
            if (call == null && n is XmlElement) call = (XmlElement)n;
        var sent = new List<KeyValuePair<string, string>>();
        foreach (XmlNode n in call.ChildNodes)
            if (n is XmlElement) sent.Add(new KeyValuePair<string, string>(n.LocalName, n.InnerText));
        string op = call.LocalName;
        Console.WriteLine(path + " " + op);

        string value = null;
        DataSet ds = null;
        if (path == "wsmelvoria") value = Licence(op);
        else if (op == "DELETE_VT_PAYER") value = approve ? "true" : "false";
        else ds = Gateway(path, op, sent);

        Write(ctx, 200, Envelope(w =>
        {
            w.WriteStartElement(op + "Response", call.NamespaceURI);
            w.WriteStartElement(op + "Result", call.NamespaceURI);
            if (ds != null)
            {
                ds.WriteXmlSchema(w);
                ds.WriteXml(w, XmlWriteMode.DiffGram);
            }
            else w.WriteString(value);
            w.WriteEndElement();
            w.WriteEndElement();
        }));
    }

    static string Licence(string op)
    {
        switch (op)
        {
            case "GetDate": return XmlConvert.ToString(DateTime.Now, XmlDateTimeSerializationMode.Local);
            case "ValidateSerialKey": return "false";
            case "isTrialVersionExpired": return "true";
            case "checkServiceUser": return "false";
        }
        throw new Exception("Unknown licence operation " + op);
    }

    static DataSet Gateway(string service, string op, List<KeyValuePair<string, string>> sent)
    {
        var table = new DataTable("Table1");
        if (op == "VIEW_CURRENT_BATCH_LISTING")
        {
            table.Columns.Add("REFERENCE");
            table.Columns.Add("T_AMT");
            foreach (KeyValuePair<string, string> sale in batch) table.Rows.Add(sale.Key, sale.Value);
        }
        else if (op.StartsWith("VERIFY_"))
        {
            table.Columns.Add("SERVICE_INDICATOR");
            table.Columns.Add("MODE");
            table.Rows.Add(approve ? "A" : "E", "TEST");
        }
        else if (op.StartsWith("BANKCARD_") || op.StartsWith("VIRTUAL_CHECK_") || op.StartsWith("PAYER_")
            || (service == "DEBIT_CARD" && (op == "SALE" || op == "CREDIT")))
        {
            Transaction(table, service == "DEBIT_CARD", op, sent);
        }
        else
        {
            var row = new List<object>();
            foreach (KeyValuePair<string, string> field in sent)
            {
                if (field.Key == "M_KEY") continue;
                table.Columns.Add(field.Key);
                row.Add(field.Value);
            }
            table.Rows.Add(row.ToArray());
        }
        var ds = new DataSet("NewDataSet");
        ds.Tables.Add(table);
        return ds;
    }

    static void Transaction(DataTable table, bool debit, string op, List<KeyValuePair<string, string>> sent)
    {
        string sentReference = Get(sent, "T_REFERENCE");
        string indicator = approve ? "A" : "E", code = approve ? "000001" : "000002";
        string message = approve ? "APPROVED" : "DECLINED";
        string reference = op.EndsWith("_VOID") ? sentReference : (++lastReference).ToString();
        if (sentReference != null && !batch.ContainsKey(sentReference))
        {
            bool credit = op.Contains("CREDIT");
            indicator = "X";
            code = credit ? "920001" : "920000";
            message = credit ? "No corresponding sale found" : "Item not found";
            reference = sentReference;
        }
        else if (approve && op.EndsWith("_VOID")) batch.Remove(sentReference);
        else if (approve) batch[reference] = Get(sent, "T_AMT");

        foreach (string column in new[] { "APPROVAL_INDICATOR", "CODE", "MESSAGE", "FRONT_END_INDICATOR",
            "CVV_INDICATOR", "AVS_INDICATOR", "RISK_INDICATOR", "REFERENCE", "ORDER_NUMBER" })
            if (!debit || !column.StartsWith("CVV") && !column.StartsWith("AVS")) table.Columns.Add(column);
        DataRow row = table.NewRow();
        row["APPROVAL_INDICATOR"] = indicator;
        row["CODE"] = code;
        row["MESSAGE"] = message;
        row["REFERENCE"] = reference;
        row["ORDER_NUMBER"] = string.IsNullOrEmpty(Get(sent, "T_ORDERNUM")) ? reference : Get(sent, "T_ORDERNUM");
        table.Rows.Add(row);
    }

    static string Get(List<KeyValuePair<string, string>> sent, string name)
    {
        foreach (KeyValuePair<string, string> field in sent)
            if (field.Key == name) return field.Value;
        return null;
    }

    static byte[] Envelope(Action<XmlWriter> body)
    {
        var stream = new MemoryStream();
        using (XmlWriter w = XmlWriter.Create(stream, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
        {
            w.WriteStartElement("soap", "Envelope", SoapNs);
            w.WriteStartElement("soap", "Body", SoapNs);
            body(w);
            w.WriteEndElement();
            w.WriteEndElement();
        }
        return stream.ToArray();
    }

    static void Write(HttpListenerContext ctx, int status, byte[] bytes)
    {
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = "text/xml; charset=utf-8";
        ctx.Response.ContentLength64 = bytes.Length;
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
        ctx.Response.Close();
    }
}
