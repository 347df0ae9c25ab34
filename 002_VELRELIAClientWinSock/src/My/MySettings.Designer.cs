namespace VELRELIA.ClientWinSock.My
{
    // The project's settings class that My.Settings returns. The values are read from the
    // program's .config (section VELRELIA.ClientWinSock.My.MySettings), so that an installation
    // sets the port of the LorbeVo service of its PCs there.
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
    {
        private static readonly MySettings defaultInstance = (MySettings)Synchronized(new MySettings());

        public static MySettings Default
        {
            get { return defaultInstance; }
        }

        // Port TCP sur lequel écoute le service LorbeVo de chaque PC
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("12002")]
        public int PortServiceWinSock
        {
            get { return (int)this["PortServiceWinSock"]; }
        }
    }
}
