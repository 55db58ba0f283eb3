using Erp.ViewModels;

namespace Erp.StaticData
{
    /// <summary>
    /// The view model of the equipment page now shown, for bindings that reach it with x:Static.
    /// </summary>
    public static class CurrentData
    {
        public static UTEquipmentsViewModel UTEquipmentsViewModel { get; set; }
    }
}
