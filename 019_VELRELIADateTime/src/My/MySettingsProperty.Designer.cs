namespace VELRELIA.DateTime.My
{
    [global::Microsoft.VisualBasic.HideModuleName()]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    internal sealed class MySettingsProperty
    {
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static VELRELIA.DateTime.My.MySettings Settings
        {
            get
            {
                return VELRELIA.DateTime.My.MySettings.Default;
            }
        }
    }
}
