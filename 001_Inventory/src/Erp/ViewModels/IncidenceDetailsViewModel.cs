/*
 * Holds the state behind the incidence form, either for a blank incidence belonging to the current
 * user or for an existing one passed in. Picker choices are written straight into the Incidence
 * fields, and SaveIncidenceAsync sends the object through DataService. Open/closed and
 * new/existing flags tell the view which parts to allow.
 */
using Erp.Models;
using Erp.Services;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    class IncidenceDetailsViewModel : BaseViewModel
    {
        #region Variables

        #endregion
        #region Constructors
        /// <summary>
        /// Builds a blank incidence for the logged-in user with its numeric flags at 0. The
        /// Incidence setter first sets the title to "#0"; the title set a few lines below replaces
        /// it.
        /// </summary>
        public IncidenceDetailsViewModel()
        {
            Incidence = new Incidence()
            {
                Id = 0,
                IdUsuario = app.UserID,
                UsuarioNombre =app.UserName,
                IdElemento = 0,
                AutorizadoCalidad = 0,
                AutorizadoGerente = 0,
                Acabada = 0,
                Correcto =0,
            };
            IncidenceIsOpen = true;
            IncidenceIsNew = true;
            Title = "Nueva incidencia";

            SaveIncidenceCommand = new Command(async () => await SaveIncidenceAsync());
            // Clients raises no change notification, so it is filled here in the constructor.
            GetAllClients();
        }

        /// <summary>
        /// this() runs first, setting up the blank incidence, the command and the client list; then
        /// the passed incidence replaces the blank one, and its setter puts the incidence's Id in
        /// the title.
        /// </summary>
        public IncidenceDetailsViewModel(Incidence incidence) : this()
        {
            Incidence = incidence;
            // A null or 0 Acabada counts as open; any other value as closed.
            IncidenceIsOpen = Incidence.Acabada == null || Incidence.Acabada == 0;
            IncidenceIsNew = false;
        }

        #endregion

        public ICommand SaveIncidenceCommand { get; }

        #region Event Handling

        Incidence incidence = new Incidence();
        public Incidence Incidence
        {
            get { return incidence; }
            set
            {
                if (incidence == value)
                    return;


                incidence = value;
                // Each new value also renames the page after that incidence's Id.
                Title = $"Detalles de la incidencia #{Incidence.Id}";
                OnPropertyChanged(nameof(Incidence));
            }
        }

        bool incidenceIsOpen;
        public bool IncidenceIsOpen
        {
            get { return incidenceIsOpen; }
            set
            {
                if (incidenceIsOpen == value)
                    return;
                incidenceIsOpen = value;
                OnPropertyChanged(nameof(IncidenceIsOpen));
                OnPropertyChanged(nameof(IncidenceIsClosed));

            }
        }

        public bool IncidenceIsClosed => !IncidenceIsOpen;

        bool incidenceIsNew;
        public bool IncidenceIsNew
        {
            get { return incidenceIsNew; }
            set
            {
                if (incidenceIsNew == value)
                    return;
                incidenceIsNew = value;
                OnPropertyChanged(nameof(IncidenceIsNew));
                OnPropertyChanged(nameof(IncidenceIsNotNew));
            }
        }

        public bool IncidenceIsNotNew => !IncidenceIsNew;

        KeyValuePair<int,string> selectedCategory;
        public KeyValuePair<int, string> SelectedCategory
        {
            get { return selectedCategory; }
            set
            {
                // Both key and value are compared; a new choice copies its Id and name into the
                // incidence's category fields.
                if (selectedCategory.Key == value.Key && selectedCategory.Value == value.Value)
                    return;
                selectedCategory = value;
                Incidence.IdCategoriaConformidad = selectedCategory.Key;
                Incidence.CategoriaConformidadNombre = selectedCategory.Value;
                OnPropertyChanged(nameof(SelectedCategory));
            }
        }

        KeyValuePair<int, string> selectedClient;
        public KeyValuePair<int, string> SelectedClient
        {
            get { return selectedClient; }
            set
            {
                if (selectedClient.Key == value.Key && selectedClient.Value == value.Value)
                    return;
                selectedClient = value;
                // The chosen client's Id and name go into Incidence.IdCliente and ClienteNombre.
                Incidence.IdCliente = selectedClient.Key;
                Incidence.ClienteNombre = selectedClient.Value;
                OnPropertyChanged(nameof(SelectedClient));
            }
        }

        public List<KeyValuePair<int, string>> Clients { get; set; }

        /// <summary>
        /// For combo box binding usage
        /// </summary>
        public void GetAllClients()
        {
            var userClients = DbConnection.Table<UserClient>().ToListAsync().Result;
            // Sorted by Nombre and reduced to Id/name pairs for the picker.
            Clients = userClients.OrderBy(c => c.Nombre).Select(c => new KeyValuePair<int, string>(c.Id, c.Nombre)).ToList();
        }

        async Task SaveIncidenceAsync()
        {
            if (IsBusy) return;

            try
            {
                IsBusy = true;
                var status = await DataService.SaveIncidenceAsync(Incidence);
                // A nonzero status counts as success and switches the form to existing mode; a 0
                // status leaves it new and shows no message.
                if(status != 0)
                {
                    IncidenceIsNew = false;
                    DependencyService.Get<IMessage>().LongAlert("Incidencia creada");
                }

            }
            catch (System.Exception ex)
            {
                await Application.Current.MainPage.DisplayAlert("Atención", "No se ha podido guardar la incidencia.", "Ok");
            }
            finally
            {
                IsBusy = false;
            }
        }
        #endregion
    }
}
