/*
 * Builds the view model behind a tabbed task-detail page. The same UserTask is handed to three
 * child view models, one for each tab.
 */
using Erp.Models;


using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class UTDetailsTabbedViewModel : BaseViewModel
    {
        private UserTask UserTask = new UserTask();
        public UserTaskDetailsViewModel UserTaskDetailsViewTab { get; set; }
        public UTEquipmentsViewModel UTEquipmentsViewTab { get; set; }
        public OtherComponentsViewModel OtherComponentsViewTab { get; set; }

        public UTDetailsTabbedViewModel(UserTask userTask)
        {
            UserTask = userTask;
            UserTaskDetailsViewTab = new UserTaskDetailsViewModel(userTask);
            UTEquipmentsViewTab = new UTEquipmentsViewModel(userTask);
            OtherComponentsViewTab = new OtherComponentsViewModel(userTask);
            // The title joins the document number and series name with nothing between them, so
            // number 12 with series "A" gives "#12A".
            Title = $"Detalles de la tarea #{UserTask.NumeroDocumento}{UserTask.SerieDocumentoNombre}";
        }
    }
}
