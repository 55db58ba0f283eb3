using System;
using Erp.ViewModels;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    /// <summary>
    /// The first tab of UTDetailsTabbedPage: the task, its timer and its actions. The tabbed
    /// page hands in the view model as BindingContext.
    /// </summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UserTaskDetailsPage : ContentPage
    {
        public UserTaskDetailsPage()
        {
            InitializeComponent();
        }

        UserTaskDetailsViewModel ViewModel => BindingContext as UserTaskDetailsViewModel;

        void ClearSignature_Clicked(object sender, EventArgs e)
        {
            signaturePad.Clear();
        }

        async void FinishUserTask_Clicked(object sender, EventArgs e)
        {
            await ViewModel.FinishUserTaskAsync(Convert.ToBase64String(signaturePad.ToPng()));
            signaturePad.Clear();
        }
    }
}
