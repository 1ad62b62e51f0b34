#pragma warning disable 1591

namespace SY058CCC.wsmelvoria {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="wsmelvoriaSoap", Namespace="http://www.melvoria.com/")]
    public class wsmelvoria : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback CreateCompanyInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback InsertDateInstalledOperationCompleted;
        
        private System.Threading.SendOrPostCallback ValidateSerialKeyOperationCompleted;
        
        private System.Threading.SendOrPostCallback isTrialVersionExpiredOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDateOperationCompleted;
        
        private System.Threading.SendOrPostCallback checkServiceUserOperationCompleted;
        
        private System.Threading.SendOrPostCallback isCrediCardValidOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateRecurringCustomerOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateMonthRecurringScheduleOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateRecurringPayerOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreteRecurringTransactionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetMerchantIdOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public wsmelvoria()   {
            this.Url = global::SY058CCC.Properties.Settings.Default.SY058CCC_wsmelvoria_wsmelvoria;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event CreateCompanyInfoCompletedEventHandler CreateCompanyInfoCompleted;
        
        public event InsertDateInstalledCompletedEventHandler InsertDateInstalledCompleted;
        
        public event ValidateSerialKeyCompletedEventHandler ValidateSerialKeyCompleted;
        
        public event isTrialVersionExpiredCompletedEventHandler isTrialVersionExpiredCompleted;
        
        public event GetDateCompletedEventHandler GetDateCompleted;
        
        public event checkServiceUserCompletedEventHandler checkServiceUserCompleted;
        
        public event isCrediCardValidCompletedEventHandler isCrediCardValidCompleted;
        
        public event CreateRecurringCustomerCompletedEventHandler CreateRecurringCustomerCompleted;
        
        public event CreateMonthRecurringScheduleCompletedEventHandler CreateMonthRecurringScheduleCompleted;
        
        public event CreateRecurringPayerCompletedEventHandler CreateRecurringPayerCompleted;
        
        public event CreteRecurringTransactionCompletedEventHandler CreteRecurringTransactionCompleted;
        
        public event GetMerchantIdCompletedEventHandler GetMerchantIdCompleted;
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/CreateCompanyInfo", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool CreateCompanyInfo(string sys, string accountID, string companyname, string mId, string email, string contactno, string contactperson, string serialkey) {
            object[] results = this.Invoke("CreateCompanyInfo", new object[] {
                        sys,
                        accountID,
                        companyname,
                        mId,
                        email,
                        contactno,
                        contactperson,
                        serialkey});
            return ((bool)(results[0]));
        }
        
        public void CreateCompanyInfoAsync(string sys, string accountID, string companyname, string mId, string email, string contactno, string contactperson, string serialkey) {
            this.CreateCompanyInfoAsync(sys, accountID, companyname, mId, email, contactno, contactperson, serialkey, null);
        }
        
        public void CreateCompanyInfoAsync(string sys, string accountID, string companyname, string mId, string email, string contactno, string contactperson, string serialkey, object userState) {
            if ((this.CreateCompanyInfoOperationCompleted == null)) {
                this.CreateCompanyInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCreateCompanyInfoOperationCompleted);
            }
            this.InvokeAsync("CreateCompanyInfo", new object[] {
                        sys,
                        accountID,
                        companyname,
                        mId,
                        email,
                        contactno,
                        contactperson,
                        serialkey}, this.CreateCompanyInfoOperationCompleted, userState);
        }
        
        private void OnCreateCompanyInfoOperationCompleted(object arg) {
            if ((this.CreateCompanyInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CreateCompanyInfoCompleted(this, new CreateCompanyInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/InsertDateInstalled", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void InsertDateInstalled(string serialKey, System.DateTime dateInstalled) {
            this.Invoke("InsertDateInstalled", new object[] {
                        serialKey,
                        dateInstalled});
        }
        
        public void InsertDateInstalledAsync(string serialKey, System.DateTime dateInstalled) {
            this.InsertDateInstalledAsync(serialKey, dateInstalled, null);
        }
        
        public void InsertDateInstalledAsync(string serialKey, System.DateTime dateInstalled, object userState) {
            if ((this.InsertDateInstalledOperationCompleted == null)) {
                this.InsertDateInstalledOperationCompleted = new System.Threading.SendOrPostCallback(this.OnInsertDateInstalledOperationCompleted);
            }
            this.InvokeAsync("InsertDateInstalled", new object[] {
                        serialKey,
                        dateInstalled}, this.InsertDateInstalledOperationCompleted, userState);
        }
        
        private void OnInsertDateInstalledOperationCompleted(object arg) {
            if ((this.InsertDateInstalledCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.InsertDateInstalledCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/ValidateSerialKey", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool ValidateSerialKey(string serialkey) {
            object[] results = this.Invoke("ValidateSerialKey", new object[] {
                        serialkey});
            return ((bool)(results[0]));
        }
        
        public void ValidateSerialKeyAsync(string serialkey) {
            this.ValidateSerialKeyAsync(serialkey, null);
        }
        
        public void ValidateSerialKeyAsync(string serialkey, object userState) {
            if ((this.ValidateSerialKeyOperationCompleted == null)) {
                this.ValidateSerialKeyOperationCompleted = new System.Threading.SendOrPostCallback(this.OnValidateSerialKeyOperationCompleted);
            }
            this.InvokeAsync("ValidateSerialKey", new object[] {
                        serialkey}, this.ValidateSerialKeyOperationCompleted, userState);
        }
        
        private void OnValidateSerialKeyOperationCompleted(object arg) {
            if ((this.ValidateSerialKeyCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ValidateSerialKeyCompleted(this, new ValidateSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/isTrialVersionExpired", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool isTrialVersionExpired(string serialkey) {
            object[] results = this.Invoke("isTrialVersionExpired", new object[] {
                        serialkey});
            return ((bool)(results[0]));
        }
        
        public void isTrialVersionExpiredAsync(string serialkey) {
            this.isTrialVersionExpiredAsync(serialkey, null);
        }
        
        public void isTrialVersionExpiredAsync(string serialkey, object userState) {
            if ((this.isTrialVersionExpiredOperationCompleted == null)) {
                this.isTrialVersionExpiredOperationCompleted = new System.Threading.SendOrPostCallback(this.OnisTrialVersionExpiredOperationCompleted);
            }
            this.InvokeAsync("isTrialVersionExpired", new object[] {
                        serialkey}, this.isTrialVersionExpiredOperationCompleted, userState);
        }
        
        private void OnisTrialVersionExpiredOperationCompleted(object arg) {
            if ((this.isTrialVersionExpiredCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.isTrialVersionExpiredCompleted(this, new isTrialVersionExpiredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/GetDate", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.DateTime GetDate() {
            object[] results = this.Invoke("GetDate", new object[0]);
            return ((System.DateTime)(results[0]));
        }
        
        public void GetDateAsync() {
            this.GetDateAsync(null);
        }
        
        public void GetDateAsync(object userState) {
            if ((this.GetDateOperationCompleted == null)) {
                this.GetDateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDateOperationCompleted);
            }
            this.InvokeAsync("GetDate", new object[0], this.GetDateOperationCompleted, userState);
        }
        
        private void OnGetDateOperationCompleted(object arg) {
            if ((this.GetDateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetDateCompleted(this, new GetDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/checkServiceUser", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool checkServiceUser(string mId, string serialkey) {
            object[] results = this.Invoke("checkServiceUser", new object[] {
                        mId,
                        serialkey});
            return ((bool)(results[0]));
        }
        
        public void checkServiceUserAsync(string mId, string serialkey) {
            this.checkServiceUserAsync(mId, serialkey, null);
        }
        
        public void checkServiceUserAsync(string mId, string serialkey, object userState) {
            if ((this.checkServiceUserOperationCompleted == null)) {
                this.checkServiceUserOperationCompleted = new System.Threading.SendOrPostCallback(this.OncheckServiceUserOperationCompleted);
            }
            this.InvokeAsync("checkServiceUser", new object[] {
                        mId,
                        serialkey}, this.checkServiceUserOperationCompleted, userState);
        }
        
        private void OncheckServiceUserOperationCompleted(object arg) {
            if ((this.checkServiceUserCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.checkServiceUserCompleted(this, new checkServiceUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/isCrediCardValid", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool isCrediCardValid(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            object[] results = this.Invoke("isCrediCardValid", new object[] {
                        M_ID,
                        M_KEY,
                        C_NAME,
                        C_ADDRESS,
                        C_CITY,
                        C_STATE,
                        C_ZIP,
                        C_COUNTRY,
                        C_EMAIL,
                        C_CARDNUMBER,
                        C_EXP,
                        C_CVV,
                        T_CUSTOMER_NUMBER,
                        T_AMT,
                        T_SHIPPING,
                        T_TAX,
                        T_ORDERNUM,
                        C_TELEPHONE,
                        C_FAX,
                        C_SHIP_NAME,
                        C_SHIP_ADDRESS,
                        C_SHIP_CITY,
                        C_SHIP_STATE,
                        C_SHIP_ZIP,
                        C_SHIP_COUNTRY});
            return ((bool)(results[0]));
        }
        
        public void isCrediCardValidAsync(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY) {
            this.isCrediCardValidAsync(M_ID, M_KEY, C_NAME, C_ADDRESS, C_CITY, C_STATE, C_ZIP, C_COUNTRY, C_EMAIL, C_CARDNUMBER, C_EXP, C_CVV, T_CUSTOMER_NUMBER, T_AMT, T_SHIPPING, T_TAX, T_ORDERNUM, C_TELEPHONE, C_FAX, C_SHIP_NAME, C_SHIP_ADDRESS, C_SHIP_CITY, C_SHIP_STATE, C_SHIP_ZIP, C_SHIP_COUNTRY, null);
        }
        
        public void isCrediCardValidAsync(string M_ID, string M_KEY, string C_NAME, string C_ADDRESS, string C_CITY, string C_STATE, string C_ZIP, string C_COUNTRY, string C_EMAIL, string C_CARDNUMBER, string C_EXP, string C_CVV, string T_CUSTOMER_NUMBER, string T_AMT, string T_SHIPPING, string T_TAX, string T_ORDERNUM, string C_TELEPHONE, string C_FAX, string C_SHIP_NAME, string C_SHIP_ADDRESS, string C_SHIP_CITY, string C_SHIP_STATE, string C_SHIP_ZIP, string C_SHIP_COUNTRY, object userState) {
            if ((this.isCrediCardValidOperationCompleted == null)) {
                this.isCrediCardValidOperationCompleted = new System.Threading.SendOrPostCallback(this.OnisCrediCardValidOperationCompleted);
            }
            this.InvokeAsync("isCrediCardValid", new object[] {
                        M_ID,
                        M_KEY,
                        C_NAME,
                        C_ADDRESS,
                        C_CITY,
                        C_STATE,
                        C_ZIP,
                        C_COUNTRY,
                        C_EMAIL,
                        C_CARDNUMBER,
                        C_EXP,
                        C_CVV,
                        T_CUSTOMER_NUMBER,
                        T_AMT,
                        T_SHIPPING,
                        T_TAX,
                        T_ORDERNUM,
                        C_TELEPHONE,
                        C_FAX,
                        C_SHIP_NAME,
                        C_SHIP_ADDRESS,
                        C_SHIP_CITY,
                        C_SHIP_STATE,
                        C_SHIP_ZIP,
                        C_SHIP_COUNTRY}, this.isCrediCardValidOperationCompleted, userState);
        }
        
        private void OnisCrediCardValidOperationCompleted(object arg) {
            if ((this.isCrediCardValidCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.isCrediCardValidCompleted(this, new isCrediCardValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/CreateRecurringCustomer", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CreateRecurringCustomer(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE) {
            object[] results = this.Invoke("CreateRecurringCustomer", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_TYPE,
                        FIRST_NAME,
                        LAST_NAME,
                        ADDRESS,
                        CITY,
                        STATE,
                        ZIP,
                        COUNTRY,
                        TELEPHONE,
                        FAX,
                        EMAIL_ADDRESS,
                        SHIPPING_RECIPIENT,
                        SHIPPING_ADDRESS,
                        SHIPPING_CITY,
                        SHIPPING_STATE,
                        SHIPPING_ZIP,
                        SHIPPING_COUNTRY,
                        HOLD,
                        HOLD_MESSAGE,
                        REFERENCE});
            return ((string)(results[0]));
        }
        
        public void CreateRecurringCustomerAsync(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE) {
            this.CreateRecurringCustomerAsync(M_ID, M_KEY, CUSTOMER_TYPE, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, HOLD, HOLD_MESSAGE, REFERENCE, null);
        }
        
        public void CreateRecurringCustomerAsync(string M_ID, string M_KEY, int CUSTOMER_TYPE, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, int HOLD, string HOLD_MESSAGE, string REFERENCE, object userState) {
            if ((this.CreateRecurringCustomerOperationCompleted == null)) {
                this.CreateRecurringCustomerOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCreateRecurringCustomerOperationCompleted);
            }
            this.InvokeAsync("CreateRecurringCustomer", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_TYPE,
                        FIRST_NAME,
                        LAST_NAME,
                        ADDRESS,
                        CITY,
                        STATE,
                        ZIP,
                        COUNTRY,
                        TELEPHONE,
                        FAX,
                        EMAIL_ADDRESS,
                        SHIPPING_RECIPIENT,
                        SHIPPING_ADDRESS,
                        SHIPPING_CITY,
                        SHIPPING_STATE,
                        SHIPPING_ZIP,
                        SHIPPING_COUNTRY,
                        HOLD,
                        HOLD_MESSAGE,
                        REFERENCE}, this.CreateRecurringCustomerOperationCompleted, userState);
        }
        
        private void OnCreateRecurringCustomerOperationCompleted(object arg) {
            if ((this.CreateRecurringCustomerCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CreateRecurringCustomerCompleted(this, new CreateRecurringCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/CreateMonthRecurringSchedule", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CreateMonthRecurringSchedule(string M_ID, string M_KEY) {
            object[] results = this.Invoke("CreateMonthRecurringSchedule", new object[] {
                        M_ID,
                        M_KEY});
            return ((string)(results[0]));
        }
        
        public void CreateMonthRecurringScheduleAsync(string M_ID, string M_KEY) {
            this.CreateMonthRecurringScheduleAsync(M_ID, M_KEY, null);
        }
        
        public void CreateMonthRecurringScheduleAsync(string M_ID, string M_KEY, object userState) {
            if ((this.CreateMonthRecurringScheduleOperationCompleted == null)) {
                this.CreateMonthRecurringScheduleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCreateMonthRecurringScheduleOperationCompleted);
            }
            this.InvokeAsync("CreateMonthRecurringSchedule", new object[] {
                        M_ID,
                        M_KEY}, this.CreateMonthRecurringScheduleOperationCompleted, userState);
        }
        
        private void OnCreateMonthRecurringScheduleOperationCompleted(object arg) {
            if ((this.CreateMonthRecurringScheduleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CreateMonthRecurringScheduleCompleted(this, new CreateMonthRecurringScheduleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/CreateRecurringPayer", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CreateRecurringPayer(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR) {
            object[] results = this.Invoke("CreateRecurringPayer", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_ID,
                        FIRST_NAME,
                        LAST_NAME,
                        ADDRESS,
                        CITY,
                        STATE,
                        ZIP,
                        COUNTRY,
                        TELEPHONE,
                        FAX,
                        EMAIL_ADDRESS,
                        SHIPPING_RECIPIENT,
                        SHIPPING_ADDRESS,
                        SHIPPING_CITY,
                        SHIPPING_STATE,
                        SHIPPING_ZIP,
                        SHIPPING_COUNTRY,
                        CARDNUMBER,
                        CARD_EXP_MONTH,
                        CARD_EXP_YEAR});
            return ((string)(results[0]));
        }
        
        public void CreateRecurringPayerAsync(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR) {
            this.CreateRecurringPayerAsync(M_ID, M_KEY, CUSTOMER_ID, FIRST_NAME, LAST_NAME, ADDRESS, CITY, STATE, ZIP, COUNTRY, TELEPHONE, FAX, EMAIL_ADDRESS, SHIPPING_RECIPIENT, SHIPPING_ADDRESS, SHIPPING_CITY, SHIPPING_STATE, SHIPPING_ZIP, SHIPPING_COUNTRY, CARDNUMBER, CARD_EXP_MONTH, CARD_EXP_YEAR, null);
        }
        
        public void CreateRecurringPayerAsync(string M_ID, string M_KEY, int CUSTOMER_ID, string FIRST_NAME, string LAST_NAME, string ADDRESS, string CITY, string STATE, string ZIP, string COUNTRY, string TELEPHONE, string FAX, string EMAIL_ADDRESS, string SHIPPING_RECIPIENT, string SHIPPING_ADDRESS, string SHIPPING_CITY, string SHIPPING_STATE, string SHIPPING_ZIP, string SHIPPING_COUNTRY, string CARDNUMBER, string CARD_EXP_MONTH, string CARD_EXP_YEAR, object userState) {
            if ((this.CreateRecurringPayerOperationCompleted == null)) {
                this.CreateRecurringPayerOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCreateRecurringPayerOperationCompleted);
            }
            this.InvokeAsync("CreateRecurringPayer", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_ID,
                        FIRST_NAME,
                        LAST_NAME,
                        ADDRESS,
                        CITY,
                        STATE,
                        ZIP,
                        COUNTRY,
                        TELEPHONE,
                        FAX,
                        EMAIL_ADDRESS,
                        SHIPPING_RECIPIENT,
                        SHIPPING_ADDRESS,
                        SHIPPING_CITY,
                        SHIPPING_STATE,
                        SHIPPING_ZIP,
                        SHIPPING_COUNTRY,
                        CARDNUMBER,
                        CARD_EXP_MONTH,
                        CARD_EXP_YEAR}, this.CreateRecurringPayerOperationCompleted, userState);
        }
        
        private void OnCreateRecurringPayerOperationCompleted(object arg) {
            if ((this.CreateRecurringPayerCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CreateRecurringPayerCompleted(this, new CreateRecurringPayerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/CreteRecurringTransaction", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CreteRecurringTransaction(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS) {
            this.Invoke("CreteRecurringTransaction", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_ID,
                        PAYER_ID,
                        GROUP_ID,
                        SCHEDULE_ID,
                        AMOUNT,
                        T_CODE,
                        TIMES_TO_PROCESS,
                        INDEFINITE,
                        REFERENCE,
                        ORIGINATOR_ID,
                        ORIGINATOR_TRAN_CLASS});
        }
        
        public void CreteRecurringTransactionAsync(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS) {
            this.CreteRecurringTransactionAsync(M_ID, M_KEY, CUSTOMER_ID, PAYER_ID, GROUP_ID, SCHEDULE_ID, AMOUNT, T_CODE, TIMES_TO_PROCESS, INDEFINITE, REFERENCE, ORIGINATOR_ID, ORIGINATOR_TRAN_CLASS, null);
        }
        
        public void CreteRecurringTransactionAsync(string M_ID, string M_KEY, int CUSTOMER_ID, int PAYER_ID, int GROUP_ID, int SCHEDULE_ID, double AMOUNT, string T_CODE, int TIMES_TO_PROCESS, int INDEFINITE, string REFERENCE, string ORIGINATOR_ID, string ORIGINATOR_TRAN_CLASS, object userState) {
            if ((this.CreteRecurringTransactionOperationCompleted == null)) {
                this.CreteRecurringTransactionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCreteRecurringTransactionOperationCompleted);
            }
            this.InvokeAsync("CreteRecurringTransaction", new object[] {
                        M_ID,
                        M_KEY,
                        CUSTOMER_ID,
                        PAYER_ID,
                        GROUP_ID,
                        SCHEDULE_ID,
                        AMOUNT,
                        T_CODE,
                        TIMES_TO_PROCESS,
                        INDEFINITE,
                        REFERENCE,
                        ORIGINATOR_ID,
                        ORIGINATOR_TRAN_CLASS}, this.CreteRecurringTransactionOperationCompleted, userState);
        }
        
        private void OnCreteRecurringTransactionOperationCompleted(object arg) {
            if ((this.CreteRecurringTransactionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CreteRecurringTransactionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.melvoria.com/GetMerchantId", RequestNamespace="http://www.melvoria.com/", ResponseNamespace="http://www.melvoria.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GetMerchantId(string serialKey) {
            object[] results = this.Invoke("GetMerchantId", new object[] {
                        serialKey});
            return ((string)(results[0]));
        }
        
        public void GetMerchantIdAsync(string serialKey) {
            this.GetMerchantIdAsync(serialKey, null);
        }
        
        public void GetMerchantIdAsync(string serialKey, object userState) {
            if ((this.GetMerchantIdOperationCompleted == null)) {
                this.GetMerchantIdOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetMerchantIdOperationCompleted);
            }
            this.InvokeAsync("GetMerchantId", new object[] {
                        serialKey}, this.GetMerchantIdOperationCompleted, userState);
        }
        
        private void OnGetMerchantIdOperationCompleted(object arg) {
            if ((this.GetMerchantIdCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetMerchantIdCompleted(this, new GetMerchantIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }
}

#pragma warning restore 1591
