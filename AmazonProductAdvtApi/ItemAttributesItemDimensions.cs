namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class ItemAttributesItemDimensions {

        private DecimalWithUnits heightField;

        private DecimalWithUnits lengthField;

        private DecimalWithUnits weightField;

        private DecimalWithUnits widthField;

        public DecimalWithUnits Height {
            get {
                return this.heightField;
            }
            set {
                this.heightField = value;
            }
        }

        public DecimalWithUnits Length {
            get {
                return this.lengthField;
            }
            set {
                this.lengthField = value;
            }
        }

        public DecimalWithUnits Weight {
            get {
                return this.weightField;
            }
            set {
                this.weightField = value;
            }
        }

        public DecimalWithUnits Width {
            get {
                return this.widthField;
            }
            set {
                this.widthField = value;
            }
        }
    }
}
