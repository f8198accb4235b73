// Stand-in for the three servers the program talks to and that can't be had here: the product
// database (WCF), the licensing service (asmx) and the Amazon Product Advertising API (SOAP
// ItemLookup, six markets). One HttpListener on 127.0.0.1 serves them all; this file holds the
// start, the routing and the SOAP envelope and fault helpers.
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace StandInServices;

/// <summary>A SOAP fault: answered with HTTP 500 and a soap:Fault.</summary>
sealed class SoapFault(string code, string message) : Exception(message)
{
    public string Code { get; } = code;
}

static class Program
{
    public static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    const string Usage = "usage: StandInServices [--port 8765] --access-key K --secret S --version V --store FILE [--catalogue FILE]";

    static int Main(string[] args)
    {
        var opt = new Dictionary<string, string>();
        for (int i = 0; i + 1 < args.Length; i += 2) opt[args[i].TrimStart('-')] = args[i + 1];
        string? Opt(string name) => opt.TryGetValue(name, out var v) ? v : null;
        if (Opt("access-key") is not { } key || Opt("secret") is not { } secret || Opt("store") is not { } store
            || !Version.TryParse(Opt("version"), out var newest) || !int.TryParse(Opt("port") ?? "8765", out var port))
        {
            Console.Error.WriteLine(Usage);
            return 2;
        }
        string baseUrl = $"http://127.0.0.1:{port}/";
        var products = new ProductService(store);
        var amazon = new Amazon(XElement.Load(Opt("catalogue") ?? FindCatalogue()), key, secret, baseUrl);
        var licensing = new Licensing(newest, baseUrl + "downloads/Installer.msi");

        var listener = new HttpListener();
        listener.Prefixes.Add(baseUrl);
        listener.Start();
        Console.WriteLine($"listening on {baseUrl}");
        while (true)
        {
            var ctx = listener.GetContext();
            ThreadPool.QueueUserWorkItem(_ => Handle(ctx, products, licensing, amazon));
        }
    }

    /// <summary>catalogue.xml beside the project: the first one found going up from the program.</summary>
    static string FindCatalogue()
    {
        for (var dir = new DirectoryInfo(AppContext.BaseDirectory); dir != null; dir = dir.Parent)
            if (File.Exists(Path.Combine(dir.FullName, "catalogue.xml"))) return Path.Combine(dir.FullName, "catalogue.xml");
        throw new FileNotFoundException("catalogue.xml not found; pass --catalogue");
    }

    static void Handle(HttpListenerContext ctx, ProductService products, Licensing licensing, Amazon amazon)
    {
        string path = ctx.Request.Url!.AbsolutePath;
        try
        {
            if (ctx.Request.HttpMethod == "GET")
            {
                var (status, type, data) = path == "/downloads/Installer.msi"
                    ? (200, "application/octet-stream", Encoding.UTF8.GetBytes("Stand-in installer: not a real MSI package.\r\n"))
                    : amazon.Page(path);
                Write(ctx, status, type, data);
                return;
            }
            string? market = Amazon.MarketOf(path);
            if (ctx.Request.HttpMethod != "POST" || path is not ("/ProductService" or "/Licensing/Service.asmx") && market == null)
            {
                Write(ctx, 404, "text/plain", Encoding.UTF8.GetBytes("Not found"));
                return;
            }
            XElement envelope;
            try { envelope = XElement.Load(ctx.Request.InputStream); }
            catch (System.Xml.XmlException e) { throw new SoapFault("soap:Client", "The request is not XML: " + e.Message); }
            var body = envelope.Element(Soap + "Body")?.Elements().FirstOrDefault()
                ?? throw new SoapFault("soap:Client", "The request has no SOAP body.");
            // The operation is the last part of SOAPAction ("http://tempuri.org/IService/AddNewItems").
            string action = (ctx.Request.Headers["SOAPAction"] ?? "").Trim().Trim('"');
            // Only the text after the last slash of SOAPAction picks the operation, so an action
            // sent under any namespace reaches the same operation. A real WCF service matches the
            // full action URI and faults on one it does not know.
            action = action.Length > 0 ? action[(action.LastIndexOf('/') + 1)..] : body.Name.LocalName;
            var answer = path switch
            {
                "/ProductService" => products.Answer(action, body),
                "/Licensing/Service.asmx" => licensing.Answer(action, body),
                _ => amazon.Answer(market!, action, envelope, body),
            };
            WriteSoap(ctx, 200, answer);
        }
        catch (SoapFault f) { WriteSoap(ctx, 500, Fault(f.Code, f.Message)); }
        catch (Exception e)
        {
            Console.Error.WriteLine($"{path}: {e}");
            // Unexpected errors go back as soap:Server faults carrying the exception's own
            // message. A WCF service, by default, hides that message unless exception details in
            // faults are turned on.
            try { WriteSoap(ctx, 500, Fault("soap:Server", e.Message)); } catch { }
        }
    }

    static XElement Fault(string code, string message) =>
        new(Soap + "Fault", new XElement("faultcode", code), new XElement("faultstring", message));

    static void WriteSoap(HttpListenerContext ctx, int status, XElement content)
    {
        var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", content));
        Write(ctx, status, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting)));
    }

    static void Write(HttpListenerContext ctx, int status, string type, byte[] data)
    {
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = type;
        ctx.Response.ContentLength64 = data.Length;
        ctx.Response.OutputStream.Write(data);
        ctx.Response.Close();
    }
}
