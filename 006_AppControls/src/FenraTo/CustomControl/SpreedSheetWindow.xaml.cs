/*
 * Shows a grid's data in a DevExpress spreadsheet control. The TableView constructor exports the
 * grid to a uniquely named file under the application base directory, applies the zh-cn culture
 * from DefaultCulture, loads that file and selects ribbonPage1. The IBaseControl members return
 * null or do nothing, so the host gets no backstage, CRUD or Excel parameters from this control.
 * Dispose first ends any cell edit, then clears the active worksheet's used range, and finally
 * uses reflection to reset the sheet tab selector's private drag state.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Ribbon;
using DevExpress.Spreadsheet;
using AppControls;
using DevExpress.Xpf.Grid;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Spreadsheet.Internal;
using System.Reflection;
using System.Globalization;
using DevExpress.XtraSpreadsheet;
using DevExpress.Xpf.Bars;

using System.Xml.Serialization;

namespace FenraTo.CustomControl 
{
    /// <summary>
    /// Interaction logic for SpreedSheetWindow.xaml
    /// </summary>
    public partial class SpreedSheetWindow : BaseControl, IBaseControl
    {

         #region 变量

        /// <summary>
        /// Exposed through DefaultCulture and assigned to the spreadsheet options before the
        /// exported file is loaded.
        /// </summary>
        CultureInfo _defaultCulture = new CultureInfo("zh-cn");

        #endregion

        public SpreedSheetWindow()
        {
            this.InitializeComponent();
            ribbonPage1.IsSelected = true;
            ribbonPage1.Focus();
        }
        public SpreedSheetWindow(TableView vTableView)
        {
            this.InitializeComponent();

            // With a null view nothing is exported or loaded, and ribbonPage1 is not selected or
            // focused, unlike the parameterless constructor.
            if (vTableView != null)
            {
                string tempPath = string.Format(@"{0}CodeSources\LD\FenraTo\File\Afterimage", AppDomain.CurrentDomain.BaseDirectory);

                string fileName = tempPath + @"\{0}.xls";
                // The name is a 14-digit yyyyMMddHHmmss stamp followed by the first 5 characters
                // of a new GUID, which is 19 characters before the extension. Two exports made in
                // the same second therefore still get different names.
                fileName = string.Format(fileName, DateTime.Now.ToString("yyyyMMddHHmmss") + Guid.NewGuid().ToString().Substring(0, 5));

                vTableView.ExportToXlsx(fileName);

                this.spreadsheetControl1.Options.Culture = this.DefaultCulture;

                bool lResult = this.spreadsheetControl1.LoadDocument(fileName, DocumentFormat.Xlsx);

                ribbonPage1.IsSelected = true;
                ribbonPage1.Focus();
            }

        }

        public CultureInfo DefaultCulture 
        {
            get { return _defaultCulture; }
        }

        public string GetTitle()
        {
            return "SpreedSheetWindow";
        }

        public Control DefaultFocusableControl
        {
            get { return this.spreadsheetControl1; }
        }

        #region IBaseControl
        public MyBackStage GetBackStageControl()
        {
            return null;
        }

        public Operations GetCRUDControl()
        {
            return null;
        }
        public void IntializeCRUD()
        {
        }

        public object GetExcelParameters()
        {
            return null;
        }


        #endregion

        public void Dispose()
        {
            // Ends any cell edit in progress before the sheet is cleared. The returned flag is not
            // used.
            bool v=this.spreadsheetControl1.CloseCellEditor();
            if (this.spreadsheetControl1.ActiveWorksheet != null)
            {
                // Each clear call targets GetDataRange, the used range of the active sheet only,
                // so other worksheets are left as they are.
                this.spreadsheetControl1.ActiveWorksheet.Clear(this.spreadsheetControl1.ActiveWorksheet.GetDataRange());
                this.spreadsheetControl1.ActiveWorksheet.ClearComments(this.spreadsheetControl1.ActiveWorksheet.GetDataRange());
                this.spreadsheetControl1.ActiveWorksheet.ClearContents(this.spreadsheetControl1.ActiveWorksheet.GetDataRange());
                this.spreadsheetControl1.ActiveWorksheet.ClearFormats(this.spreadsheetControl1.ActiveWorksheet.GetDataRange());
            }
            // Searches the control's visual tree for the tab selector. If none is found, the
            // reflection step is skipped.
            SpreadsheetTabSelector selector = LayoutHelper.FindElementByType(this.spreadsheetControl1, typeof(SpreadsheetTabSelector)) as SpreadsheetTabSelector;
            if (selector != null)
            {

                // Calls the selector's non-public PrepareItemForDragging with no arguments. The
                // finally block then sets its private dragItem field to null, so the field is
                // cleared even if the invocation throws.
                MethodInfo method = typeof(SpreadsheetTabSelector).GetMethod("PrepareItemForDragging", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.InvokeMethod);
                try
                {
                    object result = method.Invoke(selector, new object[] { });
                }
                finally
                {
                    FieldInfo field = typeof(SpreadsheetTabSelector).GetField("dragItem", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.GetField);
                    field.SetValue(selector, null);
                }
            }
        }
    }
}
