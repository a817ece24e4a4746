#pragma warning disable 1591

namespace SPortV.My {
    
    
    [Microsoft.VisualBasic.CompilerServices.StandardModule()]
    [Microsoft.VisualBasic.HideModuleName()]
    [System.Diagnostics.DebuggerNonUserCode()]
    internal sealed class MySettingsProperty {
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static MySettings Settings {
            get {
                return global::SPortV.My.MySettings.Default;
            }
        }
    }
}

#pragma warning restore 1591
