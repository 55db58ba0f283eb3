/*
 * Turns a resource id written in XAML into an ImageSource read from the embedded resources of this
 * assembly.
 */
using System;
using System.Reflection;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.MarkupExtensions
{
    /// <summary>An image embedded in this assembly, named by its resource id (Erp.Images.x.png).</summary>
    [ContentProperty(nameof(ResourceId))]
    public class EmbeddedImage : IMarkupExtension<ImageSource>
    {
        public string ResourceId { get; set; }

        public ImageSource ProvideValue(IServiceProvider serviceProvider)
        {
            // A missing or blank id gives a null source instead of a lookup.
            if (string.IsNullOrWhiteSpace(ResourceId))
                return null;
            return ImageSource.FromResource(ResourceId, typeof(EmbeddedImage).GetTypeInfo().Assembly);
        }

        /// <summary>
        /// The non-generic member forwards here, so either interface yields the same source.
        /// </summary>
        object IMarkupExtension.ProvideValue(IServiceProvider serviceProvider) => ProvideValue(serviceProvider);
    }
}
