using System.Activities;
using System.Activities.XamlIntegration;

namespace Erp.Common.Workflow.Actions
{
    // The half the XAML build makes of Wait.xaml: the body comes from the embedded XAML.
    public partial class Wait
    {
        public Wait()
        {
            InitializeComponent();
        }

        void InitializeComponent()
        {
            using (var s = typeof(Wait).Assembly.GetManifestResourceStream("Erp.Common.Workflow.Actions.Wait.xaml"))
                this.Implementation = ((DynamicActivity)ActivityXamlServices.Load(s)).Implementation;
        }
    }
}
