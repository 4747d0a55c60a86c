namespace pelvato.CEServiceRef {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using libExtensions.wscleanentries;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="PostLiveResultsSoap", Namespace="http://www.vendor.example/webservices/")]
    public partial class PostLiveResults : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public PostLiveResults() {
            this.Url = global::pelvato.Properties.Settings.Default.CEServiceRef_PostLiveResults;
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/webservices/UploadEventResults", RequestNamespace="http://www.vendor.example/webservices/", ResponseNamespace="http://www.vendor.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string UploadEventResults(string sMeetGUID, string sEventGUID, string sMeetName, string sEventName, string sPostedBy, string sXMLData) {
            object[] results = this.Invoke("UploadEventResults", new object[] {
                        sMeetGUID,
                        sEventGUID,
                        sMeetName,
                        sEventName,
                        sPostedBy,
                        sXMLData});
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/webservices/PostResults", RequestNamespace="http://www.vendor.example/webservices/", ResponseNamespace="http://www.vendor.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string PostResults(string sData, string sID, int lCRC) {
            object[] results = this.Invoke("PostResults", new object[] {
                        sData,
                        sID,
                        lCRC});
            return ((string)(results[0]));
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")]
    public delegate void UploadEventResultsCompletedEventHandler(object sender, UploadEventResultsCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")]
    public delegate void CheckConnectionCompletedEventHandler(object sender, CheckConnectionCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")]
    public delegate void PostResultsCompletedEventHandler(object sender, PostResultsCompletedEventArgs e);
}

#pragma warning restore 1591
