/*
 * Runs the task and incidence screens of the signed-in app through an AppSession, acting on views
 * found in the visual tree and then checking the server's rows (s.Rows) and the local database
 * (s.Db). OpenTask and Pick are the shared steps: OpenTask opens one task's tabbed details, and
 * Pick chooses an autocomplete suggestion by tapping its row. View changes go through
 * StandInPlatform.Invoke, and each navigation is followed by s.Until on the expected page, since
 * the next step needs that page current. The last two tests cut the network so a save queues up,
 * then restore it and wait for the queue to drain.
 */
using System;
using System.Linq;
using Erp.Models;
using Erp.ViewModels;
using Erp.Views;
using Syncfusion.ListView.XForms;
using Syncfusion.SfAutoComplete.XForms;
using Syncfusion.XForms.Buttons;
using Xamarin.Forms;
using XamarinFormsPlatform;
using Xunit;
using static Erp.Tests.AppSession;

namespace Erp.Tests
{
    public class WizardTests
    {
        /// <summary>
        /// Reads a JSON column as an int, giving 0 when the key is absent or null; so a missing
        /// IdEquipo fails the &gt; 0 check instead of throwing.
        /// </summary>
        static int Int(System.Text.Json.Nodes.JsonObject row, string key) => row[key] == null ? 0 : (int)row[key];

        /// <summary>
        /// Signs in, opens the Tareas menu and waits until the task list holds this id and is not
        /// busy, then taps that task's row. The tabbed page is read from the Detail navigation page
        /// once UserTaskDetailsPage is current. Callers index its Children: 0 the task, 1 the
        /// equipments, 2 the other components. An id missing from the list leaves the first wait
        /// unmet.
        /// </summary>
        static UTDetailsTabbedPage OpenTask(AppSession s, int id)
        {
            var main = s.SignIn();
            StandInPlatform.Invoke(() => main.NavigateTo(MenuItemType.Tareas));
            var vm = (UserTasksViewModel)s.Page.BindingContext;
            s.Until(() => vm.UserTasks.Any(t => t.Id == id) && vm.IsNotBusy);
            s.Tap(RowOf(Find<SfListView>(s.Page), vm.UserTasks.First(t => t.Id == id)));
            s.Until(() => s.Page is UserTaskDetailsPage);
            return (UTDetailsTabbedPage)((NavigationPage)main.Detail).CurrentPage;
        }

        /// <summary>
        /// Types into the box on the UI thread, takes the first filtered suggestion (or the first
        /// one `which` accepts) and taps the view bound to it. Only views with gesture recognizers
        /// count, so the tap lands on the tappable row rather than on a child bound to the same
        /// item. The row is returned so a caller can read its labels; First throws when nothing
        /// matches.
        /// </summary>
        static View Pick(AppSession s, SfAutoComplete box, string text, Func<object, bool> which = null)
        {
            StandInPlatform.Invoke(() => box.Text = text);
            var item = box.FilteredItems.First(i => which == null || which(i));
            var row = All(box).OfType<View>().First(v => v.BindingContext == item && v.GestureRecognizers.Count > 0);
            s.Tap(row);
            return row;
        }

        [Fact]
        public void AddsAnEquipmentAndRunsTheWizardToTheSurvey()
        {
            using var s = new AppSession();
            var tabs = OpenTask(s, 500);
            var equipmentPage = (UTEquipmentsPage)tabs.Children[1];
            StandInPlatform.Invoke(() => tabs.CurrentPage = equipmentPage);
            var equipments = (UTEquipmentsViewModel)equipmentPage.BindingContext;
            // The task starts with two equipments; waiting for them makes sure the list has loaded
            // before a third is added.
            s.Until(() => equipments.UserTaskEquipments.Count == 2);

            s.Click(ButtonOf(equipmentPage, "Añadir equipo"));
            var popup = Find<Syncfusion.XForms.PopupLayout.SfPopupLayout>(equipmentPage).PopupContent;
            var boxes = All(popup).OfType<SfAutoComplete>().ToList();
            // Clicking Añadir while every box is still empty must raise the family error, so
            // validation is checked before any pick.
            s.Click(ButtonOf(popup, "Añadir"));
            Assert.True(equipments.NewUTEFamilyError);

            Pick(s, boxes[0], "extin");
            Pick(s, boxes[1], "PS");
            // The third box takes free text, which becomes the EquipoNombre that the server rows
            // are looked up by below.
            StandInPlatform.Invoke(() => boxes[2].Text = "SN-NUEVO-1");
            s.Click(ButtonOf(popup, "Añadir"));
            s.Until(() => s.Page is UTEquipmentDetailsPage);
            // Right after adding, the local database holds one equipment row for task 500 in state
            // 11, before any wizard step is saved.
            Assert.Equal(1, s.Db.Table<UserTaskEquipment>().Where(u => u.IdTarea == 500 && u.IdEstadoEquipo == 11).CountAsync().Result);

            // Step 1: brand, a new model, zone and a photo.
            var step1 = (UTEquipmentDetailsPage)s.Page;
            var details = (UTEquipmentDetailsViewModel)step1.BindingContext;
            Pick(s, Find<SfAutoComplete>(step1, b => b.StyleId == "autoComplete2" || b == step1.FindByName<SfAutoComplete>("autoComplete2")), "fuego");
            StandInPlatform.Invoke(() => step1.FindByName<SfAutoComplete>("autoComplete3").Text = "FS-9");
            StandInPlatform.Invoke(() => Find<Picker>(step1).SelectedIndex = 0);
            s.Click(ButtonOf(step1, "Hacer foto"));
            s.Until(() => details.UserTaskEquipment.Foto != null);
            s.Click(ButtonOf(step1, "Guardar y continuar"));
            s.Until(() => s.Page is UTEquipmentActionsPage);
            // After step 1 the server has the equipment row with a real IdEquipo, brand 1, a
            // Modelo row created for the typed FS-9 whose Id is the saved IdModelo, zone 101 from
            // picker index 0, and an Equipo row for the new serial.
            var saved = s.Rows("TareaEquipo").Single(r => (string)r["EquipoNombre"] == "SN-NUEVO-1");
            Assert.True(Int(saved, "IdEquipo") > 0);
            Assert.Equal(1, Int(saved, "IdMarca"));
            Assert.Contains(s.Rows("Modelo"), m => (string)m["Nombre"] == "FS-9" && Int(m, "Id") == Int(saved, "IdModelo"));
            Assert.Equal(101, Int(saved, "IdClienteZona"));
            Assert.Contains(s.Rows("Equipo"), e => (string)e["Nombre"] == "SN-NUEVO-1");

            // Step 2: the check finds it correct.
            var step2 = (UTEquipmentActionsPage)s.Page;
            var actions = (UTEquipmentActionsViewModel)step2.BindingContext;
            // Saving with no action chosen must set UTEActionError and stay on step 2, so this
            // runs before any radio button is tapped.
            s.Click(ButtonOf(step2, "Guardar y continuar"));
            Assert.True(actions.UTEActionError);
            s.Tap(Find<SfRadioButton>(step2, r => r.Text == "Revisar"));
            s.Tap(Find<SfRadioButton>(step2, r => r.Text == "Si, está correcto"));
            s.Click(ButtonOf(step2, "Guardar y continuar"));
            s.Until(() => s.Page is UTEquipmentSurveyPage);
            saved = s.Rows("TareaEquipo").Single(r => (string)r["EquipoNombre"] == "SN-NUEVO-1");
            // Revisar together with the answer that it is correct stores action 3 and equipment
            // state 3.
            Assert.Equal(3, Int(saved, "IdAccion"));
            Assert.Equal(3, Int(saved, "IdEstadoEquipo"));

            // Step 3: the survey, one answer of each kind.
            var step3 = (UTEquipmentSurveyPage)s.Page;
            var survey = (UTEquipmentSurveyViewModel)step3.BindingContext;
            // Eight questions load; seven are filled below, one per input kind, and all eight
            // answers are expected back.
            s.Until(() => survey.SurveyItems.Count == 8);
            // All inputs are set in one call on the UI thread. Entries and pickers are told apart
            // by their SurveyItem's question type, while the editor, date and time pickers are
            // simply the first of their kind.
            StandInPlatform.Invoke(() =>
            {
                All(step3).OfType<Entry>().First(e => ((SurveyItem)e.BindingContext).Q.IdTipoPregunta == 1).Text = "Junto a la puerta";
                All(step3).OfType<Entry>().First(e => ((SurveyItem)e.BindingContext).Q.IdTipoPregunta == 2).Text = "6";
                All(step3).OfType<Picker>().First(p => ((SurveyItem)p.BindingContext).Q.IdTipoPregunta == 3).SelectedIndex = 1;
                All(step3).OfType<Editor>().First().Text = "Sin novedad";
                All(step3).OfType<Picker>().First(p => ((SurveyItem)p.BindingContext).Q.IdTipoPregunta == 5).SelectedIndex = 0;
                All(step3).OfType<DatePicker>().First().Date = new DateTime(2024, 5, 3);
                All(step3).OfType<TimePicker>().First().Time = new TimeSpan(10, 30, 0);
            });
            s.Click(ButtonOf(step3, "Guardar acta"));
            s.Until(() => s.Page is UTEquipmentsPage);
            var answers = s.Rows("Respuesta");
            Assert.Equal(8, answers.Count);
            // Finds the one answer row for a question id; Single throws if there is none or more
            // than one.
            string Answer(int question) => (string)answers.Single(a => Int(a, "IdCuestionarioPreguntas") == question)["Respuesta"];
            Assert.Equal("Junto a la puerta", Answer(1));
            Assert.Equal("6", Answer(2));
            Assert.Equal("Roto", Answer(3));
            Assert.Equal("Sin novedad", Answer(4));
            Assert.Equal("Si", Answer(5));
            // The date is stored day first and the time as hours and minutes: 3 May 2024 becomes
            // 03/05/2024 and 10:30:00 becomes 10:30.
            Assert.Equal("03/05/2024", Answer(9));
            Assert.Equal("10:30", Answer(10));
            // The type 3 picker's choice, index 1 shown as Roto, is also stored as option 2.
            Assert.Equal(2, Int(answers.Single(a => Int(a, "IdCuestionarioPreguntas") == 3), "IdCuestionarioPreguntasTest"));
            Assert.Equal(8, s.Db.Table<Answer>().CountAsync().Result);
        }

        [Fact]
        public void OffersOnlyTheEquipmentOfTheChosenType()
        {
            using var s = new AppSession();
            // An extra server equipment of type 2 for customer 1 is added before OpenTask signs in
            // and syncs.
            s.Server.Table("Equipo").Add(new System.Text.Json.Nodes.JsonObject { ["Id"] = 1005, ["Nombre"] = "SN-STOCK-3", ["IdTipoEquipo"] = 2, ["IdCliente"] = 1 });
            var tabs = OpenTask(s, 500);
            var equipmentPage = (UTEquipmentsPage)tabs.Children[1];
            StandInPlatform.Invoke(() => tabs.CurrentPage = equipmentPage);
            var equipments = (UTEquipmentsViewModel)equipmentPage.BindingContext;
            s.Click(ButtonOf(equipmentPage, "Añadir equipo"));
            var boxes = All(Find<Syncfusion.XForms.PopupLayout.SfPopupLayout>(equipmentPage).PopupContent).OfType<SfAutoComplete>().ToList();
            Pick(s, boxes[0], "extin");
            Pick(s, boxes[1], "CO5");
            // After both picks only the added equipment is offered, so the choices filter the
            // equipment list.
            Assert.Equal(new[] { "SN-STOCK-3" }, equipments.Equipments.Select(e => e.Nombre).ToArray());
        }

        [Fact]
        public void ReplacesAnEquipmentByANewOneThroughStepTwoOne()
        {
            using var s = new AppSession();
            var tabs = OpenTask(s, 500);
            var equipmentPage = (UTEquipmentsPage)tabs.Children[1];
            StandInPlatform.Invoke(() => tabs.CurrentPage = equipmentPage);
            var equipments = (UTEquipmentsViewModel)equipmentPage.BindingContext;
            s.Until(() => equipments.UserTaskEquipments.Count == 2);
            // Equipment 700 already exists on task 500; saving its step 1 unchanged leads straight
            // to step 2.
            s.Tap(RowOf(Find<SfListView>(equipmentPage), equipments.UserTaskEquipments.First(u => u.Id == 700)));
            s.Until(() => s.Page is UTEquipmentDetailsPage);
            s.Click(ButtonOf(s.Page, "Guardar y continuar"));
            s.Until(() => s.Page is UTEquipmentActionsPage);

            var step2 = (UTEquipmentActionsPage)s.Page;
            // Substituir then Por nuevo bring up the autocomplete boxes for the replacement; box 1
            // is picked and box 2 gets the new serial.
            s.Tap(Find<SfRadioButton>(step2, r => r.Text == "Substituir"));
            s.Tap(Find<SfRadioButton>(step2, r => r.Text == "Por nuevo"));
            var boxes = All(step2).OfType<SfAutoComplete>().ToList();
            Pick(s, boxes[1], "PS6");
            StandInPlatform.Invoke(() => boxes[2].Text = "SN-REPUESTO-1");
            s.Click(ButtonOf(step2, "Guardar y continuar"));
            s.Until(() => s.Page is UTEquipmentReplaceDetailsPage);

            var step21 = (UTEquipmentReplaceDetailsPage)s.Page;
            var replace = (UTEquipmentReplaceDetailsViewModel)step21.BindingContext;
            var boxes21 = All(step21).OfType<SfAutoComplete>().ToList();
            // The brand and model suggestion rows show the name.
            Assert.Equal("Aquaflam", All(Pick(s, boxes21[0], "aqua")).OfType<Label>().Single().Text);
            Assert.Equal("AQ-25", All(Pick(s, boxes21[1], "AQ")).OfType<Label>().Single().Text);
            s.Click(ButtonOf(step21, "Guardar y continuar"));
            s.Until(() => s.Page is UTEquipmentSurveyPage);

            // The replacement updates row 700 in place: action 6, the new serial as name, brand 2
            // and model 3 from step 2.1, and an Equipo row whose Id is the saved IdEquipo.
            var saved = s.Rows("TareaEquipo").Single(r => Int(r, "Id") == 700);
            Assert.Equal(6, Int(saved, "IdAccion"));
            Assert.Equal("SN-REPUESTO-1", (string)saved["EquipoNombre"]);
            Assert.Equal(2, Int(saved, "IdMarca"));
            Assert.Equal(3, Int(saved, "IdModelo"));
            Assert.Contains(s.Rows("Equipo"), e => (string)e["Nombre"] == "SN-REPUESTO-1" && Int(e, "Id") == Int(saved, "IdEquipo"));
        }

        [Fact]
        public void ListsTheTaskComponents()
        {
            using var s = new AppSession();
            var tabs = OpenTask(s, 500);
            var components = (OtherComponentsPage)tabs.Children[2];
            StandInPlatform.Invoke(() => tabs.CurrentPage = components);
            var vm = (OtherComponentsViewModel)components.BindingContext;
            s.Until(() => vm.UserTaskComponents.Count == 2);
            // Names are sorted so the check does not depend on list order.
            Assert.Equal(new[] { "Precinto", "Señal de extintor" }, vm.UserTaskComponents.Select(c => c.Nombre).OrderBy(n => n).ToArray());
            Assert.False(vm.TaskIsFinished);
        }

        [Fact]
        public void ListsOpensAndCreatesIncidences()
        {
            using var s = new AppSession();
            var main = s.SignIn();
            StandInPlatform.Invoke(() => main.NavigateTo(MenuItemType.Incidencias));
            var page = (IncidencesPage)s.Page;
            var vm = (IncidencesViewModel)page.BindingContext;
            var list = Find<SfListView>(page);
            // Also waits for the list to form its two groups, which can lag behind the view model;
            // the group keys are customer names.
            s.Until(() => vm.Incidences.Count == 2 && vm.IsNotBusy && list.Groups.Count == 2);
            Assert.Equal(new[] { "Colegio Sol", "Hotel Mar" }, list.Groups.Select(g => (string)g.Key).OrderBy(k => k).ToArray());

            s.Tap(RowOf(list, vm.Incidences.First(i => i.Id == 900)));
            s.Until(() => s.Page is IncidenceDetailsPage);
            var open = (IncidenceDetailsViewModel)s.Page.BindingContext;
            Assert.False(open.IncidenceIsNew);
            Assert.Equal("Extintor sin señalizar", open.Incidence.Nombre);
            // Pops back to the list so its Nueva incidencia button can be clicked.
            StandInPlatform.Invoke(() => s.Page.Navigation.PopAsync());

            s.Click(ButtonOf(page, "Nueva incidencia"));
            // The IncidenceIsNew check tells the new page apart from incidence 900's details page,
            // which may still be current while the pop finishes.
            s.Until(() => s.Page is IncidenceDetailsPage d && ((IncidenceDetailsViewModel)d.BindingContext).IncidenceIsNew);
            var create = (IncidenceDetailsPage)s.Page;
            var pickers = All(create).OfType<Picker>().ToList();
            StandInPlatform.Invoke(() =>
            {
                // The customer picker holds KeyValuePair<int, string> items, so the index is found
                // by name; Hotel Mar is then saved as IdCliente 10, and category index 0 as 1.
                pickers[0].SelectedIndex = pickers[0].ItemsSource.Cast<object>().ToList().FindIndex(c => ((System.Collections.Generic.KeyValuePair<int, string>)c).Value == "Hotel Mar");
                pickers[1].SelectedIndex = 0;
                All(create).OfType<Entry>().First().Text = "Puerta cortafuegos abierta";
            });
            var toolbar = create.ToolbarItems.First(t => t.Text == "Crear incidencia");
            // The create action is a toolbar item, so its command is run directly on the UI
            // thread.
            StandInPlatform.Invoke(() => toolbar.Command.Execute(null));
            s.Until(() => s.Rows("Incidencia").Any(i => (string)i["Nombre"] == "Puerta cortafuegos abierta"));
            var created = s.Rows("Incidencia").Single(i => (string)i["Nombre"] == "Puerta cortafuegos abierta");
            Assert.Equal(10, Int(created, "IdCliente"));
            Assert.Equal(1, Int(created, "IdCategoriaConformidad"));
        }

        [Fact]
        public void QueuesAPostWhileOfflineAndSendsItWhenBack()
        {
            using var s = new AppSession();
            var tabs = OpenTask(s, 501);
            var details = (UserTaskDetailsViewModel)tabs.Children[0].BindingContext;
            // With network access off, saving the task queues one PendingAPIQuery locally and
            // leaves the server's Observaciones null.
            Xamarin.Essentials.Connectivity.SetNetworkAccess(Xamarin.Essentials.NetworkAccess.None);
            details.UserTask.Observaciones = "BIE despejada";
            s.Click(ButtonOf(tabs.Children[0], "Guardar tarea"));
            s.Until(() => s.Db.Table<PendingAPIQuery>().CountAsync().Result == 1);
            Assert.Null((string)s.Rows("Tarea").First(t => Int(t, "Id") == 501)["Observaciones"]);

            Xamarin.Essentials.Connectivity.SetNetworkAccess(Xamarin.Essentials.NetworkAccess.Internet);
            // Back online, the test opens the home page and waits there for the queue to drain.
            StandInPlatform.Invoke(() => ((MainPage)s.App.MainPage).NavigateTo(MenuItemType.Inicio));
            var home = (HomePage)s.Page;
            // The app retries a post that fails to reach the server after 3, 9 and 27 seconds.
            s.Until(() => s.Db.Table<PendingAPIQuery>().CountAsync().Result == 0, 60);
            Assert.Equal("BIE despejada", (string)s.Rows("Tarea").First(t => Int(t, "Id") == 501)["Observaciones"]);
            // Once the queue is empty, the home page turns PendingQueriesEnabled off.
            s.Until(() => !home.ViewModel.PendingQueriesEnabled);
        }

        [Fact]
        public void AQueuedPostOutlivesAnExpiredSessionAndIsSentAfterTheNextLogin()
        {
            using var s = new AppSession();
            var tabs = OpenTask(s, 501);
            var details = (UserTaskDetailsViewModel)tabs.Children[0].BindingContext;
            Xamarin.Essentials.Connectivity.SetNetworkAccess(Xamarin.Essentials.NetworkAccess.None);
            details.UserTask.Observaciones = "BIE despejada";
            s.Click(ButtonOf(tabs.Children[0], "Guardar tarea"));
            s.Until(() => s.Db.Table<PendingAPIQuery>().CountAsync().Result == 1);

            // The session expires while offline: sending the queued post is answered 401 and the app goes back to login.
            s.Server.EndSessions();
            Xamarin.Essentials.Connectivity.SetNetworkAccess(Xamarin.Essentials.NetworkAccess.Internet);
            StandInPlatform.Invoke(() => ((MainPage)s.App.MainPage).NavigateTo(MenuItemType.Inicio));
            // Each refused request sets a new LoginPage, which may still be building when the test looks: log in on one that is whole.
            s.Until(() => s.Page is LoginPage page && All(page).OfType<Button>().Any(b => b.Text == "Entrar"), 60);
            var login = s.Page;
            var entries = All(login).OfType<Entry>().ToList();
            entries[0].Text = "tecnico";
            entries[1].Text = "secreto";
            s.Click(ButtonOf(login, "Entrar"));
            // The test waits through the loading sync and the home page, then until the server
            // holds the queued Observaciones that the expired session had blocked.
            s.Until(() => s.Page is LoadingPage);
            var loading = (LoadingViewModel)s.Page.BindingContext;
            s.Until(() => loading.ShowSuccessMessage && loading.IsNotBusy);
            s.Click(ButtonOf(s.Page, "Continuar"));
            s.Until(() => s.Page is HomePage);
            s.Until(() => (string)s.Rows("Tarea").First(t => Int(t, "Id") == 501)["Observaciones"] == "BIE despejada", 60);
        }
    }
}
