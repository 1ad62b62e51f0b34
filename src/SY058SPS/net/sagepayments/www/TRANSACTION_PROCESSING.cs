namespace SY058SPS.net.sagepayments.www {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="TRANSACTION_PROCESSINGSoap", Namespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING")]
    public class TRANSACTION_PROCESSING : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public TRANSACTION_PROCESSING() {
            this.Url = global::SY058SPS.Properties.Settings.Default.zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING;
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_SWIPED_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_SWIPED_SALE(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA) {
            object[] results = this.Invoke("BANKCARD_RETAIL_SWIPED_SALE", new object[] {M_ID, M_KEY, T_AMT, T_TRACKDATA});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_SALE(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_SALE", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_CREDIT_OR_REFUND", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_CREDIT_OR_REFUND(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_CREDIT_OR_REFUND", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_AUTHONLY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_AUTHONLY(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_AUTHONLY", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_FORCE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_FORCE(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_FORCE", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_AUTH, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_PPD_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_PPD_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_PPD_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_PPD_CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_PPD_CREDIT(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_PPD_CREDIT", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_CCD_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_CCD_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_CCD_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_EIN, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_CCD_CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_CCD_CREDIT(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_EIN, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_CCD_CREDIT", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_EIN, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_WEB_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_WEB_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB) {
            object[] results = this.Invoke("VIRTUAL_CHECK_WEB_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY, C_SSN, C_DL_STATE_CODE, C_DL_NUMBER, C_DOB});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_RCK_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_RCK_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_RCK_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_ARC_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_ARC_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string C_CHECK_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_ARC_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, C_CHECK_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_TEL_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_TEL_SALE(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("VIRTUAL_CHECK_TEL_SALE", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RECURRING_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RECURRING_SALE(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_RECURRING_SALE", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RECURRING_AUTHONLY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RECURRING_AUTHONLY(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("BANKCARD_RECURRING_AUTHONLY", new object[] {M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION(string M_ID, string M_KEY, string C_ORIGINATOR_ID, string C_FIRST_NAME, string C_MIDDLE_INITIAL, string C_LAST_NAME, string C_SUFFIX, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_RTE, string C_ACCT, string C_ACCT_TYPE, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, string C_SSN, string C_DL_STATE_CODE, string C_DL_NUMBER, string C_DOB) {
            object[] results = this.Invoke("VIRTUAL_CHECK_PPD_SALE_WITH_AUTHENTICATION", new object[] {M_ID, M_KEY, C_ORIGINATOR_ID, C_FIRST_NAME, C_MIDDLE_INITIAL, C_LAST_NAME, C_SUFFIX, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_RTE, C_ACCT, C_ACCT_TYPE, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY, C_SSN, C_DL_STATE_CODE, C_DL_NUMBER, C_DOB});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_PRIOR_AUTH_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_PRIOR_AUTH_SALE(string M_ID, string M_KEY, string T_AMT, string T_SHIPPING, string T_TAX, string T_AUTH, string T_REFERENCE) {
            object[] results = this.Invoke("BANKCARD_PRIOR_AUTH_SALE", new object[] {M_ID, M_KEY, T_AMT, T_SHIPPING, T_TAX, T_AUTH, T_REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_VOID", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_VOID(string M_ID, string M_KEY, string T_REFERENCE) {
            object[] results = this.Invoke("VIRTUAL_CHECK_VOID", new object[] {M_ID, M_KEY, T_REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_AUTHONLY_WITH_AVS", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_AUTHONLY_WITH_AVS(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_AUTHONLY_WITH_AVS", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, C_ADDRESS, C_ZIP});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_AUTHONLY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_AUTHONLY(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_AUTHONLY", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_SWIPED_AUTHONLY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_SWIPED_AUTHONLY(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA) {
            object[] results = this.Invoke("BANKCARD_RETAIL_SWIPED_AUTHONLY", new object[] {M_ID, M_KEY, T_AMT, T_TRACKDATA});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VERIFY_EFT_SERVICE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VERIFY_EFT_SERVICE(string M_ID, string M_KEY) {
            object[] results = this.Invoke("VERIFY_EFT_SERVICE", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_SALE_WITH_AVS", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_SALE_WITH_AVS(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string C_ADDRESS, string C_ZIP) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_SALE_WITH_AVS", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, C_ADDRESS, C_ZIP});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_FORCE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_FORCE(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP, string T_AUTH) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_FORCE", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP, T_AUTH});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_VOID", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_VOID(string M_ID, string M_KEY, string T_REFERENCE) {
            object[] results = this.Invoke("BANKCARD_VOID", new object[] {M_ID, M_KEY, T_REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VIRTUAL_CHECK_CREDIT_BY_REFERENCE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIRTUAL_CHECK_CREDIT_BY_REFERENCE(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE) {
            object[] results = this.Invoke("VIRTUAL_CHECK_CREDIT_BY_REFERENCE", new object[] {M_ID, M_KEY, T_AMT, T_REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/VERIFY_BANKCARD_SERVICE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VERIFY_BANKCARD_SERVICE(string M_ID, string M_KEY) {
            object[] results = this.Invoke("VERIFY_BANKCARD_SERVICE", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_CREDIT(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_CREDIT", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_CREDIT(string M_ID, string M_KEY, string T_AMT, string T_REFERENCE) {
            object[] results = this.Invoke("BANKCARD_CREDIT", new object[] {M_ID, M_KEY, T_AMT, T_REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_SWIPED_CREDIT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_SWIPED_CREDIT(string M_ID, string M_KEY, string T_AMT, string T_TRACKDATA) {
            object[] results = this.Invoke("BANKCARD_RETAIL_SWIPED_CREDIT", new object[] {M_ID, M_KEY, T_AMT, T_TRACKDATA});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING/BANKCARD_RETAIL_KEYED_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet BANKCARD_RETAIL_KEYED_SALE(string M_ID, string M_KEY, string T_AMT, string C_CARDNUMBER, string C_EXP) {
            object[] results = this.Invoke("BANKCARD_RETAIL_KEYED_SALE", new object[] {M_ID, M_KEY, T_AMT, C_CARDNUMBER, C_EXP});
            return ((System.Data.DataSet)(results[0]));
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_AUTHONLYCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_AUTHONLYCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_CREDITCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_CREDITCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_CREDIT_OR_REFUNDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_CREDIT_OR_REFUNDCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_FORCECompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_FORCECompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_PRIOR_AUTH_SALECompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_PRIOR_AUTH_SALECompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_RECURRING_AUTHONLYCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_RECURRING_AUTHONLYCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class BANKCARD_RECURRING_SALECompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal BANKCARD_RECURRING_SALECompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Data.DataSet Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((System.Data.DataSet)(this.results[0]));
            }
        }
    }
}
