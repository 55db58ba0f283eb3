/*
 * Shows a menu page whose two role flags come from the "UserType" application property, one always
 * the negation of the other. The page is its own binding source. Tapping a tile opens the matching
 * page, and each appearance spins five icons in turn.
 */
using Xamarin.Forms;

namespace ERP.Views
{
	[global::Xamarin.Forms.Xaml.XamlCompilationAttribute(global::Xamarin.Forms.Xaml.XamlCompilationOptions.Compile)]
	public partial class MainPageDetail : global::Xamarin.Forms.ContentPage
	{
		public bool IsEmployee
		{
			get
			{
				// Requires "UserType" to be stored as a string before bindings read it.
				var x = Xamarin.Forms.Application.Current.Properties["UserType"] as string;
				if (!x.Equals("MOBILE")) { return true; } else { return false; }
			}
		}

		public bool IsMobileUser
		{
			get
			{
				var x = Xamarin.Forms.Application.Current.Properties["UserType"] as string;
				if (!x.Equals("MOBILE")) { return false; } else { return true; }
			}
		}

		public MainPageDetail()
		{
			InitializeComponent();
			// Lets bindings resolve IsEmployee and IsMobileUser on this page.
			BindingContext = this;
		}

		async void TapGestureRecognizer_Tapped(object sender, System.EventArgs e)
		{
			var sl = sender as Xamarin.Forms.StackLayout;

			// Matches the tapped stack by reference. Any other sender opens nothing.
			if (WoStack == sl)
			{
				await Navigation.PushAsync(new WorkOrderPage());
			}
			else if (SalesStack == sl)
			{
				await Navigation.PushAsync(new SalesOrderPage());
			}
			else if (SupportStack == sl)
			{
				await Navigation.PushAsync(new AboutPage());
			}
			else if (ReportStack == sl)
			{
				await Navigation.PushAsync(new ReportPage());
			}
			else if (UtilityStack == sl)
			{
				await Navigation.PushAsync(new UtilityPage());
			}
		}

		protected async override void OnAppearing()
		{
			// Each rotation is awaited, so the five 200 ms spins run one after another, about one
			// second in total.
			await work.RotateTo(360, 200, Easing.SinInOut);
			await sale.RotateTo(360, 200, Easing.SinInOut);
			await report.RotateTo(360, 200, Easing.SinInOut);
			await support.RotateTo(360, 200, Easing.SinInOut);
			await utility.RotateTo(360, 200, Easing.SinInOut);
		}
	}
}
