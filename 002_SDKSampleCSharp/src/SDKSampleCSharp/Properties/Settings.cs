/*
 * Typed access to the program's settings through one shared, synchronized instance: two
 * user-scoped values that can be changed and saved, and a read-only application-scoped SQL Server
 * connection string.
 */
using System.Configuration;

namespace SDKSampleCSharp.Properties
{
    internal sealed class Settings : ApplicationSettingsBase
    {
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("True")]
        public bool ShouldUpgrade
        {
            get { return (bool)this["ShouldUpgrade"]; }
            set { this["ShouldUpgrade"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("XMLfile")]
        public string DataStorageValue
        {
            get { return (string)this["DataStorageValue"]; }
            set { this["DataStorageValue"] = value; }
        }

        /// <summary>
        /// Has no setter; code that must point it elsewhere at run time writes it through the
        /// indexer instead.
        /// </summary>
        [ApplicationScopedSetting]
        [SpecialSetting(SpecialSetting.ConnectionString)]
        [DefaultSettingValue(@"Data Source=.\SQLEXPRESS;Initial Catalog=FPSDK;Integrated Security=True")]
        public string FPSDKDataSetConnectionString
        {
            get { return (string)this["FPSDKDataSetConnectionString"]; }
        }
    }
}
