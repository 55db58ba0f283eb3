/*
 * Drives the detail tab for one user task: it shows the task's state, times work sessions and
 * sends task changes, budget requests, signatures and absent-client notices through DataService.
 * InitUserTaskHoursAsync starts a session. It marks the task active in the local database, starts
 * the app-wide timer and stores the session as JSON in app.OngoingUserTaskHours.
 * StopAndSaveUserTaskHoursAsync ends the session, sends the hours, adds them to the task total and
 * clears that property. Because the property outlives this view model, LoadOngoingUserTaskHours
 * restores an open session when the page is rebuilt. Session start and finish are broadcast
 * through MessagingCenter so the task list can update the task's Active flag.
 */
using System;
using System.Threading.Tasks;
using System.Threading;
using System.Timers;
using System.Windows.Input;

using Erp.Models;
using Erp.Services;

using Xamarin.Forms;
using Xamarin.Essentials;

namespace Erp.ViewModels
{
    public class UserTaskDetailsViewModel : BaseViewModel
    {
        UserTask userTask = new UserTask();
        UserTaskHours userTaskHours = new UserTaskHours();
        string taskIcon = "";
        string timerText = "";
        bool showBudgetForm;
        bool showSignatureForm;
        bool taskIsFinished;
        bool taskIsRunning;
        bool taskHoursSaved;
        bool taskHoursEnabled;

        /// <summary>
        /// Every instance of this view model uses the one timer held by App, so event handlers have
        /// to be swapped rather than stacked.
        /// </summary>
        System.Timers.Timer timerTask = App.USERTASK_TIMER;
        /// <summary>
        /// Kept static so a new instance can detach the handler that the previous instance attached
        /// to the shared timer before adding its own.
        /// </summary>
        static ElapsedEventHandler timedEventHandler;

        public UserClient UserClient { get; set; }

        public ImageSource SignaturePhotoSource
        {
            set
            {
                if (signaturePhotoSource == value)
                    return;
                signaturePhotoSource = value;
                OnPropertyChanged();
            }
            get { return signaturePhotoSource; }
        }
        ImageSource signaturePhotoSource;


        public UserTaskDetailsViewModel(UserTask userTask)
        {
            MailToCommand = new Command(MailTo);            

            InitUserTaskHoursCommand = new Command(async () => await InitUserTaskHoursAsync());
            SaveUserTaskCommand = new Command(async () => await SaveUserTaskAsync());
            EnableSignatureFormCommand = new Command(async () => await EnableSignatureFormAsync());
            StopAndSaveUserTaskHoursCommand = new Command(async () => await StopAndSaveUserTaskHoursAsync());
            NoClientCommand = new Command(async () => await NoClientAsync());
            NewQuotationCommand = new Command(async () => await NewQuotationAsync());

            TaskIcon = "\uDB80\uDCED";

            UserTask = userTask;
            // TotalHoras is nullable, and adding a double to null gives null. Setting it to 0 lets
            // the += in StopAndSaveUserTaskHoursAsync build a real total.
            if(UserTask.TotalHoras == null)
                UserTask.TotalHoras = 0;

            // The budget form is offered only while no quotation has been requested. A CrearPresu
            // of null or 0 shows the form; any other value hides it, and NewQuotationAsync sets it
            // to 1.
            if (UserTask.CrearPresu == null || UserTask.CrearPresu == 0)
                ShowBudgetForm = true;
            else
                ShowBudgetForm = false;

            if (UserTask.Firma != null)
            {
                // The factory decodes the Base64 string in Firma each time the image source asks
                // for a stream, not once here.
                SignaturePhotoSource = ImageSource.FromStream(
                    () =>
                    {
                        return new System.IO.MemoryStream(Convert.FromBase64String(UserTask.Firma));
                    });
            }

            // This runs before TaskIsFinished is set. It attaches the timer handler and may set
            // TaskIsRunning, which swaps the icon; if the task then counts as finished, the
            // finished icon replaces it.
            LoadOngoingUserTaskHours();

            ShowSignatureForm = false;

            TaskIsFinished = IsTaskFinished();

            // Loads the client from the local database in the background. Until that returns,
            // UserClient is null and MailTo does nothing.
            Task.Run(async () => await GetClientDataAsync());
            Task.Run(async () => { return await DataService.GetAnswersAsync(UserTask.Id); });
        }

        public UserTask UserTask
        {
            get { return userTask; }
            set
            {
                if (userTask == value)
                    return;
                userTask = value;
                OnPropertyChanged();
            }
        }

        public UserTaskHours UserTaskHours
        {
            get { return userTaskHours; }
            set
            {
                if (userTaskHours == value)
                    return;
                userTaskHours = value;
                OnPropertyChanged();
            }
        }

        public string TimerText
        {
            get { return timerText; }
            set
            {
                if (timerText == value)
                    return;
                timerText = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Changing the running state also switches TaskIcon between the running and idle glyphs.
        /// It notifies TaskIsNotRunning so bindings on the inverse stay in step.
        /// </summary>
        public bool TaskIsRunning
        {
            get { return taskIsRunning; }
            set
            {
                if (taskIsRunning == value)
                    return;
                taskIsRunning = value;
                if(taskIsRunning) { TaskIcon = "\uDB80\uDCF0"; }
                else { TaskIcon = "\uDB80\uDCED"; }
                OnPropertyChanged();
                OnPropertyChanged(nameof(TaskIsNotRunning));
                OnPropertyChanged(nameof(TaskIcon));
            }
        }

        /// <summary>
        /// Setting this also notifies ShowSaveData, which is true only when no session is running
        /// and the last session has been saved.
        /// </summary>
        public bool TaskHoursSaved
        {
            get { return taskHoursSaved; }
            set
            {
                if (taskHoursSaved == value)
                    return;
                taskHoursSaved = value;
                OnPropertyChanged();
                OnPropertyChanged(nameof(ShowSaveData));
            }
        }

        public bool TaskIsNotRunning
        {
            get { return !TaskIsRunning; }
        }

        public bool ShowSaveData
        { 
            get { return TaskIsNotRunning && TaskHoursSaved; }
        }

        public bool ShowBudgetForm
        {
            get { return showBudgetForm; }
            set
            {
                if (showBudgetForm == value)
                    return;
                showBudgetForm = value;
                OnPropertyChanged();
                OnPropertyChanged(nameof(HideBudgetForm));
            }
        }

        public bool HideBudgetForm
        {
            get { return !ShowBudgetForm; }
        }

        public bool ShowSignatureForm
        {
            get { return showSignatureForm; }
            set
            {
                if (showSignatureForm == value)
                    return;
                showSignatureForm = value;
                OnPropertyChanged();
                OnPropertyChanged(nameof(HideSignatureForm));
            }
        }

        public bool HideSignatureForm
        {
            get { return !ShowSignatureForm; }
        }

        /// <summary>
        /// A finished task takes the finished glyph and any other takes the idle glyph.
        /// TaskIsActive, the inverse, is notified as well.
        /// </summary>
        public bool TaskIsFinished
        {
            get { return taskIsFinished; }
            set
            {
                if (taskIsFinished == value)
                    return;
                taskIsFinished = value;
                if (taskIsFinished) { TaskIcon = "\uDB80\uDCEF"; }
                else { TaskIcon = "\uDB80\uDCED"; }
                OnPropertyChanged();
                OnPropertyChanged(nameof(TaskIsActive));
                OnPropertyChanged(nameof(TaskIcon));
            }
        }

        public bool TaskIsActive
        {
            get { return !TaskIsFinished; }
        }

        /// <summary>
        /// LoadOngoingUserTaskHours sets this to false when the stored session belongs to another
        /// task and has no HoraFin. TaskHoursDisabled exposes the inverse.
        /// </summary>
        public bool TaskHoursEnabled
        {
            get { return taskHoursEnabled; }
            set
            {
                if (taskHoursEnabled == value)
                    return;
                taskHoursEnabled = value;
                OnPropertyChanged();
                OnPropertyChanged(nameof(TaskHoursDisabled));
            }
        }

        public bool TaskHoursDisabled
        {
            get { return !TaskHoursEnabled; }
        }

        public string TaskIcon
        {
            get { return taskIcon; }
            set
            {
                if (taskIcon == value)
                    return;
                taskIcon = value;
                OnPropertyChanged();
            }
        }

        //Comandos

        public ICommand SaveUserTaskCommand { get; }
        public ICommand InitUserTaskHoursCommand { get; }
        public ICommand StopAndSaveUserTaskHoursCommand { get; }
        public ICommand NoClientCommand { get; }
        public ICommand NewQuotationCommand { get; }
        public ICommand EnableSignatureFormCommand { get; }
        public ICommand MailToCommand { get; }

        //Métodos

        async Task SaveUserTaskAsync()
        {
            // IsBusy5 guards only this save against re-entry. The other commands use their own
            // busy flags, so they are not blocked while this save runs.
            if (IsBusy5)
                return;

            try
            {
                IsBusy5 = true;
                await DataService.SaveUserTaskAsync(UserTask);
            }
            catch (Exception ex)
            {
                await App.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                IsBusy5 = false;
            }
        }

        async Task StopAndSaveUserTaskHoursAsync()
        {
            if (IsBusy3)
                return;

            // The timer is stopped outside the try block, so the on-screen counter halts even if
            // sending throws.
            timerTask.Stop();

            try
            {
                IsBusy3 = true;
                UserTask.Active = false;
                TaskIsRunning = false;

                DateTime dateTimeEndTask = DateTime.Now;

                UserTaskHours.HoraFin = dateTimeEndTask;
                // Example: a session from 09:00:00 to 10:30:00 gives TotalHoras of 1.5.
                UserTaskHours.TotalHoras = dateTimeEndTask.Subtract(UserTaskHours.HoraInicio).TotalHours;
                // The finish event is broadcast before the send, so listeners clear the task's
                // Active flag whether or not the server call succeeds.
                MessagingCenter.Send<Object>(UserTaskHours, App.EVENT_FINISH_TASK_HOURS);

                await DataService.CreateUserTaskHoursAsync(UserTaskHours);

                // This is reached only if the send succeeded. The session hours are rounded to two
                // decimals before they are added, so 1.2345 h adds 1.23, and the new total is
                // written to the local database.
                UserTask.TotalHoras += Math.Round((double)UserTaskHours.TotalHoras, 2);
                UserTask.Active = false;
                await DbConnection.UpdateAsync(UserTask);

                DependencyService.Get<IMessage>().LongAlert("Horas de dedicadas enviadas correctamente");
            }
            catch (Exception ex)
            {
                _ = ex;
                await App.Current.MainPage.DisplayAlert("Atención", "No se han podido enviar las horas al servidor, se han añadido a la lista de datos pendientes de envío.", "Ok");
            }
            finally
            {
                // The finally block runs on success and failure alike. It shows the saved state
                // and clears the stored session, so LoadOngoingUserTaskHours will not restore it
                // later.
                IsBusy3 = false;
                TaskHoursSaved = true;
                app.OngoingUserTaskHours = "";
                await app.SavePropertiesAsync(); //Eliminar userTaskHours de app.properties
            }
        }

        public async Task InitUserTaskHoursAsync()
        {
            // Returns without doing anything while a session is already running.
            if (TaskIsRunning)
                return;

            // The task is marked active and persisted locally before the session object is
            // created.
            UserTask.Active = true;
            await DbConnection.UpdateAsync(UserTask);

            TaskHoursSaved = false;
            TaskIsRunning = true;
            timerTask.Start();

            DateTime dateTimeActual = DateTime.Now;
            // The start time and the date come from the same timestamp, so they always agree.
            UserTaskHours = new UserTaskHours
            {
                Id = 0,
                IdTarea = UserTask.Id,
                IdUsuario = app.UserID,
                HoraInicio = dateTimeActual,
                Fecha = dateTimeActual
            };

            // The session is serialised into app properties. LoadOngoingUserTaskHours uses it to
            // resume the session, and UserTasksViewModel uses it to find the active task.
            app.OngoingUserTaskHours = UserTaskHours.ToJson();
            app.SavePropertiesAsync(); //Guardar userTaskHours en app.properties

            // Tells UserTasksViewModel, through its init-event subscription, to mark this task
            // active in its list.
            MessagingCenter.Send<Object>(UserTaskHours, App.EVENT_INIT_TASK_HOURS);
        }

        /// <summary>
        /// Runs on every tick of the shared timer and recomputes the time since HoraInicio from the
        /// signal time. Math.Floor of TotalHours lets the hour count pass 23, so 26.5 hours shows
        /// as "26h 30min 0s".
        /// </summary>
        private void OnTimedEvent(Object source, ElapsedEventArgs e)
        {
            Console.WriteLine("The Elapsed event was raised at {0}", e.SignalTime);
            TimeSpan sumaTask = e.SignalTime.Subtract(UserTaskHours.HoraInicio);
            TimerText = string.Format("{0}h {1}min {2}s", Math.Floor(sumaTask.TotalHours), sumaTask.Minutes, sumaTask.Seconds);
        }

        async Task NewQuotationAsync()
        {
            if (IsBusy4)
                return;

            // CrearPresu stays at 1 even if the send fails, and the finally block hides the budget
            // form in both cases.
            UserTask.CrearPresu = 1;

            try
            {
                IsBusy4 = true;
                await DataService.SaveUserTaskAsync(UserTask);
                DependencyService.Get<IMessage>().LongAlert("Petición de presupuesto enviada");
            }
            catch (Exception ex)
            {
                _ = ex;
                await App.Current.MainPage.DisplayAlert("Atención", "La petición de presupuesto no se ha podido enviar, se ha añadido a la lista de datos pendientes de envío.", "Ok");
            }
            finally
            {
                ShowBudgetForm = false;
                IsBusy4 = false;
            }
        }

        public async Task GetClientDataAsync()
        {
            UserClient = await DbConnection.GetAsync<UserClient>(UserTask.IdCliente);
        }

        /// <summary>
        /// Opens the mail handler addressed to the client's Email1. The launch is not awaited.
        /// </summary>
        public void MailTo()
        {
            if (UserClient == null)
                return;
            Launcher.TryOpenAsync(new Uri("mailto:" + UserClient.Email1));
        }

        /// <summary>
        /// Requests storage-write permission only if it is not already granted. The signature form
        /// is shown only once the permission is granted; otherwise the user is told to grant it
        /// from the device settings.
        /// </summary>
        public async Task EnableSignatureFormAsync()
        {
            var permissionStatus = await Permissions.CheckStatusAsync<Permissions.StorageWrite>();
            if (permissionStatus != PermissionStatus.Granted)
            {
                permissionStatus = await Permissions.RequestAsync<Permissions.StorageWrite>();
            }

            if(permissionStatus != PermissionStatus.Granted)
            {
                await App.Current.MainPage.DisplayAlert("Permisos", "Debes conceder permiso para usar el almacenamiento interno. Puedes hacerlo desde el apartado de Configuración de tu dispositivo.", "Ok");
                return;
            }

            ShowSignatureForm = true;
        }

        /// <summary>
        /// Stores the signature string, which the constructor decodes as Base64, and sets state 4
        /// with its name before the busy check, then sends the task. The finally block recomputes
        /// TaskIsFinished from IdEstado and hides the signature form whether or not the send
        /// worked.
        /// </summary>
        public async Task FinishUserTaskAsync(string Firma)
        {
            UserTask.Firma = Firma;
            UserTask.IdEstado = 4;
            UserTask.EstadoNombre = "Per Albaranar";

            if (IsBusy)
                return;

            try
            {
                IsBusy = true;
                await DataService.SaveUserTaskAsync(UserTask);
                DependencyService.Get<IMessage>().LongAlert("Tarea finalizada y enviada correctamente");
            }
            catch (Exception ex)
            {
                _ = ex;
                await App.Current.MainPage.DisplayAlert("Atención", "No se han podido guardar los cambios en el servidor, se han añadido a la lista de datos pendientes de envío.", "Ok");
            }
            finally
            {
                IsBusy = false;
                TaskIsFinished = IsTaskFinished();
                ShowSignatureForm = false;
            }
        }

        /// <summary>
        /// Sets state 15 with its name, then sends the task. This method shares the IsBusy flag
        /// with FinishUserTaskAsync, so whichever runs second returns before sending, although its
        /// state fields are already changed.
        /// </summary>
        public async Task NoClientAsync()
        {
            UserTask.IdEstado = 15;
            UserTask.EstadoNombre = "Cliente ausente";
            if (IsBusy)
                return;

            try
            {
                IsBusy = true;
                await DataService.SaveUserTaskAsync(UserTask);
                DependencyService.Get<IMessage>().LongAlert("Notificación de cliente ausente enviada correctamente");
            }
            catch (Exception ex)
            {
                _ = ex;
                await App.Current.MainPage.DisplayAlert("Atención", "No se han podido guardar los cambios en el servidor, se han añadido a la lista de datos pendientes de envío.", "Ok");
            }
            finally
            {
                IsBusy = false;
            }
        }

        /// <summary>
        /// Returns true only when IdEstado is one of the four listed EstadosTarea values; every
        /// other state returns false. The result feeds TaskIsFinished and, through it, the icon.
        /// </summary>
        private bool IsTaskFinished()
        {
            if (UserTask.IdEstado == (int)EstadosTarea.EJECUTANDO || UserTask.IdEstado == (int)EstadosTarea.PENDIENTE || UserTask.IdEstado == (int)EstadosTarea.SUSPENDIDA || UserTask.IdEstado == (int)EstadosTarea.RECHAZADA)
                return true;
            return false;
        }

        public void LoadOngoingUserTaskHours()
        {
            timerTask.Interval = 100; //Cada 100 milisegundos se ejecutará el evento
            // Removes the handler attached by the previous instance, so each tick updates only
            // this instance's TimerText.
            if (timedEventHandler != null)
                timerTask.Elapsed -= timedEventHandler;
            timedEventHandler = OnTimedEvent;
            timerTask.Elapsed += timedEventHandler;

            // No session is stored, so the tab resets to idle and allows starting hours.
            if (app.OngoingUserTaskHours == "")
            {
                TimerText = "";
                TaskIsRunning = false;
                TaskHoursSaved = false;
                TaskHoursEnabled = true;
                return;
            }

            UserTaskHours ongoingUserTaskHours = Erp.Models.UserTaskHours.SingleFromJson(app.OngoingUserTaskHours);

            TaskHoursEnabled = true;

            // The session belongs to another task. If that session is still open, starting hours
            // is disabled here; either way nothing is restored.
            if (ongoingUserTaskHours.IdTarea != UserTask.Id)
            {
                if (ongoingUserTaskHours.HoraFin == null)
                    TaskHoursEnabled = false;
                return;
            }

            UserTask.Active = true;

            UserTaskHours = ongoingUserTaskHours;

            // An open session resumes. The elapsed text is computed immediately so it is correct
            // before the first tick, and then the timer restarts.
            if (UserTaskHours.HoraFin == null)
            {
                TaskIsRunning = true;
                TaskHoursSaved = false;

                DateTime dateTimeActual = DateTime.Now;
                TimeSpan sumaTask = dateTimeActual.Subtract(UserTaskHours.HoraInicio);
                TimerText = string.Format("{0}h {1}min {2}s", sumaTask.Hours, sumaTask.Minutes, sumaTask.Seconds);

                timerTask.Start();
            }
        }
    }
}
