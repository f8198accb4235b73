namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class OfferSummary {

        private Price lowestNewPriceField;

        private Price lowestUsedPriceField;

        private string totalNewField;

        private string totalUsedField;

        public Price LowestNewPrice {
            get {
                return this.lowestNewPriceField;
            }
            set {
                this.lowestNewPriceField = value;
            }
        }

        public Price LowestUsedPrice {
            get {
                return this.lowestUsedPriceField;
            }
            set {
                this.lowestUsedPriceField = value;
            }
        }

        public string TotalNew {
            get {
                return this.totalNewField;
            }
            set {
                this.totalNewField = value;
            }
        }

        public string TotalUsed {
            get {
                return this.totalUsedField;
            }
            set {
                this.totalUsedField = value;
            }
        }
    }
}
