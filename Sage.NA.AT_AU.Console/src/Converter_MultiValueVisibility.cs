/*
 * Turns the first bound value into a Visibility chosen by the converter parameter; the other bound
 * values are ignored.
 */
using Sage.NA.AT_AU.Util;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Data;

namespace Sage.NA.AT_AU.Console
{
    public class Converter_MultiValueVisibility : IMultiValueConverter
    {
        private Object[] inpuValues = null;

        #region IMultiValueConverter Members

        /// <summary>
        /// Blank or whitespace text counts as empty. A parameter containing 'link.' shows the
        /// element when the value has text, except for the one hyperlink marker checked first,
        /// which shows it only when the value is empty. Every other parameter shows it only when
        /// the value is empty. Example: parameter 'link.X' with value ' ' gives Collapsed.
        /// </summary>
        Object IMultiValueConverter.Convert(Object[] values, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            inpuValues = values;

            string strParameters = parameter.ToString();
            string strValue = string.Empty;
            strValue = values[0].ToString();
            if (strParameters.Contains("link."))
            {
                if (strParameters.Contains("HyperLinkBusinesCare"))
                {
                    if (string.IsNullOrEmpty(strValue.Trim()))
                    {
                        return Visibility.Visible;
                    }
                    return Visibility.Collapsed;
                }

                if (string.IsNullOrEmpty(strValue.Trim()))
                {
                    return Visibility.Collapsed;
                }
                return Visibility.Visible;
            }
            if (string.IsNullOrEmpty(strValue.Trim()))
            {
                return Visibility.Visible;
            }
            return Visibility.Collapsed;
        }

        /// <summary>
        /// Returns the values last passed to Convert on this instance, not anything derived from
        /// value.
        /// </summary>
        Object[] IMultiValueConverter.ConvertBack(Object value, Type[] targetTypes, Object parameter, System.Globalization.CultureInfo culture)
        {
            return inpuValues;
        }

        #endregion IMultiValueConverter Members
    }
}
