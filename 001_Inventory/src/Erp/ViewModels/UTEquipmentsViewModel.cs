/*
 * Lists the equipment attached to one task and handles adding new equipment through a popup.
 * Loading reads the local SQLite table first and calls the server only when no local rows exist
 * for the task. Adding starts with OpenPopup, which creates a draft; the public helpers
 * GetEquipmentTypes, GetEquipments and LoadEquipmentData serve the family, type and equipment
 * choices and fill that draft; NewUTEAsync then validates and stores it, or ResetNewUTE discards
 * it. Changes made on other pages come back through the EVENT_UTE_CHANGED message, which ReloadUTE
 * applies to the list.
 */
using MvvmHelpers;
using Erp.Models;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class UTEquipmentsViewModel : BaseViewModel
    {
        #region Properties

        #region Observables
        public ObservableRangeCollection<UserTaskEquipment> UserTaskEquipments { get; private set; }

        public ObservableRangeCollection<EquipmentFamily> EquipmentFamilies { get; private set; }

        public ObservableRangeCollection<EquipmentType> EquipmentTypes { get; private set; }

        public ObservableRangeCollection<Equipment> Equipments { get; private set; }
        #endregion

        #region Internal variables

        private bool taskIsFinished;

        private bool displayPopup;

        private UserTask userTask;

        private UserTaskEquipment newUserTaskEquipment;

        /// <summary>
        /// Start false in the constructor and are set false again by ResetNewUTE.
        /// </summary>
        private bool enableEquipmentTypeSelection;

        private bool enableEquipmentSelection;

        /// <summary>
        /// Validation flags, one per required id, set by NewUTEAsync and cleared by ResetNewUTE.
        /// </summary>
        private bool newUTEFamilyError;

        private bool newUTETypeError;

        private bool newUTESerialNumberError;

        #endregion

        #region Getters and setters

        public bool DisplayPopup
        {
            get => displayPopup;
            set
            {
                if (displayPopup == value) return;
                displayPopup = value;
                OnPropertyChanged();
            }
        }

        public UserTask UserTask
        {
            get => userTask;
            set
            {
                if (userTask == value) return;
                userTask = value;
                OnPropertyChanged();
            }
        }

        public UserTaskEquipment NewUserTaskEquipment
        {
            get => newUserTaskEquipment;
            set
            {
                if (newUserTaskEquipment == value) return;
                newUserTaskEquipment = value;
                OnPropertyChanged();
            }
        }

        public bool TaskIsFinished
        {
            get => taskIsFinished;
            set
            {
                if (taskIsFinished == value) return;
                taskIsFinished = value;
                OnPropertyChanged();
                // TaskIsActive is computed from this value, so its change is announced as well.
                OnPropertyChanged(nameof(TaskIsActive));
            }
        }

        public bool TaskIsActive
        {
            get => !TaskIsFinished;
        }

        public bool EnableEquipmentTypeSelection
        {
            get => enableEquipmentTypeSelection;
            set
            {
                if (enableEquipmentTypeSelection == value) return;
                enableEquipmentTypeSelection = value;
                OnPropertyChanged();
            }
        }

        public bool EnableEquipmentSelection
        {
            get => enableEquipmentSelection;
            set
            {
                if (enableEquipmentSelection == value) return;
                enableEquipmentSelection = value;
                OnPropertyChanged();
            }
        }

        public bool NewUTEFamilyError
        {
            get => newUTEFamilyError;
            set
            {
                if (newUTEFamilyError == value) return;
                newUTEFamilyError = value;
                OnPropertyChanged();
            }
        }

        public bool NewUTETypeError
        {
            get => newUTETypeError;
            set
            {
                if (newUTETypeError == value) return;
                newUTETypeError = value;
                OnPropertyChanged();
            }
        }

        public bool NewUTESerialNumberError
        {
            get => newUTESerialNumberError;
            set
            {
                if (newUTESerialNumberError == value) return;
                newUTESerialNumberError = value;
                OnPropertyChanged();
            }
        }
        #endregion

        #endregion

        #region Commands

        public ICommand LoadBdUserTaskEquipmentsCommand { get; }

        public ICommand GetUserTaskEquipmentsCommand { get; }

        public ICommand OpenPopupCommand { get; set; }

        public ICommand NewUTECommand { get; set; }

        public ICommand ResetNewUTECommand { get; set; }


        #endregion

        #region Constructors

        public UTEquipmentsViewModel()
        {
            UserTaskEquipments = new ObservableRangeCollection<UserTaskEquipment>();
            NewUserTaskEquipment = new UserTaskEquipment();

            EquipmentFamilies = new ObservableRangeCollection<EquipmentFamily>();

            EquipmentTypes = new ObservableRangeCollection<EquipmentType>();

            Equipments = new ObservableRangeCollection<Equipment>();

            LoadBdUserTaskEquipmentsCommand = new Command(async () => await LoadBdUserTaskEquipmentsAsync());
            GetUserTaskEquipmentsCommand = new Command(async () => await GetUserTaskEquipmentsAsync());

            OpenPopupCommand = new Command(OpenPopup);
            NewUTECommand = new Command(async () => await NewUTEAsync());
            ResetNewUTECommand = new Command(ResetNewUTE);

            this.enableEquipmentTypeSelection = false;
            this.enableEquipmentSelection = false;

            // Each instance subscribes with itself as subscriber and listens for senders typed as
            // object.
            MessagingCenter.Subscribe<object>(this, Erp.App.EVENT_UTE_CHANGED, ReloadUTE);
        }

        public UTEquipmentsViewModel(UserTask userTask) : this()
        {
            // Any exception in this setup is caught and dropped, leaving whatever was assigned
            // before it.
            try
            {
                UserTask = userTask;
                // IsTaskFinished reads UserTask, so UserTask must be assigned first.
                TaskIsFinished = IsTaskFinished();

                // GetEquipmentFamilies blocks on the database query, so the family list is filled
                // before the constructor returns.
                EquipmentFamilies.ReplaceRange(GetEquipmentFamilies());

                Device.BeginInvokeOnMainThread(async () => await LoadBdUserTaskEquipmentsAsync());
            }
            catch (Exception ex)
            {
            }
            
        }

        #endregion

        #region Events to methods

        private void OpenPopup()
        {
            // Draft with Id 0 and a fresh IdTemp from GenerateIdTemp; state 11 is the code
            // EquipmentState labels "Pendiente de instalar".
            NewUserTaskEquipment = new UserTaskEquipment()
            {
                Id = 0,
                IdTarea = UserTask.Id,
                IdEstadoEquipo = 11,
                EstadoEquipoNombre = "Pendiente de instalación",
                IdTemp = Erp.Models.UserTaskEquipment.GenerateIdTemp()
            };
            DisplayPopup = true;
        }

        private async Task NewUTEAsync()
        {
            try
            {
                // All three flags are recomputed on every attempt, so earlier errors clear once
                // fixed; the insert needs family, type and equipment ids all set.
                NewUTEFamilyError = !NewUserTaskEquipment.IdFamiliaTipoEquipo.HasValue;
                NewUTETypeError = !NewUserTaskEquipment.IdTipoEquipo.HasValue;
                NewUTESerialNumberError = !NewUserTaskEquipment.IdEquipo.HasValue;
                if (NewUserTaskEquipment.IdFamiliaTipoEquipo.HasValue && NewUserTaskEquipment.IdTipoEquipo.HasValue && NewUserTaskEquipment.IdEquipo.HasValue)
                {
                    await DbConnection.InsertAsync(NewUserTaskEquipment);
                    UserTaskEquipments.Add(NewUserTaskEquipment);
                    DisplayPopup = false;
                    // Navigation happens only after the row is stored, added to the list and the
                    // popup is closed; any exception is swallowed by the catch below.
                    await Navigation.PushAsync(new Views.UTEquipmentDetailsPage(NewUserTaskEquipment, false, (int)UserTask.IdCliente, true));
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Discards the draft and closes the popup; the draft was never stored, since only
        /// NewUTEAsync inserts it.
        /// </summary>
        private void ResetNewUTE()
        {
            EnableEquipmentSelection = false;
            EnableEquipmentTypeSelection = false;
            NewUserTaskEquipment = new UserTaskEquipment();
            DisplayPopup = false;
            NewUTEFamilyError = false;
            NewUTETypeError = false;
            NewUTESerialNumberError = false;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns true when IdEstado equals any of EJECUTANDO, PENDIENTE, SUSPENDIDA or RECHAZADA
        /// and false for every other state; the constructor stores the result in TaskIsFinished.
        /// </summary>
        private bool IsTaskFinished()
        {
            if (
                    UserTask.IdEstado == (int)EstadosTarea.EJECUTANDO
                    || UserTask.IdEstado == (int)EstadosTarea.PENDIENTE
                    || UserTask.IdEstado == (int)EstadosTarea.SUSPENDIDA
                    || UserTask.IdEstado == (int)EstadosTarea.RECHAZADA
                )
            {
                return true;
            }
            return false;
        }

        private async Task LoadBdUserTaskEquipmentsAsync()
        {
            // Skips while another operation holds IsBusy; this method does not set IsBusy itself.
            if (IsBusy) return;
            await DbConnection.CreateTableAsync<UserTaskEquipment>();
            var list = await DbConnection.Table<UserTaskEquipment>().Where(e => e.IdTarea == UserTask.Id).ToArrayAsync();

            // An empty local result triggers the server fetch; when local rows exist they are used
            // and the server is not asked.
            if (list == null || !list.Any())
            {
                await GetUserTaskEquipmentsAsync();
            }
            else
            {
                UserTaskEquipments.ReplaceRange(list);
            }
        }

        private async Task GetUserTaskEquipmentsAsync()
        {
            if (IsBusy) return;
            // Without a connection nothing is requested and the list stays as it was.
            if (!CheckInternetConnection()) return;

            try
            {
                IsBusy = true;
                var userTaskEquipments = await DataService.GetUserTaskEquipmentsAsync(UserTask.Id);
                UserTaskEquipments.ReplaceRange(userTaskEquipments);
            }
            catch (Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                IsBusy = false;
            }
        }


        #region Load new equipment data when selecting a serial number (related methods)

        public List<EquipmentFamily> GetEquipmentFamilies()
        {
            // Blocks the calling thread on Result until the query finishes, as do the two helpers
            // below.
            return DbConnection.Table<EquipmentFamily>().ToListAsync().Result;
        }

        public List<EquipmentType> GetEquipmentTypes(int idFamiliaTipoEquipo)
        {
            return DbConnection.Table<EquipmentType>().Where(eT => eT.IdFamiliaTipoEquipo == idFamiliaTipoEquipo).ToListAsync().Result;
        }

        public List<Equipment> GetEquipments(int idTipoEquipo)
        {
            // Parameters bind in order: task client, task client, type. The query returns
            // equipment of the given type whose IdCliente is 1 or the task's client, minus ids
            // linked as IdEquipo in any UserTaskEquipment row, where that exclusion only considers
            // equipment of the task's client. Example: client 7, type 3 gives type-3 rows of
            // client 1 or 7, leaving out client-7 equipment already linked, while linked client-1
            // equipment stays in.
            return DbConnection.QueryAsync<Equipment>("select * from Equipment EQ where (EQ.IdCliente == 1 or EQ.IdCliente == ? ) and EQ.Id not in (select EQ.Id from Equipment EQ inner join UserTaskEquipment UTE on EQ.Id = UTE.IdEquipo where EQ.IdCliente == ?) and EQ.IdTipoEquipo == ?", UserTask.IdCliente, UserTask.IdCliente, idTipoEquipo).Result;
        }

        /// <summary>
        /// Reads the equipment, then its type, because family id and name come from the type row;
        /// the remaining fields are copied from the equipment onto NewUserTaskEquipment. Both rows
        /// must exist, since GetAsync fails when the key is missing.
        /// </summary>
        public void LoadEquipmentData(int idEquipment)
        {
            Equipment equipment = DbConnection.GetAsync<Equipment>(idEquipment).Result;
            EquipmentType equipmentType = DbConnection.GetAsync<EquipmentType>(equipment.IdTipoEquipo).Result;

            NewUserTaskEquipment.IdTempEquipo = equipment.IdTemp;
            NewUserTaskEquipment.IdMarca = equipment.IdMarca;
            NewUserTaskEquipment.MarcaNombre = equipment.MarcaNombre;
            NewUserTaskEquipment.IdModelo = equipment.IdModelo;
            NewUserTaskEquipment.ModeloNombre = equipment.ModeloNombre;
            NewUserTaskEquipment.IdFamiliaTipoEquipo = equipmentType.IdFamiliaTipoEquipo;
            NewUserTaskEquipment.FamiliaTipoEquipoNombre = equipmentType.FamiliaTipoEquipoNombre;
            NewUserTaskEquipment.IdTipoEquipo = equipment.IdTipoEquipo;
            NewUserTaskEquipment.TipoEquipoNombre = equipment.TipoEquipoNombre;
            NewUserTaskEquipment.FechaCaducidad = equipment.FechaCaducidad;
            NewUserTaskEquipment.FechaRecarga = equipment.FechaRecarga;
            NewUserTaskEquipment.FechaRetimbre = equipment.FechaRetimbre;
            NewUserTaskEquipment.FechaRevision = equipment.FechaRevision;
            NewUserTaskEquipment.Situacion = equipment.Situacion;
            NewUserTaskEquipment.Kms = equipment.Kms;
            NewUserTaskEquipment.Vehiculo = equipment.Vehiculo;
            NewUserTaskEquipment.Foto = equipment.Foto;
            NewUserTaskEquipment.FotoNombre = equipment.FotoNombre;
            NewUserTaskEquipment.BotiPeso = equipment.BotiPeso;
            NewUserTaskEquipment.ExtPresion = equipment.ExtPresion;
            NewUserTaskEquipment.ExtPeso = equipment.ExtPeso;
            NewUserTaskEquipment.ClienteZonaCodigo = equipment.ClienteZonaCodigo;
            NewUserTaskEquipment.ClienteZonaNombre = equipment.ClienteZonaNombre;
            NewUserTaskEquipment.IdClienteZona = equipment.IdClienteZona;
            NewUserTaskEquipment.RPM = equipment.RPM;
            NewUserTaskEquipment.Caudal = equipment.Caudal;
            NewUserTaskEquipment.Temperatura = equipment.Temperatura;
            NewUserTaskEquipment.IntensidadBateria = equipment.IntensidadBateria;
            NewUserTaskEquipment.Presion = equipment.Presion;
            NewUserTaskEquipment.Situacion = equipment.Situacion;
        }

        protected void ReloadUTE(object sender)
        {
            // Removes the first item with the same Id and appends the new instance, so an updated
            // equipment moves to the end of the list and an unknown Id is simply added.
            var utem = sender as UserTaskEquipment;

            foreach (var item in UserTaskEquipments)
            {
                if (item.Id == utem.Id)
                {
                    UserTaskEquipments.Remove(item);
                    // The break is required: continuing the foreach after Remove would throw
                    // because the collection changed during enumeration.
                    break;
                }
            }
            UserTaskEquipments.Add(utem);
        }
         #endregion

        #endregion
    }
}
