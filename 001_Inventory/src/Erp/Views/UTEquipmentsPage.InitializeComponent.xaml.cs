/*
 * Builds the page in code: a popup layout wraps a finished-task banner, an equipment list grouped
 * by state and sorted by action, and an add button, all bound by name to the binding context.
 */
using Erp.ViewModels;
using Syncfusion.DataSource;
using Syncfusion.ListView.XForms;
using Syncfusion.SfPullToRefresh.XForms;
using Syncfusion.XForms.PopupLayout;
using Syncfusion.XForms.TextInputLayout;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentsPage : ContentPage
    {
        private SfPopupLayout popupLayout;
        private DataTemplate GroupHeaderTemplate;

        public UTEquipmentsPage()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            var resources = Application.Current.Resources;

            this.SetBinding(TitleProperty, "Title");

            popupLayout = new SfPopupLayout();
            popupLayout.SetValue(SfPopupLayout.StaysOpenProperty, true);
            popupLayout.SetBinding(SfPopupLayout.IsOpenProperty, "DisplayPopup");

            var popupStyle = new PopupStyle
            {
                AcceptButtonTextColor = (Color)resources["Primary"],
                DeclineButtonTextColor = (Color)resources["SecondaryLight"]
            };

            var popupView = new PopupView();
            popupView.SetValue(PopupView.HeaderTitleProperty, "Nuevo equipo");
            popupView.SetValue(PopupView.ShowFooterProperty, false);
            popupView.SetValue(PopupView.ShowCloseButtonProperty, false);
            popupView.SetValue(PopupView.PopupStyleProperty, popupStyle);
            popupView.SetValue(PopupView.ContentTemplateProperty, new DataTemplate(LoadPopupContent));
            popupLayout.SetValue(SfPopupLayout.PopupViewProperty, popupView);

            var rootLayout = new StackLayout
            {
                BackgroundColor = Color.White
            };

            var finishedBanner = new FlexLayout
            {
                BackgroundColor = Color.Gray,
                Padding = new Thickness(10),
                AlignItems = FlexAlignItems.Center,
                JustifyContent = FlexJustify.Start
            };
            finishedBanner.SetBinding(IsVisibleProperty, "TaskIsFinished");

            var finishedIcon = new Label
            {
                FontFamily = (string)resources["MaterialFontFamily"],
                FontSize = 50,
                Margin = new Thickness(0, 0, 20, 0)
            };
            finishedIcon.SetBinding(Label.TextProperty, new Binding(".", source: "\uDB80\uDEFC"));
            finishedBanner.Children.Add(finishedIcon);

            var finishedTexts = new StackLayout();
            finishedTexts.Children.Add(new Label
            {
                Text = "Tarea finalizada",
                Style = (Style)resources["H2"]
            });
            finishedTexts.Children.Add(new Label
            {
                Text = "No es posible modificar ni añadir equipos a una tarea una vez finalizada.",
                TextColor = Color.White
            });
            finishedBanner.Children.Add(finishedTexts);
            rootLayout.Children.Add(finishedBanner);

            var bodyLayout = new StackLayout();

            var contentLayout = new StackLayout
            {
                Spacing = 0,
                HorizontalOptions = LayoutOptions.FillAndExpand,
                VerticalOptions = LayoutOptions.FillAndExpand
            };

            var listLayout = new StackLayout
            {
                HorizontalOptions = LayoutOptions.FillAndExpand,
                VerticalOptions = LayoutOptions.FillAndExpand
            };

            var equipmentsList = new SfListView
            {
                HorizontalOptions = LayoutOptions.FillAndExpand,
                VerticalOptions = LayoutOptions.FillAndExpand,
                IsStickyHeader = true,
                AllowGroupExpandCollapse = true,
                IsStickyGroupHeader = true
            };
            equipmentsList.SetBinding(SfListView.ItemsSourceProperty, "UserTaskEquipments");
            equipmentsList.ItemTapped += ListView_ItemSelected;

            var dataSource = new Syncfusion.DataSource.DataSource
            {
                LiveDataUpdateMode = LiveDataUpdateMode.AllowDataShaping
            };
            dataSource.GroupDescriptors.Add(new GroupDescriptor
            {
                PropertyName = "EstadoEquipoNombre"
            });
            dataSource.SortDescriptors.Add(new SortDescriptor
            {
                PropertyName = "IdAccion",
                Direction = ListSortDirection.Ascending
            });
            equipmentsList.SetValue(SfListView.DataSourceProperty, dataSource);

            GroupHeaderTemplate = new DataTemplate(LoadGroupHeader);

            equipmentsList.SetValue(SfListView.HeaderTemplateProperty, new DataTemplate(LoadListHeader));
            equipmentsList.SetValue(SfListView.GroupHeaderTemplateProperty, GroupHeaderTemplate);
            equipmentsList.SetValue(SfListView.SelectedItemTemplateProperty, new DataTemplate(LoadSelectedItem));
            equipmentsList.SetValue(SfListView.ItemTemplateProperty, new DataTemplate(LoadItem));

            listLayout.Children.Add(equipmentsList);
            contentLayout.Children.Add(listLayout);

            contentLayout.Children.Add(new BoxView
            {
                HeightRequest = 1,
                BackgroundColor = Color.FromRgb(204, 204, 204),
                HorizontalOptions = LayoutOptions.FillAndExpand
            });

            var buttonBar = new FlexLayout
            {
                JustifyContent = FlexJustify.End
            };

            var addButton = new Button
            {
                Text = "Añadir equipo",
                Style = (Style)resources["BtnPrimary"],
                Margin = new Thickness(5)
            };
            addButton.SetBinding(IsVisibleProperty, "TaskIsActive");
            addButton.SetBinding(Button.CommandProperty, "OpenPopupCommand");
            buttonBar.Children.Add(addButton);
            contentLayout.Children.Add(buttonBar);

            bodyLayout.Children.Add(contentLayout);
            rootLayout.Children.Add(bodyLayout);

            popupLayout.SetValue(SfPopupLayout.ContentProperty, rootLayout);
            Content = popupLayout;
        }

        /// <summary>
        /// Setting the tapped item as SelectedItem makes the list draw it with the selected-item
        /// template.
        /// </summary>
        public void ListView_ItemSelected(object sender, Syncfusion.ListView.XForms.ItemTappedEventArgs e)
        {
            ((SfListView)sender).SelectedItem = e.ItemData;
        }
    }
}
