// Namespaces of HelperLib that Erp.Common imports without using any of their members.
namespace HelperLib { internal static class HelperLibInfo { } }
namespace HelperLib.Files { internal static class FilesInfo { } }
namespace HelperLib.Utility { internal static class UtilityInfo { } }
namespace HelperLib.Notify { internal static class NotifyInfo { } }
