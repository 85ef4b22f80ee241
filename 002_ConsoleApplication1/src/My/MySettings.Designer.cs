namespace ConsoleApplication1.My {
    
    
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0")]
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase {
        
        private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public MySettings() {
        }
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.VisualBasic.CodeAnalysis.SecurityRuleSets.ElevateToAssertFileIOPermissi" +
            "on", "System.IO.Directory.GetCurrentDirectory")]
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.VisualBasic.CodeAnalysis.SecurityRuleSets.ElevateToAssertFileIOPermissi" +
            "on", "System.IO.Directory.SetCurrentDirectory(System.String)")]
        public static MySettings Default {
            get {
                return defaultInstance;
            }
        }
    }
}
