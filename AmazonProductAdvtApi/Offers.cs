namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class Offers {

        private string totalOffersField;

        private string totalOfferPagesField;

        private Offer[] offerField;

        [System.Xml.Serialization.XmlElementAttribute(DataType="nonNegativeInteger")]
        public string TotalOffers {
            get {
                return this.totalOffersField;
            }
            set {
                this.totalOffersField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="nonNegativeInteger")]
        public string TotalOfferPages {
            get {
                return this.totalOfferPagesField;
            }
            set {
                this.totalOfferPagesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Offer")]
        public Offer[] Offer {
            get {
                return this.offerField;
            }
            set {
                this.offerField = value;
            }
        }
    }
}
