/*
 * Handles the action step of reviewing one equipment item in a user task. It shows the state the
 * item was in and the actions its family allows, and records the technician's choice on a working
 * copy of the task equipment record. The constructor rebuilds the record and its original, loads
 * the equipment lists, and calls InitStates. InitStates sets the state and enable flags from the
 * original state and the family, then restores the action already saved. Each *Selected setter,
 * when switched on, writes state, action, dates and flags onto UserTaskEquipment and broadcasts it
 * through MessagingCenter. SaveUTECommand validates the choice, saves through DataService, mirrors
 * the result into the local Equipment table, then opens either the replacement details page or the
 * survey page, depending on EnableMiddleStep.
 */
using Erp.Exceptions;
using Erp.Models;
using Erp.Services;
using Erp.Views;
using MvvmHelpers;
using Polly;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    /// <summary>
    /// Keeps three kinds of flags. The plain State* flags describe the state on the original
    /// record, and in this class only InitStates sets them. The *Selected flags are bound to the
    /// user's choices and, when turned on, rewrite the working UserTaskEquipment. The Enable* flags
    /// decide which choices can be made.
    /// </summary>
    public class UTEquipmentActionsViewModel : BaseUTEAuditViewModel
    {
        /// <summary>
        /// Backing fields for the three pickers. The constructor pre-fills the
        /// temporary-replacement one by writing the field directly, so that first value raises no
        /// change notification.
        /// </summary>
        Equipment selectedEquipment;
        EquipmentType selectedEquipmentType;
        Equipment selectedTempReplaceEquipment;

        /// <summary>
        /// Candidates for a temporary substitute. They come from the parameterless GetEquipments
        /// call, not from the type-filtered one used for Equipments.
        /// </summary>
        public ObservableRangeCollection<Equipment> EquipmentsTempReplace { get; private set; }
        public ICommand SaveUTECommand { get; }
        public ICommand GoToFirstStepCommand { get; }

        /// <summary>
        /// userClient is read outside the try below, so a null client fails at construction.
        /// isEditModeOn only seeds EditMode, which the two permanent replace choices later force to
        /// true.
        /// </summary>
        public UTEquipmentActionsViewModel(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, UserClient userClient, EquipmentFamily equipmentFamily, bool isEditModeOn, UserTaskEquipment uTEOriginal)
        {
            // Both records are rebuilt from their JSON form rather than stored as passed.
            // UserTaskEquipment is the one the setters change and the one that gets saved.
            // UserTaskEquipmentOriginal is only read, by InitStates, to pick the starting state,
            // and is passed on unchanged to the next pages.
            UserTaskEquipment = UserTaskEquipment.SingleFromJson(Serialize.ToJson(userTaskEquipment));
            UserTaskEquipmentOriginal = UserTaskEquipment.SingleFromJson(Serialize.ToJson(uTEOriginal));
            TaskIsFinished = userTaskIsFinished;
            EquipmentFamily = equipmentFamily;
            EditMode = isEditModeOn;
            Client = userClient;
            // Kept separately because the replacement details page receives the client id as an
            // int, while the survey page receives no client value.
            idClienteUT = Client.Id;
            // The lambdas are started by the command without being awaited, so a second tap can
            // arrive during a save; SaveUTEAsync returns early when IsBusy is already set.
            SaveUTECommand = new Command(async () => await SaveUTEAsync());
            GoToFirstStepCommand = new Command(async () => await GoToFirstStepAsync());
            EquipmentsTempReplace = new ObservableRangeCollection<Equipment>();
            Title = $"Revisión del equipo {UserTaskEquipment.EquipoNombre}";

            try
            {
                // Order matters. The lists are filled before the substitute lookup, and InitStates
                // runs last. If any of these calls throws, the later ones do not run and the flags
                // keep their default false values.
                EquipmentTypes.ReplaceRange(GetEquipmentTypes(EquipmentFamily.Id));
                // Equipment choices are limited to the record's IdTipoEquipo at construction.
                // Nothing in this class reloads this list when SelectedEquipmentType changes.
                Equipments.ReplaceRange(GetEquipments(UserTaskEquipment.IdTipoEquipo));
                EquipmentsTempReplace.ReplaceRange(GetEquipments());

                if (UserTaskEquipment.IdEquipoSub != null)
                {
                    // FirstOrDefault leaves the selection null when the stored substitute id is
                    // not among the loaded candidates. For example, IdEquipoSub 42 with no
                    // candidate of Id 42 gives null.
                    selectedTempReplaceEquipment = EquipmentsTempReplace.Where(e => e.Id == UserTaskEquipment.IdEquipoSub).FirstOrDefault();
                }

                InitStates();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Every setter in this class follows the same pattern: return when the value is unchanged,
        /// store it, then notify. Bindings therefore refresh only on a real change, and setting the
        /// same value twice runs no side effects the second time.
        /// </summary>
        public EquipmentType SelectedEquipmentType
        {
            get => selectedEquipmentType;
            set
            {
                if (selectedEquipmentType == value)
                    return;

                selectedEquipmentType = value;
                OnPropertyChanged(nameof(SelectedEquipmentType));
            }
        }

        public Equipment SelectedEquipment
        {
            get => selectedEquipment;
            set
            {
                if (selectedEquipment == value)
                    return;

                selectedEquipment = value;
                OnPropertyChanged(nameof(SelectedEquipment));
            }
        }

        public Equipment SelectedTempReplaceEquipment
        {
            get => selectedTempReplaceEquipment;
            set
            {
                if (selectedTempReplaceEquipment == value)
                    return;

                selectedTempReplaceEquipment = value;
                OnPropertyChanged(nameof(SelectedTempReplaceEquipment));
            }
        }

        /// <summary>
        /// Display flag for an original state of 11. StateWaitingInstallSelected below is the
        /// separate choice to leave the item in that pending state.
        /// </summary>
        bool stateWaitingInstall;
        public bool StateWaitingInstall
        {
            get => stateWaitingInstall;
            set
            {
                if (stateWaitingInstall == value)
                    return;

                stateWaitingInstall = value;
                OnPropertyChanged(nameof(StateWaitingInstall));
            }
        }

        bool stateWaitingInstallSelected;
        public bool StateWaitingInstallSelected
        {
            get => stateWaitingInstallSelected;
            set
            {
                if (stateWaitingInstallSelected == value)
                    return;

                stateWaitingInstallSelected = value;
                // Switching this on marks the item as still pending installation. Correcto becomes
                // 0, the review date is stamped with the current UTC time and its error cleared,
                // and any substitute link is dropped. EnableMiddleStep is turned off so saving
                // goes straight to the survey page. IdAccion is left untouched, so validation
                // still needs an action flag. Switching it off only stores the flag; the record
                // keeps what was written.
                if (stateWaitingInstallSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 11;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de instalar";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    // Listeners get the modified working record itself as the sender, right after
                    // all fields are written, so they see the new values.
                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingInstallSelected));
            }
        }

        /// <summary>
        /// Display flag for an original state of 10. In that case InitStates offers recharge,
        /// retimbre, check and repair, but no replace or remove.
        /// </summary>
        bool stateWaitingReplace;
        public bool StateWaitingReplace
        {
            get => stateWaitingReplace;
            set
            {
                if (stateWaitingReplace == value)
                    return;

                stateWaitingReplace = value;
                OnPropertyChanged(nameof(StateWaitingReplace));
            }
        }

        bool stateWaitingReplaceSelected;
        public bool StateWaitingReplaceSelected
        {
            get => stateWaitingReplaceSelected;
            set
            {
                if (stateWaitingReplaceSelected == value)
                    return;

                stateWaitingReplaceSelected = value;
                // Same reset as the other pending-state choices, with state 10. Correcto drops to
                // 0 and the substitute link is cleared.
                if (stateWaitingReplaceSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 10;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de sustituir";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingReplaceSelected));
            }
        }

        /// <summary>
        /// Set by InitStates for original state 8. Only the permanent replace variants and remove
        /// can then be enabled by the state branch.
        /// </summary>
        bool stateOutdated;
        public bool StateOutdated
        {
            get => stateOutdated;
            set
            {
                if (stateOutdated == value)
                    return;

                stateOutdated = value;
                OnPropertyChanged(nameof(StateOutdated));
            }
        }

        /// <summary>
        /// Set for original state 5, for any unrecognised state code, and when the original record
        /// has no state at all.
        /// </summary>
        bool stateWaitingCheck;
        public bool StateWaitingCheck
        {
            get => stateWaitingCheck;
            set
            {
                if (stateWaitingCheck == value)
                    return;

                stateWaitingCheck = value;
                OnPropertyChanged(nameof(StateWaitingCheck));
            }
        }

        bool stateWaitingRecarga;
        public bool StateWaitingRecarga
        {
            get => stateWaitingRecarga;
            set
            {
                if (stateWaitingRecarga == value)
                    return;

                stateWaitingRecarga = value;
                OnPropertyChanged(nameof(StateWaitingRecarga));
            }
        }

        bool stateWaitingRecargaSelected;
        public bool StateWaitingRecargaSelected
        {
            get => stateWaitingRecargaSelected;
            set
            {
                if (stateWaitingRecargaSelected == value)
                    return;

                stateWaitingRecargaSelected = value;
                // Pending-recharge choice: state 7 with the same reset of Correcto, review date,
                // substitute link and middle step as the other pending states. FechaRecarga is not
                // touched.
                if (stateWaitingRecargaSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 7;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de recarga";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingRecargaSelected));
            }
        }

        bool stateWaitingRetimbre;
        public bool StateWaitingRetimbre
        {
            get => stateWaitingRetimbre;
            set
            {
                if (stateWaitingRetimbre == value)
                    return;

                stateWaitingRetimbre = value;
                OnPropertyChanged(nameof(StateWaitingRetimbre));
            }
        }

        bool stateWaitingRetimbreSelected;
        public bool StateWaitingRetimbreSelected
        {
            get => stateWaitingRetimbreSelected;
            set
            {
                if (stateWaitingRetimbreSelected == value)
                    return;

                stateWaitingRetimbreSelected = value;
                // Pending-retimbre choice: state 6, same reset pattern. FechaRetimbre is not
                // touched.
                if (stateWaitingRetimbreSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 6;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de retimbre";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingRetimbreSelected));
            }
        }

        /// <summary>
        /// Set for original state 4. That branch does not offer temporary replacement again and
        /// leaves it out of EnableSomeActionReplace.
        /// </summary>
        bool stateTemporaryReplaced;
        public bool StateTemporaryReplaced
        {
            get => stateTemporaryReplaced;
            set
            {
                if (stateTemporaryReplaced == value)
                    return;

                stateTemporaryReplaced = value;
                OnPropertyChanged(nameof(StateTemporaryReplaced));
            }
        }

        /// <summary>
        /// Set when the original state is 1, 2, 3, 9 or 14. All of these are shown as correct and
        /// get the same set of follow-up actions.
        /// </summary>
        bool stateCorrect;
        public bool StateCorrect
        {
            get => stateCorrect;
            set
            {
                if (stateCorrect == value)
                    return;

                stateCorrect = value;
                OnPropertyChanged(nameof(StateCorrect));
            }
        }

        bool stateWaitingRepair;
        public bool StateWaitingRepair
        {
            get => stateWaitingRepair;
            set
            {
                if (stateWaitingRepair == value)
                    return;

                stateWaitingRepair = value;
                OnPropertyChanged(nameof(StateWaitingRepair));
            }
        }

        bool stateWaitingRepairSelected;
        public bool StateWaitingRepairSelected
        {
            get => stateWaitingRepairSelected;
            set
            {
                if (stateWaitingRepairSelected == value)
                    return;

                stateWaitingRepairSelected = value;
                // Pending-repair choice: state 12, same reset pattern as the other pending states.
                if (stateWaitingRepairSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 12;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de reparar";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingRepairSelected));
            }
        }

        bool stateWaitingRemove;
        public bool StateWaitingRemove
        {
            get => stateWaitingRemove;
            set
            {
                if (stateWaitingRemove == value)
                    return;

                stateWaitingRemove = value;
                OnPropertyChanged(nameof(StateWaitingRemove));
            }
        }

        bool stateWaitingRemoveSelected;
        public bool StateWaitingRemoveSelected
        {
            get => stateWaitingRemoveSelected;
            set
            {
                if (stateWaitingRemoveSelected == value)
                    return;

                stateWaitingRemoveSelected = value;
                // Pending-removal choice: state 13, same reset pattern. It differs from
                // ActionRemoveSelected, which records the removal itself as state 15.
                if (stateWaitingRemoveSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 13;
                    UserTaskEquipment.EstadoEquipoNombre = "Pendiente de retirar";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(StateWaitingRemoveSelected));
            }
        }

        /// <summary>
        /// Enable* flags start false and are raised only in InitStates. Most come from the matching
        /// Accion* field of EquipmentFamily being non-zero. Repair and remove are switched on
        /// outright in most branches.
        /// </summary>
        bool enableActionInstall;
        public bool EnableActionInstall
        {
            get => enableActionInstall;
            set
            {
                if (enableActionInstall == value)
                    return;

                enableActionInstall = value;
                OnPropertyChanged(nameof(EnableActionInstall));
            }
        }

        bool enableActionRecargar;
        public bool EnableActionRecargar
        {
            get => enableActionRecargar;
            set
            {
                if (enableActionRecargar == value)
                    return;

                enableActionRecargar = value;
                OnPropertyChanged(nameof(EnableActionRecargar));
            }
        }

        bool enableActionRetimbrar;
        public bool EnableActionRetimbrar
        {
            get => enableActionRetimbrar;
            set
            {
                if (enableActionRetimbrar == value)
                    return;

                enableActionRetimbrar = value;
                OnPropertyChanged(nameof(EnableActionRetimbrar));
            }
        }

        bool enableActionReplace;
        public bool EnableActionReplace
        {
            get => enableActionReplace;
            set
            {
                if (enableActionReplace == value)
                    return;

                enableActionReplace = value;
                OnPropertyChanged(nameof(EnableActionReplace));
            }
        }

        bool enableActionReplaceNew;
        public bool EnableActionReplaceNew
        {
            get => enableActionReplaceNew;
            set
            {
                if (enableActionReplaceNew == value)
                    return;

                enableActionReplaceNew = value;
                OnPropertyChanged(nameof(EnableActionReplaceNew));
            }
        }

        bool enableActionReplaceTemp;
        public bool EnableActionReplaceTemp
        {
            get => enableActionReplaceTemp;
            set
            {
                if (enableActionReplaceTemp == value)
                    return;

                enableActionReplaceTemp = value;
                OnPropertyChanged(nameof(EnableActionReplaceTemp));
            }
        }

        bool enableActionCheck;
        public bool EnableActionCheck
        {
            get => enableActionCheck;
            set
            {
                if (enableActionCheck == value)
                    return;

                enableActionCheck = value;
                OnPropertyChanged(nameof(EnableActionCheck));
            }
        }

        bool enableActionRemove;
        public bool EnableActionRemove
        {
            get => enableActionRemove;
            set
            {
                if (enableActionRemove == value)
                    return;

                enableActionRemove = value;
                OnPropertyChanged(nameof(EnableActionRemove));
            }
        }

        /// <summary>
        /// True when at least one replace variant allowed in that branch is enabled. The branches
        /// for states 4 and 8 leave the temporary variant out of the OR.
        /// </summary>
        bool enableSomeActionReplace;
        public bool EnableSomeActionReplace
        {
            get => enableSomeActionReplace;
            set
            {
                if (enableSomeActionReplace == value)
                    return;

                enableSomeActionReplace = value;
                OnPropertyChanged(nameof(EnableSomeActionReplace));
            }
        }

        bool enableActionRepair;
        public bool EnableActionRepair
        {
            get => enableActionRepair;
            set
            {
                if (enableActionRepair == value)
                    return;

                enableActionRepair = value;
                OnPropertyChanged(nameof(EnableActionRepair));
            }
        }


        bool actionInstallSelected;
        public bool ActionInstallSelected
        {
            get => actionInstallSelected;
            set
            {
                if (actionInstallSelected == value)
                    return;

                actionInstallSelected = value;
                // Installing writes state 3 "Correcto" with action 2 "Instalar" and Correcto 1,
                // and clears the substitute link. It also switches StateIncorrectSelected off;
                // that setter does nothing beyond storing and notifying when set to false.
                if (actionInstallSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 2;
                    UserTaskEquipment.AccionNombre = "Instalar";
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionInstallSelected));
            }
        }

        bool actionRecargarSelected;
        public bool ActionRecargarSelected
        {
            get => actionRecargarSelected;
            set
            {
                if (actionRecargarSelected == value)
                    return;

                actionRecargarSelected = value;
                // Recharging also stamps FechaRetimbre and clears all three date errors. The
                // recharge branch of validation therefore passes right after this choice. Nuevo is
                // reset to 0, marking the kept unit as not new.
                if (actionRecargarSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 4;
                    UserTaskEquipment.AccionNombre = "Recargar";
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRecarga = DateTime.UtcNow;
                    UserTaskEquipment.FechaRetimbre = DateTime.UtcNow;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UTEFechaRecargaError = false;
                    UTEFechaRetimbreError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionRecargarSelected));
            }
        }

        bool actionRetimbrarSelected;
        public bool ActionRetimbrarSelected
        {
            get => actionRetimbrarSelected;
            set
            {
                if (actionRetimbrarSelected == value)
                    return;

                actionRetimbrarSelected = value;
                // Stamps FechaRetimbre and FechaRevision but leaves FechaRecarga, and clears only
                // the retimbre and review errors.
                if (actionRetimbrarSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 5;
                    UserTaskEquipment.AccionNombre = "Retimbrar";
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRetimbre = DateTime.UtcNow;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UTEFechaRetimbreError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionRetimbrarSelected));
            }
        }

        bool actionReplaceSelected;
        public bool ActionReplaceSelected
        {
            get => actionReplaceSelected;
            set
            {
                if (actionReplaceSelected == value)
                    return;

                actionReplaceSelected = value;
                if (actionReplaceSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 7;
                    UserTaskEquipment.AccionNombre = "Substituir";
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    // EnableMiddleStep true makes the save open UTEquipmentReplaceDetailsPage
                    // instead of the survey page. EditMode is forced on for that page. The
                    // substitute link is cleared because a permanent replacement does not use it.
                    EnableMiddleStep = true;
                    EditMode = true;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }

                OnPropertyChanged(nameof(ActionReplaceSelected));
                // The combined getter has no backing field, so each of the two permanent replace
                // setters must raise its notification for the value to refresh.
                OnPropertyChanged(nameof(ActionReplaceOrActionReplaceNewSelected));
            }
        }

        bool actionReplaceNewSelected;
        public bool ActionReplaceNewSelected
        {
            get => actionReplaceNewSelected;
            set
            {
                if (actionReplaceNewSelected == value)
                    return;

                actionReplaceNewSelected = value;
                if (actionReplaceNewSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 6;
                    UserTaskEquipment.AccionNombre = "Substituir por nuevo";
                    UserTaskEquipment.Correcto = 1;
                    // Same as ActionReplaceSelected except for action 6 and Nuevo = 1, which marks
                    // the replacement as a new unit.
                    UserTaskEquipment.Nuevo = 1;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = true;
                    EditMode = true;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }

                OnPropertyChanged(nameof(ActionReplaceNewSelected));
                OnPropertyChanged(nameof(ActionReplaceOrActionReplaceNewSelected));
            }
        }

        /// <summary>
        /// True when either permanent replacement is chosen. It changes only through the
        /// notifications raised in those two setters.
        /// </summary>
        public bool ActionReplaceOrActionReplaceNewSelected
        {
            get => ActionReplaceNewSelected || ActionReplaceSelected;
        }

        bool actionReplaceTempSelected;
        public bool ActionReplaceTempSelected
        {
            get => actionReplaceTempSelected;
            set
            {
                if (actionReplaceTempSelected == value)
                    return;

                actionReplaceTempSelected = value;
                // Unlike the other choices, this one keeps IdEquipoSub and its name, because
                // validation requires a substitute id for this action and a value picked earlier
                // must survive. The state becomes 4 "Substituido" with Correcto 0, and there is no
                // middle step.
                if (actionReplaceTempSelected)
                {
                    UserTaskEquipment.IdEstadoEquipo = 4;
                    UserTaskEquipment.EstadoEquipoNombre = "Substituido";
                    UserTaskEquipment.IdAccion = 1;
                    UserTaskEquipment.AccionNombre = "Substituir temporalmente";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionReplaceTempSelected));
            }
        }

        bool stateCorrectSelected;
        public bool StateCorrectSelected
        {
            get => stateCorrectSelected;
            set
            {
                if (stateCorrectSelected == value)
                    return;

                stateCorrectSelected = value;
                if (stateCorrectSelected)
                {
                    // Marks the item correct without choosing an action; IdAccion is left as it
                    // was. Nuevo is reset and the substitute link cleared.
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UTEFechaRevisionError = false;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }

                OnPropertyChanged(nameof(StateCorrectSelected));
            }
        }

        bool actionRepairSelected;
        public bool ActionRepairSelected
        {
            get => actionRepairSelected;
            set
            {
                if (actionRepairSelected == value)
                    return;

                actionRepairSelected = value;
                if (actionRepairSelected)
                {
                    // Repair keeps state 3 with Correcto 1 and action 8, clears the substitute
                    // link and goes to the survey page.
                    UserTaskEquipment.IdEstadoEquipo = 3;
                    UserTaskEquipment.EstadoEquipoNombre = "Correcto";
                    UserTaskEquipment.IdAccion = 8;
                    UserTaskEquipment.AccionNombre = "Reparar";
                    UserTaskEquipment.Correcto = 1;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionRepairSelected));
            }
        }

        bool actionRemoveSelected;
        public bool ActionRemoveSelected
        {
            get => actionRemoveSelected;
            set
            {
                if (actionRemoveSelected == value)
                    return;

                actionRemoveSelected = value;
                if (actionRemoveSelected)
                {
                    // Removal records state 15 "Retirado" with action 9 and Correcto 0, and clears
                    // the substitute link.
                    UserTaskEquipment.IdEstadoEquipo = 15;
                    UserTaskEquipment.EstadoEquipoNombre = "Retirado";
                    UserTaskEquipment.IdAccion = 9;
                    UserTaskEquipment.AccionNombre = "Retirar";
                    UserTaskEquipment.Correcto = 0;
                    UserTaskEquipment.Nuevo = 0;
                    UserTaskEquipment.FechaRevision = DateTime.UtcNow;
                    UserTaskEquipment.IdEquipoSub = null;
                    UserTaskEquipment.EquipoSubNombre = "";
                    UserTaskEquipment.IdTempEquipoSub = null;
                    EnableMiddleStep = false;
                    StateIncorrectSelected = false;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionRemoveSelected));
            }
        }

        bool someActionReplaceSelected;
        public bool SomeActionReplaceSelected
        {
            get => someActionReplaceSelected;
            set
            {
                if (someActionReplaceSelected == value)
                    return;

                someActionReplaceSelected = value;

                // Group toggle for the replace variants. Turning it on clears the incorrect-state
                // choice. Turning it off clears all three variants, but that only resets their
                // flags; the values they wrote to the record remain.
                if (someActionReplaceSelected)
                {
                    StateIncorrectSelected = false;
                }
                else
                {
                    ActionReplaceSelected = false;
                    ActionReplaceNewSelected = false;
                    ActionReplaceTempSelected = false;
                }

                OnPropertyChanged(nameof(SomeActionReplaceSelected));
            }
        }

        bool actionCheckSelected;
        public bool ActionCheckSelected
        {
            get => actionCheckSelected;
            set
            {
                if (actionCheckSelected == value)
                    return;

                actionCheckSelected = value;
                // Only records action 3 "Revisar". State, Correcto and dates come from a separate
                // state choice such as StateCorrectSelected or StateIncorrectSelected.
                if (actionCheckSelected)
                {
                    UserTaskEquipment.IdAccion = 3;
                    UserTaskEquipment.AccionNombre = "Revisar";

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }
                OnPropertyChanged(nameof(ActionCheckSelected));
            }
        }

        bool stateIncorrectSelected;
        public bool StateIncorrectSelected
        {
            get => stateIncorrectSelected;
            set
            {
                if (stateIncorrectSelected == value)
                    return;

                stateIncorrectSelected = value;
                if (stateIncorrectSelected)
                {
                    // Only sets Correcto to 0. The action setters other than ActionCheckSelected,
                    // and also StateCorrectSelected and SomeActionReplaceSelected, switch this off
                    // when turned on, so it does not stay on beside them.
                    UserTaskEquipment.Correcto = 0;

                    MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_ACTION_SELECTED);
                }

                OnPropertyChanged(nameof(StateIncorrectSelected));
            }
        }

        #region Inits

        /// <summary>
        /// Runs in two passes. The first picks the display state and allowed actions from the
        /// original record's state. The second restores the action already saved on the working
        /// record. SetUpMenu runs only after every flag is settled.
        /// </summary>
        public void InitStates()
        {
            //States init
            if (UserTaskEquipmentOriginal.IdEstadoEquipo != null)
            {
                // Example: original state 6, with a family whose AccionRetimbrado and
                // AccionSubstituirTemp are non-zero and the other Accion* fields are zero. This
                // makes retimbre, temporary replace, EnableSomeActionReplace, repair and remove
                // available, while recharge, check and install stay false.
                switch (UserTaskEquipmentOriginal.IdEstadoEquipo)
                {
                    case 1:
                    case 2:
                    case 3:
                    case 9:
                    case 14:
                        StateCorrect = true;

                        //Actions init
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew || EnableActionReplaceTemp;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    // Already temporarily replaced, so only permanent replacement feeds
                    // EnableSomeActionReplace.
                    case 4:
                        StateTemporaryReplaced = true;

                        //Actions init
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    case 5:
                        StateWaitingCheck = true;

                        //Actions init
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew || EnableActionReplaceTemp;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    case 6:
                        StateWaitingRetimbre = true;

                        //Actions init
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceTemp || EnableActionReplaceNew;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    case 7:
                        StateWaitingRecarga = true;

                        //Actions init
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceTemp || EnableActionReplaceNew;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    // Outdated: no recharge, retimbre, check or repair. Only permanent replacement
                    // or removal are offered.
                    case 8:
                        StateOutdated = true;

                        //Actions init
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew;
                        EnableActionRemove = true;
                        break;
                    case 10:
                        StateWaitingReplace = true;

                        //Actions init
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableActionRepair = true;
                        break;
                    // Pending installation allows only install and check. Install is enabled on
                    // this path, in the default case and in the no-state branch, and nowhere else
                    // in the first pass.
                    case 11:
                        StateWaitingInstall = true;

                        //Actions init
                        EnableActionInstall = EquipmentFamily.AccionInstalar != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        break;
                    case 12:
                        StateWaitingRepair = true;

                        //Actions init
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew || EnableActionReplaceTemp;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                    // Pending removal offers only check and remove.
                    case 13:
                        StateWaitingRemove = true;

                        //Actions init
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableActionRemove = true;
                        break;
                    // Unrecognised codes get the same treatment as a record with no state, handled
                    // by the else branch below.
                    default:
                        StateWaitingCheck = true;

                        //Actions init
                        EnableActionInstall = EquipmentFamily.AccionInstalar != 0;
                        EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                        EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                        EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                        EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                        EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                        EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                        EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew || EnableActionReplaceTemp;
                        EnableActionRepair = true;
                        EnableActionRemove = true;
                        break;
                }
            }
            else
            {
                StateWaitingCheck = true;

                //Actions init
                EnableActionInstall = EquipmentFamily.AccionInstalar != 0;
                EnableActionRecargar = EquipmentFamily.AccionRecargado != 0;
                EnableActionRetimbrar = EquipmentFamily.AccionRetimbrado != 0;
                EnableActionReplace = EquipmentFamily.AccionSubstituir != 0;
                EnableActionReplaceNew = EquipmentFamily.AccionSubstituirNuevo != 0;
                EnableActionReplaceTemp = EquipmentFamily.AccionSubstituirTemp != 0;
                EnableActionCheck = EquipmentFamily.AccionCorrecto != 0;
                EnableSomeActionReplace = EnableActionReplace || EnableActionReplaceNew || EnableActionReplaceTemp;
                EnableActionRepair = true;
                EnableActionRemove = true;
            }

            //Actions init
            if (UserTaskEquipment.IdAccion != null)
            {
                // Sets the backing fields, not the properties. Restoring a saved choice therefore
                // does not re-stamp dates, rewrite the state or send a message, and raises no
                // PropertyChanged for the selection. The matching Enable flag is forced on so the
                // saved action stays visible even when the first pass did not allow it. For
                // example, IdAccion 4 with original state 11 adds recharge to install and check.
                // Values outside 1 to 9 select nothing.
                switch (UserTaskEquipment.IdAccion)
                {
                    case 1:
                        actionReplaceTempSelected = true;
                        EnableActionReplaceTemp = true;
                        EnableSomeActionReplace = true;
                        break;
                    case 2:
                        actionInstallSelected = true;
                        EnableActionInstall = true;
                        break;
                    case 3:
                        actionCheckSelected = true;
                        EnableActionCheck = true;
                        break;
                    case 4:
                        actionRecargarSelected = true;
                        EnableActionRecargar = true;
                        break;
                    case 5:
                        actionRetimbrarSelected = true;
                        EnableActionRetimbrar = true;
                        break;
                    case 6:
                        actionReplaceNewSelected = true;
                        EnableActionReplaceNew = true;
                        EnableSomeActionReplace = true;
                        break;
                    case 7:
                        actionReplaceSelected = true;
                        EnableActionReplace = true;
                        EnableSomeActionReplace = true;
                        break;
                    case 8:
                        actionRepairSelected = true;
                        EnableActionRepair = true;
                        break;
                    case 9:
                        actionRemoveSelected = true;
                        EnableActionRemove = true;
                        break;
                }
            }

            // Called once per construction, after both passes, so it sees the final Enable and
            // selection flags.
            SetUpMenu();
        }


        #endregion

        #region Save UTE

        async Task SaveUTEAsync()
        {
            // Validation runs before IsBusy is set. A failed check returns without entering the
            // try, so the finally block is not reached and there is no change message and no
            // navigation.
            if (IsBusy)
                return;

            if (!CheckAllRequiredDataIsSubmitted())
                return;

            bool stopProcess = false;

            try
            {
                IsBusy = true;

                // The service's returned record replaces the working copy. The local Equipment
                // update, the change message and the next page all use the saved version.
                UserTaskEquipment = await DataService.SaveUTEAsync(UserTaskEquipment);
                DependencyService.Get<IMessage>().LongAlert("Datos del equipo guardados");
                try
                {
                    // A failure while mirroring into the local Equipment table is caught here. It
                    // shows no alert and does not stop the navigation in the finally block.
                    await CreateUpdateEquipment();
                }
                catch (Exception)
                {
                }
            }
            catch (ErpCustomException ex)
            {
                // When the exception asks to stop, a blocking alert is shown and stopProcess keeps
                // the finally block from navigating. Otherwise only a toast is shown, stopProcess
                // stays false, and the finally block still opens the next page.
                if (ex.StopProcess)
                {
                    stopProcess = true;
                    await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
                    return;
                }
                DependencyService.Get<IMessage>().LongAlert(ex.Message);
                return; //Si ha habido una excepción, continuar con el proceso
            }
            catch (Exception ex)
            {
                // Any other exception stops the flow and shows its message in a blocking alert.
                stopProcess = true;
                await Application.Current.MainPage.DisplayAlert("Atención", ex.Message, "Ok");
                return;
            }
            finally
            {
                // Runs on every path through the try, including the returns inside the catch
                // blocks. The busy flag is cleared and EVENT_UTE_CHANGED is sent with the current
                // working record whether or not the save succeeded.
                IsBusy = false;
                MessagingCenter.Send<object>(UserTaskEquipment, App.EVENT_UTE_CHANGED);

                if (!stopProcess)
                {
                    // EnableMiddleStep is true only after a replace or replace-with-new choice.
                    // Those go to the replacement details page and every other choice goes to the
                    // survey page. Both pushes are queued onto the main thread, since this point
                    // is reached after awaited work.
                    if (EnableMiddleStep)
                    {
                        Device.BeginInvokeOnMainThread(async () => await Navigation.PushAsync(new UTEquipmentReplaceDetailsPage(UserTaskEquipment, TaskIsFinished, idClienteUT, EquipmentFamily, EditMode, UserTaskEquipmentOriginal)));
                    }
                    else
                    {
                        Device.BeginInvokeOnMainThread(async () => await Navigation.PushAsync(new UTEquipmentSurveyPage(UserTaskEquipment, TaskIsFinished, EquipmentFamily, EditMode, UserTaskEquipmentOriginal)));
                    }
                }
            }
        }

        #endregion

        #region Validations

        /// <summary>
        /// Error flags bound to the form to mark missing data. CheckAllRequiredDataIsSubmitted sets
        /// them, and the choice setters clear the date errors when they stamp the related date.
        /// </summary>
        bool uTEActionError;
        public bool UTEActionError
        {
            get => uTEActionError;
            set
            {
                if (uTEActionError == value)
                    return;

                uTEActionError = value;
                OnPropertyChanged(nameof(UTEActionError));
            }
        }

        bool uTESerialNumberError;
        public bool UTESerialNumberError
        {
            get => uTESerialNumberError;
            set
            {
                if (uTESerialNumberError == value)
                    return;

                uTESerialNumberError = value;
                OnPropertyChanged(nameof(UTESerialNumberError));
            }
        }

        bool uTETypeError;
        public bool UTETypeError
        {
            get => uTETypeError;
            set
            {
                if (uTETypeError == value)
                    return;

                uTETypeError = value;
                OnPropertyChanged(nameof(UTETypeError));
            }
        }

        /// <summary>
        /// Set when temporary replacement is chosen but the record has no IdEquipoSub.
        /// </summary>
        bool uTETempReplaceSerialNumberError;
        public bool UTETempReplaceSerialNumberError
        {
            get => uTETempReplaceSerialNumberError;
            set
            {
                if (uTETempReplaceSerialNumberError == value)
                    return;

                uTETempReplaceSerialNumberError = value;
                OnPropertyChanged(nameof(UTETempReplaceSerialNumberError));
            }
        }

        bool uTEFechaRecargaError;
        public bool UTEFechaRecargaError
        {
            get => uTEFechaRecargaError;
            set
            {
                if (uTEFechaRecargaError == value)
                    return;

                uTEFechaRecargaError = value;
                OnPropertyChanged(nameof(UTEFechaRecargaError));
            }
        }

        bool uTEFechaRetimbreError;
        public bool UTEFechaRetimbreError
        {
            get => uTEFechaRetimbreError;
            set
            {
                if (uTEFechaRetimbreError == value)
                    return;

                uTEFechaRetimbreError = value;
                OnPropertyChanged(nameof(UTEFechaRetimbreError));
            }
        }

        bool uTEFechaRevisionError;
        public bool UTEFechaRevisionError
        {
            get => uTEFechaRevisionError;
            set
            {
                if (uTEFechaRevisionError == value)
                    return;

                uTEFechaRevisionError = value;
                OnPropertyChanged(nameof(UTEFechaRevisionError));
            }
        }

        /// <summary>
        /// Branches are tried in order and only the first matching selected action applies; if
        /// several action flags are on, the earlier branch wins. Each branch sets only the error
        /// flags it checks, so flags from other branches keep their last value.
        /// </summary>
        protected bool CheckAllRequiredDataIsSubmitted()
        {
            bool allRequiredData = true;

            // Fails when none of the nine actions is chosen. Picking only a pending state, or only
            // the correct or incorrect state, stops here and leaves the other error flags as they
            // were.
            UTEActionError = !ActionCheckSelected && !ActionInstallSelected && !ActionRecargarSelected && !ActionRetimbrarSelected
                && !ActionReplaceSelected && !ActionReplaceNewSelected && !ActionReplaceTempSelected && !ActionRepairSelected && !ActionRemoveSelected;
            if (UTEActionError)
                return false;

            if (ActionCheckSelected || ActionInstallSelected)
            {
                UTEFechaRevisionError = UserTaskEquipment.FechaRevision == null;
                allRequiredData = !UTEFechaRevisionError;
            }
            else if (ActionRecargarSelected)
            {
                // A restored action is set through its field, so a saved recharge without
                // FechaRecarga arrives here with null. Example: FechaRecarga null and
                // FechaRevision set gives UTEFechaRecargaError true, UTEFechaRevisionError false,
                // and a result of false.
                UTEFechaRecargaError = UserTaskEquipment.FechaRecarga == null;
                UTEFechaRevisionError = UserTaskEquipment.FechaRevision == null;
                allRequiredData = !UTEFechaRecargaError && !UTEFechaRevisionError;
            }
            else if (ActionRetimbrarSelected)
            {
                UTEFechaRetimbreError = UserTaskEquipment.FechaRetimbre == null;
                UTEFechaRevisionError = UserTaskEquipment.FechaRevision == null;
                allRequiredData = !UTEFechaRetimbreError && !UTEFechaRevisionError;
            }
            else if (ActionReplaceSelected || ActionReplaceNewSelected)
            {
                // Permanent replacement needs a type, a review date, and an equipment with both an
                // id and a non-empty name. Example: IdEquipo 7 with an empty EquipoNombre still
                // sets UTESerialNumberError.
                UTETypeError = UserTaskEquipment.IdTipoEquipo == null;
                UTEFechaRevisionError = UserTaskEquipment.FechaRevision == null;
                UTESerialNumberError = (UserTaskEquipment.IdEquipo == null || string.IsNullOrEmpty(UserTaskEquipment.EquipoNombre));
                allRequiredData = !UTETypeError && !UTEFechaRevisionError && !UTESerialNumberError;
            }
            else if (ActionReplaceTempSelected)
            {
                // Temporary replacement needs a substitute id and a review date. Its setter keeps
                // IdEquipoSub, so an id picked before choosing the action still counts.
                UTETempReplaceSerialNumberError = UserTaskEquipment.IdEquipoSub == null;
                UTEFechaRevisionError = UserTaskEquipment.FechaRevision == null;
                allRequiredData = !UTETempReplaceSerialNumberError && !UTEFechaRevisionError;
            }
            else
            {
                // Reached only when repair or remove is the chosen action, since every other
                // action has its own branch above. All error flags are cleared and the result is
                // true.
                UTETypeError = false;
                UTESerialNumberError = false;
                UTETempReplaceSerialNumberError = false;
                UTEFechaRevisionError = false;
                UTEFechaRetimbreError = false;
                UTEFechaRecargaError = false;
                UTEActionError = false;
                allRequiredData = true;
            }
            return allRequiredData;

        }
        #endregion

        #region Access to DB tables

        // Load equipment data from db
        public void LoadEquipmentData(int idEquipment)
        {
            // Blocks on the asynchronous read through Result, then overwrites the working record's
            // brand, model, type, dates, photo name and measurements with the stored equipment's
            // values. Location, vehicle, zone and client fields are not copied.
            var equipmentFromDB = DbConnection.GetAsync<Equipment>(idEquipment).Result;
            UserTaskEquipment.IdMarca = equipmentFromDB.IdMarca;
            UserTaskEquipment.MarcaNombre = equipmentFromDB.MarcaNombre;
            UserTaskEquipment.IdModelo = equipmentFromDB.IdModelo;
            UserTaskEquipment.ModeloNombre = equipmentFromDB.ModeloNombre;
            UserTaskEquipment.IdTipoEquipo = equipmentFromDB.IdTipoEquipo;
            UserTaskEquipment.TipoEquipoNombre = equipmentFromDB.TipoEquipoNombre;
            UserTaskEquipment.FechaCaducidad = equipmentFromDB.FechaCaducidad;
            UserTaskEquipment.FechaRecarga = equipmentFromDB.FechaRecarga;
            UserTaskEquipment.FechaRetimbre = equipmentFromDB.FechaRetimbre;
            UserTaskEquipment.FechaRevision = equipmentFromDB.FechaRevision;
            UserTaskEquipment.FotoNombre = equipmentFromDB.FotoNombre;
            UserTaskEquipment.BotiPeso = equipmentFromDB.BotiPeso;
            UserTaskEquipment.ExtPresion = equipmentFromDB.ExtPresion;
            UserTaskEquipment.ExtPeso = equipmentFromDB.ExtPeso;
            UserTaskEquipment.RPM = equipmentFromDB.RPM;
            UserTaskEquipment.Caudal = equipmentFromDB.Caudal;
            UserTaskEquipment.Temperatura = equipmentFromDB.Temperatura;
            UserTaskEquipment.IntensidadBateria = equipmentFromDB.IntensidadBateria;
            UserTaskEquipment.Presion = equipmentFromDB.Presion;
        }

        public async Task CreateUpdateEquipment()
        {
            // Copies the working record onto the local Equipment row with the same id. It updates
            // the row when one is found and inserts a new row otherwise.
            Equipment equipamientoXCliente = new Equipment();
            bool update = true;

            // Nothing is written when the record has no equipment id or the id is 0.
            if (UserTaskEquipment.IdEquipo == null || UserTaskEquipment.IdEquipo == 0)
            {
                return;
            }
            else
            {
                equipamientoXCliente = await DbConnection.Table<Equipment>().Where(e => e.Id == UserTaskEquipment.IdEquipo).FirstOrDefaultAsync();

                // No matching row: a fresh Equipment is filled from the record and inserted
                // instead of updated.
                if (equipamientoXCliente == null)
                {
                    equipamientoXCliente = new Equipment();
                    update = false;
                }
            }

            // IdTemp takes the record's IdTempEquipo. The client id and name come from Client
            // rather than from the record.
            equipamientoXCliente.IdTemp = UserTaskEquipment.IdTempEquipo;
            equipamientoXCliente.IdMarca = UserTaskEquipment.IdMarca;
            equipamientoXCliente.MarcaNombre = UserTaskEquipment.MarcaNombre;
            equipamientoXCliente.IdModelo = UserTaskEquipment.IdModelo;
            equipamientoXCliente.ModeloNombre = UserTaskEquipment.ModeloNombre;
            equipamientoXCliente.IdTipoEquipo = UserTaskEquipment.IdTipoEquipo;
            equipamientoXCliente.TipoEquipoNombre = UserTaskEquipment.TipoEquipoNombre;
            equipamientoXCliente.IdEstadoEquipo = UserTaskEquipment.IdEstadoEquipo;
            equipamientoXCliente.EstadoEquipoNombre = UserTaskEquipment.EstadoEquipoNombre;
            equipamientoXCliente.FechaCaducidad = UserTaskEquipment.FechaCaducidad;
            equipamientoXCliente.FechaRecarga = UserTaskEquipment.FechaRecarga;
            equipamientoXCliente.FechaRetimbre = UserTaskEquipment.FechaRetimbre;
            equipamientoXCliente.FechaRevision = UserTaskEquipment.FechaRevision;
            equipamientoXCliente.Situacion = UserTaskEquipment.Situacion;
            equipamientoXCliente.Kms = UserTaskEquipment.Kms;
            equipamientoXCliente.Vehiculo = UserTaskEquipment.Vehiculo;
            equipamientoXCliente.Foto = UserTaskEquipment.Foto;
            equipamientoXCliente.FotoNombre = UserTaskEquipment.FotoNombre;
            equipamientoXCliente.BotiPeso = UserTaskEquipment.BotiPeso;
            equipamientoXCliente.ExtPresion = UserTaskEquipment.ExtPresion;
            equipamientoXCliente.ExtPeso = UserTaskEquipment.ExtPeso;
            equipamientoXCliente.ClienteZonaCodigo = UserTaskEquipment.ClienteZonaCodigo;
            equipamientoXCliente.ClienteZonaNombre = UserTaskEquipment.ClienteZonaNombre;
            equipamientoXCliente.IdClienteZona = UserTaskEquipment.IdClienteZona;
            equipamientoXCliente.RPM = UserTaskEquipment.RPM;
            equipamientoXCliente.Caudal = UserTaskEquipment.Caudal;
            equipamientoXCliente.Temperatura = UserTaskEquipment.Temperatura;
            equipamientoXCliente.IntensidadBateria = UserTaskEquipment.IntensidadBateria;
            equipamientoXCliente.Presion = UserTaskEquipment.Presion;
            equipamientoXCliente.IdCliente = Client.Id;
            equipamientoXCliente.ClienteNombre = Client.Nombre;

            // update was cleared only when the lookup found no row, so an existing row is always
            // updated in place.
            if (update)
            {
                await DbConnection.UpdateAsync(equipamientoXCliente);
            }
            else
            {
                await DbConnection.InsertAsync(equipamientoXCliente);
            }
        }
        #endregion
    }
}
