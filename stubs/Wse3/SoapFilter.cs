// Stand-in for WSE 3.0 Microsoft.Web.Services3.SoapFilter and SoapFilterResult.
namespace Microsoft.Web.Services3
{
    public enum SoapFilterResult
    {
        Continue,
        Terminate,
    }

    public abstract class SoapFilter
    {
        public abstract SoapFilterResult ProcessMessage(SoapEnvelope envelope);
    }
}
