/*
 * Turns a boolean-like binding value into a status image: null and true map to the success
 * picture, and false maps to the failure picture. Each picture is built once as a BitmapImage from
 * a relative pack resource path. It is then kept in a static dictionary under the key "Success" or
 * "Failed", so later conversions return the same object. Conversion is one-way only.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media.Imaging;
using System.Collections.Generic;

namespace FenraTo.Common
{
    public class ImportImageConverter : IValueConverter
    {
        /// <summary>
        /// Static, so it is shared by every converter instance for the life of the process. Null
        /// and true both use the "Success" key, so they get the same image object.
        /// </summary>
        private static Dictionary<string, object> ImageCache = new Dictionary<string, object>();

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {

            if (value == null)
            {
                string imgTempnull = "Success";
                if (ImageCache.ContainsKey(imgTempnull))
                    return ImageCache[imgTempnull];
                else
                {
                    BitmapImage src = new BitmapImage(new Uri("/FenraTo;component/Images/Success.png", UriKind.Relative));
                    ImageCache.Add(imgTempnull, src);
                    return src;
                }
            }
            else
            {
                // System.Convert.ToBoolean accepts bool values and strings such as "True". A value
                // it cannot convert throws instead of falling back to an image.
                bool isSuccess = System.Convert.ToBoolean(value);
                if (isSuccess)
                {
                    string imgTempsucccess = "Success";
                    if (ImageCache.ContainsKey(imgTempsucccess))
                        return ImageCache[imgTempsucccess];
                    else
                    {
                        BitmapImage src = new BitmapImage(new Uri("/FenraTo;component/Images/Success.png", UriKind.Relative));
                        ImageCache.Add(imgTempsucccess, src);
                        return src;
                    }
                }
                else
                {
                    string imgTempFail = "Failed";
                    if (ImageCache.ContainsKey(imgTempFail))
                        return ImageCache[imgTempFail];
                    else
                    {
                        BitmapImage src = new BitmapImage(new Uri("/FenraTo;component/Images/Fail.png", UriKind.Relative));
                        ImageCache.Add(imgTempFail, src);
                        return src;
                    }
                }
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Bindings using this converter must not write back to the source.
            throw new NotImplementedException();
        }
    }
}
