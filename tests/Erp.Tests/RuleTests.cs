/*
 * Tests rules in the app's sync, equipment-action and survey code on a signed-in AppSession,
 * setting up each case by writing to the local SQLite database and the server's tables directly.
 * The sync test back-dates one table's last update so that table is due again. The equipment tests
 * build the action view model through StepTwo and check which error flag each incomplete choice
 * raises. The survey tests check that earlier answers are shown, and that saving again updates
 * them rather than duplicating them.
 */
using System;
using System.Linq;
using Erp.Models;
using Erp.ViewModels;
using Erp.Views;
using XamarinFormsPlatform;
using Xunit;

namespace Erp.Tests
{
    public class RuleTests
    {
        [Fact]
        public void SyncDownloadsOnlyTheTablesOlderThanADay()
        {
            using var s = new AppSession();
            var main = s.SignIn();
            var brands = s.Db.Table<UpdateData>().Where(u => u.TableName == "Brand").FirstAsync().Result;
            // Thirty hours is more than a day, so Brand is expected to be downloaded again and
            // pick up the brand added below.
            brands.LastUpdateDate = DateTime.Now.AddHours(-30);
            s.Db.UpdateAsync(brands).Wait();
            s.Server.Table("Marca").Add(new System.Text.Json.Nodes.JsonObject { ["Id"] = 3, ["Nombre"] = "Nueva marca" });
            s.Server.Table("Modelo").Add(new System.Text.Json.Nodes.JsonObject { ["Id"] = 9, ["Nombre"] = "Nuevo modelo", ["IdMarca"] = 3 });

            StandInPlatform.Invoke(() => main.NavigateTo(MenuItemType.Sincronizar));
            s.Until(() => s.Page is LoadingPage);
            var loading = (LoadingViewModel)s.Page.BindingContext;
            s.Until(() => loading.ShowSuccessMessage && loading.IsNotBusy);

            Assert.Equal(3, s.Db.Table<Brand>().CountAsync().Result);
            Assert.Equal(3, s.Db.Table<Model>().CountAsync().Result);
        }

        /// <summary>
        /// Builds the equipment-actions view model for one task-equipment row, with client 10 and
        /// family 1 read from the local database, on the UI thread through Invoke and with the
        /// current page's Navigation.
        /// </summary>
        static UTEquipmentActionsViewModel StepTwo(AppSession s, int uteId)
        {
            var ute = s.Db.Table<UserTaskEquipment>().Where(u => u.Id == uteId).FirstAsync().Result;
            var client = s.Db.GetAsync<UserClient>(10).Result;
            var family = s.Db.GetAsync<EquipmentFamily>(1).Result;
            UTEquipmentActionsViewModel vm = null;
            StandInPlatform.Invoke(() => vm = new UTEquipmentActionsViewModel(ute, false, client, family, true, ute) { Navigation = s.Page.Navigation });
            return vm;
        }

        [Fact]
        public void EquipmentActionsNeedTheirDataBeforeSaving()
        {
            using var s = new AppSession();
            s.SignIn();

            // Each case builds a fresh view model so flags and selections from the previous case
            // do not carry over.
            var none = StepTwo(s, 700);
            StandInPlatform.Invoke(() => none.SaveUTECommand.Execute(null));
            Assert.True(none.UTEActionError);

            var repair = StepTwo(s, 700);
            StandInPlatform.Invoke(() => { repair.ActionRepairSelected = true; repair.SaveUTECommand.Execute(null); });
            Assert.False(repair.UTEActionError);
            // A repair on row 700 is expected to reach the server with IdAccion 8.
            s.Until(() => s.Rows("TareaEquipo").Any(r => (int)r["Id"] == 700 && (int?)r["IdAccion"] == 8));

            var replace = StepTwo(s, 701);
            StandInPlatform.Invoke(() =>
            {
                replace.ActionReplaceNewSelected = true;
                // An empty equipment name with a new replacement selected is expected to raise the
                // serial-number error and leave row 701's IdAccion at 0 on the server.
                replace.UserTaskEquipment.EquipoNombre = "";
                replace.SaveUTECommand.Execute(null);
            });
            Assert.True(replace.UTESerialNumberError);
            Assert.Equal(0, (int?)s.Rows("TareaEquipo").First(r => (int)r["Id"] == 701)["IdAccion"]);

            var recharge = StepTwo(s, 701);
            StandInPlatform.Invoke(() =>
            {
                recharge.ActionRecargarSelected = true;
                // Recharging without a recharge date is expected to raise UTEFechaRecargaError.
                recharge.UserTaskEquipment.FechaRecarga = null;
                recharge.SaveUTECommand.Execute(null);
            });
            Assert.True(recharge.UTEFechaRecargaError);
        }

        [Fact]
        public void ASurveyShowsTheAnswersSavedBefore()
        {
            using var s = new AppSession();
            s.SignIn();
            s.Db.InsertAllAsync(new[]
            {
                new Answer { IdCuestionario = 1, IdCuestionarioPreguntas = 1, IdTarea = 500, IdTareaEquipo = 700, Respuesta = "Pasillo" },
                new Answer { IdCuestionario = 1, IdCuestionarioPreguntas = 5, IdTarea = 500, IdTareaEquipo = 700, Respuesta = "No aplica" },
            }).Wait();
            var ute = s.Db.Table<UserTaskEquipment>().Where(u => u.Id == 700).FirstAsync().Result;
            var family = s.Db.GetAsync<EquipmentFamily>(1).Result;
            var survey = new UTEquipmentSurveyViewModel(ute, false, family, true, ute);
            // The questionnaire is expected to have eight questions; the wait lets the view model
            // finish loading them after construction.
            s.Until(() => survey.SurveyItems.Count == 8);

            Assert.Equal("Pasillo", survey.SurveyItems.Single(i => i.Q.Id == 1).A.Respuesta);
            var yesNo = survey.SurveyItems.Single(i => i.Q.Id == 5);
            // The stored text for question 5 is expected to select the item with key 2; question 2
            // has no saved answer, so its answer text stays null.
            Assert.Equal(2, yesNo.SelectedItem.Key);
            Assert.Equal("No aplica", yesNo.A.Respuesta);
            Assert.Null(survey.SurveyItems.Single(i => i.Q.Id == 2).A.Respuesta);
        }

        [Fact]
        public void SavingASurveyAgainUpdatesTheAnswersSavedBefore()
        {
            using var s = new AppSession();
            s.SignIn();
            s.Db.InsertAsync(new Answer { IdCuestionario = 1, IdCuestionarioPreguntas = 1, IdTarea = 500, IdTareaEquipo = 700, Respuesta = "Pasillo" }).Wait();
            var ute = s.Db.Table<UserTaskEquipment>().Where(u => u.Id == 700).FirstAsync().Result;
            var family = s.Db.GetAsync<EquipmentFamily>(1).Result;
            var survey = new UTEquipmentSurveyViewModel(ute, false, family, true, ute) { Navigation = s.Page.Navigation };
            s.Until(() => survey.SurveyItems.Count == 8);
            StandInPlatform.Invoke(() =>
            {
                survey.SurveyItems.Single(i => i.Q.Id == 1).A.Respuesta = "Escalera";
                survey.SaveUTESurveyCommand.Execute(null);
            });
            // Eight server rows, one per question, show the save sent every answer. The single
            // local row for question 1, holding the new text, shows that the earlier answer was
            // updated rather than duplicated.
            s.Until(() => s.Rows("Respuesta").Count == 8);

            var saved = s.Db.Table<Answer>().Where(a => a.IdCuestionarioPreguntas == 1).ToListAsync().Result;
            Assert.Equal("Escalera", Assert.Single(saved).Respuesta);
        }
    }
}
