// Stand-in for WSE 3.0 Microsoft.Web.Services3.WebServicesClientProtocol: a SOAP client whose
// destination is an endpoint reference and whose outgoing envelopes pass through the client output
// filters of the policy set on it before they are sent.
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Web.Services.Protocols;
using System.Xml;
using Microsoft.Web.Services3.Addressing;
using Microsoft.Web.Services3.Design;

namespace Microsoft.Web.Services3
{
    public class WebServicesClientProtocol : SoapHttpClientProtocol
    {
        private EndpointReference destination;
        private Policy policy;

        public EndpointReference Destination
        {
            get => destination;
            set
            {
                destination = value;
                if (value != null)
                    Url = value.TransportAddress.AbsoluteUri;
            }
        }

        public void SetPolicy(Policy policy) => this.policy = policy;

        // The envelope is written to a buffer; once it is complete, the filters see it as a
        // SoapEnvelope and what they leave is written to the request stream.
        protected override XmlWriter GetWriterForMessage(SoapClientMessage message, int bufferSize)
        {
            var filters = new List<SoapFilter>();
            if (policy != null)
                foreach (PolicyAssertion assertion in policy.Assertions)
                {
                    SoapFilter filter = assertion.CreateClientOutputFilter(new FilterCreationContext());
                    if (filter != null)
                        filters.Add(filter);
                }
            return new EnvelopeWriter(new MemoryStream(), message.Stream, filters);
        }

        private sealed class EnvelopeWriter : XmlTextWriter
        {
            private readonly MemoryStream buffer;
            private readonly Stream target;
            private readonly List<SoapFilter> filters;
            private int depth;
            private bool started, sent;

            public EnvelopeWriter(MemoryStream buffer, Stream target, List<SoapFilter> filters)
                : base(buffer, new UTF8Encoding(false))
            {
                this.buffer = buffer;
                this.target = target;
                this.filters = filters;
            }

            public override void WriteStartElement(string prefix, string localName, string ns)
            {
                base.WriteStartElement(prefix, localName, ns);
                depth++;
                started = true;
            }

            public override void WriteEndElement()
            {
                base.WriteEndElement();
                depth--;
            }

            public override void WriteFullEndElement()
            {
                base.WriteFullEndElement();
                depth--;
            }

            // The client flushes the writer once the envelope is written.
            public override void Flush()
            {
                base.Flush();
                if (sent || !started || depth != 0)
                    return;
                sent = true;
                buffer.Position = 0;
                var envelope = new SoapEnvelope { PreserveWhitespace = true };
                envelope.Load(buffer);
                foreach (SoapFilter filter in filters)
                    if (filter.ProcessMessage(envelope) == SoapFilterResult.Terminate)
                        break;
                var writer = new XmlTextWriter(target, new UTF8Encoding(false));
                envelope.WriteTo(writer);
                writer.Flush();
            }
        }
    }
}
