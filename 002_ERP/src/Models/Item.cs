/*
 * Sample item model. Text and Description change through SetProperty so bindings are notified, and
 * both start as empty strings, not null.
 */
namespace ERP.Models
{
    public class Item : BaseDataObject
    {
        string text = string.Empty;
        public string Text
        {
            get { return text; }
            set { SetProperty(ref text, value); }
        }

        string description = string.Empty;
        public string Description
        {
            get { return description; }
            set { SetProperty(ref description, value); }
        }
    }
}
