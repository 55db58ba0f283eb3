/*
 * Base for view models: IsBusy and Title raise change events through SetProperty, and DataStore is
 * found through DependencyService.
 */
using System.Net.Http;
using System.Net.Http.Headers;
using System.Runtime.CompilerServices;
using Xamarin.Forms;
using Xamarin.Forms.Internals;
using ERP.Services;
using ERP.Models;
using ERP.Helpers;

namespace ERP.ViewModels
{
    public class BaseViewModel : ObservableObject
    {

        /// <summary>
        /// Looked up again on each read instead of being cached in a field.
        /// </summary>
        public IDataStore<Item> DataStore => DependencyService.Get<IDataStore<Item>>();

        /// <summary>
        /// IsBusy lets a load skip itself while another is running, as ItemsViewModel does.
        /// </summary>
        bool isBusy = false;
        public bool IsBusy
        {
            get { return isBusy; }
            set { SetProperty(ref isBusy, value); }
        }

        string title = string.Empty;
        public string Title
        {
            get { return title; }
            set { SetProperty(ref title, value); }
        }

    }
}
