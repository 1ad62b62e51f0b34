namespace SY058SPS.Properties {
    
    // The service URLs the four web service clients read. A program's .config sets them under
    // <applicationSettings><SY058SPS.Properties.Settings> (see examples/SY058SPS.Example). The defaults
    // name the gateway host the code names.
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0")]
    public sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("https://www.sagepayments.net/web_services/vterm_extensions/TRANSACTION_PROCESSING")]
        public string zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING {
            get {
                return ((string)(this["zaltevan_SPS_Library_net_sagepayments_www_TRANSACTION_PROCESSING"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("https://www.sagepayments.net/web_services/vterm_extensions/RECURRING")]
        public string zaltevan_SPS_Library_net_sagepayments_recurring_www_RECURRING {
            get {
                return ((string)(this["zaltevan_SPS_Library_net_sagepayments_recurring_www_RECURRING"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("https://www.sagepayments.net/web_services/vterm_extensions/DEBIT_CARD")]
        public string zaltevan_SPS_Library_net_sagepayments_debit_www_DEBIT_CARD {
            get {
                return ((string)(this["zaltevan_SPS_Library_net_sagepayments_debit_www_DEBIT_CARD"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("https://www.sagepayments.net/web_services/vterm_extensions/REPORTING")]
        public string zaltevan_SPS_Library_net_sagepayments_vterm_reporting_www_VTERM_REPORTING {
            get {
                return ((string)(this["zaltevan_SPS_Library_net_sagepayments_vterm_reporting_www_VTERM_REPORTING"]));
            }
        }
    }
}
