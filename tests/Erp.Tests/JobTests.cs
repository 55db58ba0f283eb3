/*
 * Drives the app end to end through AppSession. Each test starts a fresh session and signs in. It
 * then clicks buttons by caption and waits with Until for a page, a view-model flag or a row in
 * the server's tables. Calls that touch views, such as NavigateTo, refresh and pan gestures, go
 * through StandInPlatform.Invoke. The tests cover logout, an unauthorized answer, clocking working
 * hours, the task list grouped by state, and each action on a task's detail page, checking both
 * the UI and what the server stored.
 */
using System;
using System.Linq;
using Erp.Models;
using Erp.ViewModels;
using Erp.Views;
using Syncfusion.ListView.XForms;
using Xamarin.Forms;
using XamarinFormsPlatform;
using Xunit;
using static Erp.Tests.AppSession;

namespace Erp.Tests
{
    public class JobTests
    {
        /// <summary>
        /// Reads an integer column from a row returned by AppSession.Rows.
        /// </summary>
        static int Int(System.Text.Json.Nodes.JsonObject row, string key) => (int)row[key];

        [Fact]
        public void LogoutAndAnUnauthorizedAnswerGoBackToLogin()
        {
            using var s = new AppSession();
            var main = s.SignIn();
            s.Click(ButtonOf(main.Flyout, "Cerrar sesión"));
            s.Until(() => s.Page is LoginPage);
            Assert.False(s.App.IsLoggedIn);
            // Logging out is expected to empty the local UserTask table as well as clearing
            // IsLoggedIn.
            Assert.Equal(0, s.Db.Table<UserTask>().CountAsync().Result);

            var entries = All(s.Page).OfType<Entry>().ToList();
            entries[0].Text = "tecnico";
            entries[1].Text = "secreto";
            s.Click(ButtonOf(s.Page, "Entrar"));
            s.Until(() => s.Page is LoadingPage);
            var loading = (LoadingViewModel)s.Page.BindingContext;
            s.Until(() => loading.ShowSuccessMessage && loading.IsNotBusy);
            s.Click(ButtonOf(s.Page, "Continuar"));
            s.Until(() => s.Page is HomePage);

            // After EndSessions, the task refresh below is expected to meet an unauthorized answer
            // and bring the app back to the login page.
            s.Server.EndSessions();
            StandInPlatform.Invoke(() => ((MainPage)s.App.MainPage).NavigateTo(MenuItemType.Tareas));
            var tasks = (UserTasksPage)s.Page;
            StandInPlatform.Invoke(() => Find<Syncfusion.SfPullToRefresh.XForms.SfPullToRefresh>(tasks).Refresh());
            s.Until(() => s.Page is LoginPage);
        }

        [Fact]
        public void ClocksWorkingHoursInAndOut()
        {
            using var s = new AppSession();
            s.SignIn();
            var home = (HomePage)s.Page;
            s.Click(ButtonOf(home, "Iniciar jornada"));
            Assert.True(home.ViewModel.IsWorking);
            s.Click(ButtonOf(home, "Finalizar jornada"));
            Assert.True(home.ViewModel.ShowSaveBtn);
            s.Click(ButtonOf(home, "Guardar horas"));
            // Saving is awaited by polling the server table. Afterwards the start button is
            // expected to show again and OngoingWorkingHours to be reset to an empty string.
            s.Until(() => s.Rows("HorasTrabajadas").Count == 1);
            Assert.Equal(7, Int(s.Rows("HorasTrabajadas")[0], "IdUsuario"));
            Assert.True(home.ViewModel.ShowInitBtn);
            Assert.Equal("", s.App.OngoingWorkingHours);
        }

        [Fact]
        public void ListsTasksByStateRefreshesAndMarksTheActiveOne()
        {
            using var s = new AppSession();
            var main = s.SignIn();
            StandInPlatform.Invoke(() => main.NavigateTo(MenuItemType.Tareas));
            var page = (UserTasksPage)s.Page;
            var vm = (UserTasksViewModel)page.BindingContext;
            var list = Find<SfListView>(page);
            // The seed data gives four tasks in three states; the wait covers both the item count
            // and the group count because either may settle later than the other.
            s.Until(() => vm.UserTasks.Count == 4 && vm.IsNotBusy && list.Groups.Count == 3);
            Assert.Equal(new[] { "Pendent Realitzar", "Pendent Material", "Per Albaranar" }, list.Groups.Select(g => (string)g.Key).ToArray());

            // The new task clones the first server row with id 599 and a state name not yet
            // present, so the refresh should add a fifth task and a fourth group.
            var added = (System.Text.Json.Nodes.JsonObject)s.Server.Table("Tarea")[0].DeepClone();
            added["Id"] = 599;
            added["EstadoNombre"] = "Cliente ausente";
            s.Server.Table("Tarea").Add(added);
            StandInPlatform.Invoke(() => Find<Syncfusion.SfPullToRefresh.XForms.SfPullToRefresh>(page).Refresh());
            s.Until(() => vm.UserTasks.Count == 5 && vm.IsNotBusy && list.Groups.Count == 4);
            Assert.Contains("Cliente ausente", list.Groups.Select(g => (string)g.Key));

            var task = vm.UserTasks.First(t => t.Id == 500);
            s.Tap(RowOf(list, task));
            s.Until(() => s.Page is UserTaskDetailsPage);
            // Starting the task on the details page is expected to mark the same UserTask instance
            // held by the list as active.
            s.Click(ButtonOf(s.Page, "Iniciar tarea"));
            Assert.True(task.Active);
        }

        [Fact]
        public void RunsTheTaskActions()
        {
            using var s = new AppSession();
            var main = s.SignIn();
            StandInPlatform.Invoke(() => main.NavigateTo(MenuItemType.Tareas));
            var vm = (UserTasksViewModel)s.Page.BindingContext;
            s.Until(() => vm.UserTasks.Count == 4 && vm.IsNotBusy);
            s.Tap(RowOf(Find<SfListView>(s.Page), vm.UserTasks.First(t => t.Id == 500)));
            s.Until(() => s.Page is UserTaskDetailsPage);
            var page = (UserTaskDetailsPage)s.Page;
            var details = (UserTaskDetailsViewModel)page.BindingContext;
            // Re-reads task 500 from the server on every call, so each wait below sees the latest
            // save.
            System.Text.Json.Nodes.JsonObject Task500() => s.Rows("Tarea").First(t => Int(t, "Id") == 500);

            s.Click(ButtonOf(page, "Iniciar tarea"));
            s.Click(ButtonOf(page, "Parar y guardar horas"));
            s.Until(() => s.Rows("TareaTiempo").Count == 1);
            Assert.Equal(500, Int(s.Rows("TareaTiempo")[0], "IdTarea"));

            details.UserTask.Observaciones = "Revisados los dos extintores";
            s.Click(ButtonOf(page, "Guardar tarea"));
            s.Until(() => (string)Task500()["Observaciones"] == "Revisados los dos extintores");

            s.Click(ButtonOf(page, "Pedir presupuesto"));
            s.Until(() => Int(Task500(), "CrearPresu") == 1);
            Assert.True(details.HideBudgetForm);

            // The Cliente ausente action is expected to set the task's IdEstado on the server to
            // 15.
            s.Click(ButtonOf(page, "Cliente ausente"));
            s.Until(() => Int(Task500(), "IdEstado") == 15);

            s.Click(ButtonOf(page, "Enviar correo al cliente"));
            // The mail action is checked through the URIs recorded in Launcher.Opened rather than
            // through a server row.
            Assert.Contains(new Uri("mailto:mantenimiento@hotelmar.example"), Xamarin.Essentials.Launcher.Opened);

            s.Click(ButtonOf(page, "Firmar y finalizar"));
            Assert.True(details.ShowSignatureForm);
            var pad = Find<SignaturePad>(page);
            var pan = pad.GestureRecognizers.OfType<PanGestureRecognizer>().First();
            // Draws one stroke through two points so the pad holds a signature to save when the
            // task is finished.
            StandInPlatform.Invoke(() =>
            {
                pan.SendPanStarted(pad, 1);
                pan.SendPan(pad, 40, 10, 1);
                pan.SendPan(pad, 80, -10, 1);
                pan.SendPanCompleted(pad, 1);
            });
            s.Click(ButtonOf(page, "Finalizar tarea"));
            s.Until(() => Int(Task500(), "IdEstado") == 4);
            // The saved Firma field is Base64; its first four decoded bytes are compared with the
            // expected image header.
            var signature = Convert.FromBase64String((string)Task500()["Firma"]);
            Assert.Equal(new byte[] { 137, 80, 78, 71 }, signature.Take(4).ToArray());
            Assert.True(details.TaskIsFinished);
        }
    }
}
