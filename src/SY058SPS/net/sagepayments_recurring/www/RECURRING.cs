namespace SY058SPS.net.sagepayments_recurring.www {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="RECURRINGSoap", Namespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING")]
    public class RECURRING : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public RECURRING() {
            this.Url = global::SY058SPS.Properties.Settings.Default.zaltevan_SPS_Library_net_sagepayments_recurring_www_RECURRING;
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_BANKCARD_PAYER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_BANKCARD_PAYER(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR) {
            object[] results = this.Invoke("CREATE_RECURRING_BANKCARD_PAYER", new object[] {M_ID, M_KEY, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_SCHEDULE_LISTING", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_SCHEDULE_LISTING(string M_ID, string M_KEY) {
            object[] results = this.Invoke("VIEW_RECURRING_SCHEDULE_LISTING", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_BANKCARD_PROCESSED", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_BANKCARD_PROCESSED(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber) {
            object[] results = this.Invoke("VIEW_BANKCARD_PROCESSED", new object[] {M_ID, M_KEY, StartDate, EndDate, OrderNumber});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/DELETE_VT_PAYER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool DELETE_VT_PAYER(string M_ID, string M_KEY, int PAYER_ID) {
            object[] results = this.Invoke("DELETE_VT_PAYER", new object[] {M_ID, M_KEY, PAYER_ID});
            return ((bool)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_CUSTOMER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_CUSTOMER(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE) {
            object[] results = this.Invoke("CREATE_RECURRING_CUSTOMER", new object[] {M_ID, M_KEY, CUSTOMER_TYPE, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, HOLD, HOLD_MESSAGE, REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/SEARCH_RECURRING_DAILY_SCHEDULE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet SEARCH_RECURRING_DAILY_SCHEDULE(string M_ID, string M_KEY, int DAILY_INTERVAL, int NON_BUSINESS_DAYS) {
            object[] results = this.Invoke("SEARCH_RECURRING_DAILY_SCHEDULE", new object[] {M_ID, M_KEY, DAILY_INTERVAL, NON_BUSINESS_DAYS});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_TRANSACTION_DETAIL", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_TRANSACTION_DETAIL(string M_ID, string M_KEY, int RECURRING_ID) {
            object[] results = this.Invoke("VIEW_RECURRING_TRANSACTION_DETAIL", new object[] {M_ID, M_KEY, RECURRING_ID});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_GROUP", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_GROUP(string M_ID, string M_KEY, string GROUP_DESCRIPTION) {
            object[] results = this.Invoke("CREATE_RECURRING_GROUP", new object[] {M_ID, M_KEY, GROUP_DESCRIPTION});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_TRANSACTION_LISTING", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_TRANSACTION_LISTING(string M_ID, string M_KEY, int ACTIVE, int GROUP_ID, int SCHEDULE_ID, int SORT) {
            object[] results = this.Invoke("VIEW_RECURRING_TRANSACTION_LISTING", new object[] {M_ID, M_KEY, ACTIVE, GROUP_ID, SCHEDULE_ID, SORT});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_BANKCARD_PROCESSED", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_BANKCARD_PROCESSED(string M_ID, string M_KEY, string StartDate, string EndDate) {
            object[] results = this.Invoke("VIEW_RECURRING_BANKCARD_PROCESSED", new object[] {M_ID, M_KEY, StartDate, EndDate});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_VIRTUALCHECK_PROCESSED", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_VIRTUALCHECK_PROCESSED(string M_ID, string M_KEY, string StartDate, string EndDate, string OrderNumber) {
            object[] results = this.Invoke("VIEW_VIRTUALCHECK_PROCESSED", new object[] {M_ID, M_KEY, StartDate, EndDate, OrderNumber});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/PAYER_BANKCARD_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet PAYER_BANKCARD_SALE(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM) {
            object[] results = this.Invoke("PAYER_BANKCARD_SALE", new object[] {M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/UPDATE_RECURRING_CUSTOMER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet UPDATE_RECURRING_CUSTOMER(string M_ID, string M_KEY, int CUSTOMER_ID, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE) {
            object[] results = this.Invoke("UPDATE_RECURRING_CUSTOMER", new object[] {M_ID, M_KEY, CUSTOMER_ID, CUSTOMER_TYPE, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, HOLD, HOLD_MESSAGE, REFERENCE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_VIRTUALCHECK_PAYER_AND_TRANSACTION", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_VIRTUALCHECK_PAYER_AND_TRANSACTION(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS, string START_DATE) {
            object[] results = this.Invoke("CREATE_RECURRING_VIRTUALCHECK_PAYER_AND_TRANSACTION", new object[] {M_ID, M_KEY, ACTIVE, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, RTE, ACCOUNT, ACCOUNT_TYPE, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS, START_DATE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_MONTHLY_SCHEDULE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_MONTHLY_SCHEDULE(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET) {
            object[] results = this.Invoke("CREATE_RECURRING_MONTHLY_SCHEDULE", new object[] {M_ID, M_KEY, SCHEDULE_DESCRIPTION, MONTHLY_INTERVAL, DAY_OF_MONTH, NON_BUSINESS_DAYS, START_OFFSET});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_GROUP_LISTING", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_GROUP_LISTING(string M_ID, string M_KEY) {
            object[] results = this.Invoke("VIEW_RECURRING_GROUP_LISTING", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/PAYER_VIRTUALCHECK_SALE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet PAYER_VIRTUALCHECK_SALE(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM) {
            object[] results = this.Invoke("PAYER_VIRTUALCHECK_SALE", new object[] {M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_PAYER_LISTING", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_PAYER_LISTING(string M_ID, string M_KEY, int CUSTOMER_ID) {
            object[] results = this.Invoke("VIEW_RECURRING_PAYER_LISTING", new object[] {M_ID, M_KEY, CUSTOMER_ID});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/SET_RECURRING_START_DATE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet SET_RECURRING_START_DATE(string M_ID, string M_KEY, int PAYER_ID, string STARTDATE) {
            object[] results = this.Invoke("SET_RECURRING_START_DATE", new object[] {M_ID, M_KEY, PAYER_ID, STARTDATE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/UPDATE_RECURRING_BANKCARD_PAYER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet UPDATE_RECURRING_BANKCARD_PAYER(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR) {
            object[] results = this.Invoke("UPDATE_RECURRING_BANKCARD_PAYER", new object[] {M_ID, M_KEY, PAYER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/PAYER_BANKCARD_AUTHONLY", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet PAYER_BANKCARD_AUTHONLY(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM) {
            object[] results = this.Invoke("PAYER_BANKCARD_AUTHONLY", new object[] {M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_VIRTUALCHECK_PAYER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_VIRTUALCHECK_PAYER(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string RTE, string ACCOUNT, string ACCOUNT_TYPE) {
            object[] results = this.Invoke("CREATE_RECURRING_VIRTUALCHECK_PAYER", new object[] {M_ID, M_KEY, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, RTE, ACCOUNT, ACCOUNT_TYPE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_CUSTOMER_DETAIL", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_CUSTOMER_DETAIL(string M_ID, string M_KEY, string CUSTOMER_ID) {
            object[] results = this.Invoke("VIEW_RECURRING_CUSTOMER_DETAIL", new object[] {M_ID, M_KEY, CUSTOMER_ID});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_PAYER_DETAIL", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_PAYER_DETAIL(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID) {
            object[] results = this.Invoke("VIEW_RECURRING_PAYER_DETAIL", new object[] {M_ID, M_KEY, CUSTOMER_ID, PAYER_ID});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_DAILY_SCHEDULE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_DAILY_SCHEDULE(string M_ID, string M_KEY, string SCHEDULE_DESCRIPTION, int DAILY_INTERVAL, string START_DATE, int NON_BUSINESS_DAYS) {
            object[] results = this.Invoke("CREATE_RECURRING_DAILY_SCHEDULE", new object[] {M_ID, M_KEY, SCHEDULE_DESCRIPTION, DAILY_INTERVAL, START_DATE, NON_BUSINESS_DAYS});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_BANKCARD_PAYER_AND_TRANSACTION", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_BANKCARD_PAYER_AND_TRANSACTION(string M_ID, string M_KEY, int ACTIVE, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string START_DATE) {
            object[] results = this.Invoke("CREATE_RECURRING_BANKCARD_PAYER_AND_TRANSACTION", new object[] {M_ID, M_KEY, ACTIVE, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, START_DATE});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/SEARCH_RECURRING_MONTHLY_SCHEDULE", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet SEARCH_RECURRING_MONTHLY_SCHEDULE(string M_ID, string M_KEY, int MONTHLY_INTERVAL, int DAY_OF_MONTH, int NON_BUSINESS_DAYS, int START_OFFSET) {
            object[] results = this.Invoke("SEARCH_RECURRING_MONTHLY_SCHEDULE", new object[] {M_ID, M_KEY, MONTHLY_INTERVAL, DAY_OF_MONTH, NON_BUSINESS_DAYS, START_OFFSET});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/UPDATE_RECURRING_TRANSACTION", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet UPDATE_RECURRING_TRANSACTION(string M_ID, string M_KEY, int RECURRING_ID, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, int ACTIVE, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS) {
            object[] results = this.Invoke("UPDATE_RECURRING_TRANSACTION", new object[] {M_ID, M_KEY, RECURRING_ID, CUSTOMER_ID, PAYER_ID, GROUP_ID, SCHEDULE_ID, ACTIVE, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_CUSTOMER_LISTING", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_CUSTOMER_LISTING(string M_ID, string M_KEY) {
            object[] results = this.Invoke("VIEW_RECURRING_CUSTOMER_LISTING", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/UPDATE_RECURRING_VIRTUALCHECK_PAYER", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet UPDATE_RECURRING_VIRTUALCHECK_PAYER(string M_ID, string M_KEY, int PAYER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string ACCOUNT_TYPE, string ROUTING_NUMBER, string ACCOUNT_NUMBER) {
            object[] results = this.Invoke("UPDATE_RECURRING_VIRTUALCHECK_PAYER", new object[] {M_ID, M_KEY, PAYER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, ACCOUNT_TYPE, ROUTING_NUMBER, ACCOUNT_NUMBER});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/VIEW_RECURRING_VIRTUALCHECK_PROCESSED", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet VIEW_RECURRING_VIRTUALCHECK_PROCESSED(string M_ID, string M_KEY, string StartDate, string EndDate) {
            object[] results = this.Invoke("VIEW_RECURRING_VIRTUALCHECK_PROCESSED", new object[] {M_ID, M_KEY, StartDate, EndDate});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/GET_RECURRING_EXPIRATION_REPORT", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet GET_RECURRING_EXPIRATION_REPORT(string M_ID, string M_KEY) {
            object[] results = this.Invoke("GET_RECURRING_EXPIRATION_REPORT", new object[] {M_ID, M_KEY});
            return ((System.Data.DataSet)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING/CREATE_RECURRING_TRANSACTION", RequestNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", ResponseNamespace="https://www.sagepayments.net/web_services/vterm_extensions/RECURRING", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet CREATE_RECURRING_TRANSACTION(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS) {
            object[] results = this.Invoke("CREATE_RECURRING_TRANSACTION", new object[] {M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS});
            return ((System.Data.DataSet)(results[0]));
        }
    }
}
