// Stand-in for the DevExpress WPF editors (DevExpress.Xpf.Editors) that the update console uses:
// plain WPF TextBox, PasswordBox, CheckBox, ComboBox and ProgressBar under the editors' names.
// An editor named PART_Editor inside a grid cell template edits that cell's value, as the grid's own editors do.
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using DevExpress.Xpf.Grid;

namespace DevExpress.Xpf.Editors
{
    internal static class CellEditor
    {
        public static void Attach(FrameworkElement editor, DependencyProperty property)
        {
            editor.DataContextChanged += (s, e) =>
            {
                if (editor.Name == "PART_Editor" && e.NewValue is GridCellData)
                {
                    editor.SetBinding(property, new Binding("Value") { Mode = BindingMode.TwoWay, UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged });
                }
            };
        }
    }

    public class TextEdit : TextBox
    {
        public TextEdit()
        {
            CellEditor.Attach(this, TextProperty);
        }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit()
        {
            CellEditor.Attach(this, IsCheckedProperty);
        }
    }

    public class ComboBoxEdit : ComboBox
    {
    }

    public class ProgressBarEdit : ProgressBar
    {
    }

    /// <summary>A password box whose <see cref="Text"/> reads and sets the password.</summary>
    public class PasswordBoxEdit : Border
    {
        private readonly PasswordBox box = new PasswordBox { Background = Brushes.Transparent };

        public PasswordBoxEdit()
        {
            Child = box;
        }

        public string Text
        {
            get { return box.Password; }
            set { box.Password = value ?? string.Empty; }
        }
    }
}
