/*
 * Formats a size given in kilobytes as megabytes with at most two decimals, for use in XAML
 * bindings.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;

namespace Sage.NA.AT_AU.Console
{
    public class ManageUpdates_FileSizeConverter : MarkupExtension, IValueConverter
    {
        public Object Convert(Object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            int kbValue = 0;
            try
            {
                kbValue = System.Convert.ToInt32(value.ToString());
            }
            catch (FormatException)
            {
            }
            // '#.##' prints no leading or lone zero: 1536 gives '1.5', 512 gives '.5', and 0,
            // which is also the result for unparsable text, gives an empty string.
            return String.Format("{0:#.##}", ((Single)kbValue / 1024));
        }

        public Object ConvertBack(Object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }

        public override Object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
    }
}
