/*
 * Code-behind for a Xamarin.Forms page whose XAML is compiled at build time; it exposes a settable
 * Workorder property.
 */
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using ERP.Models;

namespace ERP.Views
{
	[XamlCompilation(XamlCompilationOptions.Compile)]
	public partial class WorkorderDetail : ContentPage
	{
        public Workorder SelectedWorkOrder { get; set; }

        public WorkorderDetail()
        {
            // Builds the page from its XAML, which must happen before any element declared there
            // is used.
            InitializeComponent();
        }

        private void Button_Clicked(object sender, EventArgs e)
        {
        }
    }
}
