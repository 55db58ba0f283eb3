using Xamarin.Forms;

namespace Erp.Views
{
    public partial class UTEquipmentReplaceDetailsPage
    {
        /// <summary>Builds a suggestion row of the brand auto-complete: the brand's name.</summary>
        public class BrandItemTemplateLoader
        {
            public Page Root { get; set; }

            public object LoadDataTemplate() => CreateNombreItemTemplate().CreateContent();
        }

        /// <summary>Builds a suggestion row of the model auto-complete: the model's name.</summary>
        public class ModelItemTemplateLoader
        {
            public Page Root { get; set; }

            public object LoadDataTemplate() => CreateNombreItemTemplate().CreateContent();
        }
    }
}
