using System.Activities;
using System.Activities.XamlIntegration;

namespace Erp.Common.Workflow.Actions
{
    // The half the XAML build makes of Decision.xaml: the body comes from the embedded XAML.
    public partial class Decision
    {
        public Decision()
        {
            InitializeComponent();
        }

        void InitializeComponent()
        {
            using (var s = typeof(Decision).Assembly.GetManifestResourceStream("Erp.Common.Workflow.Actions.Decision.xaml"))
                this.Implementation = ((DynamicActivity)ActivityXamlServices.Load(s)).Implementation;
        }
    }
}
