namespace SY058CCC.Properties {
    
    // The URL of the licence web service that wsmelvoria calls. The host program's .config sets it
    // under <applicationSettings><SY058CCC.Properties.Settings>. The default is the service's
    // namespace.
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://www.melvoria.com/")]
        public string SY058CCC_wsmelvoria_wsmelvoria {
            get {
                return ((string)(this["SY058CCC_wsmelvoria_wsmelvoria"]));
            }
        }
    }
}
