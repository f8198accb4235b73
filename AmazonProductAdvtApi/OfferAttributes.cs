namespace AmazonProductAdvtApi {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    using System.Web.Services;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("WseWsdl3", "3.0.5305.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://webservices.amazon.com/AWSECommerceService/2011-08-01")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class OfferAttributes {
        
        private string conditionField;
        
        private string subConditionField;
        
        private string conditionNoteField;
        
        private bool willShipExpeditedField;
        
        private bool willShipExpeditedFieldSpecified;
        
        private bool willShipInternationalField;
        
        private bool willShipInternationalFieldSpecified;
        
        public string Condition {
            get {
                return this.conditionField;
            }
            set {
                this.conditionField = value;
            }
        }
        
        public string SubCondition {
            get {
                return this.subConditionField;
            }
            set {
                this.subConditionField = value;
            }
        }
        
        public string ConditionNote {
            get {
                return this.conditionNoteField;
            }
            set {
                this.conditionNoteField = value;
            }
        }
        
        public bool WillShipExpedited {
            get {
                return this.willShipExpeditedField;
            }
            set {
                this.willShipExpeditedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WillShipExpeditedSpecified {
            get {
                return this.willShipExpeditedFieldSpecified;
            }
            set {
                this.willShipExpeditedFieldSpecified = value;
            }
        }
        
        public bool WillShipInternational {
            get {
                return this.willShipInternationalField;
            }
            set {
                this.willShipInternationalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WillShipInternationalSpecified {
            get {
                return this.willShipInternationalFieldSpecified;
            }
            set {
                this.willShipInternationalFieldSpecified = value;
            }
        }
    }
}
