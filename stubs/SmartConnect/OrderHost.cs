// Stand-in for the third-party printing provider's SmartConnect service (SOAP 1.1, basicHttpBinding),
// which can't be had here: a small HTTP server on this machine at the address of the program's
// app.config endpoint (BasicHttpBinding_ISmartConnect). It takes the calls the program's client makes:
//   OrderFlexBill   (005 frmRunStatements, Create Statements with Automated Output) and
//   OrderMailing    (072 SouthData, a print job sent to the provider): keep the order (its headers and
//                   the file sent) and answer its new order number with ReturnCode 200;
//   GetOrderStatus  (072 SouthData, the order details): answers the status of a kept order of that user.
// An order with no user, password or file is refused (ReturnCode 401 / 400), as is the status of an
// order the service never took (404).
//   mono SmartConnectStandIn.exe http://localhost:5091/ [FOLDER]   (FOLDER keeps the orders between runs:
//   orders.txt, one line per order, and each order's file as <order number>.zip)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace SmartConnectStandIn
{
    public class OrderHost
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Tempuri = "http://tempuri.org/";
        static readonly XNamespace Wcf = "http://schemas.datacontract.org/2004/07/WcfSmartConnect";
        const string ActionPrefix = "http://tempuri.org/ISmartConnect/";

        private readonly HttpListener listener = new HttpListener();
        private readonly List<string[]> orders = new List<string[]>();  // number, kind, user, received, status, file
        private readonly string folder;

        public OrderHost(string prefix, string folder = null)
        {
            this.folder = folder;
            if (folder != null)
            {
                Directory.CreateDirectory(folder);
                string list = Path.Combine(folder, "orders.txt");
                if (File.Exists(list)) orders.AddRange(File.ReadAllLines(list).Where(l => l.Trim() != "").Select(l => l.Split('\t')));
            }
            listener.Prefixes.Add(prefix);
            listener.Start();
            listener.BeginGetContext(Serve, null);
        }

        public static void Main(string[] args)
        {
            new OrderHost(args.Length > 0 ? args[0] : "http://localhost:5091/", args.Length > 1 ? args[1] : null);
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
        }

        private void Serve(IAsyncResult ar)
        {
            HttpListenerContext c;
            try { c = listener.EndGetContext(ar); listener.BeginGetContext(Serve, null); } catch { return; }
            int status = 200; XElement header = null, body;
            try
            {
                var envelope = XDocument.Load(c.Request.InputStream).Root;
                var inHeader = envelope.Element(Soap + "Header");
                var inBody = envelope.Element(Soap + "Body").Elements().First();
                string action = (c.Request.Headers["SOAPAction"] ?? "").Trim('"');
                string operation = action.StartsWith(ActionPrefix) ? action.Substring(ActionPrefix.Length) : inBody.Name.LocalName;
                lock (orders)
                {
                    if (operation == "OrderFlexBill" || operation == "OrderMailing")
                        (header, body) = TakeOrder(operation, inHeader, inBody);
                    else if (operation == "GetOrderStatus")
                        body = OrderStatus(inBody.Element(Tempuri + "status"));
                    else
                        throw new InvalidOperationException("The operation '" + operation + "' is not served here.");
                }
            }
            catch (Exception ex)
            {
                status = 500;
                body = new XElement(Soap + "Fault", new XElement("faultcode", "s:Client"), new XElement("faultstring", ex.Message));
            }
            var answer = new XDocument(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap),
                header == null ? null : new XElement(Soap + "Header", header.Elements()), new XElement(Soap + "Body", body)));
            byte[] b = Encoding.UTF8.GetBytes(answer.Declaration + answer.ToString(SaveOptions.DisableFormatting));
            c.Response.StatusCode = status;
            c.Response.ContentType = "text/xml; charset=utf-8";
            c.Response.OutputStream.Write(b, 0, b.Length);
            c.Response.Close();
        }

        // OrderFlexBill / OrderMailing: the headers come back as sent, with the order number, ReturnCode and
        // ReturnMessage of the answer; the body holds the operation's wrapper with an empty File.
        private (XElement, XElement) TakeOrder(string operation, XElement inHeader, XElement inBody)
        {
            var h = new XElement("h", inHeader == null ? Enumerable.Empty<XElement>() : inHeader.Elements().Where(e => e.Name.Namespace == Tempuri));
            string Value(string name) => (string)h.Element(Tempuri + name) ?? "";
            byte[] file = Convert.FromBase64String((string)inBody.Element(Tempuri + "File") ?? "");
            int code; string message, number = "";
            if (Value("UserID") == "" || Value("Password") == "") { code = 401; message = "The user ID and password are required."; }
            else if (file.Length == 0) { code = 400; message = "The order holds no file."; }
            else
            {
                number = "SC" + (orders.Count + 1).ToString("D6");
                string fileName = number + ".zip";
                var order = new[] { number, operation, Value("UserID"), DateTime.Now.ToString("s"), "Received", fileName };
                orders.Add(order);
                if (folder != null)
                {
                    File.WriteAllBytes(Path.Combine(folder, fileName), file);
                    File.AppendAllText(Path.Combine(folder, "orders.txt"), string.Join("\t", order) + "\n");
                }
                code = 200; message = "Order " + number + " received: " + file.Length + " bytes.";
            }
            Set(h, "OrderNumber", number);
            Set(h, "ReturnCode", code.ToString());
            Set(h, "ReturnMessage", message);
            return (h, new XElement(Tempuri + inBody.Name.LocalName, new XElement(Tempuri + "File", "")));
        }

        // GetOrderStatus: the kept order of that number and user, with its status.
        private XElement OrderStatus(XElement request)
        {
            string Value(string name) => (string)request?.Element(Wcf + name) ?? "";
            var order = orders.FirstOrDefault(o => o[0] == Value("OrderNumber") && o[2] == Value("UserID"));
            var result = new XElement(Tempuri + "GetOrderStatusResult", new XAttribute(XNamespace.Xmlns + "a", Wcf));
            foreach (string name in new[] { "OrderNumber", "Password", "ReturnCode", "ReturnMessage", "SoftwareKey", "Status", "UserID" })
            {
                string v = name == "ReturnCode" ? (order == null ? "404" : "200")
                    : name == "ReturnMessage" ? (order == null ? "Order " + Value("OrderNumber") + " was not found." : "")
                    : name == "Status" ? (order == null ? "" : order[4]) : Value(name);
                result.Add(new XElement(Wcf + name, v));
            }
            return new XElement(Tempuri + "GetOrderStatusResponse", result);
        }

        private static void Set(XElement h, string name, string value)
        {
            var e = h.Element(Tempuri + name);
            if (e == null) h.Add(new XElement(Tempuri + name, value)); else e.Value = value;
        }
    }
}
