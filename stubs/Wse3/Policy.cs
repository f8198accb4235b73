// Stand-in for WSE 3.0 Microsoft.Web.Services3.Design: Policy, PolicyAssertion and FilterCreationContext,
// reduced to the client output filters that a policy's assertions add to each outgoing message.
using System.Collections.ObjectModel;

namespace Microsoft.Web.Services3.Design
{
    public class Policy
    {
        public Policy(params PolicyAssertion[] assertions)
        {
            foreach (PolicyAssertion assertion in assertions)
                Assertions.Add(assertion);
        }

        public Collection<PolicyAssertion> Assertions { get; } = new Collection<PolicyAssertion>();
    }

    public abstract class PolicyAssertion
    {
        /// <summary>The filter every outgoing client envelope passes through, or null for none.</summary>
        public abstract SoapFilter CreateClientOutputFilter(FilterCreationContext context);
    }

    public class FilterCreationContext
    {
    }
}
