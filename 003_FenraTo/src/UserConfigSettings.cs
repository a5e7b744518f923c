/*
 * Keeps the application's appearance settings in step with the per-user configuration store.
 * Initialize copies stored values into ApplicationSettings.Current and then subscribes to its
 * change events. From then on, each change to a watched property is written to the local
 * configuration and sent to the add-on service, whose completion handler reports errors and aborts
 * the client. ReInitialize detaches that subscription before it resets company, year, theme and
 * font.
 */
using System;
using System.ComponentModel;
using AppControls;
using FenraTo.AddonProxy;
using Model.Login;
using System.Windows;

namespace FenraTo
{
    public class UserConfigSettings
    {
        static AddonServiceClient mAddon = null;
        internal static void Initialize()
        {

            ApplicationSettings.Current.FormEffect = GetConfig(modUserConfig.FormEffects);

            //default WallPaper None ,but earlier None is saved as None for some user in database key wallpaper so its not assigned None

            string mWallpapertype = Convert.ToString(GetConfig(modUserConfig.WallPaper));

            // A blank stored value, or the text "None", maps to WallPaperType.None; any other text
            // goes to ConvertToEnum.
            if (!string.IsNullOrWhiteSpace(mWallpapertype))
            {
                if (mWallpapertype == "None")
                    ApplicationSettings.Current.WallPaperType = WallPaperType.None;
                else
                    ApplicationSettings.Current.WallPaperType = MyMethods.ConvertToEnum<WallPaperType>(mWallpapertype);
            }
            else
                ApplicationSettings.Current.WallPaperType = WallPaperType.None;
            ApplicationSettings.Current.CurrentTheme = GetConfig(modUserConfig.Theme);
            ApplicationSettings.Current.FontFamily = GetConfig(modUserConfig.Font);
            // ContainerType is always set to DocumentPanel here, whatever the configuration holds.
            ApplicationSettings.Current.ContainerType = MyMethods.ConvertToEnum<ContainerType>("DocumentPanel");
            ApplicationSettings.Current.ScrollBarType = MyMethods.ConvertToEnum<ScrollBarType>(GetConfig(modUserConfig.ScrollBarType));

            //if appsettings is static memory leak will happen,so we need to remove event if its  already registered 

            ApplicationSettings.Current.PropertyChanged -= Current_PropertyChanged;
            // The handler is attached only after the assignments above, so when no handler was
            // attached yet, loading the stored values does not send them back through
            // UpdateConfig.
            ApplicationSettings.Current.PropertyChanged += Current_PropertyChanged;
        }

        internal static void ReInitialize()
        {
            // The handler is detached first so that resetting the theme and font below is not
            // saved as the user's own choice.
            ApplicationSettings.Current.PropertyChanged -= Current_PropertyChanged;
            MySettings.CurrCompany = null;
            MySettings.CurrFinancialYear = null;
            ApplicationSettings.Current.CurrentTheme = "Office2010Black";
            ApplicationSettings.Current.FontFamily = "/AppControls;component/Fonts/Merriweather-Regular.ttf#Merriweather"; 
        }

        /// <summary>
        /// Unlike the string overload, this one has no "None" fallback. The value is read with the
        /// indexer and converted with Convert.ChangeType, so a value that cannot become T throws.
        /// </summary>
        public static T GetConfig<T>(string vKey)
        {
            string mValue = string.Empty;
            mValue = modUserConfig.Configuration[vKey];
            return (T)Convert.ChangeType(mValue, typeof(T));
        }

        /// <summary>
        /// Falls back to "None" for a blank key and whenever the lookup leaves the value null.
        /// </summary>
        public static string GetConfig(string vKey)
        {
            string mValue = "None";
            try
            {
                if (!string.IsNullOrWhiteSpace(vKey))
                    modUserConfig.Configuration.TryGetValue(vKey, out mValue);
                if (mValue == null)
                    mValue = "None";
                return mValue;

            }
            catch (Exception ex)
            {

            }
            return mValue;
        }

        /// <summary>
        /// Nothing is stored or sent when the new value is blank or equals the stored one; setting
        /// the theme to its current name makes no service call. Font values that contain "./" but
        /// not the AppControls font path go through GetFontForSaving first. The local configuration
        /// is updated before the asynchronous call, so it holds the new value even if the call
        /// fails.
        /// </summary>
        public static void UpdateConfig(string vKey, object vValue)
        {
            try
            {
                var vVal = Convert.ToString(vValue);
                string mVal = string.Empty;
                modUserConfig.Configuration.TryGetValue(vKey, out mVal);

                if (vVal != mVal && !string.IsNullOrWhiteSpace(vVal))
                {

                    if (!vVal.Contains("/AppControls;component/Fonts/") && vVal.Contains("./"))
                    {
                        ApplicationSettings appset = new ApplicationSettings();
                        vVal = appset.GetFontForSaving(vVal);
                    }
                    modUserConfig.Configuration[vKey] = vVal;
                    // Each change creates a new client in the shared static field, so changes
                    // close together overwrite it; the completion handler acts on the client
                    // that raised it.
                    mAddon = ServiceFactory.CreateAddonServiceClient();
                    mAddon.UserConfigCompleted += new EventHandler<AsyncCompletedEventArgs>(proxy_UserConfigCompleted);
                    mAddon.UserConfigAsync(new Model.Login.modUserConfig { Key = vKey, Value = vVal ?? "" }, null);
                }
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Maps each watched property name to its configuration key and ignores any other property.
        /// For FontFamily, the value saved is CurrentFontFamily, not FontFamily.
        /// </summary>
        static void Current_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {

            switch (e.PropertyName)
            {
                case "FormEffect":
                    UpdateConfig(modUserConfig.FormEffects, ApplicationSettings.Current.FormEffect);
                    break;
                case "FontFamily":
                    UpdateConfig(modUserConfig.Font, ApplicationSettings.Current.CurrentFontFamily);
                    break;
                case "CurrentTheme":
                    UpdateConfig(modUserConfig.Theme, ApplicationSettings.Current.CurrentTheme);
                    break;
                case "WallPaperType":
                    UpdateConfig(modUserConfig.WallPaper, ApplicationSettings.Current.WallPaperType);
                    break;
                case "ScrollBarType":
                    UpdateConfig(modUserConfig.ScrollBarType, ApplicationSettings.Current.ScrollBarType);
                    break;
                case "ContainerType":
                    UpdateConfig(modUserConfig.ContainerType, ApplicationSettings.Current.ContainerType);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Uses the client that raised the event, or the shared field if there is none, then
        /// unhooks the handler and shows any error in a message box. It aborts the client whether
        /// or not the call succeeded.
        /// </summary>
        static void proxy_UserConfigCompleted(object sender, AsyncCompletedEventArgs e)
        {
            AddonServiceClient mClient = sender as AddonServiceClient ?? mAddon;
            mClient.UserConfigCompleted -= new EventHandler<AsyncCompletedEventArgs>(proxy_UserConfigCompleted);
            if (e.Error != null)
            {
                MessageBox.Show(e.Error.Message);
            }
            if (mClient != null)
                mClient.Abort();
        }

       
    }
}
