namespace SY058SPS.net.sagepayments_debit.www {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="DEBIT_CARDSoap", Namespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD")]
    public class DEBIT_CARD : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public DEBIT_CARD() {
            this.Url = global::SY058SPS.Properties.Settings.Default.zaltevan_SPS_Library_net_sagepayments_debit_www_DEBIT_CARD;
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD/BATCH_SETTLEMENT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BATCH_SETTLEMENT(string M_ID, string M_KEY, string BATCH_COUNT, string BATCH_NET) {
            object[] results = this.Invoke("BATCH_SETTLEMENT", new object[] {M_ID, M_KEY, BATCH_COUNT, BATCH_NET});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD/CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREDIT(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER) {
            object[] results = this.Invoke("CREDIT", new object[] {M_ID, M_KEY, T_TRACKDATA, T_AMT, T_ORDERNUM, T_PIN, T_TERMINAL_NUMBER});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD/BATCH_INQUIRY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BATCH_INQUIRY(string M_ID, string M_KEY) {
            object[] results = this.Invoke("BATCH_INQUIRY", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD/SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet SALE(string M_ID, string M_KEY, string T_TRACKDATA, string T_AMT, string T_TAX, string T_CASH_BACK_AMT, string T_ORDERNUM, string T_PIN, string T_TERMINAL_NUMBER) {
            object[] results = this.Invoke("SALE", new object[] {M_ID, M_KEY, T_TRACKDATA, T_AMT, T_TAX, T_CASH_BACK_AMT, T_ORDERNUM, T_PIN, T_TERMINAL_NUMBER});
            return ((System.Data.DataSet)(results[0]));
        }
    }
}
