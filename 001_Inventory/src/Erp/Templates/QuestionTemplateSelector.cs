/*
 * Picks the data template for each survey row from its question type, so one list can show a
 * different input control per question. The template properties are assigned by whoever declares
 * the selector; a type whose template was left unset gets null.
 */
using Xamarin.Forms;
using Erp.Models;

namespace Erp.Templates
{
    public class QuestionTemplateSelector : DataTemplateSelector
    {
        public DataTemplate SwitchTemplate { get; set; }
        public DataTemplate TextInputTemplate { get; set; }
        public DataTemplate NumberInputTemplate { get; set; }
        public DataTemplate RadioTemplate { get; set; }
        public DataTemplate EditorTemplate { get; set; }
        public DataTemplate DateTemplate { get; set; }
        public DataTemplate HourTemplate { get; set; }
        public DataTemplate YesNoNothingTemplate { get; set; }

        /// <summary>
        /// The item must be a SurveyItem with a non-null Q, since the cast throws for any other
        /// type.
        /// </summary>
        protected override DataTemplate OnSelectTemplate(object item, BindableObject container)
        {
            DataTemplate d;
            // Mapping: 1 text, 2 and 6 number, 3 and 7 radio, 4 editor, 9 date, 10 hour; 5, 8 and
            // every other value, 0 included, fall to the yes/no/nothing template.
            switch (((SurveyItem)item).Q.IdTipoPregunta)
            {
                case 1:
                    d = TextInputTemplate;
                    break;
                case 2:
                    d = NumberInputTemplate;
                    break;
                case 3:
                    d = RadioTemplate;
                    break;
                case 4:
                    d = EditorTemplate;
                    break;
                case 5:
                    d = YesNoNothingTemplate;
                    break;
                case 6:
                    d = NumberInputTemplate;
                    break;
                case 7:
                    d = RadioTemplate;
                    break;
                case 8:
                    d = YesNoNothingTemplate;
                    break;
                case 9:
                    d = DateTemplate;
                    break;
                case 10:
                    d = HourTemplate;
                    break;
                default:
                    d = YesNoNothingTemplate;
                    break;
            }
            return d;
        }
    }
}
