namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class ItemAttributes {

        private string[] artistField;

        private string[] authorField;

        private string eANField;

        private string[] featureField;

        private string[] formatField;

        private string iSBNField;

        private ItemAttributesItemDimensions itemDimensionsField;

        private ItemAttributesLanguage[] languagesField;

        private Price listPriceField;

        private string manufacturerField;

        private string numberOfDiscsField;

        private string productGroupField;

        private string publicationDateField;

        private string publisherField;

        private string releaseDateField;

        private string sKUField;

        private string titleField;

        private string uPCField;

        [System.Xml.Serialization.XmlElementAttribute("Artist")]
        public string[] Artist {
            get {
                return this.artistField;
            }
            set {
                this.artistField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Author")]
        public string[] Author {
            get {
                return this.authorField;
            }
            set {
                this.authorField = value;
            }
        }

        public string EAN {
            get {
                return this.eANField;
            }
            set {
                this.eANField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Feature")]
        public string[] Feature {
            get {
                return this.featureField;
            }
            set {
                this.featureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Format")]
        public string[] Format {
            get {
                return this.formatField;
            }
            set {
                this.formatField = value;
            }
        }

        public string ISBN {
            get {
                return this.iSBNField;
            }
            set {
                this.iSBNField = value;
            }
        }

        public ItemAttributesItemDimensions ItemDimensions {
            get {
                return this.itemDimensionsField;
            }
            set {
                this.itemDimensionsField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayItemAttribute("Language", IsNullable=false)]
        public ItemAttributesLanguage[] Languages {
            get {
                return this.languagesField;
            }
            set {
                this.languagesField = value;
            }
        }

        public Price ListPrice {
            get {
                return this.listPriceField;
            }
            set {
                this.listPriceField = value;
            }
        }

        public string Manufacturer {
            get {
                return this.manufacturerField;
            }
            set {
                this.manufacturerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="nonNegativeInteger")]
        public string NumberOfDiscs {
            get {
                return this.numberOfDiscsField;
            }
            set {
                this.numberOfDiscsField = value;
            }
        }

        public string ProductGroup {
            get {
                return this.productGroupField;
            }
            set {
                this.productGroupField = value;
            }
        }

        public string PublicationDate {
            get {
                return this.publicationDateField;
            }
            set {
                this.publicationDateField = value;
            }
        }

        public string Publisher {
            get {
                return this.publisherField;
            }
            set {
                this.publisherField = value;
            }
        }

        public string ReleaseDate {
            get {
                return this.releaseDateField;
            }
            set {
                this.releaseDateField = value;
            }
        }

        public string SKU {
            get {
                return this.sKUField;
            }
            set {
                this.sKUField = value;
            }
        }

        public string Title {
            get {
                return this.titleField;
            }
            set {
                this.titleField = value;
            }
        }

        public string UPC {
            get {
                return this.uPCField;
            }
            set {
                this.uPCField = value;
            }
        }
    }
}
