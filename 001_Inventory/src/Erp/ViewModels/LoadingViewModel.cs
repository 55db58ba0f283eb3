/*
 * Drives a startup screen that refreshes locally stored catalogs, clients and tasks from the
 * remote service before the user continues to the main page. The constructor wires the two
 * commands, starts a background sync, subscribes to connectivity changes and loads a logo from the
 * first stored Company row. When connectivity returns, another sync starts. InitGeneralDataAsync
 * walks thirteen tables in a fixed order. For each table it asks CheckIfTableNeedsAPIUpdate,
 * fetches through DataService only when an update is due, and stores the outcome in a nullable
 * flag the view can bind to. A run that finds IsBusy already set returns at once, and
 * ShowSuccessMessage together with connectivity decides which of the download button, the no-sync
 * message and the fail message are visible.
 */
using Erp.Models;
using SQLite;
using System;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Essentials;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    class LoadingViewModel : BaseViewModel
    {

        #region fields
        private ImageSource logoPhotoSource;
        private bool showSuccessMessage;
        /// <summary>
        /// Each flag is null until a sync reaches its table. It then becomes true when the table is
        /// skipped as current, or takes the result of its DataService fetch. If an exception stops
        /// a run partway, the flags for later tables keep whatever value they had before that run.
        /// </summary>
        private bool? surveyIsUpToDate, questionIsUpToDate, answerOptionIsUpToDate,
            brandIsUpToDate, modelIsUpToDate, equipmentFamilyIsUpToDate,
            equipmentTypeIsUpToDate, equipmentIsUpToDate, clientIsUpToDate,
            zoneIsUpToDate, userTaskIsUpToDate, userTaskEquipmentIsUpToDate,
            userTaskComponentIsUpToDate;
        #endregion fields


        #region commands
        public ICommand ContinueCommand { get; }
        public ICommand InitGeneralDataCommand { get; }
        #endregion commands


        #region properties
        public ImageSource LogoPhotoSource
        {
            get => logoPhotoSource;
            set
            {
                if (logoPhotoSource == value)
                {
                    return;
                }

                logoPhotoSource = value;
                OnPropertyChanged(nameof(LogoPhotoSource));
            }
        }
        /// <summary>
        /// Visible only while online and no sync has completed, for example IsInternetOk true with
        /// ShowSuccessMessage false.
        /// </summary>
        public bool ShowDownloadButton => !ShowSuccessMessage && IsInternetOk;
        /// <summary>
        /// The offline counterpart of ShowDownloadButton: shown when there is no internet and no
        /// completed sync.
        /// </summary>
        public bool ShowNoSyncMessage => !ShowSuccessMessage && IsInternetNotOk;
        public bool ShowSuccessMessage
        {
            get => showSuccessMessage;
            set
            {
                if (showSuccessMessage == value)
                {
                    return;
                }

                // ShowDownloadButton and ShowFailMessage are computed from this field, so their
                // change notices are raised here as well; without them their bindings would keep
                // stale values.
                showSuccessMessage = value;
                OnPropertyChanged(nameof(ShowSuccessMessage));
                OnPropertyChanged(nameof(ShowDownloadButton));
                OnPropertyChanged(nameof(ShowFailMessage));
            }
        }
        /// <summary>
        /// Because it is only the negation of success, this is true before the first sync, while a
        /// sync is running (the run clears success first) and after a run that threw.
        /// </summary>
        public bool ShowFailMessage => !ShowSuccessMessage;

        /// <summary>
        /// Like the other flags below, the setter returns early on an equal value, so a repeated
        /// sync that sets true again raises no extra notification.
        /// </summary>
        public bool? SurveyIsUpToDate
        {
            get => surveyIsUpToDate;
            set
            {
                if (surveyIsUpToDate == value)
                {
                    return;
                }

                surveyIsUpToDate = value;
                OnPropertyChanged(nameof(SurveyIsUpToDate));
            }

        }
        public bool? QuestionIsUpToDate
        {
            get => questionIsUpToDate;
            set
            {
                if (questionIsUpToDate == value)
                {
                    return;
                }

                questionIsUpToDate = value;
                OnPropertyChanged(nameof(QuestionIsUpToDate));
            }
        }
        public bool? AnswerOptionIsUpToDate
        {
            get => answerOptionIsUpToDate;
            set
            {
                if (answerOptionIsUpToDate == value)
                {
                    return;
                }

                answerOptionIsUpToDate = value;
                OnPropertyChanged(nameof(AnswerOptionIsUpToDate));
            }
        }
        public bool? BrandIsUpToDate
        {
            get => brandIsUpToDate;
            set
            {
                if (brandIsUpToDate == value)
                {
                    return;
                }

                brandIsUpToDate = value;
                OnPropertyChanged(nameof(BrandIsUpToDate));
            }
        }
        public bool? ModelIsUpToDate
        {
            get => modelIsUpToDate;
            set
            {
                if (modelIsUpToDate == value)
                {
                    return;
                }

                modelIsUpToDate = value;
                OnPropertyChanged(nameof(ModelIsUpToDate));
            }
        }
        public bool? EquipmentFamilyIsUpToDate
        {
            get => equipmentFamilyIsUpToDate;
            set
            {
                if (equipmentFamilyIsUpToDate == value)
                {
                    return;
                }

                equipmentFamilyIsUpToDate = value;
                OnPropertyChanged(nameof(EquipmentFamilyIsUpToDate));
            }
        }
        public bool? EquipmentTypeIsUpToDate
        {
            get => equipmentTypeIsUpToDate;
            set
            {
                if (equipmentTypeIsUpToDate == value)
                {
                    return;
                }

                equipmentTypeIsUpToDate = value;
                OnPropertyChanged(nameof(EquipmentTypeIsUpToDate));
            }
        }
        public bool? EquipmentIsUpToDate
        {
            get => equipmentIsUpToDate;
            set
            {
                if (equipmentIsUpToDate == value)
                {
                    return;
                }

                equipmentIsUpToDate = value;
                OnPropertyChanged(nameof(EquipmentIsUpToDate));
            }
        }
        public bool? ClientIsUpToDate
        {
            get => clientIsUpToDate;
            set
            {
                if (clientIsUpToDate == value)
                {
                    return;
                }

                clientIsUpToDate = value;
                OnPropertyChanged(nameof(ClientIsUpToDate));
            }
        }
        public bool? ZoneIsUpToDate
        {
            get => zoneIsUpToDate;
            set
            {
                if (zoneIsUpToDate == value)
                {
                    return;
                }

                zoneIsUpToDate = value;
                OnPropertyChanged(nameof(ZoneIsUpToDate));
            }
        }
        public bool? UserTaskIsUpToDate
        {
            get => userTaskIsUpToDate;
            set
            {
                if (userTaskIsUpToDate == value)
                {
                    return;
                }

                userTaskIsUpToDate = value;
                OnPropertyChanged(nameof(UserTaskIsUpToDate));
            }
        }
        public bool? UserTaskEquipmentIsUpToDate
        {
            get => userTaskEquipmentIsUpToDate;
            set
            {
                if (userTaskEquipmentIsUpToDate == value)
                {
                    return;
                }

                userTaskEquipmentIsUpToDate = value;
                OnPropertyChanged(nameof(UserTaskEquipmentIsUpToDate));
            }
        }
        public bool? UserTaskComponentIsUpToDate
        {
            get => userTaskComponentIsUpToDate;
            set
            {
                if (userTaskComponentIsUpToDate == value)
                {
                    return;
                }

                userTaskComponentIsUpToDate = value;
                OnPropertyChanged(nameof(UserTaskComponentIsUpToDate));
            }
        }

        #endregion properties

        public LoadingViewModel()
        {
            ContinueCommand = new Command(GoToNext);

            // The async lambda awaits the same guarded method used at startup, so a button press
            // while a sync runs is turned away by the IsBusy check.
            InitGeneralDataCommand = new Command(async () => await InitGeneralDataAsync());
            ShowSuccessMessage = false;

            // The first sync runs on a thread-pool thread, so the constructor returns without
            // waiting. The property changes from that run are raised from pool threads, not the UI
            // thread.
            Task.Run(async () => await InitGeneralDataAsync());
            // From here on, every connectivity change re-evaluates the connectivity-based
            // visibility properties and may start a sync.
            Connectivity.ConnectivityChanged += Connectivity_ConnectivityChanged;

            //Set login logo
            try
            {
                // Result blocks the constructor until the first Company row is read. Any exception
                // from the query lands in the catch below and leaves LogoPhotoSource null.
                Company c = DbConnection.Table<Company>().FirstOrDefaultAsync().Result;
                // The null-conditional covers both an empty Company table, where
                // FirstOrDefaultAsync yields null, and a company without a logo.
                if (c?.Logo != null)
                    LogoPhotoSource = ImageSource.FromStream(() =>
                    {
                        // The factory runs when the image source is opened, so the base64 text is
                        // decoded at image load time rather than in this constructor.
                        return new MemoryStream(Convert.FromBase64String(c.Logo));
                    });
            }
            catch (Exception ex)
            {
                //loading can't happen without login, so it's impossible to get here
            }
        }

        /// <summary>
        /// It refreshes the two properties that depend on connectivity before possibly syncing. The
        /// sync it starts returns immediately if a run is already busy or the device is offline
        /// again.
        /// </summary>
        public void Connectivity_ConnectivityChanged(object sender, ConnectivityChangedEventArgs e)
        {
            OnPropertyChanged(nameof(ShowDownloadButton));
            OnPropertyChanged(nameof(ShowNoSyncMessage));
            if (IsInternetOk)
            {
                Task.Run(async () => await InitGeneralDataAsync());
            }
        }
        /// <summary>
        /// Navigation is left to whichever subscriber handles App.EVENT_LAUNCH_MAIN_PAGE; this
        /// method only sends the message.
        /// </summary>
        protected void GoToNext()
        {
            MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_MAIN_PAGE);
        }


        private async Task InitGeneralDataAsync()
        {
            if (IsBusy) return; //don't try to launch another loading if it's already loading

            if (!IsInternetOk) return; //no internet connectivity to synchronize, no need for any else

            bool isUpToDate; //validate if each catalog needs an update from the API
            // Clearing success first brings back the download button (when online) and the fail
            // message for the duration of the run, until it completes without an exception.
            ShowSuccessMessage = false;
            try
            {
                IsBusy = true;
                // Makes sure the UpdateData table exists before any of the per-table checks below
                // run.
                await DbConnection.CreateTableAsync<UpdateData>();

                #region Catalogs

                #region Survey
                // Every block below has the same shape. When CheckIfTableNeedsAPIUpdate, given the
                // model's type name and 1, reports a due update, the DataService result becomes
                // the flag. Otherwise the flag is set to true without any request.
                if (CheckIfTableNeedsAPIUpdate(nameof(Survey), 1))
                {
                    // The shared isUpToDate local is overwritten by each block. A false result
                    // does not stop the run; only an exception skips the remaining tables.
                    isUpToDate = await DataService.GetSurveyDataAsync();
                    SurveyIsUpToDate = isUpToDate;
                }
                else
                {
                    SurveyIsUpToDate = true;
                }


                #endregion

                #region Question
                if (CheckIfTableNeedsAPIUpdate(nameof(Question), 1))
                {
                    isUpToDate = await DataService.GetQuestionDataAsync();
                    QuestionIsUpToDate = isUpToDate;
                }
                else
                {
                    QuestionIsUpToDate = true;
                }
                #endregion

                #region AnswerOption
                if (CheckIfTableNeedsAPIUpdate(nameof(AnswerOption), 1))
                {
                    isUpToDate = await DataService.GetAnswerOptionDataAsync();
                    AnswerOptionIsUpToDate = isUpToDate;
                }
                else
                {
                    AnswerOptionIsUpToDate = true;
                }
                #endregion

                #region Brand
                if (CheckIfTableNeedsAPIUpdate(nameof(Brand), 1))
                {
                    isUpToDate = await DataService.GetBrandDataAsync();
                    BrandIsUpToDate = isUpToDate;
                }
                else
                {
                    BrandIsUpToDate = true;
                }
                #endregion

                #region Model
                if (CheckIfTableNeedsAPIUpdate(nameof(Model), 1))
                {
                    isUpToDate = await DataService.GetModelDataAsync();
                    ModelIsUpToDate = isUpToDate;
                }
                else
                {
                    ModelIsUpToDate = true;
                }
                #endregion

                #region EquipmentFamily
                if (CheckIfTableNeedsAPIUpdate(nameof(EquipmentFamily), 1))
                {
                    isUpToDate = await DataService.GetEquipmentFamilyDataAsync();
                    EquipmentFamilyIsUpToDate = isUpToDate;
                }
                else
                {
                    EquipmentFamilyIsUpToDate = true;
                }
                #endregion

                #region EquipmentType
                if (CheckIfTableNeedsAPIUpdate(nameof(EquipmentType), 1))
                {
                    isUpToDate = await DataService.GetEquipmentTypeDataAsync();
                    EquipmentTypeIsUpToDate = isUpToDate;
                }
                else
                {
                    EquipmentTypeIsUpToDate = true;
                }
                #endregion

                #region Zone
                // The Zone check pairs with GetClientZoneDataAsync, so ZoneIsUpToDate reflects
                // that client-zone call.
                if (CheckIfTableNeedsAPIUpdate(nameof(Zone), 1))
                {
                    isUpToDate = await DataService.GetClientZoneDataAsync();
                    ZoneIsUpToDate = isUpToDate;
                }
                else
                {
                    ZoneIsUpToDate = true;
                }
                #endregion

                #region Equipment
                if (CheckIfTableNeedsAPIUpdate(nameof(Equipment), 1))
                {
                    isUpToDate = await DataService.GetEquipmentDataAsync();
                    EquipmentIsUpToDate = isUpToDate;
                }
                else
                {
                    EquipmentIsUpToDate = true;
                }
                #endregion

                #endregion Catalogs

                #region Clients

                #region UserClient
                // The check uses the UserClient table name while the result is stored in
                // ClientIsUpToDate.
                if (CheckIfTableNeedsAPIUpdate(nameof(UserClient), 1))
                {
                    isUpToDate = await DataService.GetAllClientsDataAsync();
                    ClientIsUpToDate = isUpToDate;
                }
                else
                {
                    ClientIsUpToDate = true;
                }
                #endregion

                #endregion Clients

                #region Tasks

                #region UserTask
                // The three task-related tables are handled last, in the order UserTask,
                // UserTaskEquipment, UserTaskComponent.
                if (CheckIfTableNeedsAPIUpdate(nameof(UserTask), 1))
                {
                    isUpToDate = await DataService.GetUserTasksAsync();
                    UserTaskIsUpToDate = isUpToDate;
                }
                else
                {
                    UserTaskIsUpToDate = true;
                }
                #endregion

                #region UserTaskEquipment
                if (CheckIfTableNeedsAPIUpdate(nameof(UserTaskEquipment), 1))
                {
                    isUpToDate = await DataService.GetAllUTEquipmentsDataAsync();
                    UserTaskEquipmentIsUpToDate = isUpToDate;
                }
                else
                {
                    UserTaskEquipmentIsUpToDate = true;
                }
                #endregion

                #region UserTaskComponent
                if (CheckIfTableNeedsAPIUpdate(nameof(UserTaskComponent), 1))
                {
                    isUpToDate = await DataService.GetAllUTComponentsDataAsync();
                    UserTaskComponentIsUpToDate = isUpToDate;
                }
                else
                {
                    UserTaskComponentIsUpToDate = true;
                }
                #endregion

                #endregion Tasks

                // Reached only when no step threw, even if some fetch returned false. For example,
                // if GetBrandDataAsync returns false, BrandIsUpToDate is false yet success is
                // still shown.
                ShowSuccessMessage = true;

            }
            catch (Exception ex)
            {
                //don't launch errors if not software  on background
            }
            finally
            {
                // Clearing IsBusy in finally means an exception from any fetch does not leave
                // every later sync, from the command or from connectivity, returning early.
                IsBusy = false;
            }
        }

    }
}
