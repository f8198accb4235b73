namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class Offer {

        private Merchant merchantField;

        private OfferAttributes offerAttributesField;

        private OfferListing[] offerListingField;

        public Merchant Merchant {
            get {
                return this.merchantField;
            }
            set {
                this.merchantField = value;
            }
        }

        public OfferAttributes OfferAttributes {
            get {
                return this.offerAttributesField;
            }
            set {
                this.offerAttributesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("OfferListing")]
        public OfferListing[] OfferListing {
            get {
                return this.offerListingField;
            }
            set {
                this.offerListingField = value;
            }
        }
    }
}
