// Stand-in for WSE 3.0 Microsoft.Web.Services3.Addressing.EndpointReference: the address a client sends to.
using System;

namespace Microsoft.Web.Services3.Addressing
{
    public class EndpointReference
    {
        public EndpointReference(Uri address)
        {
            Address = address ?? throw new ArgumentNullException(nameof(address));
        }

        public Uri Address { get; }

        /// <summary>Where the request physically goes; the same as Address here.</summary>
        public Uri TransportAddress => Address;

        public static implicit operator EndpointReference(Uri uri) => uri == null ? null : new EndpointReference(uri);
    }
}
