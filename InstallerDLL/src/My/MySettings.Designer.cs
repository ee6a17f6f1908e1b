namespace InstallerDLL.My
{
    using global::System.Configuration;

    internal sealed class MySettings : ApplicationSettingsBase
    {
        private static readonly MySettings defaultInstance = new MySettings();

        internal static MySettings Default
        {
            get
            {
                return defaultInstance;
            }
        }
    }
}
