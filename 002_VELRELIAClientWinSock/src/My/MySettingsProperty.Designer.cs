namespace VELRELIA.ClientWinSock.My {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
    internal sealed class MySettingsProperty {
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static global::VELRELIA.ClientWinSock.My.MySettings Settings {
            get {
                return global::VELRELIA.ClientWinSock.My.MySettings.Default;
            }
        }
    }
}
