// Stand-in for the Syncfusion.Buttons.XForms assembly: a group of radio buttons where checking
// one (by tap or binding) unchecks the others of the same group.
using Xamarin.Forms;

namespace Syncfusion.XForms.Buttons
{
    public class SfRadioGroup : StackLayout
    {
    }

    public class SfRadioButton : ContentView
    {
        public static readonly BindableProperty TextProperty = BindableProperty.Create(nameof(Text), typeof(string), typeof(SfRadioButton), null,
            propertyChanged: (b, o, n) => ((SfRadioButton)b).Show());
        public static readonly BindableProperty IsCheckedProperty = BindableProperty.Create(nameof(IsChecked), typeof(bool), typeof(SfRadioButton), false, BindingMode.TwoWay,
            propertyChanged: (b, o, n) => ((SfRadioButton)b).OnChecked((bool)n));

        readonly Label label = new Label();

        public SfRadioButton()
        {
            Content = label;
            GestureRecognizers.Add(new TapGestureRecognizer { Command = new Command(() => IsChecked = true) });
        }

        public string Text { get => (string)GetValue(TextProperty); set => SetValue(TextProperty, value); }
        public bool IsChecked { get => (bool)GetValue(IsCheckedProperty); set => SetValue(IsCheckedProperty, value); }

        /// <summary>
        /// The check mark is drawn as a text prefix in front of Text, unlike Syncfusion, which
        /// draws a radio circle beside the caption.
        /// </summary>
        void Show() => label.Text = (IsChecked ? "(o) " : "( ) ") + Text;

        void OnChecked(bool isChecked)
        {
            Show();
            if (isChecked && Parent is SfRadioGroup group)
                foreach (var other in group.Children)
                    if (other != this && other is SfRadioButton b && b.IsChecked)
                        b.IsChecked = false;
        }
    }
}
