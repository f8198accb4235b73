namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public class Item {

        private string aSINField;

        private string detailPageURLField;

        private ItemLink[] itemLinksField;

        private string salesRankField;

        private Image largeImageField;

        private ItemAttributes itemAttributesField;

        private OfferSummary offerSummaryField;

        private Offers offersField;

        private CustomerReviews customerReviewsField;

        private EditorialReview[] editorialReviewsField;

        public string ASIN {
            get {
                return this.aSINField;
            }
            set {
                this.aSINField = value;
            }
        }

        public string DetailPageURL {
            get {
                return this.detailPageURLField;
            }
            set {
                this.detailPageURLField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public ItemLink[] ItemLinks {
            get {
                return this.itemLinksField;
            }
            set {
                this.itemLinksField = value;
            }
        }

        public string SalesRank {
            get {
                return this.salesRankField;
            }
            set {
                this.salesRankField = value;
            }
        }

        public Image LargeImage {
            get {
                return this.largeImageField;
            }
            set {
                this.largeImageField = value;
            }
        }

        public ItemAttributes ItemAttributes {
            get {
                return this.itemAttributesField;
            }
            set {
                this.itemAttributesField = value;
            }
        }

        public OfferSummary OfferSummary {
            get {
                return this.offerSummaryField;
            }
            set {
                this.offerSummaryField = value;
            }
        }

        public Offers Offers {
            get {
                return this.offersField;
            }
            set {
                this.offersField = value;
            }
        }

        public CustomerReviews CustomerReviews {
            get {
                return this.customerReviewsField;
            }
            set {
                this.customerReviewsField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public EditorialReview[] EditorialReviews {
            get {
                return this.editorialReviewsField;
            }
            set {
                this.editorialReviewsField = value;
            }
        }
    }
}
