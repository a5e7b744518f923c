/*
 * Static helpers for the UI layer: hex colour text to Color or SolidColorBrush and back to an RGB
 * string, enum parsing from loosely written names, a visual-tree search for a typed and named
 * child, and an asynchronous download. ControlLib.Resources supplies the alpha digits for
 * six-digit colours and the prefixes of the RGB strings.
 */
using System;
using System.Net;
using System.Windows;
using System.Windows.Media;

namespace AppControls
{
    public  class MyMethods
    {
        public MyMethods()
        {

        }

        #region Color

        /// <summary>
        /// تبدیل مقادیر Color از کد هگزا دسایمال
        /// </summary>
        /// <param name="vHexaColor"></param>
        public static System.Windows.Media.Color HexaCodeToColor(string vHexaColor)
        {
            // Character 0 is skipped and never checked, so "#FF32D90F" splits into A=FF (255),
            // R=32 (50), G=D9 (217) and B=0F (15). Lengths other than 7 or 9 give Transparent, and
            // non-hex digits make Convert.ToByte throw.
            if (string.IsNullOrEmpty(vHexaColor)) return Colors.Transparent;

            if (vHexaColor.Length == 9)//ARGB
            {
                return Color.FromArgb(
                    Convert.ToByte(vHexaColor.Substring(1, 2), 16),
                    Convert.ToByte(vHexaColor.Substring(3, 2), 16),
                    Convert.ToByte(vHexaColor.Substring(5, 2), 16),
                    Convert.ToByte(vHexaColor.Substring(7, 2), 16));

            }

            else if (vHexaColor.Length == 7)
            {
                // In the "#RRGGBB" form, the alpha comes from the resource string, parsed as hex.
                return Color.FromArgb(
                    Convert.ToByte(ControlLib.Resources.FullOpacityColor, 16),
                    Convert.ToByte(vHexaColor.Substring(1, 2), 16),
                    Convert.ToByte(vHexaColor.Substring(3, 2), 16),
                    Convert.ToByte(vHexaColor.Substring(5, 2), 16));
            }
            return Colors.Transparent;
        }

        /// <summary>
        /// تبدیل مقادیر SolidColorBrush از کد هگزا دسایمال
        /// </summary>
        /// <param name="vColor"></param>
        public static System.Windows.Media.SolidColorBrush HexaCodeToSolidColor(string vColor)
        {
            return new SolidColorBrush(HexaCodeToColor(vColor));
        }

        #endregion

        /// <summary>
        ///  متد مورد استفاده در برنامه‌های تحت بستر وب
        /// </summary>
        /// <param name="vPath">آدرس مسیر لود</param>
        /// <param name="vEvent">تابع کال بک</param>
        public static void GetFilesOTA(string vPath, OpenReadCompletedEventHandler vEvent)
        {
            // The method returns at once. The handler is attached before the read starts and
            // receives the stream or the error when the read completes.
            WebClient client = new WebClient();
            client.OpenReadCompleted += vEvent;
            client.OpenReadAsync(new Uri(vPath, UriKind.Relative));
        }

        #region converter

        /// <summary>
        /// تبدیل مقادیر Enum
        /// </summary>
        /// <param name="vValue"></param>
        public static T ConvertToEnum<T>(object vValue)
        {
            T enumResult;
            enumResult = default(T);
            // "ImageOptions_Reg_large size" becomes "largesize", which the case-insensitive parse
            // matches to a member named LargeSize. A name with no match makes Enum.Parse throw.
            string m_strValue = Convert.ToString(vValue).Replace("ImageOptions_Reg_", "").Replace(" ", "");
            enumResult = (T)Enum.Parse(typeof(T), m_strValue, true);
            return enumResult;
        }

        /// <summary>
        /// A depth-first search that returns the first descendant of type T whose Name equals
        /// childName, or the first T at all when childName is empty. It returns null when nothing
        /// matches. The search only descends into children that are not T, so a T with a different
        /// name is not searched further.
        /// </summary>
        public static T FindChild<T>(DependencyObject parent, string childName) where T : DependencyObject
        {
            if (parent == null) return null;

            T childName2 = default(T);

            int childrenCount = VisualTreeHelper.GetChildrenCount(parent);

            for (int i = 0; i < childrenCount; i++)
            {
                var child = VisualTreeHelper.GetChild(parent, i);

                T childName3 = child as T;

                if (childName3 == null)
                {

                    childName2 = FindChild<T>(child, childName);

                    if (childName2 != null) break;
                }
                else if (!string.IsNullOrEmpty(childName))
                {

                    var frameworkElement = child as FrameworkElement;

                    if (frameworkElement != null && frameworkElement.Name == childName)
                    {

                        childName2 = (T)child;

                        break;
                    }
                }
                else
                {

                    childName2 = (T)child;

                    break;
                }
            }

            return childName2;
        }
        #endregion

        #region رنگ
        public static string ConvertColorToRGB(Nullable<Color> vColor)
        {
            string m_strRGB = ControlLib.Resources.RGB;

            // vColor must have a value, because reading .Value on null throws
            // InvalidOperationException.
            return m_strRGB +
                vColor.Value.R.ToString(ControlLib.Resources.ConvertColorToRGB_EmptyStringAndX) +
                vColor.Value.G.ToString(ControlLib.Resources.ConvertColorToRGB_EmptyStringAndX) +
                vColor.Value.B.ToString(ControlLib.Resources.ConvertColorToRGB_EmptyStringAndX);
        }

        public static string ConvertColorToRGB(string vHexaColor)
        {
            var m_strColorRGB = string.Empty;

            if (string.IsNullOrEmpty(vHexaColor)) return ControlLib.Resources.RGB_Transparent;

            // The first three characters, the marker and the alpha, are dropped, so "#FF32D90F"
            // yields the RGB prefix followed by "32D90F". Seven-character input returns the
            // transparent string.
            if (vHexaColor.Length == 9) //#FF32D90F
            {
                m_strColorRGB = ControlLib.Resources.RGB + vHexaColor.Substring(3, 6);
            }
            else return ControlLib.Resources.RGB_Transparent;

            return m_strColorRGB;
        }

        #endregion
    }

}
