/*
 * Drives the app end to end through one AppSession: a wrong and then a right activation code, a
 * wrong and then a right password, the loading page's sync, and the step onto the home page. Each
 * step sets entry text, clicks a button found by its label, then waits with Until on a view-model
 * flag or on the page type before asserting.
 */
using System.Linq;
using Erp.Models;
using Erp.ViewModels;
using Erp.Views;
using Xunit;
using static Erp.Tests.AppSession;

namespace Erp.Tests
{
    public class StartTests
    {
        [Fact]
        public void ActivatesLogsInSyncsAndReachesTheMainPage()
        {
            using var s = new AppSession();
            var welcome = Assert.IsType<WelcomePage>(s.Page);
            var code = Find<Xamarin.Forms.Entry>(welcome);

            code.Text = "999";
            s.Click(ButtonOf(welcome, "Activar"));
            var welcomeVm = (WelcomeViewModel)welcome.BindingContext;
            s.Until(() => welcomeVm.ShowErrorText);
            Assert.Equal("Código incorrecto", welcomeVm.ErrorText);

            code.Text = "1234";
            s.Click(ButtonOf(welcome, "Activar"));
            s.Until(() => s.Page is LoginPage);
            Assert.True(s.App.IsActivated);

            var login = (LoginPage)s.Page;
            var loginVm = (LoginViewModel)login.BindingContext;
            var entries = All(login).OfType<Xamarin.Forms.Entry>().ToList();
            entries[0].Text = "tecnico";
            entries[1].Text = "mal";
            s.Click(ButtonOf(login, "Entrar"));
            s.Until(() => loginVm.ShowErrorText);
            Assert.Equal("El nombre de usuario y/o la contraseña son incorrectos", loginVm.ErrorText);

            entries[1].Text = "secreto";
            s.Click(ButtonOf(login, "Entrar"));
            s.Until(() => s.Page is LoadingPage);
            Assert.Equal(7, s.App.UserID);

            var loading = (LoadingPage)s.Page;
            var loadingVm = (LoadingViewModel)loading.BindingContext;
            s.Until(() => loadingVm.ShowSuccessMessage && loadingVm.IsNotBusy);
            // Reflection picks every LoadingViewModel property whose name ends in IsUpToDate.
            // There must be 13 of them, and the cast to bool? makes a null flag fail like false,
            // with the property name as the failure message.
            var flags = typeof(LoadingViewModel).GetProperties().Where(p => p.Name.EndsWith("IsUpToDate")).ToList();
            Assert.Equal(13, flags.Count);
            Assert.All(flags, f => Assert.True((bool?)f.GetValue(loadingVm), f.Name));
            Assert.Equal(4, loadingVm.DbConnection.Table<UserTask>().CountAsync().Result);

            s.Click(ButtonOf(loading, "Continuar"));
            s.Until(() => s.Page is HomePage);
            Assert.IsType<MainPage>(s.App.MainPage);
        }
    }
}
