namespace AmazonProductAdvtApi {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    public enum Condition {

        All,

        New,

        Used,

        Collectible,

        Refurbished,
    }
}
