/*
 * Drives the home screen: a working-hours clock, a clock for the task being timed, today's and
 * tomorrow's task lists, and a count of queued server requests. The working-hours record is stored
 * as JSON in app.OngoingWorkingHours and has three states: empty (nothing started), started with
 * no end time, and stopped awaiting save. InitWorkingHours, StopWorkingHours and
 * CreateWorkingHoursAsync move the record through those states, and LoadOngoingWorkingHours
 * rebuilds the screen from it when the view model is built. Task lists come from the API when a
 * refresh is due and a connection exists, otherwise from the local database table, and are then
 * split by scheduled day. The task clock follows MessagingCenter start and finish messages, and
 * queued requests are counted and resent from a local table.
 */
using Erp.Models;
using Erp.Services;
using MvvmHelpers;
using Syncfusion.XForms.PopupLayout;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    class HomeViewModel : BaseViewModel
    {
        /// <summary>
        /// Text of the working-hours clock, in hours, minutes and seconds; the timer callback
        /// writes it, and it is reset to "0h 0min 0s" when no record is open.
        /// </summary>
        string timerText = "";
        public string TimerText
        {
            get { return timerText; }
            set
            {
                if (timerText == value)
                    return;
                timerText = value;
                OnPropertyChanged(nameof(TimerText));
            }
        }

        /// <summary>
        /// Timer taken from App.WORKINGHOURS_TIMER, so all HomeViewModel instances share one timer;
        /// which handler is attached to it is tracked in timedEventHandler.
        /// </summary>
        System.Timers.Timer timerTask = App.WORKINGHOURS_TIMER;
        /// <summary>
        /// Static so it outlives any one instance: it remembers the handler last attached to the
        /// shared timer, so a new view model can detach the previous one's handler before adding
        /// its own.
        /// </summary>
        static System.Timers.ElapsedEventHandler timedEventHandler;

        /// <summary>
        /// The working-hours record shown on screen; its JSON copy in app.OngoingWorkingHours is
        /// what survives an app restart.
        /// </summary>
        WorkingHours currentWorkingHours = new WorkingHours();
        public WorkingHours CurrentWorkingHours
        {
            get { return currentWorkingHours; }
            set
            {
                if (currentWorkingHours == value)
                    return;
                currentWorkingHours = value;
                OnPropertyChanged(nameof(CurrentWorkingHours));
            }
        }

        bool isWorking;
        public bool IsWorking
        {
            get { return isWorking; }
            set
            {
                if (isWorking == value)
                    return;
                isWorking = value;
                // The derived flags below have no setters, so bindings only re-read them when they
                // are notified here.
                OnPropertyChanged(nameof(IsWorking));
                OnPropertyChanged(nameof(IsNotWorking));
                OnPropertyChanged(nameof(ShowInitBtn));
                OnPropertyChanged(nameof(ShowSaveBtn));

            }
        }

        /// <summary>
        /// True once a record has an end time but CreateWorkingHoursAsync has not yet run for it.
        /// </summary>
        bool saveWHPending;
        public bool SaveWHPending
        {
            get { return saveWHPending; }
            set
            {
                if (saveWHPending == value)
                    return;
                saveWHPending = value;
                OnPropertyChanged(nameof(SaveWHPending));
                OnPropertyChanged(nameof(SaveWHNotPending));
                OnPropertyChanged(nameof(ShowInitBtn));
                OnPropertyChanged(nameof(ShowSaveBtn));
            }
        }

        public bool IsNotWorking => !isWorking;
        public bool SaveWHNotPending => !saveWHPending;

        /// <summary>
        /// While working, both flags are false. When not working, exactly one is true: Init when
        /// nothing is waiting to be saved, Save when a stopped record is waiting.
        /// </summary>
        public bool ShowInitBtn => SaveWHNotPending && IsNotWorking;
        public bool ShowSaveBtn => SaveWHPending && IsNotWorking;

        #region Event Handling
        /// <summary>
        /// Sends the stopped record to the server and then clears it locally, whatever the outcome.
        /// IsBusy3 stops a second tap from sending the same record while the first call is still
        /// awaited.
        /// </summary>
        private async Task CreateWorkingHoursAsync()
        {
            if (IsBusy3) return;

            try
            {
                IsBusy3 = true;

                var status = await DataService.CreateWorkingHoursAsync(CurrentWorkingHours);
                // A status of 0 from DataService is treated as a failed save; any other value
                // counts as success.
                if (status == 0)
                {
                    await Application.Current.MainPage.DisplayAlert("Atención", "No se han podido guardar las horas", "Ok");
                }
                else
                    DependencyService.Get<IMessage>().LongAlert("Horas guardadas correctamente");
            }

            catch (Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Atención", "No se han podido guardar las horas en el servidor, se han añadido a la lista de datos pendientes de envío.", "Ok");
            }
            finally
            {
                // This reset runs after success, after a 0 status and after an exception alike. In
                // all three cases the record is cleared and the screen returns to the idle state
                // with the Init button.
                IsBusy3 = false;
                CurrentWorkingHours = new WorkingHours();
                this.SaveWHPending = false;
                TimerText = "0h 0min 0s";
                app.OngoingWorkingHours = "";
                // Persisting the empty string makes LoadOngoingWorkingHours start in the idle
                // state next time.
                await app.SavePropertiesAsync();
            }
        }
        #endregion

        #region Event Handling

        /// <summary>
        /// Starts a record at the current time; the guard makes repeated taps harmless while a
        /// record is running. HoraInicio and FechaInicio get the same DateTime.Now value.
        /// </summary>
        public void InitWorkingHours()
        {
            if (IsWorking)
                return;

            IsWorking = true;
            timerTask.Start();

            var hoursInit = DateTime.Now;

            CurrentWorkingHours = new WorkingHours()
            {
                Id = 0,
                IdUsuario = app.UserID,
                HoraInicio = hoursInit,
                FechaInicio = hoursInit
            };

            // Saved at once so that a restart mid-shift finds a record with no HoraFin, and
            // LoadOngoingWorkingHours resumes the clock.
            app.OngoingWorkingHours = Serialize.ToJson(CurrentWorkingHours);
            app.SavePropertiesAsync();
            Console.WriteLine($"Init Working Hours - Show Save Btn {this.ShowSaveBtn} ---- Show Init Btn {this.ShowInitBtn}");
        }

        /// <summary>
        /// Closes the open record: stops the clock, stamps the end time and switches the screen to
        /// the Save button.
        /// </summary>
        public void StopWorkingHours()
        {
            IsWorking = false;
            SaveWHPending = true;
            timerTask.Stop();

            var hoursFin = DateTime.Now;

            CurrentWorkingHours.HoraFin = hoursFin;
            // Total hours are rounded to two decimals; for example, 08:00 to 10:20 is 2.333...
            // hours, stored as 2.33.
            CurrentWorkingHours.TotalHoras = Math.Round(CurrentWorkingHours.HoraFin.Subtract(CurrentWorkingHours.HoraInicio).TotalHours, 2);

            // The persisted copy now has HoraFin set, so a restart lands in the save-pending
            // branch of LoadOngoingWorkingHours.
            app.OngoingWorkingHours = Serialize.ToJson(CurrentWorkingHours);
            app.SavePropertiesAsync();
            Console.WriteLine($"Stop Working Hours - Show Save Btn {this.ShowSaveBtn}---- Show Init Btn {this.ShowInitBtn}");
        }

        // Specify what you want to happen when the Elapsed event is raised.
        void OnTimedEvent(Object source, System.Timers.ElapsedEventArgs e)
        {
            // Elapsed time from the record's start to this tick's signal time. Whole hours come
            // from TotalHours, so spans over a day keep counting: 26 hours 5 minutes 3 seconds
            // shows as "26h 5min 3s".
            var time = e.SignalTime.Subtract(CurrentWorkingHours.HoraInicio);
            TimerText = $"{Math.Floor(time.TotalHours)}h {time.Minutes}min {time.Seconds}s";
        }

        /// <summary>
        /// Rebuilds the working-hours state from app.OngoingWorkingHours and is called from the
        /// constructor. It first wires the shared timer's Elapsed event to this instance, then
        /// picks one of three states from the stored JSON.
        /// </summary>
        public void LoadOngoingWorkingHours()
        {
            // A 100 ms tick recomputes the text ten times a second, but the TimerText setter drops
            // unchanged values, so bindings see a change about once a second.
            timerTask.Interval = 100;
            // Detaching the earlier handler stops the shared timer from calling OnTimedEvent on
            // view models built before this one, so ticks update only the newest instance.
            if (timedEventHandler != null)
                timerTask.Elapsed -= timedEventHandler;
            timedEventHandler = OnTimedEvent;
            timerTask.Elapsed += timedEventHandler;

            // An empty string means no record exists, which gives the idle state with the Init
            // button shown.
            if (app.OngoingWorkingHours == "")
            {
                TimerText = "0h 0min 0s";
                IsWorking = false;
                SaveWHPending = false;
                return;
            }

            CurrentWorkingHours = WorkingHours.SingleFromJson(app.OngoingWorkingHours);

            //If we dont get an End Time it means is still working so we show Stop Btn.
            //If we get an End time then we show Save Date btn.
            if (CurrentWorkingHours.HoraFin == DateTime.MinValue)
            {
                // A HoraFin still at DateTime.MinValue means StopWorkingHours never ran for this
                // record, so the timer restarts and keeps counting from the stored start.
                IsWorking = true;
                SaveWHPending = false;

                // The text is set here once so the clock shows the elapsed time before the first
                // tick arrives.
                var time = DateTime.Now.Subtract(CurrentWorkingHours.HoraInicio);
                TimerText = $"{time.Hours}h {time.Minutes}min {time.Seconds}s";
                timerTask.Start();
            }
            else
            {
                IsWorking = false;
                SaveWHPending = true;

                // For a stopped record the clock shows the fixed span from start to end, and the
                // timer stays stopped.
                var time = CurrentWorkingHours.HoraFin.Subtract(CurrentWorkingHours.HoraInicio);
                TimerText = $"{time.Hours}h {time.Minutes}min {time.Seconds}s";
            }


        }
        #endregion

        #region Variables
        /// <summary>
        /// Bound lists filled by FilterAndLoadTodayTomorrowUserTasks; ReplaceRange swaps their
        /// contents in one step.
        /// </summary>
        public ObservableRangeCollection<UserTask> UserTasksToday { get; private set; }

        public ObservableRangeCollection<UserTask> UserTasksTomorrow { get; private set; }

        public ICommand GetUserTasksCommand { get; }
        public ICommand CreateWorkingHoursCommand { get; }
        public ICommand InitWorkCommand { get; }
        public ICommand StopWorkCommand { get; }
        public ICommand LoadBdUserTasksAsyncCommand { get; }
        public ICommand DonwloadDataCommand { get; }
        public ICommand CheckPendingQueriesCommand { get; }

        #endregion

        #region Constructors
        /// <summary>
        /// The working-hours state is restored synchronously first, then the pending-query
        /// subscription is registered. The three loads at the end are started but not awaited, so
        /// the constructor returns before any of them finishes.
        /// </summary>
        public HomeViewModel()
        {
            //We update the Title Bar
            Title = app.CompanyName;
            LoadOngoingWorkingHours();
            // Each EVENT_NEW_PENDING_API_QUERY message adds one to the pending-request counter
            // through UpdatePendingAPIQueryInfo.
            MessagingCenter.Subscribe<object>(this, App.EVENT_NEW_PENDING_API_QUERY, UpdatePendingAPIQueryInfo);

            UserTasksToday = new ObservableRangeCollection<UserTask>();
            UserTasksTomorrow = new ObservableRangeCollection<UserTask>();

            // Load user tasks if View My Records button is pressed
            GetUserTasksCommand = new Command(async () => await GetUserTasksAsync());
            // Save working hours in DB
            CreateWorkingHoursCommand = new Command(async () => await CreateWorkingHoursAsync());
            LoadBdUserTasksAsyncCommand = new Command(async () => await LoadBdUserTasksAsync());
            DonwloadDataCommand = new Command(async () => await GetGeneralDataAsync());
            CheckPendingQueriesCommand = new Command(async () => await CheckPendingQueriesAsync());


            InitWorkCommand = new Command(InitWorkingHours);
            StopWorkCommand = new Command(StopWorkingHours);

            //Load tasks before user requests
            Device.BeginInvokeOnMainThread(async () => { await LoadBdUserTasksAsync(); });

            // Task hours and pending queries load on the thread pool, while the task lists load
            // through the main thread's dispatcher.
            Task.Run(async () => { await LoadOngoingUserTaskHours(); });

            // CheckPendingQueriesAsync both counts queued requests and tries to send them, so
            // opening the home screen starts a resend attempt.
            Task.Run(async () => { await CheckPendingQueriesAsync(); });
        }

        #endregion

        #region Event Handling

        /// <summary>
        /// Flags for the empty-list messages, set by FilterAndLoadTodayTomorrowUserTasks.
        /// </summary>
        bool showEmptyTextToday;
        bool showEmptyTextTomorrow;
        public bool ShowEmptyTextToday
        {
            get { return showEmptyTextToday; }
            set
            {
                if (showEmptyTextToday == value)
                    return;
                showEmptyTextToday = value;
                OnPropertyChanged(nameof(ShowEmptyTextToday));
            }
        }

        public bool ShowEmptyTextTomorrow
        {
            get { return showEmptyTextTomorrow; }
            set
            {
                if (showEmptyTextTomorrow == value)
                    return;
                showEmptyTextTomorrow = value;
                OnPropertyChanged(nameof(ShowEmptyTextTomorrow));
            }
        }

        // If device has an internet connection it calls the API Service to retrieve the tasks
        // and store them in App Internal Storage. If device dont has an internet connection
        // it loads the tasks from the App Internal Storage
        private async Task LoadBdUserTasksAsync()
        {
            // Shares IsBusy with GetUserTasksAsync, so it does nothing while a download is
            // running.
            if (IsBusy) return;

            //If it needs Api Update and device has internet, we load the data from the API
            //If not, we load the data from the App Internal Storage DB
            if (CheckIfTableNeedsAPIUpdate(nameof(UserTask)) && CheckInternetConnection(0))
                await GetUserTasksAsync();
            else
            {
                // An empty local table falls back to the API, so a first run with no cached tasks
                // still tries a download.
                var userTasks = await DbConnection.Table<UserTask>().ToArrayAsync();
                //If db has no any data, we retrieve it from the API.
                if (userTasks == null || !userTasks.Any())
                    await GetUserTasksAsync();
                else
                    FilterAndLoadTodayTomorrowUserTasks(userTasks);
            }
        }

        /// <summary>
        /// Downloads tasks through DataService, then reads them back from the local table, so the
        /// lists are built from the stored rows. With no connection it returns before the try, so
        /// neither the busy flag nor the background downloads are touched.
        /// </summary>
        async Task GetUserTasksAsync()
        {
            if (IsBusy) return;
            if (!CheckInternetConnection(2))
            {
                return;
            }

            try
            {
                IsBusy = true;
                await DataService.GetUserTasksAsync();

                var userTasks = await DbConnection.Table<UserTask>().ToArrayAsync();
                FilterAndLoadTodayTomorrowUserTasks(userTasks);
            }
            catch (Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                // IsBusy is cleared before the client and equipment downloads, so the task lists
                // can be reloaded while these run. Errors from these downloads are caught and not
                // shown.
                IsBusy = false;
                try
                {
                    await DataService.GetAllClientsDataAsync();
                    await DataService.GetEquipmentDataAsync();
                    await DataService.GetAllUTEquipmentsDataAsync();
                    await DataService.GetAllUTComponentsDataAsync();
                    //We dont need to alert of the failing of the non-required background data download 
                }
                catch (Exception ex)
                { }
            }
        }

        /// <summary>
        /// Splits tasks by FechaProgramado into half-open day ranges: today is [today 00:00,
        /// tomorrow 00:00) and tomorrow is [tomorrow 00:00, the day after 00:00). A task at 23:59
        /// today goes in today; one at exactly 00:00 tomorrow goes in tomorrow; tasks on other days
        /// appear in neither list.
        /// </summary>
        void FilterAndLoadTodayTomorrowUserTasks(UserTask[] userTasks)
        {
            var today = DateTime.Today;
            var tomorrow = today.AddDays(1);
            var afterTomorrow = tomorrow.AddDays(1);

            var todayTasks = userTasks.Where(userTask => today <= userTask.FechaProgramado && tomorrow > userTask.FechaProgramado).ToArray();
            var tomorrowTasks = userTasks.Where(userTask => tomorrow <= userTask.FechaProgramado && afterTomorrow > userTask.FechaProgramado).ToArray();

            UserTasksToday.ReplaceRange(todayTasks);
            UserTasksTomorrow.ReplaceRange(tomorrowTasks);

            // An empty range turns on its list's empty message.
            ShowEmptyTextToday = todayTasks.Length == 0;
            ShowEmptyTextTomorrow = tomorrowTasks.Length == 0;
        }

        /// <summary>
        /// Refreshes each reference table the app caches, one after another, then rebuilds the task
        /// lists. It uses IsBusy2, separate from IsBusy, so it can run while a task load is in
        /// progress. The first download that throws skips the rest, and its message is shown.
        /// </summary>
        async Task GetGeneralDataAsync()
        {
            if (IsBusy2) return;
            if (!CheckInternetConnection(2))
            {
                return;
            }

            try
            {
                IsBusy2 = true;
                await DataService.GetSurveyDataAsync();
                await DataService.GetQuestionDataAsync();
                await DataService.GetAnswerOptionDataAsync();
                await DataService.GetBrandDataAsync();
                await DataService.GetModelDataAsync();
                await DataService.GetEquipmentFamilyDataAsync();
                await DataService.GetEquipmentTypeDataAsync();
                await DataService.GetEquipmentDataAsync();
                await DataService.GetAllClientsDataAsync();
                await DataService.GetClientZoneDataAsync();
                await DataService.GetAllUTComponentsDataAsync();
                await DataService.GetAllUTEquipmentsDataAsync();
                await DataService.GetUserTasksAsync();

                var userTasks = await DbConnection.Table<UserTask>().ToArrayAsync();
                FilterAndLoadTodayTomorrowUserTasks(userTasks);
            }
            catch (Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                IsBusy2 = false;
            }
        }

        #endregion
        #region Task Timer
        /// <summary>
        /// Text of the second clock, for the task whose hours are being recorded; OnTimedEvent2
        /// writes it.
        /// </summary>
        string timerText2 = "";
        public string TimerText2
        {
            get { return timerText2; }
            set
            {
                if (timerText2 == value)
                    return;
                timerText2 = value;
                OnPropertyChanged(nameof(TimerText2));
            }
        }

        bool taskIsRunning;
        public bool TaskIsRunning
        {
            get { return taskIsRunning; }
            set
            {
                if (taskIsRunning == value)
                    return;
                taskIsRunning = value;
                OnPropertyChanged(nameof(TaskIsRunning));
                OnPropertyChanged(nameof(TaskIsNotRunning));

            }
        }

        bool taskHoursSaved;
        public bool TaskHoursSaved
        {
            get { return taskHoursSaved; }
            set
            {
                if (taskHoursSaved == value)
                    return;
                taskHoursSaved = value;
                OnPropertyChanged(nameof(TaskHoursSaved));
                OnPropertyChanged(nameof(ShowSaveData));

            }
        }

        public bool TaskIsNotRunning => !TaskIsRunning;
        public bool ShowSaveData => TaskIsNotRunning && TaskHoursSaved;

        /// <summary>
        /// A timer created by this instance, unlike the shared working-hours timer.
        /// </summary>
        System.Timers.Timer timerTask2 = new System.Timers.Timer();
        UserTask userTask = new UserTask();
        public UserTask UserTask
        {
            get { return userTask; }
            set
            {
                if (userTask == value)
                    return;
                userTask = value;
                OnPropertyChanged(nameof(UserTask));
            }
        }

        UserTaskHours userTaskHours = new UserTaskHours();
        public UserTaskHours UserTaskHours
        {
            get { return userTaskHours; }
            set
            {
                if (userTaskHours == value)
                    return;
                userTaskHours = value;
                OnPropertyChanged(nameof(UserTaskHours));
            }
        }

        /// <summary>
        /// Same format as OnTimedEvent, measured from the task record's HoraInicio.
        /// </summary>
        void OnTimedEvent2(Object source, System.Timers.ElapsedEventArgs e)
        {
            var time = e.SignalTime.Subtract(UserTaskHours.HoraInicio);
            TimerText2 = $"{Math.Floor(time.TotalHours)}h {time.Minutes}min {time.Seconds}s";
        }

        /// <summary>
        /// Restores the task clock from app.OngoingUserTaskHours and subscribes to either the start
        /// or the finish message, depending on whether a record is stored. The constructor calls it
        /// on a thread-pool thread.
        /// </summary>
        public async Task LoadOngoingUserTaskHours()
        {
            timerTask2.Interval = 100;
            timerTask2.Elapsed += OnTimedEvent2;

            // With no stored record it waits for EVENT_INIT_TASK_HOURS, which carries the record
            // of a task started elsewhere.
            if (app.OngoingUserTaskHours == "")
            {
                TimerText2 = "";
                TaskIsRunning = false;
                TaskHoursSaved = false;
                MessagingCenter.Subscribe<object>(this, App.EVENT_INIT_TASK_HOURS, InitTaskHoursFromOutside);
                return;
            }

            UserTaskHours = UserTaskHours.SingleFromJson(app.OngoingUserTaskHours);
            // Loads the task the hours belong to, by IdTarea, so its details can be shown beside
            // the clock.
            UserTask =await DbConnection.GetAsync<UserTask>(UserTaskHours.IdTarea);

            // A stored record, running or not, means the next message expected is the finish
            // message.
            MessagingCenter.Subscribe<object>(this, App.EVENT_FINISH_TASK_HOURS, FinishTaskHoursFromOutside);

            //If we dont get an End Time it means is still working so we show Stop Btn.
            //If we get an End time then we show Save Date btn.
            if (!UserTaskHours.HoraFin.HasValue)
            {
                // A null HoraFin is the running case; a record with an end time leaves both flags
                // false and the clock text empty.
                TaskIsRunning = true;
                TaskHoursSaved = false;

                var time = DateTime.Now.Subtract(UserTaskHours.HoraInicio);
                TimerText2 = $"{time.Hours}h {time.Minutes}min {time.Seconds}s";
                timerTask2.Start();
            }
        }

        /// <summary>
        /// Handles EVENT_INIT_TASK_HOURS, whose sender argument carries the UserTaskHours record.
        /// It starts the clock and switches the subscription to the finish message, so the two
        /// handlers alternate: after a start only a finish is listened for, and after a finish only
        /// a start.
        /// </summary>
        void InitTaskHoursFromOutside(object sender)
        {
            if (sender == null)
                return;

            UserTaskHours = sender as UserTaskHours;
            UserTask = DbConnection.GetAsync<UserTask>(UserTaskHours.IdTarea).Result;
            TaskIsRunning = true;
            TaskHoursSaved = false;

            var time = DateTime.Now.Subtract(UserTaskHours.HoraInicio);
            TimerText2 = $"{time.Hours}h {time.Minutes}min {time.Seconds}s";
            timerTask2.Start();

            MessagingCenter.Unsubscribe<object>(this, App.EVENT_INIT_TASK_HOURS);
            MessagingCenter.Subscribe<object>(this, App.EVENT_FINISH_TASK_HOURS, FinishTaskHoursFromOutside);
        }
        
        /// <summary>
        /// Handles EVENT_FINISH_TASK_HOURS without reading the message's sender: clears the clock
        /// and subscribes to the start message again for the next task.
        /// </summary>
        void FinishTaskHoursFromOutside(object sender)
        {
            TimerText2 = "";
            TaskIsRunning = false;
            TaskHoursSaved = false;
            timerTask2.Stop();

            MessagingCenter.Unsubscribe<object>(this, App.EVENT_FINISH_TASK_HOURS);
            MessagingCenter.Subscribe<object>(this, App.EVENT_INIT_TASK_HOURS, InitTaskHoursFromOutside);
        }
        #endregion

        #region Pending Queries

        string pendingQueriesText = "";
        public string PendingQueriesText
        {
            get { return pendingQueriesText; }
            set
            {
                if (pendingQueriesText == value)
                    return;
                pendingQueriesText = value;
                OnPropertyChanged(nameof(PendingQueriesText));
            }
        }

        bool pendingQueriesEnabled;
        public bool PendingQueriesEnabled
        {
            get { return pendingQueriesEnabled; }
            set
            {
                if (pendingQueriesEnabled == value)
                    return;
                pendingQueriesEnabled = value;
                OnPropertyChanged(nameof(PendingQueriesEnabled));
            }
        }

        /// <summary>
        /// Count of queued server requests; messages add to it, and CheckPendingQueriesAsync resets
        /// it from the PendingAPIQuery table.
        /// </summary>
        int numberOfPendingQueries;
        public int NumberOfPendingQueries
        {
            get { return numberOfPendingQueries; }
            set
            {
                if (numberOfPendingQueries == value)
                    return;
                numberOfPendingQueries = value;
                OnPropertyChanged(nameof(NumberOfPendingQueries));
            }
        }


        /// <summary>
        /// Runs for each EVENT_NEW_PENDING_API_QUERY message and adds one to the count without
        /// reading the table; CheckPendingQueriesAsync later replaces it with the row count.
        /// </summary>
        public void UpdatePendingAPIQueryInfo(object sender)
        {
            NumberOfPendingQueries++;
            PendingQueriesEnabled = true;
            PendingQueriesText = $"Hay {NumberOfPendingQueries} datos pendientes para enviar al servidor.";
        }

        /// <summary>
        /// Counts the rows in PendingAPIQuery and shows the count, then tries to resend all of them
        /// in one call if no send is already running and a connection exists.
        /// </summary>
        public async Task CheckPendingQueriesAsync()
        {
            var pendingAPIQueries = await DbConnection.Table<PendingAPIQuery>().ToArrayAsync();
            NumberOfPendingQueries = pendingAPIQueries.Length;

            if (NumberOfPendingQueries > 0)
            {
                PendingQueriesText = $"Hay {NumberOfPendingQueries} datos pendientes para enviar al servidor.";
                PendingQueriesEnabled = true;

                // The busy and connection checks come after the text update, so the count is shown
                // even when no send is attempted.
                if (IsBusy4) return;
                if (!CheckInternetConnection(1)) return;

                try
                {
                    IsBusy4 = true;

                    var result = await DataService.SaveAllPendingAPIQueryAsync(pendingAPIQueries);
                    // A true result is taken to mean all requests were sent, so the count is set
                    // to 0 without re-reading the table.
                    if (result)
                    {
                        PendingQueriesText = "No hay peticiones pendientes para enviar al servidor.";
                        PendingQueriesEnabled = false;
                        NumberOfPendingQueries = 0;
                        DependencyService.Get<IMessage>().LongAlert("Datos enviados correctamente al servidor");
                    }
                    else
                    {
                        // After a false result, and likewise in the catch below, the table is read
                        // again so the count shows whatever rows remain.
                        var pendingAPIQueries2 = await DbConnection.Table<PendingAPIQuery>().ToArrayAsync();
                        NumberOfPendingQueries = pendingAPIQueries2.Length;
                        PendingQueriesText = $"Hay {NumberOfPendingQueries} datos pendientes para enviar al servidor.";
                    }
                }
                catch (Exception ex)
                {
                    var pendingAPIQueries3 = await DbConnection.Table<PendingAPIQuery>().ToArrayAsync();
                    NumberOfPendingQueries = pendingAPIQueries3.Length;
                    PendingQueriesText = $"Hay {NumberOfPendingQueries} datos pendientes para enviar al servidor.";
                }
                finally
                {
                    IsBusy4 = false;
                }
            }
            else
            {
                // With nothing queued the panel is disabled and IsBusy4 is cleared.
                PendingQueriesText = "No hay peticiones pendientes para enviar al servidor.";
                PendingQueriesEnabled = false;
                NumberOfPendingQueries = 0;
                IsBusy4 = false;
            }
        }

        #endregion
    }
}
