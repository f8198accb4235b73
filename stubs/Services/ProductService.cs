// Stand-in for the product database service (WCF basicHttpBinding, contract IService in
// http://tempuri.org/, called through Proxy.ProductRequestService.ServiceClient). The products
// are kept in the --store file, each as the Product element received, so the members keep the
// order that DataContractSerializer reads them in.
using System.Xml.Linq;

namespace StandInServices;

sealed class ProductService
{
    static readonly XNamespace T = "http://tempuri.org/";
    static readonly XNamespace A = "http://schemas.datacontract.org/2004/07/DRABELIO.Framework";
    static readonly XNamespace I = "http://www.w3.org/2001/XMLSchema-instance";
    static readonly string[] Keys = { "Code", "ASIN", "ISBN", "UPC" };

    readonly string storePath;
    readonly List<XElement> products;

    public ProductService(string storePath)
    {
        this.storePath = Path.GetFullPath(storePath);
        products = File.Exists(this.storePath) ? XElement.Load(this.storePath).Elements().ToList() : new();
    }

    public XElement Answer(string action, XElement body)
    {
        lock (products)
            return action switch
            {
                "ProductDataItemRequest" => Reply(action, new XAttribute(XNamespace.Xmlns + "a", A), new XAttribute(XNamespace.Xmlns + "i", I), Find(body)),
                "AddNewItems" => Reply(action, $"{Add(body)} items added"),
                "CheckLicenseInformation" => Reply(action, "false"),
                _ => throw new SoapFault("soap:Client", $"The product service has no operation {action}."),
            };
    }

    /// <summary>Every stored product whose Code, ASIN, ISBN or UPC is one of the requested codes.</summary>
    IEnumerable<XElement> Find(XElement body)
    {
        var codes = body.Descendants(A + "CodeList").Elements().Select(e => e.Value.Trim()).Where(c => c != "").ToHashSet();
        return products.Where(p => Keys.Any(k => codes.Contains(p.Element(A + k)?.Value ?? ""))).Select(p => new XElement(p)).ToList();
    }

    /// <summary>Stores the received products (one with the same Code is replaced) and saves the store.</summary>
    int Add(XElement body)
    {
        var received = body.Elements().Elements().Where(e => e.Name.LocalName == "Product")
            .Select(p => new XElement(A + "Product", p.Elements().Select(m => new XElement(A + m.Name.LocalName,
                m.Attributes().Where(a => !a.IsNamespaceDeclaration), m.Nodes())))).ToList();
        foreach (var product in received)
        {
            string code = product.Element(A + "Code")?.Value ?? "";
            int at = code == "" ? -1 : products.FindIndex(p => p.Element(A + "Code")?.Value == code);
            if (at >= 0) products[at] = product; else products.Add(product);
        }
        Directory.CreateDirectory(Path.GetDirectoryName(storePath)!);
        var file = new XElement("Products", new XAttribute(XNamespace.Xmlns + "a", A), new XAttribute(XNamespace.Xmlns + "i", I), products);
        file.Save(storePath + ".tmp", SaveOptions.DisableFormatting);
        File.Move(storePath + ".tmp", storePath, true);
        return received.Count;
    }

    static XElement Reply(string operation, params object[] result) =>
        new(T + (operation + "Response"), new XElement(T + (operation + "Result"), result));
}
