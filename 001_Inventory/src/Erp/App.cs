/*
 * Sets up the application, picks the first screen from flags saved in Application.Properties, and
 * replaces the root page whenever a launch message arrives through MessagingCenter. The typed
 * properties wrap string-keyed entries in that shared Properties dictionary and return false, an
 * empty string or zero when a key has never been written. Logging out goes through
 * SetLoginPageAsRootPage, which clears the session entries and starts saving them before showing
 * the login page.
 */
using System;
using Xamarin.Forms;
using Erp.Views;
using Erp.Services;
using System.Timers;
using Syncfusion.Licensing;
using Xamarin.Forms.Xaml;
using Erp.Models;
using System.Threading;

namespace Erp
{
    public partial class App : Application
	{
        /// <summary>
        /// Keys into Application.Properties; renaming one means values saved under the old key are
        /// no longer read.
        /// </summary>
        private const string isActivatedKey = "IsActivated";
        private const string isLoggedInKey = "IsLoggedIn";
        private const string userNameKey = "UserName";
        private const string userIDKey = "UserID";
        private const string tokenKey = "Token";
        private const string serverUrlKey = "ServerUrl";
        private const string companyNameKey = "CompanyName";
        private const string ongoingWorkingHoursKey = "OngoingWorkingHours";
        private const string ongoingUserTaskHoursKey = "OngoingUserTaskHours";       

        /// <summary>
        /// Message names for MessagingCenter; the constructor subscribes to the four launch events,
        /// and the remaining names are not subscribed to in this class.
        /// </summary>
        public static string EVENT_LAUNCH_LOGIN_PAGE = "EVENT_LAUNCH_LOGIN_PAGE";
        public static string EVENT_LAUNCH_LOADING_PAGE = "EVENT_LAUNCH_LOADING_PAGE";
        public static string EVENT_LAUNCH_MAIN_PAGE = "EVENT_LAUNCH_MAIN_PAGE";
        public static string EVENT_LAUNCH_WELCOME_PAGE = "EVENT_LAUNCH_WELCOME_PAGE";

        public static string EVENT_UTE_CHANGED = "EVENT_UTE_CHANGED";
        public static string EVENT_NEW_UTE_CREATED = "EVENT_NEW_UTE_CREATED";

        public static string EVENT_UTE_ACTION_SELECTED = "EVENT_UTE_ACTION_SELECTED";

        public static string EVENT_INIT_TASK_HOURS = "EVENT_INIT_TASK_HOURS";
        public static string EVENT_FINISH_TASK_HOURS = "EVENT_FINISH_TASK_HOURS";
        public static string EVENT_NEW_PENDING_API_QUERY = "EVENT_NEW_PENDING_API_QUERY";

        /// <summary>
        /// Static, so one instance of each timer exists per process and is shared by every App
        /// instance; no interval or Elapsed handler is set in this class.
        /// </summary>
        public static System.Timers.Timer USERTASK_TIMER = new System.Timers.Timer();
        public static System.Timers.Timer WORKINGHOURS_TIMER = new System.Timers.Timer();

        public LoggedUser UserData { get; set; }

        public App()
        {
            SyncfusionLicenseProvider.RegisterLicense("YOUR_SYNCFUSION_LICENSE_KEY");
            InitializeComponent();
            // Registers WebDataService so that DependencyService.Get can resolve it from pages and
            // view models.
            DependencyService.Register<WebDataService>();

            // IsLoggedIn is checked before IsActivated. For example, IsLoggedIn false and
            // IsActivated true opens LoginPage, and both false opens WelcomePage.
            if (IsLoggedIn)
            {
                MainPage = new LoadingPage();
            }
            else if(IsActivated)
            {
                MainPage = new LoginPage();
            }
            else
            {
                MainPage = new WelcomePage();
            }

            // Subscribing with object as the sender type means a message reaches these handlers
            // only when it is sent with object as the type argument. Each handler assigns a new
            // MainPage, which drops whatever page stack was shown before.
            MessagingCenter.Subscribe<object>(this, EVENT_LAUNCH_LOGIN_PAGE, SetLoginPageAsRootPage);
            MessagingCenter.Subscribe<object>(this, EVENT_LAUNCH_MAIN_PAGE, SetMainPageAsRootPage);
            MessagingCenter.Subscribe<object>(this, EVENT_LAUNCH_WELCOME_PAGE, SetWelcomePageAsRootPage);
            MessagingCenter.Subscribe<object>(this,EVENT_LAUNCH_LOADING_PAGE, SetLoadingPageAsRootPage);

        }

        protected override void OnStart()
        {
        }

        protected override void OnSleep()
        {
            
        }

        protected override void OnResume()
        {
        }

        private void SetLoginPageAsRootPage(object sender)
        {
            // These values match the getters' defaults, so the app reads as logged out afterwards.
            // IsActivated, ServerUrl and CompanyName are left alone, so an activated device opens
            // LoginPage rather than WelcomePage on its next launch.
            IsLoggedIn = false;
            Token = "";
            UserName = "";
            UserID = 0;
            // The save is not awaited, so the page switch below runs while the properties are
            // still being written.
            SavePropertiesAsync();
            MainPage = new LoginPage();
        }

        private void SetLoadingPageAsRootPage(object sender)
        {
            MainPage = new LoadingPage();
        }

        private void SetMainPageAsRootPage(object sender)
        {
            MainPage = new MainPage();
        }

        private void SetWelcomePageAsRootPage(object sender)
        {
            MainPage = new WelcomePage();
        }

        public bool IsLoggedIn
        {
            get
            {
                // ContainsKey is checked first so a missing key reads as false instead of throwing
                // on first launch; Convert.ToBoolean turns the stored object back into a bool.
                return Properties.ContainsKey(isLoggedInKey) && Convert.ToBoolean(Properties[isLoggedInKey]);
            }
            set
            {
                Properties[isLoggedInKey] = value;
            }
        }

        public bool IsActivated
        {
            get
            {
                return Properties.ContainsKey(isActivatedKey) && Convert.ToBoolean(Properties[isActivatedKey]);
            }
            set
            {
                Properties[isActivatedKey] = value;
            }
        }

        public string Token { 
            get
            {
                // A missing token reads as an empty string, the same value logout writes, so
                // callers cannot tell a cleared token from one never set.
                if(Properties.ContainsKey(tokenKey))
                {
                    return  Convert.ToString(Properties[tokenKey]);
                }

                return "";
            }
            set
            {
                Properties[tokenKey] = value;
            }
        }

        public string UserName { get
            {
                if(Properties.ContainsKey(userNameKey))
                {
                    return Convert.ToString(Properties[userNameKey]);
                }

                return "";
            }
            set
            {
                Properties[userNameKey] = value;
            }
        }

        public int UserID { get
            {
                if(Properties.ContainsKey(userIDKey))
                {
                    // Convert.ToInt32 turns the stored object back into an int; with no entry the
                    // result is 0, the value logout writes.
                    return Convert.ToInt32(Properties[userIDKey]);
                }

                return 0;
            }
            set
            {
                Properties[userIDKey] = value;
            }
        }

        public string ServerUrl { get
            {
                if(Properties.ContainsKey(serverUrlKey))
                {
                    return Convert.ToString(Properties[serverUrlKey]);
                }

                return "";
            }
            set
            {
                Properties[serverUrlKey] = value;
            }
        }

        public string CompanyName { get
            {
                if(Properties.ContainsKey(companyNameKey))
                {
                    return Convert.ToString(Properties[companyNameKey]);
                }

                return "";
            }
            set
            {
                Properties[companyNameKey] = value;
            }
        }

        /// <summary>
        /// Stored and returned as a string; this class does not parse it or set its format.
        /// </summary>
        public string OngoingWorkingHours
        {
            get
            {
                if (Properties.ContainsKey(ongoingWorkingHoursKey))
                {
                    return Convert.ToString(Properties[ongoingWorkingHoursKey]);
                }

                return "";
            }
            set
            {
                Properties[ongoingWorkingHoursKey] = value;
            }
        }

        public string OngoingUserTaskHours
        {
            get
            {
                if (Properties.ContainsKey(ongoingUserTaskHoursKey))
                {
                    return Convert.ToString(Properties[ongoingUserTaskHoursKey]);
                }

                return "";
            }
            set
            {
                Properties[ongoingUserTaskHoursKey] = value;
            }
        }

    }
}
