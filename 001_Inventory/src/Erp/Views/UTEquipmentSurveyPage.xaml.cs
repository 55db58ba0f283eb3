/*
 * Hosts the survey step. The parameterized constructor creates the view model, hands it the page's
 * Navigation and makes it the BindingContext; the parameterless one leaves ViewModel null. Three
 * handlers copy a control's answer into the SurveyItem that control is bound to.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Erp.Models;
using Erp.ViewModels;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    /// <summary>Step 3 of the equipment wizard: the survey (acta) of the equipment's family.</summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentSurveyPage : ContentPage
    {
        internal UTEquipmentSurveyViewModel ViewModel { get; private set; }

        public UTEquipmentSurveyPage()
        {
            InitializeComponent();
        }

        public UTEquipmentSurveyPage(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, EquipmentFamily equipmentFamily, bool isEditModeOn, UserTaskEquipment userTaskEquipmentOriginal)
            : this()
        {
            ViewModel = new UTEquipmentSurveyViewModel(userTaskEquipment, userTaskIsFinished, equipmentFamily, isEditModeOn, userTaskEquipmentOriginal);
            ViewModel.Navigation = Navigation;
            BindingContext = ViewModel;
        }

        void AnswerOption_SelectedIndexChanged(object sender, EventArgs e)
        {
            var picker = (Picker)sender;
            // The option's Id and Respuesta are stored together as one pair; a null selection or a
            // non-SurveyItem context is ignored.
            if (picker.BindingContext is SurveyItem item && picker.SelectedItem is AnswerOption option)
                item.SelectedItem = new KeyValuePair<int, string>(option.Id, option.Respuesta);
        }

        void Answer_DateSelected(object sender, DateChangedEventArgs e)
        {
            // Dates are stored as text in day/month/year order, each part zero-padded.
            if (((BindableObject)sender).BindingContext is SurveyItem item)
                item.A.Respuesta = e.NewDate.ToString("dd/MM/yyyy");
        }

        void Answer_TimeChanged(object sender, PropertyChangedEventArgs e)
        {
            // TimePicker raises PropertyChanged for many properties, so only Time changes are
            // written, for example 9:05 as "09:05".
            if (e.PropertyName == TimePicker.TimeProperty.PropertyName && sender is TimePicker picker && picker.BindingContext is SurveyItem item)
                item.A.Respuesta = picker.Time.ToString(@"hh\:mm");
        }
    }
}
