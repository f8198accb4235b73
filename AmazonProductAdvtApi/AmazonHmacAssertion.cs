/*
 * Adds authentication headers to outgoing SOAP requests through a WSE policy assertion. Policy()
 * wraps the assertion so it can be applied. WSE then calls CreateClientOutputFilter, which hands
 * the stored key pair to a new ClientOutputFilter. Its ProcessMessage finds the operation name,
 * takes the current UTC time, computes the signature and appends the three header elements.
 */
namespace AmazonProductAdvtApi {
    using System;
    using System.Security.Cryptography;
    using System.Text;
    using System.Xml;
    using Microsoft.Web.Services3;
    using Microsoft.Web.Services3.Design;

    /// <summary>
    /// Signs every outgoing request with three SOAP headers: AWSAccessKeyId, Timestamp and
    /// Signature = Base64(HMAC-SHA256(secret key, operation name + timestamp)).
    /// </summary>
    public class AmazonHmacAssertion : PolicyAssertion {

        private const string AwsSecurityNamespace = "http://security.amazonaws.com/doc/2007-01-01/";

        private readonly string accessKey;

        private readonly string secretKey;

        public AmazonHmacAssertion(string accessKey, string secretKey) {
            this.accessKey = accessKey;
            this.secretKey = secretKey;
        }

        public Policy Policy() {
            return new Policy(this);
        }

        /// <summary>
        /// Every filter gets its own copy of the key references, so it does not depend on the
        /// assertion instance afterwards.
        /// </summary>
        public override SoapFilter CreateClientOutputFilter(FilterCreationContext context) {
            return new ClientOutputFilter(this.accessKey, this.secretKey);
        }

        private class ClientOutputFilter : SoapFilter {

            private readonly string accessKey;

            private readonly string secretKey;

            public ClientOutputFilter(string accessKey, string secretKey) {
                this.accessKey = accessKey;
                this.secretKey = secretKey;
            }

            public override SoapFilterResult ProcessMessage(SoapEnvelope envelope) {
                // The operation is the first element of the body, e.g. ItemLookup.
                string operation = null;
                // If the body has no element child, operation stays null and the concatenation
                // below signs the timestamp alone.
                foreach (XmlNode node in envelope.Body.ChildNodes) {
                    if (node.NodeType == XmlNodeType.Element) {
                        operation = node.LocalName;
                        break;
                    }
                }
                // This one string is both signed and sent, so the header and hash always agree.
                // The invariant culture keeps the digits and separators fixed whatever the thread
                // culture is.
                string timestamp = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ", System.Globalization.CultureInfo.InvariantCulture);
                string signature;
                // The key is the UTF-8 bytes of the secret. The using block disposes the HMAC once
                // the hash is taken.
                using (HMACSHA256 hmac = new HMACSHA256(Encoding.UTF8.GetBytes(this.secretKey))) {
                    signature = Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(operation + timestamp)));
                }
                XmlElement header = envelope.CreateHeader();
                AddHeader(envelope, header, "AWSAccessKeyId", this.accessKey);
                AddHeader(envelope, header, "Timestamp", timestamp);
                AddHeader(envelope, header, "Signature", signature);
                return SoapFilterResult.Continue;
            }

            private static void AddHeader(SoapEnvelope envelope, XmlElement header, string name, string value) {
                // Each header goes in the security namespace under the prefix "aws". The three
                // calls above add them in the order key, timestamp, signature.
                XmlElement element = envelope.CreateElement("aws", name, AwsSecurityNamespace);
                element.InnerText = value;
                header.AppendChild(element);
            }
        }
    }
}
