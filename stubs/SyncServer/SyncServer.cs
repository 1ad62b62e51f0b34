// Stand-in for the office server that CF Sync talks to through PvxXmlRPCLib's XML-RPC client.
// It is not the real server: it plays a script of commands and prints what the device answers.
//
// Start:  mono SyncServer.exe <port> [script file]
//   Listens on 127.0.0.1:<port> only. The script defaults to sample-sync.txt beside SyncServer.exe;
//   a relative script path is looked up in the current folder, then beside SyncServer.exe.
//   One port serves both of PvxXmlRPCLib's transports: a connection that starts with "OK" is the socket
//   transport (command-line mode: "OK" handshake, then bare methodCall / methodResponse documents
//   on the same connection); one that starts with an HTTP request is the web transport
//   (window mode: POST /XMLRPC).
//
// Methods:
//   ht_pdasync.pda_sync(command, params, deviceID, errorDesc, commandClass, application, entry, company)
//     A call whose command slot is empty starts a sync: the script is played from its first line.
//     Every later call carries the device's answer to the previous command (its name in slot 0, the
//     returned params in slot 1, an error "code^message^key" in slot 3); it is printed, and the next
//     script command is sent back in slots 0 and 1, with slots 2 to 7 echoed as received.
//     When the script runs out, "ENDSYNC 0~,~" is sent. When the device answers SYNCINIT with a
//     count of running copies of the application other than 0, the sync ends there: "ENDSYNC 1~,~"
//     is sent with a message that the application must be closed first.
//   ht_testserver.test(x)  answers 1 (the settings dialog's Test button).
//
// Script format (plain text, one command to a line):
//   COMMAND<blank>parameters      e.g.  DELETETABLE ITEMS
//     The parameters are sent exactly as written after the first blank, with the protocol's own
//     separators: ~,~ between parameters, ~;~ between records/keys/statements, ~.~ between fields.
//   + text                        continues the previous command's parameters: "text" (after "+ ")
//                                 is appended with no line break, so long records can be given one
//                                 to a line.
//   # comment, and blank lines, are skipped.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Security;
using System.Text;
using System.Threading;
using System.Xml;

class SyncServer
{
    static List<string[]> script = new List<string[]>();
    static int next;
    static readonly object gate = new object();

    static int Main(string[] args)
    {
        if (args.Length < 1) { Console.WriteLine("usage: mono SyncServer.exe <port> [script file]"); return 1; }
        int port = int.Parse(args[0]);
        string here = AppDomain.CurrentDomain.BaseDirectory;
        string file = args.Length > 1 ? args[1] : "sample-sync.txt";
        if (!File.Exists(file)) file = Path.Combine(here, file);
        LoadScript(file);

        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine("SyncServer on 127.0.0.1:{0}, script {1} ({2} commands)", port, file, script.Count);
        while (true)
        {
            TcpClient client = listener.AcceptTcpClient();
            new Thread(() => Serve(client)) { IsBackground = true }.Start();
        }
    }

    static void LoadScript(string file)
    {
        foreach (string raw in File.ReadAllLines(file))
        {
            string line = raw.TrimEnd('\r');
            if (line.Trim() == "" || line.TrimStart().StartsWith("#")) continue;
            if (line.StartsWith("+"))
            {
                string more = line.Substring(1);
                if (more.StartsWith(" ")) more = more.Substring(1);
                script[script.Count - 1][1] += more;
                continue;
            }
            int blank = line.IndexOf(' ');
            script.Add(blank < 0 ? new[] { line, "" } : new[] { line.Substring(0, blank), line.Substring(blank + 1) });
        }
    }

    static void Serve(TcpClient client)
    {
        try
        {
            using (client)
            {
                NetworkStream stream = client.GetStream();
                string first = Read(stream, 2);
                if (first == "OK") ServeSocket(stream);
                else ServeHttp(stream, first);
            }
        }
        catch (Exception ex) { Console.WriteLine("connection ended: " + ex.Message); }
    }

    // Socket transport: answer the handshake, then one methodResponse per methodCall until the device hangs up.
    static void ServeSocket(NetworkStream stream)
    {
        Write(stream, "OK");
        string pending = "";
        var buffer = new byte[4096];
        while (true)
        {
            int end;
            while ((end = pending.IndexOf("</methodCall>", StringComparison.Ordinal)) < 0)
            {
                int n = stream.Read(buffer, 0, buffer.Length);
                if (n == 0) return;
                pending += Encoding.ASCII.GetString(buffer, 0, n);
            }
            end += "</methodCall>".Length;
            string call = pending.Substring(0, end);
            pending = pending.Substring(end);
            Write(stream, Answer(call));
        }
    }

    // Web transport: one HTTP POST to /XMLRPC per connection.
    static void ServeHttp(NetworkStream stream, string head)
    {
        while (!head.Contains("\r\n\r\n")) { string b = Read(stream, 1); if (b == "") return; head += b; }
        string[] lines = head.Substring(0, head.IndexOf("\r\n\r\n", StringComparison.Ordinal)).Split(new[] { "\r\n" }, StringSplitOptions.None);
        int length = 0;
        bool expect = false;
        foreach (string h in lines)
        {
            if (h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)) length = int.Parse(h.Substring(15).Trim());
            if (h.StartsWith("Expect:", StringComparison.OrdinalIgnoreCase) && h.Contains("100")) expect = true;
        }
        string[] request = lines[0].Split(' ');
        if (request.Length < 2 || request[0] != "POST" || request[1] != "/XMLRPC")
        {
            Write(stream, "HTTP/1.1 404 Not Found\r\nContent-Length: 0\r\nConnection: close\r\n\r\n");
            return;
        }
        if (expect) Write(stream, "HTTP/1.1 100 Continue\r\n\r\n");
        string body = Read(stream, length);
        byte[] answer = Encoding.UTF8.GetBytes(Answer(body));
        Write(stream, "HTTP/1.1 200 OK\r\nContent-Type: text/xml; charset=utf-8\r\nContent-Length: " + answer.Length + "\r\nConnection: close\r\n\r\n");
        stream.Write(answer, 0, answer.Length);
    }

    static string Answer(string call)
    {
        var doc = new XmlDocument { XmlResolver = null };
        doc.LoadXml(call);
        string method = doc.SelectSingleNode("/methodCall/methodName").InnerText.Trim();
        var values = new List<string>();
        foreach (XmlNode value in doc.SelectNodes("/methodCall/params/param/value")) values.Add(value.InnerText);

        if (method == "ht_testserver.test")
        {
            Console.WriteLine("test call from the settings dialog: answered 1");
            return Response("<param><value><double>1</double></value></param>");
        }
        if (method != "ht_pdasync.pda_sync" || values.Count != 8)
            return Fault("Unknown method or wrong number of parameters: " + method);

        string[] command;
        lock (gate)
        {
            if (values[0] == "")
            {
                next = 0;
                Console.WriteLine("=== sync started, device ID \"{0}\"", values[2]);
            }
            else
            {
                Console.WriteLine("<- {0} answered: {1}", values[0], values[1]);
                if (values[3] != "") Console.WriteLine("<- {0} error: {1}", values[0], values[3]);
            }
            string[] answer = values[1].Split(new[] { "~,~" }, StringSplitOptions.None);
            if (values[0] == "SYNCINIT" && answer.Length > 1 && answer[1] != "0")
            {
                next = script.Count;
                command = new[] { "ENDSYNC", "1~,~Close " + answer[0] + " on the device, then synchronize again." };
            }
            else command = next < script.Count ? script[next++] : new[] { "ENDSYNC", "0~,~" };
            Console.WriteLine("-> {0} {1}", command[0], command[1]);
        }
        var sb = new StringBuilder();
        sb.Append(Param(command[0])).Append(Param(command[1]));
        for (int i = 2; i < 8; i++) sb.Append(Param(values[i]));
        return Response(sb.ToString());
    }

    static string Param(string text) => "<param><value><string>" + SecurityElement.Escape(text) + "</string></value></param>";

    static string Response(string parameters) => "<?xml version=\"1.0\"?><methodResponse><params>" + parameters + "</params></methodResponse>";

    static string Fault(string message) =>
        "<?xml version=\"1.0\"?><methodResponse><fault><value><struct>" +
        "<member><name>faultCode</name><value><int>1</int></value></member>" +
        "<member><name>faultString</name><value><string>" + SecurityElement.Escape(message) + "</string></value></member>" +
        "</struct></value></fault></methodResponse>";

    static string Read(NetworkStream stream, int count)
    {
        var bytes = new byte[count];
        int got = 0;
        while (got < count)
        {
            int n = stream.Read(bytes, got, count - got);
            if (n == 0) break;
            got += n;
        }
        return Encoding.ASCII.GetString(bytes, 0, got);
    }

    static void Write(NetworkStream stream, string text)
    {
        byte[] bytes = Encoding.UTF8.GetBytes(text);
        stream.Write(bytes, 0, bytes.Length);
    }
}
