/*
 * Shows the components recorded for one user task. They are read from the local SQLite table when
 * rows exist and fetched from the remote service otherwise. The constructor stores the task,
 * computes TaskIsFinished from its state and schedules LoadBdUserTaskComponentsAsync on the main
 * thread. That method falls back to GetUserTaskComponentsAsync when no saved rows match the task's
 * Id, and GetUserTaskComponentsCommand runs the same fetch on demand. Both loaders replace the
 * whole UserTaskComponents collection in one step and return early when IsBusy is set.
 */
using Erp.Models;
using MvvmHelpers;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class OtherComponentsViewModel : BaseViewModel
    {
        #region attributes
        UserTask userTask;
        bool taskIsFinished;
        #endregion attributes

        #region commands
        public ICommand GetUserTaskComponentsCommand { get; }
        #endregion commands

        #region collections
        /// <summary>
        /// ReplaceRange on this collection swaps the whole contents and raises a single reset
        /// notification instead of one per item.
        /// </summary>
        public ObservableRangeCollection<UserTaskComponent> UserTaskComponents { get; private set; }
        #endregion collections

        #region properties
        public UserTask UserTask
        {
            get => userTask;
            set
            {
                if (userTask == value)
                {
                    return;
                }

                userTask = value;
                OnPropertyChanged(nameof(UserTask));
            }
        }
        public bool TaskIsFinished
        {
            get => taskIsFinished;
            set
            {
                if (taskIsFinished == value)
                {
                    return;
                }

                taskIsFinished = value;
                OnPropertyChanged(nameof(TaskIsFinished));
            }
        }
        #endregion properties

        #region constructor
        public OtherComponentsViewModel(UserTask userTask)
        {
            UserTask = userTask; //userTask previously loaded

            GetUserTaskComponentsCommand = new Command(async () => await GetUserTaskComponentsAsync()); //to load from API

            //Collections
            UserTaskComponents = new ObservableRangeCollection<UserTaskComponent>();

            // Computed after UserTask is assigned, because IsTaskFinished reads UserTask.IdEstado.
            TaskIsFinished = IsTaskFinished();

            // The load is posted to the main thread, so the constructor returns before the query
            // and the collection is updated from the UI thread. Any exception from the load is
            // shown as an alert.
            Device.BeginInvokeOnMainThread(async () =>
            {
                try
                {
                    await LoadBdUserTaskComponentsAsync();
                }
                catch (Exception ex)
                {
                    await Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
                }
            });
        }
        #endregion constructor

        #region methods
        private bool IsTaskFinished()
        {
            // Returns true for exactly these four states and false for any other IdEstado. For
            // example, a task in the PENDIENTE state yields true.
            if (UserTask.IdEstado == (int)EstadosTarea.EJECUTANDO
                || UserTask.IdEstado == (int)EstadosTarea.PENDIENTE
                || UserTask.IdEstado == (int)EstadosTarea.SUSPENDIDA
                || UserTask.IdEstado == (int)EstadosTarea.RECHAZADA)
            {
                return true;
            } 

            //the task has not been completed -> allow add inspections
            return false;
        }
        private async Task LoadBdUserTaskComponentsAsync()
        {
            if (IsBusy) return; //don't try to load db if it's already loading

            await DbConnection.CreateTableAsync<UserTaskComponent>();
            // Filtering on IdTarea equal to the task's Id restricts the rows to this task's
            // components.
            UserTaskComponent[] savedUTComponents = await DbConnection.Table<UserTaskComponent>().Where(c => c.IdTarea == UserTask.Id).ToArrayAsync();
            // An empty result, for example a task whose components were never saved locally,
            // triggers the API fetch. Otherwise the saved rows fill the collection.
            if (savedUTComponents == null || !savedUTComponents.Any())
            {
                await GetUserTaskComponentsAsync();
            }
            else
            {
                UserTaskComponents.ReplaceRange(savedUTComponents);
            }
        }

        private async Task GetUserTaskComponentsAsync()
        {
            if (IsBusy) return; //don't request to the API if it's already requesting
            // Returns without a request when CheckInternetConnection reports no connection,
            // leaving the collection as it was.
            if (!CheckInternetConnection()) return; //don't have internet to request from the API

            try
            {
                IsBusy = true;
                var userTaskComponents = await DataService.GetUserTaskComponentsAsync(UserTask.Id);
                // The fetched list only fills the collection; this method does not write it to the
                // local table.
                UserTaskComponents.ReplaceRange(userTaskComponents);
            }
            catch (Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                // Clearing IsBusy in finally lets a later command press fetch again after a failed
                // request.
                IsBusy = false;
            }
        }
        #endregion methods

    }
}
