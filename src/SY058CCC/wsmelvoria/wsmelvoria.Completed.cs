#pragma warning disable 1591

// The delegates and event arguments of wsmelvoria's asynchronous calls, as the web reference
// generator gives them. Operations without a result use AsyncCompletedEventArgs.
namespace SY058CCC.wsmelvoria {

    /// <summary>
    /// The userState given to the constructor comes back as e.UserState, which lets one handler
    /// tell concurrent calls apart.
    /// </summary>
    public delegate void CreateCompanyInfoCompletedEventHandler(object sender, CreateCompanyInfoCompletedEventArgs e);

    public partial class CreateCompanyInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Keeps a reference to the array the call returned, not a copy. Only element 0 is read, so
        /// an empty array makes Result throw IndexOutOfRangeException once the error and cancel
        /// checks pass.
        /// </summary>
        private object[] results;
        internal CreateCompanyInfoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            // A set Error surfaces wrapped in a TargetInvocationException, and a cancelled call
            // throws InvalidOperationException. Unboxing a null element 0 into bool throws
            // NullReferenceException rather than yielding false.
            get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); }
        }
    }

    /// <summary>
    /// With no result to carry, a handler of this delegate can only check Error, Cancelled and
    /// UserState on the base arguments.
    /// </summary>
    public delegate void InsertDateInstalledCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void ValidateSerialKeyCompletedEventHandler(object sender, ValidateSerialKeyCompletedEventArgs e);

    public partial class ValidateSerialKeyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal ValidateSerialKeyCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); }
        }
    }

    public delegate void isTrialVersionExpiredCompletedEventHandler(object sender, isTrialVersionExpiredCompletedEventArgs e);

    public partial class isTrialVersionExpiredCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal isTrialVersionExpiredCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); }
        }
    }

    public delegate void GetDateCompletedEventHandler(object sender, GetDateCompletedEventArgs e);

    public partial class GetDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public System.DateTime Result {
            // DateTime is a value type, so element 0 must be a boxed DateTime. A null there throws
            // on unboxing instead of giving DateTime.MinValue, and any other type throws
            // InvalidCastException.
            get { this.RaiseExceptionIfNecessary(); return ((System.DateTime)(this.results[0])); }
        }
    }

    public delegate void checkServiceUserCompletedEventHandler(object sender, checkServiceUserCompletedEventArgs e);

    public partial class checkServiceUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal checkServiceUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); }
        }
    }

    public delegate void isCrediCardValidCompletedEventHandler(object sender, isCrediCardValidCompletedEventArgs e);

    public partial class isCrediCardValidCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal isCrediCardValidCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); }
        }
    }

    public delegate void CreateRecurringCustomerCompletedEventHandler(object sender, CreateRecurringCustomerCompletedEventArgs e);

    public partial class CreateRecurringCustomerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal CreateRecurringCustomerCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            // Unlike the bool and DateTime results, a string cast lets a null element 0 through,
            // so handlers must allow for a null Result.
            get { this.RaiseExceptionIfNecessary(); return ((string)(this.results[0])); }
        }
    }

    public delegate void CreateMonthRecurringScheduleCompletedEventHandler(object sender, CreateMonthRecurringScheduleCompletedEventArgs e);

    public partial class CreateMonthRecurringScheduleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal CreateMonthRecurringScheduleCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get { this.RaiseExceptionIfNecessary(); return ((string)(this.results[0])); }
        }
    }

    public delegate void CreateRecurringPayerCompletedEventHandler(object sender, CreateRecurringPayerCompletedEventArgs e);

    public partial class CreateRecurringPayerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal CreateRecurringPayerCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get { this.RaiseExceptionIfNecessary(); return ((string)(this.results[0])); }
        }
    }

    /// <summary>
    /// As with InsertDateInstalled, completion carries only the base error, cancel and user-state
    /// values.
    /// </summary>
    public delegate void CreteRecurringTransactionCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void GetMerchantIdCompletedEventHandler(object sender, GetMerchantIdCompletedEventArgs e);

    public partial class GetMerchantIdCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetMerchantIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            // Returns null rather than throwing when element 0 is null, but it still throws first
            // if the call failed or was cancelled.
            get { this.RaiseExceptionIfNecessary(); return ((string)(this.results[0])); }
        }
    }
}

#pragma warning restore 1591
