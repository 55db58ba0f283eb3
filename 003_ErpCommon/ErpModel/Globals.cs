using System;
using System.Configuration;
using System.Globalization;

namespace ErpModel.Globals
{
    public static class AppManager
    {
        /// <summary>Now as the text the SQL of the workflows inlines: yyyy-MM-dd HH:mm:ss.</summary>
        public static string GetDateString()
        {
            return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
        }
    }

    /// <summary>Who and for which company an entity engine call runs.</summary>
    [Serializable]
    public class AppInfo
    {
        public int CompanyID;
        public string CurrentUserID;
    }
}

namespace ErpModel.Configurator
{
    /// <summary>Holds the application folder and the source of its configuration file.</summary>
    public static class Configure
    {
        public delegate Configuration GetConfigFile();

        public static string ApplicationPath { get; private set; }
        public static GetConfigFile ConfigSource { get; private set; }

        public static void ApplicationConfigure(string applicationPath, GetConfigFile configSource)
        {
            ApplicationPath = applicationPath;
            ConfigSource = configSource;
        }
    }
}

// Namespaces Erp.Common imports without using any of their members.
namespace ErpModel { internal static class ErpModelInfo { } }
namespace ErpModel.Modules { internal static class ModulesInfo { } }
namespace ErpModel.WebContext { internal static class WebContextInfo { } }
namespace ErpModel.ErpFramework { internal static class ErpFrameworkInfo { } }
namespace ErpModel.Core.DataTypes { internal static class DataTypesInfo { } }
namespace ErpModel.Globals.ReportBuilder { internal static class ReportBuilderInfo { } }
