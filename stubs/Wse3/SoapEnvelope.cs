// Stand-in for WSE 3.0 Microsoft.Web.Services3.SoapEnvelope: a SOAP message as an XmlDocument.
using System.Xml;

namespace Microsoft.Web.Services3
{
    public class SoapEnvelope : XmlDocument
    {
        public const string Soap11Namespace = "http://schemas.xmlsoap.org/soap/envelope/";

        private string EnvelopeNamespace => DocumentElement?.NamespaceURI ?? Soap11Namespace;

        public XmlElement Header => DocumentElement?["Header", EnvelopeNamespace];

        public XmlElement Body => DocumentElement?["Body", EnvelopeNamespace];

        /// <summary>Returns the Header element, first adding it before the Body when there is none.</summary>
        public XmlElement CreateHeader()
        {
            XmlElement header = Header;
            if (header != null)
                return header;
            header = CreateElement(DocumentElement.Prefix, "Header", EnvelopeNamespace);
            return (XmlElement)DocumentElement.InsertBefore(header, Body);
        }
    }
}
