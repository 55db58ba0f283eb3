/*
 * Backs the multi-step equipment audit screens with shared state and lookups: the task-equipment
 * record being edited, its equipment family, the edit and finished flags, and the middle-step
 * switch. Bindable properties raise change notifications, and each inverted flag re-raises its
 * companion so views bound to either side refresh together. Lookup methods read brands, models,
 * equipment types and equipment synchronously from the local database and return plain lists. The
 * range collections are created empty in the constructor, and three navigation methods each return
 * to one step page.
 */
using Erp.Views;
using Erp.Models;
using MvvmHelpers;
using System;
using System.Collections.Generic;
using System.Linq;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class BaseUTEAuditViewModel : BaseViewModel
    {
        protected bool editMode;
        protected bool taskIsFinished;
        /// <summary>
        /// Client id used by GetEquipments for both the owner filter and the exclusion subquery; it
        /// keeps its default of 0 until assigned.
        /// </summary>
        protected int idClienteUT;
        protected bool enableMiddleStep;
        /// <summary>
        /// Starts as an empty instance so bindings and SetUpMenu read a non-null object until a
        /// real record is assigned.
        /// </summary>
        protected UserTaskEquipment userTaskEquipment = new UserTaskEquipment();
        protected EquipmentFamily equipmentFamily = new EquipmentFamily();

        public BaseUTEAuditViewModel() : base()
        {
            Brands = new ObservableRangeCollection<Brand>();
            Models = new ObservableRangeCollection<Model>();
            EquipmentTypes = new ObservableRangeCollection<EquipmentType>();
            Equipments = new ObservableRangeCollection<Equipment>();
        }

        public UserTaskEquipment UserTaskEquipment
        {
            get => userTaskEquipment;
            set
            {
                if (userTaskEquipment == value)
                    return;
                userTaskEquipment = value;
                OnPropertyChanged(nameof(UserTaskEquipment));
            }
        }

        public UserTaskEquipment UserTaskEquipmentOriginal { get; set; }

        public bool EditMode
        {
            get => editMode;
            set
            {
                if (editMode == value)
                    return;
                editMode = value;
                OnPropertyChanged(nameof(EditMode));
                // ReviewMode is computed from EditMode, so it must be announced here or views
                // bound to it keep the old value.
                OnPropertyChanged(nameof(ReviewMode));
            }
        }

        public bool ReviewMode => !EditMode;

        public bool TaskIsFinished
        {
            get => taskIsFinished;
            set
            {
                if (taskIsFinished == value)
                    return;
                taskIsFinished = value;
                OnPropertyChanged(nameof(TaskIsFinished));
                // TaskIsActive has no setter of its own, so its change is raised here.
                OnPropertyChanged(nameof(TaskIsActive));
            }
        }

        public bool TaskIsActive => !TaskIsFinished;


        public EquipmentFamily EquipmentFamily
        {
            get => equipmentFamily;
            set
            {
                if (equipmentFamily == value)
                    return;
                equipmentFamily = value;
                OnPropertyChanged(nameof(EquipmentFamily));
            }
        }

        protected UserClient Client { get; set; }

        public bool EnableMiddleStep
        {
            get => enableMiddleStep;
            set
            {
                if (enableMiddleStep == value)
                    return;
                enableMiddleStep = value;
                OnPropertyChanged(nameof(EnableMiddleStep));
            }
        }

        protected void ChangeEnableMiddleStep(object sender)
        {
            // The as cast yields null for any other sender type, and SetUpMenu then throws when it
            // reads IdAccion.
            UserTaskEquipment = sender as UserTaskEquipment;
            SetUpMenu();
        }

        /// <summary>
        /// Only ever turns EnableMiddleStep on: with IdAccion 6 or 7 and EditMode true it becomes
        /// true, and every other combination leaves its current value untouched, so an earlier true
        /// is not cleared here.
        /// </summary>
        public void SetUpMenu()
        {
            if (UserTaskEquipment.IdAccion == 6 || UserTaskEquipment.IdAccion == 7)
            {
                if (EditMode == true)
                {
                    EnableMiddleStep = true;
                }
            }
        }

        public ObservableRangeCollection<EquipmentType> EquipmentTypes { get; protected set; }
        /// <summary>
        /// Blocks on the async query through Result; no matching family gives an empty list.
        /// </summary>
        public List<EquipmentType> GetEquipmentTypes(int idFamiliaTipoEquipo)
        {
            return DbConnection.Table<EquipmentType>()
                .Where(eT => eT.IdFamiliaTipoEquipo == idFamiliaTipoEquipo)
                .ToListAsync().Result;
        }

        public ObservableRangeCollection<Equipment> Equipments { get; private set; }

        public List<Equipment> GetEquipments(int? idTipoEquipo = null)
        {
            //Equipos que corresponden con el padre. Únicamente se muestran los equipos que pertenezcan a cliente 1 y a mi cliente asignado
            string query;
            object[] args;
            if (idTipoEquipo != null)
            {
                // Returns equipment of the given type owned by client 1 or idClienteUT, minus
                // idClienteUT's equipment already linked to a UserTaskEquipment; because the
                // subquery filters on idClienteUT, linked client-1 equipment stays listed.
                // Placeholders bind in order: type, owner, excluded owner.
                query = "select * from Equipment EQ where EQ.IdTipoEquipo == ? and (EQ.IdCliente == 1 or EQ.IdCliente == ? ) and EQ.Id not in (select EQ.Id from Equipment EQ inner join UserTaskEquipment UTE on EQ.Id = UTE.IdEquipo where EQ.IdCliente == ?)";
                args = new object[] { idTipoEquipo, idClienteUT, idClienteUT };
            }
            else
            {
                // Same filter without the type condition, so both placeholders take idClienteUT.
                query = "select * from Equipment EQ where (EQ.IdCliente == 1 or EQ.IdCliente == ? ) and EQ.Id not in (select EQ.Id from Equipment EQ inner join UserTaskEquipment UTE on EQ.Id = UTE.IdEquipo where EQ.IdCliente == ?)";
                args = new object[] { idClienteUT, idClienteUT };
            }

            return DbConnection.QueryAsync<Equipment>(query, args)
                .Result;
        }

        public ObservableRangeCollection<Brand> Brands { get; protected set; }

        /// <summary>
        /// Obtiene las marcas
        /// </summary>
        /// <returns>Lista de marcas</returns>
        public List<Brand> GetBrands()
        {
            return DbConnection.Table<Brand>().ToListAsync().Result;
        }

        public ObservableRangeCollection<Model> Models { get; protected set; }

        public List<Model> GetModels(int? idMarca)
        {
            List<Model> result;
            // Three cases: null returns every model, 0 returns an empty list without querying, and
            // any other id filters by IdMarca, so idMarca 4 returns only models with IdMarca 4.
            if (idMarca.HasValue && idMarca.Value != 0)
            {
                result = DbConnection.Table<Model>()
                    .Where(model => model.IdMarca == idMarca)
                    .ToListAsync().Result;
            }
            else if (idMarca.HasValue && idMarca.Value == 0)
            {
                result = new List<Model>();
            }
            else
            {
                result = DbConnection.Table<Model>().ToListAsync().Result;
            }

            return result;
        }

        /// <summary>
        /// Each step method passes its page type to the inherited PopUntilDestination and awaits
        /// it.
        /// </summary>
        public async System.Threading.Tasks.Task GoToFirstStepAsync()
        {
            await PopUntilDestination(typeof(UTEquipmentDetailsPage));
        }

        public async System.Threading.Tasks.Task GoToSecondStepAsync()
        {
            await PopUntilDestination(typeof(UTEquipmentActionsPage));
        }

        public async System.Threading.Tasks.Task GoToSecondBisStepAsync()
        {
            await PopUntilDestination(typeof(UTEquipmentReplaceDetailsPage));
        }
    }
}
