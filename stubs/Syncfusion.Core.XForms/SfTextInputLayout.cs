// Stand-in for the Syncfusion.Core.XForms assembly (SfTextInputLayout): a hint label over the
// input view, with the helper or error text below it.
using Xamarin.Forms;

namespace Syncfusion.XForms.TextInputLayout
{
    public enum ContainerType { Filled, Outlined, None }

    public class LabelStyle
    {
        [TypeConverter(typeof(FontSizeConverter))]
        public double FontSize { get; set; }
    }

    [ContentProperty(nameof(InputView))]
    public class SfTextInputLayout : ContentView
    {
        public static readonly BindableProperty HintProperty = BindableProperty.Create(nameof(Hint), typeof(string), typeof(SfTextInputLayout), null,
            propertyChanged: (b, o, n) => ((SfTextInputLayout)b).hint.Text = (string)n);
        public static readonly BindableProperty InputViewProperty = BindableProperty.Create(nameof(InputView), typeof(View), typeof(SfTextInputLayout), null,
            propertyChanged: (b, o, n) => ((SfTextInputLayout)b).Build());
        public static readonly BindableProperty HasErrorProperty = BindableProperty.Create(nameof(HasError), typeof(bool), typeof(SfTextInputLayout), false,
            propertyChanged: (b, o, n) => ((SfTextInputLayout)b).ShowAssistive());
        public static readonly BindableProperty ErrorTextProperty = BindableProperty.Create(nameof(ErrorText), typeof(string), typeof(SfTextInputLayout), null,
            propertyChanged: (b, o, n) => ((SfTextInputLayout)b).ShowAssistive());
        public static readonly BindableProperty HelperTextProperty = BindableProperty.Create(nameof(HelperText), typeof(string), typeof(SfTextInputLayout), null,
            propertyChanged: (b, o, n) => ((SfTextInputLayout)b).ShowAssistive());

        readonly Label hint = new Label();
        readonly Label assistive = new Label();

        public SfTextInputLayout() { Build(); }

        public string Hint { get => (string)GetValue(HintProperty); set => SetValue(HintProperty, value); }
        public View InputView { get => (View)GetValue(InputViewProperty); set => SetValue(InputViewProperty, value); }
        public bool HasError { get => (bool)GetValue(HasErrorProperty); set => SetValue(HasErrorProperty, value); }
        public string ErrorText { get => (string)GetValue(ErrorTextProperty); set => SetValue(ErrorTextProperty, value); }
        public string HelperText { get => (string)GetValue(HelperTextProperty); set => SetValue(HelperTextProperty, value); }

        // Bindable, so that styles can set them.
        public static readonly BindableProperty IsHintAlwaysFloatedProperty = BindableProperty.Create(nameof(IsHintAlwaysFloated), typeof(bool), typeof(SfTextInputLayout), false);
        public static readonly BindableProperty HintLabelStyleProperty = BindableProperty.Create(nameof(HintLabelStyle), typeof(LabelStyle), typeof(SfTextInputLayout), null);
        public static readonly BindableProperty ReserveSpaceForAssistiveLabelsProperty = BindableProperty.Create(nameof(ReserveSpaceForAssistiveLabels), typeof(bool), typeof(SfTextInputLayout), true);
        public static readonly BindableProperty ContainerTypeProperty = BindableProperty.Create(nameof(ContainerType), typeof(ContainerType), typeof(SfTextInputLayout), ContainerType.Filled);

        /// <summary>
        /// These four values are stored, but nothing in this stub reads them, so styles that set
        /// them change nothing on screen. Syncfusion uses them to draw the filled or outlined
        /// container, to float and style the hint, and to reserve room for the helper and error
        /// text.
        /// </summary>
        public bool IsHintAlwaysFloated { get => (bool)GetValue(IsHintAlwaysFloatedProperty); set => SetValue(IsHintAlwaysFloatedProperty, value); }
        public LabelStyle HintLabelStyle { get => (LabelStyle)GetValue(HintLabelStyleProperty); set => SetValue(HintLabelStyleProperty, value); }
        public bool ReserveSpaceForAssistiveLabels { get => (bool)GetValue(ReserveSpaceForAssistiveLabelsProperty); set => SetValue(ReserveSpaceForAssistiveLabelsProperty, value); }
        public ContainerType ContainerType { get => (ContainerType)GetValue(ContainerTypeProperty); set => SetValue(ContainerTypeProperty, value); }

        void Build()
        {
            // The hint is a plain label that always sits above the input, unlike Syncfusion, where
            // it rests inside an empty input and floats up on focus or text.
            var layout = new StackLayout { Spacing = 2, Children = { hint } };
            if (InputView != null) layout.Children.Add(InputView);
            layout.Children.Add(assistive);
            Content = layout;
            ShowAssistive();
        }

        void ShowAssistive()
        {
            assistive.Text = HasError ? ErrorText : HelperText;
            assistive.TextColor = HasError ? Color.Red : Color.Gray;
            assistive.IsVisible = !string.IsNullOrEmpty(assistive.Text);
        }
    }
}
namespace Syncfusion.XForms.Core
{
    internal static class NamespaceAnchor { }
}
