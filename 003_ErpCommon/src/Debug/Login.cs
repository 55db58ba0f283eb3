/*
 * Configures the application on construction by passing ApplicationConfigure the app's physical
 * root path and a delegate that loads the site's root web configuration.
 */
using System.Web.Configuration;
using System.Configuration;
using System.Configuration.Provider;
using ErpModel.Configurator;
namespace Erp.Common.Debug
{
    public class Login
    {
        public Login()
        {
            Configure.ApplicationConfigure(System.Web.HttpRuntime.AppDomainAppPath, new Configure.GetConfigFile(GetConfigFile));
        }

        private Configuration GetConfigFile()
        {
            // The "~" path opens the configuration of the application root.
            return WebConfigurationManager.OpenWebConfiguration("~");
        }
        public static void CreateLoginSession(string db, string compCode, string usn, string pwd)
        {
        }

        public static void EndLoginSession()
        {
        }
    }
}
