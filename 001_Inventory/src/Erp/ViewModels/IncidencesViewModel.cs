using Erp.Models;
using Erp.Services;
using MvvmHelpers;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    class IncidencesViewModel : BaseViewModel
    {
        #region Variables
        string emptyText;
        bool showEmptyText;
        #endregion
        public ObservableRangeCollection<Incidence> Incidences { get; private set; }

        public ICommand LoadBdIncidencesAsyncCommand { get; }
        public ICommand GetIncidencesCommand { get; }

        #region Constructors
        public IncidencesViewModel()
        {
            Title = "Incidencias";
            Incidences = new ObservableRangeCollection<Incidence>();
                        
            // Load Incidences if View Incidences button is pressed
            GetIncidencesCommand = new Command(async () => await GetIncidencesAsync());
            LoadBdIncidencesAsyncCommand = new Command(async () => await LoadBdIncidencesAsync());

            //Load incidences before user requests
            Device.BeginInvokeOnMainThread(async () => { await LoadBdIncidencesAsync(); });
        }
        #endregion

        #region Event Handling

        public string EmptyText
        {
            get { return emptyText; }
            set
            {
                if (emptyText == value)
                    return;
                emptyText = value;
                OnPropertyChanged(nameof(EmptyText));
            }
        }

        public bool ShowEmptyText
        {
            get { return showEmptyText; }
            set
            {
                if (showEmptyText == value)
                    return;
                showEmptyText = value;
                OnPropertyChanged(nameof(ShowEmptyText));
            }
        }

        // If device has an internet connection it calls the API Service to retrieve the Incidences
        // and store them in App Internal Storage. If device dont has an internet connection
        // it loads the Incidences from the App Internal Storage
        private async Task LoadBdIncidencesAsync()
        {
            if (IsBusy) return;

            //If it needs Api Update and device has internet, we load the data from the API
            //If not, we load the data from the App Internal Storage DB
            if (CheckIfTableNeedsAPIUpdate(nameof(Incidence)) && CheckInternetConnection(0))
                await GetIncidencesAsync();
            else
            {
                var incidences = await DbConnection.Table<Incidence>().ToArrayAsync();
                //If db has no any data, we retrieve it from the API.
                if (incidences == null || !incidences.Any())
                    await GetIncidencesAsync();
                else
                    Incidences.ReplaceRange(incidences);
            }
        }


        async Task GetIncidencesAsync()
        {
            if (IsBusy) return;
            if (!CheckInternetConnection(1))
            {
                return;
            }

            try
            {
                IsBusy = true;
                ShowEmptyText = false;
                var incidences = await DataService.GetIncidencesAsync();

                if (incidences == null || !incidences.Any())
                {
                    ShowEmptyText = true;
                    EmptyText = "No tienes incidencias.";
                }

                Incidences.ReplaceRange(incidences);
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

        #endregion
    }
}
