using DevExpress.Xpf.Grid;

using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace AppControls
{
    /// <summary>
    /// used for setting row data trigger in xaml
    /// </summary>
    public class GridRowStateTemplateConverter : IValueConverter
    {
        #region 构造函数 Constructor
        /// <summary>
        /// GridRowStateTemplateConverter
        /// </summary>
        public GridRowStateTemplateConverter() { }
        #endregion
        #region 实现接口 Implement interface 
        /// <summary>
        /// 转换
        /// </summary>
        /// <param name="value"></param>
        /// <param name="targetType"></param>
        /// <param name="parameter"></param>
        /// <param name="culture"></param>
        /// <returns></returns>
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // A null or non-RowState value falls back to the "GridRowDataTriggerStyleNone"
            // resource, so that key must exist in the application resources.
            RowState? rowState = value as RowState?;
            string key = string.Empty;
            if (!rowState.HasValue)
            {
                key = "GridRowDataTriggerStyleNone";
            }
            else
            {
                // The enum name itself is the resource key, so each RowState member needs a brush
                // registered under exactly its name.
                key = rowState.ToString();
            }
            //在这里获取定义的动画brush的资源
            LinearGradientBrush background = Application.Current.Resources[key] as LinearGradientBrush;

            //返回选择的背景，这里的value就是将要绑定的列的值，也就是选择的状态的值。
            return background;
        }
        /// <summary>
        /// 转换返回
        /// </summary>
        /// <param name="value"></param>
        /// <param name="targetType"></param>
        /// <param name="parameter"></param>
        /// <param name="culture"></param>
        /// <returns></returns>
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Only used for one-way bindings; converting back throws.
            throw new NotImplementedException();
        }
        #endregion 实现接口 Implement interface 
    }
}
