/*
 * Two view models drive a step-by-step review of one equipment item inside a user task. The first
 * edits the item's type, brand, model, name, client zone and photo; the second edits only brand
 * and model and is given the family and the original snapshot by its caller. Each constructor
 * works on a JSON round-trip copy of the item, loads its pick lists, and preselects entries by id.
 * Saving follows the same path in both: validate, guard with IsBusy, call
 * DataService.SaveUTEAsync, insert newly created models or brands locally, send EVENT_UTE_CHANGED,
 * then push the next page unless an error stops the process. The first class also mirrors the
 * saved item into the local Equipment table and moves to the actions page, while the second moves
 * to the survey page.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Input;
using Erp.Exceptions;
using Erp.Models;
using Erp.Services;
using Erp.Views;
using Plugin.Media;
using Plugin.Media.Abstractions;
using Xamarin.Essentials;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    /// <summary>
    /// Main detail step for one equipment item: its constructor loads lookups from DbConnection,
    /// and SaveUTEAsync persists the item and opens UTEquipmentActionsPage.
    /// </summary>
    public class UTEquipmentDetailsViewModel : BaseUTEAuditViewModel
    {
        #region Attributes
        private EquipmentType selectedEquipmentType;
        private Brand selectedBrand;
        private Model selectedModel;
        private ImageSource equipmentPhotoSource;
        private bool uTESerialNumberError;
        private bool uTEBrandError;
        private bool uTETypeError;

        /// <summary>
        /// Stays at the default pair (key 0, null name) unless the item already carries a zone id
        /// or the user picks one.
        /// </summary>
        private KeyValuePair<int, string> selectedClientZone;
        #endregion

        /// <summary>
        /// Filled by GetClientZones with (zone id, zone name) pairs for idClienteUT only, sorted by
        /// name; the list is empty when the client has no zones.
        /// </summary>
        public List<KeyValuePair<int, string>> ClientZones { get; set; }

        public ICommand SaveUTECommand { get; }
        public ICommand TakePhotoEquipmentCommand { get; }

        public UTEquipmentDetailsViewModel(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, int idCliente, bool isEditModeOn)
        {

            // The command does not await the returned task, so SaveUTEAsync checks IsBusy itself
            // to ignore a second tap while a save is still running.
            SaveUTECommand = new Command(async () => await SaveUTEAsync());
            TakePhotoEquipmentCommand = new Command(async () => await TakePhotoEquipmentAsync());

            // Both copies are rebuilt from the same JSON, so UserTaskEquipmentOriginal keeps the
            // values as they were on entry while UserTaskEquipment receives the edits.
            UserTaskEquipment = UserTaskEquipment.SingleFromJson(Serialize.ToJson(userTaskEquipment));
            UserTaskEquipmentOriginal = UserTaskEquipment.SingleFromJson(Serialize.ToJson(userTaskEquipment));

            // GetClientZones filters on this field, so it has to be set before the try block below
            // runs.
            this.idClienteUT = idCliente;

            EditMode = isEditModeOn;
            TaskIsFinished = userTaskIsFinished;

            Title = "Revisión del equipo " + UserTaskEquipment.EquipoNombre;

            MessagingCenter.Subscribe<object>(this, App.EVENT_UTE_ACTION_SELECTED, ChangeEnableMiddleStep);

            try
            {
                // Order matters: EquipmentFamily must be loaded before the type list, which is
                // looked up with EquipmentFamily.Id, and Client is read later by
                // CreateUpdateEquipment and by the navigation after a save.
                GetEquipmentFamily();
                GetUserClient(idCliente);

                Brands.ReplaceRange(GetBrands());
                Models.ReplaceRange(GetModels(UserTaskEquipment.IdMarca));
                EquipmentTypes.ReplaceRange(GetEquipmentTypes(EquipmentFamily.Id));

                GetClientZones();

                // Backing fields are set directly, so no PropertyChanged fires during
                // construction; FirstOrDefault yields null when the stored id is null or missing
                // from the loaded list.
                selectedEquipmentType = EquipmentTypes.Where(eT => eT.Id == UserTaskEquipment.IdTipoEquipo).FirstOrDefault();
                selectedBrand = Brands.Where(b => b.Id == UserTaskEquipment.IdMarca).FirstOrDefault();
                selectedModel = Models.Where(m => m.Id == UserTaskEquipment.IdModelo).FirstOrDefault();

                // The zone name comes from the item itself rather than from ClientZones, so a zone
                // that is absent from that list still shows its stored name.
                if (UserTaskEquipment.IdClienteZona != null)
                {
                    selectedClientZone = new KeyValuePair<int, string>(UserTaskEquipment.IdClienteZona.Value, UserTaskEquipment.ClienteZonaNombre);
                }

                if (UserTaskEquipment.Foto != null)
                {
                    // Foto holds base64 image bytes; the stream factory decodes them again each
                    // time the image asks for a stream.
                    EquipmentPhotoSource = ImageSource.FromStream(() => new MemoryStream(Convert.FromBase64String(UserTaskEquipment.Foto)));
                }
                else
                {
                    // Without a stored photo, a placeholder image embedded in the assembly that
                    // contains EmbeddedImage is shown instead.
                    EquipmentPhotoSource = ImageSource.FromResource("Erp.Images.empty-photo.png", typeof(Erp.MarkupExtensions.EmbeddedImage).GetTypeInfo().Assembly);
                }

                SetUpMenu();
            }
            catch (Exception ex)
            {
            }
        }

        #region Properties
        public KeyValuePair<int, string> SelectedClientZone
        {
            get { return selectedClientZone; }
            set
            {
                // Both parts of the struct are compared, so assigning an identical pair neither
                // writes to the item nor raises a notification.
                if (selectedClientZone.Key != value.Key || selectedClientZone.Value != value.Value)
                {
                    selectedClientZone = value;
                    // This setter is the only place in this class where a picker choice is written
                    // back into UserTaskEquipment, storing both the zone id and its name.
                    UserTaskEquipment.IdClienteZona = selectedClientZone.Key;
                    UserTaskEquipment.ClienteZonaNombre = selectedClientZone.Value;
                    OnPropertyChanged("SelectedClientZone");
                }
            }
        }

        /// <summary>
        /// The setter only stores the choice and raises a notification; it does not copy the type
        /// into UserTaskEquipment.
        /// </summary>
        public EquipmentType SelectedEquipmentType
        {
            get { return selectedEquipmentType; }
            set
            {
                if (selectedEquipmentType != value)
                {
                    selectedEquipmentType = value;
                    OnPropertyChanged("SelectedEquipmentType");
                }
            }
        }
        public Brand SelectedBrand
        {
            get { return selectedBrand; }
            set
            {
                if (selectedBrand != value)
                {
                    selectedBrand = value;
                    OnPropertyChanged("SelectedBrand");
                }
            }
        }
        public Model SelectedModel
        {
            get { return selectedModel; }
            set
            {
                if (selectedModel != value)
                {
                    selectedModel = value;
                    OnPropertyChanged("SelectedModel");
                }
            }
        }

        public ImageSource EquipmentPhotoSource
        {
            get => equipmentPhotoSource;
            set
            {
                if (equipmentPhotoSource != value)
                {
                    equipmentPhotoSource = value;
                    OnPropertyChanged("EquipmentPhotoSource");
                }
            }
        }

        /// <summary>
        /// The three error flags are meant for binding and are recalculated together on every call
        /// to CheckAllRequiredDataIsSubmitted.
        /// </summary>
        public bool UTESerialNumberError
        {
            get => uTESerialNumberError;
            set
            {
                if (uTESerialNumberError != value)
                {
                    uTESerialNumberError = value;
                    OnPropertyChanged("UTESerialNumberError");
                }
            }
        }

        public bool UTEBrandError
        {
            get => uTEBrandError;
            set
            {
                if (uTEBrandError != value)
                {
                    uTEBrandError = value;
                    OnPropertyChanged("UTEBrandError");
                }
            }
        }

        public bool UTETypeError
        {
            get => uTETypeError;
            set
            {
                if (uTETypeError != value)
                {
                    uTETypeError = value;
                    OnPropertyChanged("UTETypeError");
                }
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Example: if EquipoNombre is "A1" and IdEquipo is null, IdEquipo becomes 0 and a
        /// temporary id is generated, so the serial error clears. If EquipoNombre is empty and
        /// IdEquipo is null, the serial error is set.
        /// </summary>
        protected bool CheckAllRequiredDataIsSubmitted()
        {
            if (!string.IsNullOrEmpty(UserTaskEquipment.EquipoNombre))
            {
                if (UserTaskEquipment.IdEquipo == null)
                {
                    // An id of 0 marks equipment that exists only by name; CreateUpdateEquipment
                    // later skips such items.
                    UserTaskEquipment.IdEquipo = 0;
                    UserTaskEquipment.IdTempEquipo = Equipment.GenerateIdTemp();
                }
            }

            UTETypeError = UserTaskEquipment.IdTipoEquipo == null;
            UTESerialNumberError = UserTaskEquipment.IdEquipo == null || string.IsNullOrEmpty(UserTaskEquipment.EquipoNombre);
            // A brand is required only once a model is chosen. For example, IdModelo 5 with
            // IdMarca null flags the error, while both being null passes.
            UTEBrandError = UserTaskEquipment.IdModelo != null && UserTaskEquipment.IdMarca == null;

            if (UTESerialNumberError || UTEBrandError || UTETypeError)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Follows this order: busy guard, validation, server save, local inserts and the Equipment
        /// mirror, then the change message and navigation in finally.
        /// </summary>
        private async Task SaveUTEAsync()
        {
            if (IsBusy)
            {
                return;
            }

            if (!CheckAllRequiredDataIsSubmitted())
            {
                return;
            }

            bool stopProcess = false;
            // Both flags are captured before the save because the returned item replaces
            // UserTaskEquipment. An id of 0 marks a model or brand that was created here and is
            // not yet on the server.
            bool newModel = UserTaskEquipment.IdModelo == 0;
            bool newBrand = UserTaskEquipment.IdMarca == 0;
            try
            {
                IsBusy = true;

                // From here on, UserTaskEquipment holds whatever the service returned, including
                // any server-assigned ids.
                UserTaskEquipment = await DataService.SaveUTEAsync(UserTaskEquipment);

                DependencyService.Get<IMessage>().LongAlert("Datos del equipo guardados");

                // We are going to create the corresponding Model and/or Brand locally

                try
                {

                    // Inserts locally only when the model was new before the save and now has a
                    // non-zero id. IdMarca.Value requires the brand id to be set at this point.
                    if (newModel && UserTaskEquipment.IdModelo != 0)
                    {
                        await DbConnection.InsertAsync(new Model()
                        {
                            Id = UserTaskEquipment.IdModelo.Value,
                            IdMarca = UserTaskEquipment.IdMarca.Value,
                            Nombre = UserTaskEquipment.ModeloNombre,
                            IdTipoEquipo = UserTaskEquipment.IdTipoEquipo,
                            TipoEquipoNombre = UserTaskEquipment.TipoEquipoNombre
                        });
                    }

                    if (newBrand && UserTaskEquipment.IdMarca != 0)
                    {
                        await DbConnection.InsertAsync(new Brand()
                        {
                            Id = UserTaskEquipment.IdMarca.Value,
                            Nombre = UserTaskEquipment.MarcaNombre
                        });
                    }

                    // Runs after the model and brand inserts, using the saved item and the Client
                    // loaded in the constructor.
                    await CreateUpdateEquipment(UserTaskEquipment);

                }
                catch (Exception ex)
                {

                }



            }
            catch (ErpCustomException ex)
            {
                // A StopProcess error shows a blocking dialog and keeps the user on this page; any
                // other ErpCustomException shows a toast and still navigates on.
                if (ex.StopProcess)
                {
                    stopProcess = true;
                    await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
                }
                else
                {
                    DependencyService.Get<IMessage>().LongAlert(ex.Message);
                }
            }
            catch (Exception ex)
            {
                // Any other exception also keeps the user on this page.
                stopProcess = true;
                await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
            }
            finally
            {
                IsBusy = false;
                // Sent on every path, with the saved item on success or the edited item after a
                // failed save.
                MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_CHANGED);

                if (!stopProcess)
                {
                    // The push is queued on the UI thread and passes the loaded Client, the family
                    // and the entry snapshot on to the actions page.
                    Device.BeginInvokeOnMainThread(async () =>
                    {
                        await Navigation.PushAsync(new UTEquipmentActionsPage(UserTaskEquipment, TaskIsFinished, Client, EquipmentFamily, EditMode, UserTaskEquipmentOriginal));
                    });
                }
            }
        }

        public void GetEquipmentFamily()
        {
            // .Result waits for the lookup to finish, so EquipmentFamily is set before the
            // constructor reads EquipmentFamily.Id.
            EquipmentFamily = DbConnection.GetAsync<EquipmentFamily>(UserTaskEquipment.IdFamiliaTipoEquipo).Result;
        }

        public void GetUserClient(int idClient)
        {
            Client = DbConnection.GetAsync<UserClient>(idClient).Result;
        }

        public void GetClientZones()
        {
            var zones = DbConnection.Table<Zone>().ToListAsync().Result;
            // Every Zone row is loaded and then filtered in memory by idClienteUT.
            ClientZones = zones.Where(z => z.IdCliente == idClienteUT).OrderBy(z => z.Nombre).Select(z => new KeyValuePair<int, string>(z.Id, z.Nombre)).ToList();
        }

        /// <summary>
        /// Camera and storage-write permissions are each requested only if not already granted, and
        /// both must end up granted before the camera opens.
        /// </summary>
        public async Task TakePhotoEquipmentAsync()
        {
            var statusCamera = await Permissions.CheckStatusAsync<Permissions.Camera>();
            if (statusCamera != PermissionStatus.Granted)
            {
                statusCamera = await Permissions.RequestAsync<Permissions.Camera>();
            }
            var status = await Permissions.CheckStatusAsync<Permissions.StorageWrite>();
            if (status != PermissionStatus.Granted)
            {
                status = await Permissions.RequestAsync<Permissions.StorageWrite>();
            }

            if (status != PermissionStatus.Granted || statusCamera != PermissionStatus.Granted)
            {
                await Application.Current.MainPage.DisplayAlert("Permisos", "Debes conceder permiso para usar la cámara y el almacenamiento interno. Puedes hacerlo desde el apartado de Configuración de tu dispositivo.", "Ok");
                return;
            }

            var media = await CrossMedia.Current.TakePhotoAsync(new Plugin.Media.Abstractions.StoreCameraMediaOptions
            {
                PhotoSize = PhotoSize.Medium
            });

            // A null result leaves the current photo and Foto unchanged.
            if (media != null)
            {
                // The preview factory reads a fresh stream from the media file each time it is
                // called, separate from the copy made below.
                EquipmentPhotoSource = ImageSource.FromStream(() => { return media.GetStream(); });
                var ms = new MemoryStream();
                media.GetStream().CopyTo(ms);
                var bytes = ms.ToArray();
                // Storing the bytes as base64 in Foto matches what the constructor decodes, so the
                // photo is kept in the same form when it is saved.
                UserTaskEquipment.Foto = Convert.ToBase64String(bytes);
            }
        }
        /// <summary>
        /// Keeps the local Equipment row in line with the saved item. Items with a null or 0
        /// IdEquipo return without any change. Otherwise the row with that Id is updated, or a new
        /// row is inserted if none is found.
        /// </summary>
        public async Task CreateUpdateEquipment(UserTaskEquipment uTE)
        {
            Equipment equipment = new Equipment();
            bool update = true;
            if (uTE.IdEquipo != null && uTE.IdEquipo != 0)
            {
                equipment = await DbConnection.Table<Equipment>().Where(e => e.Id == uTE.IdEquipo).FirstOrDefaultAsync();
                if (object.Equals(equipment, null))
                {
                    update = false;
                    equipment = new Equipment();
                }
            }
            else
            {
                return;
            }


            // Every field below is overwritten from uTE, including nulls, so the local row ends up
            // matching the item field by field.
            equipment.IdTemp = uTE.IdTempEquipo;

            equipment.IdMarca = uTE.IdMarca;
            equipment.MarcaNombre = uTE.MarcaNombre;

            equipment.IdModelo = uTE.IdModelo;
            equipment.ModeloNombre = uTE.ModeloNombre;

            equipment.IdTipoEquipo = uTE.IdTipoEquipo;
            equipment.TipoEquipoNombre = uTE.TipoEquipoNombre;

            equipment.IdEstadoEquipo = uTE.IdEstadoEquipo;
            equipment.EstadoEquipoNombre = uTE.EstadoEquipoNombre;

            equipment.FechaCaducidad = uTE.FechaCaducidad;
            equipment.FechaRecarga = uTE.FechaRecarga;
            equipment.FechaRetimbre = uTE.FechaRetimbre;
            equipment.FechaRevision = uTE.FechaRevision;

            equipment.Situacion = uTE.Situacion;

            equipment.Kms = uTE.Kms;
            equipment.Vehiculo = uTE.Vehiculo;

            equipment.Foto = uTE.Foto;
            equipment.FotoNombre = uTE.FotoNombre;

            equipment.BotiPeso = uTE.BotiPeso;
            equipment.ExtPresion = uTE.ExtPresion;
            equipment.ExtPeso = uTE.ExtPeso;

            equipment.ClienteZonaCodigo = uTE.ClienteZonaCodigo;
            equipment.ClienteZonaNombre = uTE.ClienteZonaNombre;
            equipment.IdClienteZona = uTE.IdClienteZona;

            equipment.RPM = uTE.RPM;
            equipment.Caudal = uTE.Caudal;
            equipment.Temperatura = uTE.Temperatura;
            equipment.IntensidadBateria = uTE.IntensidadBateria;
            equipment.Presion = uTE.Presion;

            // Client comes from the constructor's GetUserClient call and is not read from uTE.
            equipment.IdCliente = Client.Id;
            equipment.ClienteNombre = Client.Nombre;

            if (update)
            {
                await DbConnection.UpdateAsync(equipment);
            }
            else
            {
                await DbConnection.InsertAsync(equipment);
            }
        }
        #endregion
    }
}

namespace Erp.ViewModels
{
    /// <summary>
    /// Replacement step for an equipment item: only brand and model are edited here, and saving
    /// opens UTEquipmentSurveyPage.
    /// </summary>
    public class UTEquipmentReplaceDetailsViewModel : BaseUTEAuditViewModel
    {
        #region Attributes
        private Brand selectedBrand;
        private Model selectedModel;
        private bool uTEBrandError;
        #endregion

        public ICommand SaveUTECommand { get; }
        public ICommand GoToFirstStepCommand { get; }
        public ICommand GoToSecondStepCommand { get; }


        public UTEquipmentReplaceDetailsViewModel(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, int idCliente, EquipmentFamily equipmentFamily, bool isEditModeOn, UserTaskEquipment uTEOriginal)
        {

            SaveUTECommand = new Command(async () => await SaveUTEAsync());
            GoToFirstStepCommand = new Command(async () => await GoToFirstStepAsync());
            GoToSecondStepCommand = new Command(async () => await GoToSecondStepAsync());

            UserTaskEquipment = UserTaskEquipment.SingleFromJson(Serialize.ToJson(userTaskEquipment));
            // The snapshot is rebuilt from uTEOriginal rather than from the current item, so the
            // entry state from the earlier step is carried forward unchanged.
            UserTaskEquipmentOriginal = UserTaskEquipment.SingleFromJson(Serialize.ToJson(uTEOriginal));

            this.idClienteUT = idCliente;

            EditMode = isEditModeOn;
            // The family is taken from the caller instead of being loaded, so GetEquipmentFamily
            // is not needed here.
            EquipmentFamily = equipmentFamily;
            TaskIsFinished = userTaskIsFinished;

            Title = "Revisión del equipo " + UserTaskEquipment.EquipoNombre;

            try
            {
                Brands.ReplaceRange(GetBrands());
                Models.ReplaceRange(GetModels(UserTaskEquipment.IdMarca));

                // Backing fields are set directly, with a null selection when the stored id is
                // null or not among the loaded items.
                selectedBrand = Brands.Where(b => b.Id == UserTaskEquipment.IdMarca).FirstOrDefault();
                selectedModel = Models.Where(m => m.Id == UserTaskEquipment.IdModelo).FirstOrDefault();

            }
            catch (Exception ex)
            {
            }
        }

        #region Properties
        public Brand SelectedBrand
        {
            get { return selectedBrand; }
            set
            {
                if (selectedBrand != value)
                {
                    selectedBrand = value;
                    OnPropertyChanged("SelectedBrand");
                }
            }
        }
        public Model SelectedModel
        {
            get { return selectedModel; }
            set
            {
                if (selectedModel != value)
                {
                    selectedModel = value;
                    OnPropertyChanged("SelectedModel");
                }
            }
        }

        public bool UTEBrandError
        {
            get => uTEBrandError;
            set
            {
                if (uTEBrandError != value)
                {
                    uTEBrandError = value;
                    OnPropertyChanged("UTEBrandError");
                }
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Only the brand rule applies here. For example, IdModelo 5 with IdMarca null fails, while
        /// no model at all passes.
        /// </summary>
        protected bool CheckAllRequiredDataIsSubmitted()
        {
            UTEBrandError = UserTaskEquipment.IdModelo != null && UserTaskEquipment.IdMarca == null;

            if (UTEBrandError)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same flow as the detail step's save, but without the local Equipment mirror; the next
        /// page is the survey.
        /// </summary>
        private async Task SaveUTEAsync()
        {
            if (IsBusy)
            {
                return;
            }

            if (!CheckAllRequiredDataIsSubmitted())
            {
                return;
            }

            bool stopProcess = false;

            try
            {
                IsBusy = true;

                // Captured before the service call replaces UserTaskEquipment; an id of 0 marks a
                // model or brand created on this step.
                bool newModel = UserTaskEquipment.IdModelo == 0;
                bool newBrand = UserTaskEquipment.IdMarca == 0;

                UserTaskEquipment = await DataService.SaveUTEAsync(UserTaskEquipment);

                DependencyService.Get<IMessage>().LongAlert("Datos del equipo guardados");

                // Inserted locally only when the server replaced the 0 id. IdMarca.Value requires
                // the brand id to be set here.
                if (newModel && UserTaskEquipment.IdModelo != 0)
                {
                    await DbConnection.InsertAsync(new Model()
                    {
                        Id = UserTaskEquipment.IdModelo.Value,
                        IdMarca = UserTaskEquipment.IdMarca.Value,
                        Nombre = UserTaskEquipment.ModeloNombre,
                        IdTipoEquipo = UserTaskEquipment.IdTipoEquipo,
                        TipoEquipoNombre = UserTaskEquipment.TipoEquipoNombre
                    });
                }

                if (newBrand && UserTaskEquipment.IdMarca != 0)
                {
                    await DbConnection.InsertAsync(new Brand()
                    {
                        Id = UserTaskEquipment.IdMarca.Value,
                        Nombre = UserTaskEquipment.MarcaNombre
                    });
                }

            }
            catch (ErpCustomException ex)
            {
                // A StopProcess error keeps the user on this step behind a dialog; any other
                // ErpCustomException only shows a toast and still moves on to the survey.
                if (ex.StopProcess)
                {
                    stopProcess = true;
                    await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
                }
                else
                {
                    DependencyService.Get<IMessage>().LongAlert(ex.Message);
                }
            }
            catch (Exception ex)
            {
                stopProcess = true;
                await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
            }
            finally
            {
                IsBusy = false;
                // Sent on every path, after the busy flag has been cleared.
                MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_CHANGED);

                if (!stopProcess)
                {
                    Device.BeginInvokeOnMainThread(async () =>
                    {
                        // The survey page receives the family and the entry snapshot, but no
                        // client.
                        await Navigation.PushAsync(new UTEquipmentSurveyPage(UserTaskEquipment, TaskIsFinished, EquipmentFamily, EditMode, UserTaskEquipmentOriginal));
                    });
                }
            }
        }
        #endregion
    }
}
