namespace Ralsanex.Properties
{
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [global::System.Configuration.ApplicationScopedSetting]
        [global::System.Configuration.DefaultSettingValue("127.0.0.1")]
        public string host
        {
            get { return (string)this["host"]; }
        }

        [global::System.Configuration.ApplicationScopedSetting]
        [global::System.Configuration.DefaultSettingValue("ralsanex")]
        public string username
        {
            get { return (string)this["username"]; }
        }

        [global::System.Configuration.ApplicationScopedSetting]
        [global::System.Configuration.DefaultSettingValue("concerts")]
        public string password
        {
            get { return (string)this["password"]; }
        }

        [global::System.Configuration.ApplicationScopedSetting]
        [global::System.Configuration.DefaultSettingValue("1")]
        public string uploader
        {
            get { return (string)this["uploader"]; }
        }

        [global::System.Configuration.ApplicationScopedSetting]
        [global::System.Configuration.DefaultSettingValue("False")]
        public bool shutdown
        {
            get { return (bool)this["shutdown"]; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("")]
        public string schstart
        {
            get { return (string)this["schstart"]; }
            set { this["schstart"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("")]
        public string schstop
        {
            get { return (string)this["schstop"]; }
            set { this["schstop"] = value; }
        }
    }
}
