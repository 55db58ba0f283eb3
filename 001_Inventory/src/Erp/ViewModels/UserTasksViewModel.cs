/*
 * Shows the task list. It reads from the local database, and goes to DataService when a refresh is
 * due or the table is empty. CheckIfUTIsActive flags the task whose session is stored in
 * app.OngoingUserTaskHours. It subscribes to either the finish or the init MessagingCenter event.
 * Each handler updates the task's Active flag and switches the subscription to the other event, so
 * the list alternates between waiting for a start and waiting for a finish.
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
    public class UserTasksViewModel : BaseViewModel
    {
        string emptyText;
        bool showEmptyText;

        public ObservableRangeCollection<UserTask> UserTasks { get; private set; }

        public ICommand LoadBdUserTasksAsyncCommand { get; }
        public ICommand GetUserTasksCommand { get; }

        public UserTasksViewModel()
        {
            Title = "Tareas";
            UserTasks = new ObservableRangeCollection<UserTask>();

            GetUserTasksCommand = new Command(async () => await GetUserTasksAsync());
            LoadBdUserTasksAsyncCommand = new Command(async () => await LoadBdUserTasksAsync());

            Device.BeginInvokeOnMainThread(async () => await LoadBdUserTasksAsync());
        }

        public string EmptyText
        {
            get { return emptyText; }
            set
            {
                if (emptyText == value) return;
                emptyText = value;
                OnPropertyChanged();
            }
        }

        public bool ShowEmptyText
        {
            get { return showEmptyText; }
            set
            {
                if (showEmptyText == value) return;
                showEmptyText = value;
                OnPropertyChanged();
            }
        }

        private async Task LoadBdUserTasksAsync()
        {
            if (IsBusy)
                return;

            // Goes to the server only when the UserTask table is due for refresh and a connection
            // is available. Otherwise it shows the local rows, falling back to the server if there
            // are none.
            var needsAPIUpdate = CheckIfTableNeedsAPIUpdate("UserTask", 1);

            if (needsAPIUpdate && CheckInternetConnection(0))
            {
                await GetUserTasksAsync();
            }
            else
            {
                var userTasks = await DbConnection.Table<UserTask>().ToArrayAsync();
                if (userTasks == null || !userTasks.Any())
                {
                    await GetUserTasksAsync();
                }
                else
                {
                    UserTasks.ReplaceRange(userTasks);
                    CheckIfUTIsActive();
                }
            }
        }

        /// <summary>
        /// Returns without doing anything while busy or offline. Otherwise it calls DataService and
        /// then re-reads the local UserTask table for display.
        /// </summary>
        private async Task GetUserTasksAsync()
        {
            if (IsBusy || !CheckInternetConnection(2))
                return;

            try
            {
                IsBusy = true;
                ShowEmptyText = false;

                await DataService.GetUserTasksAsync();
                
                var userTasks = await DbConnection.Table<UserTask>().ToArrayAsync();
                if (userTasks == null || !userTasks.Any())
                {
                    ShowEmptyText = true;
                    EmptyText = "No tienes tareas pendientes.";
                }

                // This also runs when the table is empty, which clears any tasks shown before.
                UserTasks.ReplaceRange(userTasks);
                CheckIfUTIsActive();
            }
            catch(Exception ex)
            {
                await App.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                try
                {
                    await DataService.GetAllClientsDataAsync();
                    await DataService.GetEquipmentDataAsync();
                    await DataService.GetAllUTEquipmentsDataAsync();
                    await DataService.GetAllUTComponentsDataAsync();
                }
                catch(Exception)
                {
                }

                IsBusy = false;
            }
        }

        /// <summary>
        /// Sets Active on the first task with the given Id. An unknown Id changes nothing.
        /// </summary>
        protected void UpdateActiveUserTask(int idUserTask, bool active)
        {
            foreach (UserTask ut in UserTasks)
            {
                if (ut.Id == idUserTask) { ut.Active = active; break; }
            }
        }

        public void CheckIfUTIsActive()
        {
            // If a session is stored, its task is marked active and the list waits for the finish
            // event; otherwise it waits for the init event.
            if (app.OngoingUserTaskHours != "")
            {
                MessagingCenter.Subscribe<Object>(this, App.EVENT_FINISH_TASK_HOURS, FinishTaskHoursFromOutside);
                Erp.Models.UserTaskHours ongoingUserTaskHours = Erp.Models.UserTaskHours.SingleFromJson(app.OngoingUserTaskHours);                
                UpdateActiveUserTask(ongoingUserTaskHours.IdTarea, true);
            }
            else
            {
                MessagingCenter.Subscribe<Object>(this, App.EVENT_INIT_TASK_HOURS, InitTaskHoursFromOutside);
            }
        }

        /// <summary>
        /// Called when a session starts in the detail view. It marks that task active, then stops
        /// listening for init and listens for finish instead.
        /// </summary>
        private void InitTaskHoursFromOutside(Object sender)
        {
            if (sender == null) { return; }

            UserTaskHours userTaskHours = sender as UserTaskHours;
            UpdateActiveUserTask(userTaskHours.IdTarea, true);

            MessagingCenter.Unsubscribe<Object>(this, App.EVENT_INIT_TASK_HOURS);
            MessagingCenter.Subscribe<Object>(this, App.EVENT_FINISH_TASK_HOURS, FinishTaskHoursFromOutside);
        }

        /// <summary>
        /// Called when a session ends. It clears that task's Active flag, then switches back to
        /// listening for the init event.
        /// </summary>
        private void FinishTaskHoursFromOutside(Object sender)
        {
            if (sender == null) { return; }

            UserTaskHours userTaskHours = sender as UserTaskHours;
            UpdateActiveUserTask(userTaskHours.IdTarea, false);

            MessagingCenter.Unsubscribe<Object>(this, App.EVENT_FINISH_TASK_HOURS);
            MessagingCenter.Subscribe<Object>(this, App.EVENT_INIT_TASK_HOURS, InitTaskHoursFromOutside);
        }
    }
}
