// Stand-in for the Amazon Product Advertising API (SOAP ItemLookup, 2011-08-01, markets US, UK,
// FR, DE, JP and CA) and for the pages its answers link to (detail pages with the shipping
// weight, item links, images). Answers come from the catalogue file.
using System.Globalization;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace StandInServices;

sealed class Amazon(XElement catalogue, string accessKey, string secret, string baseUrl)
{
    static readonly XNamespace N = "http://webservices.amazon.com/AWSECommerceService/2011-08-01";
    static readonly XNamespace Sec = "http://security.amazonaws.com/doc/2007-01-01/";
    static readonly string[] Links = { "Technical Details", "Add To Baby Registry", "Add To Wedding Registry", "Add To Wishlist", "Tell A Friend", "All Customer Reviews" };
    static readonly string[] AttributeOrder = { "Author", "Artist", "EAN", "Feature", "Format", "ISBN", "ItemDimensions", "Languages", "ListPrice",
        "Manufacturer", "NumberOfDiscs", "ProductGroup", "PublicationDate", "Publisher", "ReleaseDate", "SKU", "Title", "UPC" };
    const int OffersPerPage = 10;

    /// <summary>The market of a path such as /UK/onca/soap, or null.</summary>
    public static string? MarketOf(string path) => Regex.Match(path, "^/(US|UK|FR|DE|JP|CA)/onca/soap$") is { Success: true } m ? m.Groups[1].Value : null;

    public XElement Answer(string market, string action, XElement envelope, XElement body)
    {
        // Only ItemLookup is answered here, and any other operation gets a soap:Client fault. The
        // real Product Advertising API also offered other operations, such as ItemSearch.
        if (action != "ItemLookup") throw new SoapFault("soap:Client", $"The operation {action} is not served here.");
        CheckSignature(envelope.Element(Program.Soap + "Header"));
        CheckRate(body.Element(N + "AssociateTag")?.Value.Trim());
        var shared = body.Element(N + "Shared");
        var requests = body.Elements(N + "Request").ToList();
        if (requests.Count == 0) requests.Add(shared ?? new XElement(N + "Request"));
        return new XElement(N + "ItemLookupResponse", requests.Select(r => Items(market, r, shared)));
    }

    /// <summary>Signature = Base64(HMAC-SHA256(secret, "ItemLookup" + Timestamp)), with the start's access key.</summary>
    void CheckSignature(XElement? header)
    {
        string? Value(string name) => header?.Descendants(Sec + name).FirstOrDefault()?.Value.Trim();
        string? timestamp = Value("Timestamp");
        string? expected = timestamp == null ? null : Convert.ToBase64String(HMACSHA256.HashData(Encoding.UTF8.GetBytes(secret), Encoding.UTF8.GetBytes("ItemLookup" + timestamp)));
        // Any timestamp is accepted as long as the signature matches it. The real API also
        // rejected requests whose timestamp was too old, with a RequestExpired error.
        if (Value("AWSAccessKeyId") != accessKey || expected == null || Value("Signature") != expected)
            throw new SoapFault("soap:Client", "SignatureDoesNotMatch: the request signature does not match the signature computed from the access key, the secret and the timestamp.");
    }

    /// <summary>An associate tag with a Limit in the catalogue may send one request per its interval; a quicker one is throttled.</summary>
    void CheckRate(string? tag)
    {
        if (catalogue.Elements("Limit").FirstOrDefault(l => (string?)l.Attribute("tag") == tag) is not { } limit) return;
        lock (lastRequest)
        {
            var now = DateTime.UtcNow;
            if (lastRequest.TryGetValue(tag!, out var last) && (now - last).TotalMilliseconds < (int)limit.Attribute("ms")!)
                throw new SoapFault("soap:Server", $"RequestThrottled: requests for {tag} are coming in too fast; slow down.");
            lastRequest[tag!] = now;
        }
    }

    readonly Dictionary<string, DateTime> lastRequest = new();

    /// <summary>One Items block: the request's fields, each missing one taken from Shared.</summary>
    XElement Items(string market, XElement request, XElement? shared)
    {
        IEnumerable<XElement> Field(string name) => request.Elements(N + name).Any() ? request.Elements(N + name) : shared?.Elements(N + name) ?? [];
        string idType = Field("IdType").FirstOrDefault()?.Value.Trim() ?? "ASIN";
        int page = int.TryParse(Field("OfferPage").FirstOrDefault()?.Value, out var p) && p > 0 ? p : 1;
        var found = Field("ItemId").Select(e => e.Value.Trim())
            .SelectMany(id => InMarket(market).Where(x => Matches(x.Item, idType, id))).Distinct().ToList();
        // IsValid is always True, and an ItemId with no match in the market just yields no Item.
        // The real API reported such an id as an error, such as AWS.InvalidParameterValue, in the
        // Request block.
        return new XElement(N + "Items", new XElement(N + "Request", new XElement(N + "IsValid", "True")),
            found.Select(x => Item(market, x.Item, x.Market, page)));
    }

    static bool Matches(XElement item, string idType, string id) => idType switch
    {
        "ASIN" => (string?)item.Attribute("asin") == id,
        "ISBN" => item.Element("ISBN")?.Value == id || item.Element("EAN")?.Value == id,
        "UPC" or "EAN" or "SKU" => item.Element(idType)?.Value == id,
        _ => false,
    };

    IEnumerable<(XElement Item, XElement Market)> InMarket(string market) =>
        from item in catalogue.Elements("Item")
        from m in item.Elements("Market")
        where (string?)m.Attribute("code") == market
        select (item, m);

    XElement Item(string market, XElement item, XElement inMarket, int page)
    {
        string asin = (string)item.Attribute("asin")!, links = $"{baseUrl}links/{market}/{asin}/";
        var offers = inMarket.Elements("Offer").OrderBy(o => (long)o.Attribute("price")!).ToList();
        var news = offers.Where(o => (string?)o.Attribute("sub") == "new").ToList();
        var used = offers.Except(news).ToList();
        var reviews = item.Element("Reviews");
        return E("Item",
            E("ASIN", asin),
            E("DetailPageURL", $"{baseUrl}detail/{market}/{asin}"),
            (int?)item.Attribute("links") == 0 ? null : E("ItemLinks", Links.Take((int?)item.Attribute("links") ?? Links.Length).Select(l => E("ItemLink", E("Description", l), E("URL", links + l.Replace(" ", ""))))),
            inMarket.Attribute("rank") is { } rank ? E("SalesRank", rank.Value) : null,
            E("LargeImage", E("URL", $"{baseUrl}images/{market}/{asin}.jpg")),
            E("ItemAttributes", AttributeOrder.SelectMany(name => Attribute(market, item, inMarket, name))),
            E("OfferSummary",
                news.Count > 0 ? Price(market, "LowestNewPrice", news.Min(o => (long)o.Attribute("price")!)) : null,
                used.Count > 0 ? Price(market, "LowestUsedPrice", used.Min(o => (long)o.Attribute("price")!)) : null,
                E("TotalNew", news.Count), E("TotalUsed", used.Count)),
            E("Offers", E("TotalOffers", offers.Count), E("TotalOfferPages", (offers.Count + OffersPerPage - 1) / OffersPerPage),
                offers.Skip((page - 1) * OffersPerPage).Take(OffersPerPage).Select(o => Offer(market, o))),
            reviews == null ? null : E("CustomerReviews", E("AverageRating", (string?)reviews.Attribute("rating")), E("TotalReviews", (string?)reviews.Attribute("total"))),
            item.Element("Description") is { } d
                ? E("EditorialReviews", E("EditorialReview", E("Source", "Product Description"), E("Content", d.Value)))
                : null);
    }

    IEnumerable<XElement> Attribute(string market, XElement item, XElement inMarket, string name)
    {
        switch (name)
        {
            case "ItemDimensions":
                if (item.Element("Dimensions") is not { } d) return [];
                XElement? Size(string n, string units) => d.Attribute(n.ToLowerInvariant()) is { } a ? E(n, new XAttribute("Units", units), a.Value) : null;
                return [E(name, Size("Height", "hundredths-inches"), Size("Length", "hundredths-inches"), Size("Weight", "hundredths-pounds"), Size("Width", "hundredths-inches"))];
            case "Languages":
                var languages = item.Elements("Language").Select(l => E("Language", E("Name", l.Value), E("Type", "Published"))).ToList();
                return languages.Count > 0 ? [E(name, languages)] : [];
            case "ListPrice":
                return inMarket.Attribute("list") is { } list ? [Price(market, name, (long)list)] : [];
            default:
                return item.Elements(name).Select(e => E(name, e.Value));
        }
    }

    XElement Offer(string market, XElement o)
    {
        string sub = (string?)o.Attribute("sub") ?? "";
        return E("Offer",
            E("Merchant", E("Name", (string?)o.Attribute("seller")), E("AverageFeedbackRating", (string?)o.Attribute("rating")), E("TotalFeedback", (string?)o.Attribute("feedback"))),
            E("OfferAttributes", E("Condition", sub == "new" ? "New" : "Used"), E("SubCondition", sub),
                o.Attribute("intl") is { } intl ? E("WillShipInternational", intl.Value) : null),
            E("OfferListing", Price(market, "Price", (long)o.Attribute("price")!), E("Quantity", (string?)o.Attribute("qty") ?? "1")));
    }

    /// <summary>A price in the market's currency; amounts are in its smallest unit (cents, pence, yen).</summary>
    XElement Price(string market, string name, long amount)
    {
        var currency = catalogue.Elements("Currency").First(c => (string?)c.Attribute("market") == market);
        int decimals = (int)currency.Attribute("decimals")!;
        string formatted = (amount / (decimal)Math.Pow(10, decimals)).ToString("N" + decimals, CultureInfo.InvariantCulture);
        return E(name, E("Amount", amount), E("CurrencyCode", (string?)currency.Attribute("code")), E("FormattedPrice", (string?)currency.Attribute("symbol") + formatted));
    }

    /// <summary>GET of a URL handed out in an answer: detail page, item link page or image.</summary>
    public (int Status, string Type, byte[] Data) Page(string path)
    {
        var parts = path.Trim('/').Split('/');
        var found = parts.Length >= 3 ? InMarket(parts[1]).Where(x => (string?)x.Item.Attribute("asin") == Path.GetFileNameWithoutExtension(parts[2])).ToList() : [];
        if (found.Count == 0 || parts[0] is not ("detail" or "links" or "images")) return (404, "text/plain", Encoding.UTF8.GetBytes("Not found"));
        // Images come back as an empty image/jpeg body with status 200, carrying no picture data.
        if (parts[0] == "images") return (200, "image/jpeg", []);
        var item = found[0].Item;
        string title = WebUtility.HtmlEncode(item.Element("Title")?.Value ?? "");
        string weight = (string?)item.Attribute("shipping") is { } w ? $"<li><b>Shipping Weight:</b> {w} ounces</li>\n" : "";
        string html = parts[0] == "detail"
            ? $"<html><head><title>{title}</title></head><body><h1>{title}</h1>\n<ul>\n<li><b>ASIN:</b> {item.Attribute("asin")!.Value}</li>\n{weight}</ul>\n</body></html>\n"
            : $"<html><head><title>{title}</title></head><body><p>{WebUtility.HtmlEncode(string.Join(" ", parts.Skip(3)))}: {title}</p></body></html>\n";
        return (200, "text/html; charset=utf-8", Encoding.UTF8.GetBytes(html));
    }

    static XElement E(string name, params object?[] content) => new(N + name, content);
}
