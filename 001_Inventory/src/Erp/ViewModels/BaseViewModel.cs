/*
 * Base class for view models that provides property-change notification, busy and connectivity
 * flags for binding, a local SQLite connection and a data service resolved through
 * DependencyService, and navigation helpers. Every flag setter raises a change event only when the
 * value really changes, and also raises the event for its inverse property. The constructor reads
 * the network state once and then subscribes to connectivity changes, so IsInternetOk stays
 * current for the lifetime of the instance. CheckIfTableNeedsAPIUpdate reads UpdateData rows
 * through the shared DbConnection to decide whether a table's cached data has expired.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Xamarin.Forms;
using System.Threading.Tasks;
using Erp.Services;
using Erp.Persistance;
using SQLite;
using Erp.Models;
using Xamarin.Essentials;

namespace Erp.ViewModels
{
    public class BaseViewModel : INotifyPropertyChanged
    {
        string title;

        bool isBusy;

        /// <summary>
        /// Five more independent busy flags, so that separate operations on one page can each show
        /// their own indicator without clearing another's.
        /// </summary>
        bool isBusy2;
        bool isBusy3;
        bool isBusy4;
        bool isBusy5;
        bool isBusy6;

        bool isInternetOk;

        public SQLiteAsyncConnection DbConnection;

        public INavigation Navigation {get; set;}

        /// <summary>
        /// Casts the running application to App; the result is null if Application.Current is any
        /// other type.
        /// </summary>
        protected App app { get { return Application.Current as App; }}

        public IDataService DataService { get; }

        public BaseViewModel()
        {
            DataService = DependencyService.Get<IDataService>();

            DbConnection = DependencyService.Get<ISQLiteDb>().GetConnection();

            // Mode 0 sets IsInternetOk from the current network state without showing any alert.
            CheckInternetConnection(0);

            // The handler keeps IsInternetOk up to date after the initial check.
            Connectivity.ConnectivityChanged += Connectivity_ConnectivityChanged;
        }

        public bool IsBusy
        {
            get { return isBusy; }
            set
            {
                if (isBusy == value)
                    return;

                isBusy = value;
                // The inverse property has no setter of its own, so it is announced here; without
                // this, controls bound to IsNotBusy would not refresh.
                OnPropertyChanged(nameof(IsBusy));
                OnPropertyChanged(nameof(IsNotBusy));
            }
        }
        public bool IsNotBusy { get { return !IsBusy; } }

        public bool IsBusy2
        {
            get { return isBusy2; }
            set
            {
                if (isBusy2 == value)
                    return;

                isBusy2 = value;
                OnPropertyChanged(nameof(IsBusy2));
                OnPropertyChanged(nameof(IsNotBusy2));
            }
        }
        public bool IsNotBusy2 { get { return !IsBusy2; } }

        public bool IsBusy3
        {
            get { return isBusy3; }
            set
            {
                if (isBusy3 == value)
                    return;

                isBusy3 = value;
                OnPropertyChanged(nameof(IsBusy3));
                OnPropertyChanged(nameof(IsNotBusy3));
            }
        }
        public bool IsNotBusy3 { get { return !IsBusy3; } }

        public bool IsBusy4
        {
            get { return isBusy4; }
            set
            {
                if (isBusy4 == value)
                    return;

                isBusy4 = value;
                OnPropertyChanged(nameof(IsBusy4));
                OnPropertyChanged(nameof(IsNotBusy4));
            }
        }
        public bool IsNotBusy4 { get { return !IsBusy4; } }

        public bool IsBusy5
        {
            get { return isBusy5; }
            set
            {
                if (isBusy5 == value)
                    return;

                isBusy5 = value;
                OnPropertyChanged(nameof(IsBusy5));
                OnPropertyChanged(nameof(IsNotBusy5));
            }
        }
        public bool IsNotBusy5 { get { return !IsBusy5; } }

        public bool IsBusy6
        {
            get { return isBusy6; }
            set
            {
                if (isBusy6 == value)
                    return;

                isBusy6 = value;
                OnPropertyChanged(nameof(IsBusy6));
                OnPropertyChanged(nameof(IsNotBusy6));
            }
        }
        public bool IsNotBusy6 { get { return !IsBusy6; } }

        public bool IsInternetOk
        {
            get { return isInternetOk; }
            set
            {
                if (isInternetOk == value)
                    return;

                isInternetOk = value;
                OnPropertyChanged(nameof(IsInternetOk));
                OnPropertyChanged(nameof(IsInternetNotOk));
            }
        }
        public bool IsInternetNotOk { get { return !IsInternetOk; } }

        public string Title
        {
            get { return title; }
            set
            {
                if (title == value)
                    return;

                title = value;
                OnPropertyChanged(nameof(Title));
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        public void OnPropertyChanged([CallerMemberName] string name = null) =>
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));

        /// <summary>
        /// Returns false and raises nothing when the value is equal; otherwise it stores the value,
        /// runs onChanged, and only then notifies under the caller's property name.
        /// </summary>
        protected bool SetProperty<T>(ref T backingStore, T value,
                                       [CallerMemberName]string propertyName = "",
                                       Action onChanged = null)
        {
            if (EqualityComparer<T>.Default.Equals(backingStore, value))
                return false;

            backingStore = value;
            onChanged?.Invoke();
            OnPropertyChanged(propertyName);
            return true;
        }

        /// <summary>
        /// Returns true when no UpdateData row exists for the table, or when its last download is
        /// older than the given number of days.
        /// </summary>
        protected bool CheckIfTableNeedsAPIUpdate(string tableName, int days = 1)
        {
            // check if the last time the data was downloaded was more than the specified time and download if that's the case
            var updateData = DbConnection.Table<UpdateData>().Where(ud => ud.TableName.Equals(tableName)).FirstOrDefaultAsync().Result;

            // With days = 1, a row updated 30 hours ago gives 30h > 24h, so the method returns
            // true; a row exactly 24 hours old still counts as fresh.
            if (!Equals(updateData, null) && (DateTime.Now - updateData.LastUpdateDate) <= TimeSpan.FromDays(days))
                return false;

            return true;
        }

        /// <summary>
        /// Returns true as soon as internet access is confirmed. Otherwise showAlert selects how to
        /// report the problem: 1 shows a short toast, 2 a long toast, 3 a dialog, and any other
        /// value shows nothing.
        /// </summary>
        public bool CheckInternetConnection(int showAlert = 0)
        {
            IsInternetOk = Connectivity.NetworkAccess == NetworkAccess.Internet;

            if (IsInternetOk)
                return true;

            switch (showAlert)
            {
                case 1:
                    DependencyService.Get<IMessage>().ShortAlert("No hay conexión a internet, no han podido descargar/enviar los datos");
                    break;
                case 2:
                    DependencyService.Get<IMessage>().LongAlert("No hay conexión a internet, no han podido descargar/enviar los datos");
                    break;
                case 3:
                    // The dialog's task is not awaited, so the method returns false while the
                    // dialog is still showing.
                    Application.Current.MainPage.DisplayAlert("Internet", "No hay conexión a internet, no se han podido descargar/enviar los datos", "Ok");
                    break;

            }

            return false;
        }

        public void Connectivity_ConnectivityChanged(object sender, ConnectivityChangedEventArgs e)
        {
            var access = e.NetworkAccess;
            var profiles = e.ConnectionProfiles;

            // Only full internet access counts; local-only or constrained access sets the flag to
            // false.
            IsInternetOk = access == NetworkAccess.Internet;
        }

        /// <summary>
        /// Removes every page between the current page and the nearest earlier page of type
        /// DestinationPage, then pops the current page so that the destination is shown.
        /// </summary>
        public async Task PopUntilDestination(Type DestinationPage)
        {
            // Remueve todas las paginas intermedias entre la MainPage y la Página actual
            int start = 0;
            int count = 0;

            // The scan runs from the page just below the current one down to index 1, so the root
            // page at index 0 is never removed. If no match is found, start ends at 1 and every
            // page above the root is removed.
            for (int i = Navigation.NavigationStack.Count - 2; i > 0; i--)
            {
                var destination = Navigation.NavigationStack[i];
                if (destination.GetType().Equals(DestinationPage))
                {
                    break;
                }
                else
                {
                    start = i;
                    count++;
                }
            }

            // Trace for the stack [Main, A, B, C, Current] with destination A: C and B are
            // skipped, so start = 2 and count = 2. Removing index 2 twice drops B and then C,
            // which has shifted down into index 2.
            for (int i = 0; i < count; i++)
            {
                Navigation.RemovePage(Navigation.NavigationStack[start]);
            }

            // The pop removes the current page, leaving the destination page on top.
            await Navigation.PopAsync();
        }

    }
}
