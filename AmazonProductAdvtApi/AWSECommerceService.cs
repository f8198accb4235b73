namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="AWSECommerceServiceBinding", Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class AWSECommerceService : Microsoft.Web.Services3.WebServicesClientProtocol {

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://soap.amazon.com/ItemLookup", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Bare)]
        [return: System.Xml.Serialization.XmlElementAttribute("ItemLookupResponse", Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
        public ItemLookupResponse ItemLookup([System.Xml.Serialization.XmlElementAttribute("ItemLookup", Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")] ItemLookup ItemLookup1) {
            object[] results = this.Invoke("ItemLookup", new object[] {
                        ItemLookup1});
            return ((ItemLookupResponse)(results[0]));
        }
    }
}
