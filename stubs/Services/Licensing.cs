// Stand-in for the licensing service (asmx, document/literal wrapped, http://tempuri.org/), called
// through Proxy.com.evvavio.licensing.Service. It refuses every registration and every key; it
// only tells whether a newer version of the program exists.
using System.Xml.Linq;

namespace StandInServices;

sealed class Licensing(Version newest, string installerUrl)
{
    static readonly XNamespace T = "http://tempuri.org/";

    public XElement Answer(string action, XElement body) => action switch
    {
        "RegisterProduct_New" or "RegisterProduct_Old" or "ValidateRegKey" => Reply(action, "false"),
        // The installer URL when the asked version is older than the newest one, else "".
        "CheckAppVersion" => Reply(action, Version.TryParse(body.Element(T + "Version")?.Value, out var asked) && asked < newest ? installerUrl : ""),
        _ => throw new SoapFault("soap:Client", $"The licensing service has no operation {action}."),
    };

    static XElement Reply(string operation, string result) =>
        new(T + (operation + "Response"), new XElement(T + (operation + "Result"), result));
}
