/*
 * Shows a report of duplicate e-mail entries for one or more firms and exports it to an Excel XML
 * or CSV file. The constructor asks the MIS reports service for the firm list, which fills the
 * firm combo box when the reply arrives. Refresh then sends either the chosen firm codes or the
 * entire-firm flag to a second service call, and the reply fills the grid. Each service call
 * subscribes a completion handler that removes itself when it runs. Loading state and control
 * enabling are set before each call and restored in its handler. Export builds the rows in a
 * StringBuilder and writes them through a save dialog, wrapping them in a SpreadsheetML workbook
 * for XML.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Text;
using System.IO;
using System.ComponentModel;
using AppControls;
using FenraTo.MISReports;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;

namespace FenraTo.MISReports
{
    public partial class DuplicateEmailEntry : BaseControl
    {
        /// <summary>
        /// Client for the MIS reports service. RefreshClick replaces it with a new client, so this
        /// field holds the constructor's client only until the first refresh; Dispose aborts
        /// whichever instance it holds at that point.
        /// </summary>
        private MISReportsServiceClient loWebSrv = null;
        /// <summary>
        /// Client used only to record an Excel export in option history; ExcelClick creates a new
        /// one for each export.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Firm rows bound to ccboFirmnumber; RefreshClick reads CUSERFIRMCODE from the selected
        /// items.
        /// </summary>
        private List<Model.GetFirmMaster> FirmMaster = null;
        /// <summary>
        /// Last decompressed report result, bound to the grid only when it has rows.
        /// </summary>
        private List<Model.DuplicateEmail> FillDuplicateEmail = null;
        /// <summary>
        /// Outer decompressed result of the firm call; only its first entry is read.
        /// </summary>
        private List<Model.ListContainer> mContainer = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Cell strings of the row being built during export; cleared and refilled for each row.
        /// </summary>
        private List<string> lstFields = null;
        /// <summary>
        /// Comma-separated firm codes sent to the service; reset on every refresh and left empty
        /// when the entire-firm box is checked.
        /// </summary>
        private string lcFirmstring = string.Empty;
        private string lcFirmcode = string.Empty;
        /// <summary>
        /// Fragments of the third title row in the XML export, rebuilt from the current checkbox
        /// and combo box state each time the header is written.
        /// </summary>
        private string lcFirmCriteria = string.Empty;
        private string lcEntireFirmCriteria = string.Empty;
        private string lcStr = string.Empty;
        private string strValue = string.Empty;
        private string strFormat = string.Empty;
        MemoryStream loStream = null;
        PrintableControlLink link = null;
        SaveFileDialog objSFD = null;
        /// <summary>
        /// Holds every header and data row until the file is opened, so nothing reaches the file if
        /// building the rows fails first.
        /// </summary>
        StringBuilder strBuilder = null;

        /// <summary>
        /// Order matters here. The shortcut grid and navigation target are set up first, then the
        /// firm request is sent, and only then are the navigation callbacks wired and the Excel
        /// button turned off, so Excel stays off until a report loads. Any exception is logged and
        /// swallowed, so the control is still created.
        /// </summary>
        public DuplicateEmailEntry()
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                // The control starts in entire-firm mode; the combo box can be used only after
                // this box is unchecked.
                nchkEntireFirmnumber.IsChecked = true;
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.FirmDetailsCompleted += new EventHandler<FirmDetailsCompletedEventArgs>(loSrv_FirmDetailsCompleted);
                // Asynchronous, so the combo box stays empty until loSrv_FirmDetailsCompleted
                // runs.
                loWebSrv.FirmDetailsAsync(null);
                ButtonFuncCall();
                // Refresh is on and Excel is off until a report result arrives.
                BtnEnableDisable(true, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the firm drop-down from the keyboard; e.Handled is left unset, so the combo
        /// box still receives the key.
        /// </summary>
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }

        /// <summary>
        /// Entire-firm mode locks the combo box. Its selection is not cleared, so it is reused if
        /// the box is unchecked again.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == true)
            {
                ccboFirmnumber.IsEnabled = false;
            }
        }

        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = true;
            }
        }

        /// <summary>
        /// Gives the navigation bar the actions for its Refresh, Excel and Info buttons; each
        /// lambda returns true whatever happens inside it. The Excel action does nothing, and shows
        /// no message, when the grid has no visible rows.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                if (grdDuplicateEmail.VisibleRowCount > 0)
                {
                    ExcelClick();
                }
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut grid with two rows, each holding an action name, its key combination
        /// and a description in the three fields.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Builds the firm criterion and starts the report request. In entire-firm mode the code
        /// list is empty and the flag is 1; otherwise at least one firm must be selected, or the
        /// user is told and nothing is sent. Inputs are disabled before the asynchronous call and
        /// re-enabled by loSrv_DuplicateEmailDetailsCompleted, or by the catch block if starting
        /// the call throws.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                lcFirmstring = string.Empty;
                lcFirmcode = string.Empty;
                int lnEntireFirm = 0;
                if (nchkEntireFirmnumber.IsChecked == false)
                {
                    lcFirmstring = string.Empty;
                    lnEntireFirm = 0;
                    if (ccboFirmnumber.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Firm number to Retrieve Data");
                        return;
                    }
                    var lcRows = ccboFirmnumber.SelectedItems;
                    // Appends every selected code followed by a comma; afterwards lcFirmcode holds
                    // only the last code.
                    for (int i = 0; i <= lcRows.Count - 1; i++)
                    {
                        var dr = (Model.GetFirmMaster)lcRows[i]; ;
                        lcFirmcode = dr.CUSERFIRMCODE.ToString().Trim();
                        lcFirmstring += lcFirmcode + ",";
                    }
                }
                else
                {
                    lnEntireFirm = 1;
                }

                // Drops the final comma: codes 101 and 102 give "101,102," and then "101,102".
                if (lcFirmstring.Length > 2)
                    lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);

                IsLoading = true;
                // Excel stays off while the request runs; the completion handler decides whether
                // it comes back on.
                navCrud.EnableButton(ButtonType.Excel, false);
                EnableDisable(false);
                // A new client on each refresh, with the handler attached to that instance. The
                // handler detaches itself, so repeated refreshes never stack subscriptions.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.DuplicateEmailDetailsCompleted += new EventHandler<DuplicateEmailDetailsCompletedEventArgs>(loSrv_DuplicateEmailDetailsCompleted);
                loWebSrv.DuplicateEmailDetailsAsync(lcFirmstring, lnEntireFirm, null);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enables or disables the criteria inputs together. The combo box follows p_Opt only when
        /// entire-firm mode is off, so re-enabling never unlocks it while the box is checked.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                nchkEntireFirmnumber.IsEnabled = p_Opt;
                if (nchkEntireFirmnumber.IsChecked == false)
                {
                    ccboFirmnumber.IsEnabled = p_Opt;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the two navigation buttons independently. Callers pass (true, false) before any
        /// results and (true, true) after a successful load or an export.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Excel, Excel);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself, so it runs once for each history request, and ignores the result.
        /// Removing a new delegate instance works because delegates compare equal by target and
        /// method.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #region Service Events
        /// <summary>
        /// Binds the firm list to the combo box. The outer container list is decompressed first,
        /// and the ListItem of its first entry holds the compressed firm rows. On failure the error
        /// is shown and the combo box stays empty.
        /// </summary>
        private void loSrv_FirmDetailsCompleted(object sender, FenraTo.MISReportProxy.FirmDetailsCompletedEventArgs e)
        {
            loWebSrv.FirmDetailsCompleted -= loSrv_FirmDetailsCompleted;
            if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
            {
                FirmMaster = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[0].ListItem);
                ccboFirmnumber.ItemsSource = FirmMaster;
                ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                // Preselects the current company's firm. The loop does not stop at a match, so if
                // several rows carry the same code the last one is selected; with no match the
                // selection is left as it was.
                for (int i = 0; i <= FirmMaster.Count - 1; i++)
                {
                    if (FirmMaster[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        ccboFirmnumber.SelectedIndex = i;
                    }
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
            }
        }

        /// <summary>
        /// Ends a report request. Loading state and inputs are restored before the result is
        /// examined, so the user can retry after any outcome. A good result with rows fills the
        /// grid. An empty result shows a message. An error or a failed decompression clears the
        /// grid and keeps Excel off.
        /// </summary>
        private void loSrv_DuplicateEmailDetailsCompleted(object sender, FenraTo.MISReportProxy.DuplicateEmailDetailsCompletedEventArgs e)
        {
            try
            {
                loWebSrv.DuplicateEmailDetailsCompleted -= loSrv_DuplicateEmailDetailsCompleted;
                IsLoading = false;
                EnableDisable(true);
                if (
                    DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute<List<Model.DuplicateEmail>>(e.Result, out FillDuplicateEmail)
                    )
                {
                    // Excel is enabled even for an empty result; the row-count check in the
                    // navigation Excel action prevents an empty export.
                    BtnEnableDisable(true, true);
                    if (FillDuplicateEmail.Count == 0)
                    {
                        grdDuplicateEmail.ItemsSource = string.Empty;
                        MessageHelper.Show("Duplicate Email Details does not exist for Criteria Specified");
                        return;
                    }
                    grdDuplicateEmail.ItemsSource = FillDuplicateEmail;
                    // layouttop collapses only when rows were found; the empty and error cases
                    // leave it as it is.
                    layouttop.IsCollapsed = true;
                }
                else
                {
                    grdDuplicateEmail.ItemsSource = string.Empty;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Event

        private void ExportToExcel()
        {
            link = new PrintableControlLink((TableView)grdDuplicateEmail.View);
            loStream = new MemoryStream();
            DevExpress.XtraPrinting.PdfExportOptions options = new DevExpress.XtraPrinting.PdfExportOptions();
            link.ExportToPdf(loStream, options);
            loStream.Close();
        }

        /// <summary>
        /// Writes the grid to a file the user chooses and returns an empty string, or null when the
        /// grid has no items source. All rows are built first. Then the file is opened and, for
        /// XML, receives the workbook header and styles, the built rows, a trailing empty row and
        /// the closing tags. Cancelling writes nothing but still enables Refresh and Excel; the
        /// early null return skips that step.
        /// </summary>
        public string ExportDataGrid(GridControl dGrid)
        {
            int lnAlt = 0;
            objSFD = new SaveFileDialog();
            objSFD.DefaultExt = "*.xls";
            // FilterIndex counts from 1, so the Excel Xml entry is preselected and the default
            // name ends in .xml, which makes strFormat "XML".
            objSFD.Filter = "Excel Xml (*.xml)|*.xml|All files (*.*)|*.*";
            objSFD.DefaultFileName = "DuplicateEmail.xml";
            objSFD.FilterIndex = 1;
            string lcResult = string.Empty;
            if (objSFD.ShowDialog() == true)
            {
                // The format is the file name's extension, in upper case: "DuplicateEmail.xml"
                // gives "XML". Only "XML" gets the workbook wrapper and only "CSV" gets quoting.
                // Any other extension writes the raw cell text with no separators.
                strFormat = System.IO.Path.GetExtension(objSFD.SafeFileName).TrimStart('.').ToUpper();
                strBuilder = new StringBuilder();
                if (dGrid.ItemsSource == null)
                {
                    return null;
                }
                lstFields = new List<string>();
                // Header captions in grid column order, each with HeaderStyle; BuildStringOfRow
                // handles this first row differently from the data rows.
                foreach (GridColumn column in dGrid.Columns)
                {
                    lstFields.Add(FormatField(column.HeaderCaption.ToString(), strFormat, "HeaderStyle"));
                }
                BuildStringOfRow(strBuilder, lstFields, strFormat, "HeaderStyle");
                // Row styles alternate through lnAlt: rows 0, 2 and 4 use ItemStyle and rows 1, 3
                // and 5 use s73, while the third column (index 2) always uses s65.
                for (int i = 0; i <= dGrid.VisibleRowCount - 1; i++)
                {
                    lstFields.Clear();
                    for (int k = 0; k <= dGrid.Columns.Count - 1; k++)
                    {
                        if (k == 2)
                        {
                            // A null cell value is written as an empty string.
                            strValue = Convert.ToString(dGrid.GetCellValue(i, dGrid.Columns[k]));
                            lstFields.Add(FormatField(strValue, strFormat, "s65"));
                        }
                        else
                        {
                            strValue = Convert.ToString(dGrid.GetCellValue(i, dGrid.Columns[k]));
                            if (lnAlt == 0)
                            {
                                lstFields.Add(FormatField(strValue, strFormat, "ItemStyle"));
                            }
                            else
                            {
                                lstFields.Add(FormatField(strValue, strFormat, "s73"));
                            }
                        }
                    }
                    // Data rows pass an empty style, so BuildStringOfRow wraps them in a row
                    // styled s156.
                    BuildStringOfRow(strBuilder, lstFields, strFormat, "");
                    if (lnAlt == 0)
                    {
                        lnAlt = 1;
                    }
                    else
                    {
                        lnAlt = 0;
                    }
                }
                // The stream comes from the dialog and is opened only after every row is built.
                StreamWriter loxmlwr = new StreamWriter(objSFD.OpenFile());
                // Workbook header, document properties and the style table. Every style ID placed
                // on a cell or row elsewhere (HeaderStyle, ItemStyle, s73, s65, s70 and s156) must
                // be defined here for those cells to get their formatting.
                if (strFormat == "XML")
                {
                    loxmlwr.WriteLine("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
                    loxmlwr.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                    loxmlwr.WriteLine("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<DocumentProperties xmlns=\"urn:schemas-microsoft-com:office:office\">");
                    // Author and Company both carry CurrentCompany.Telnofen, escaped because it
                    // sits inside XML text.
                    loxmlwr.WriteLine("<Author>" + System.Security.SecurityElement.Escape(CurrentCompany.Telnofen) + "</Author>");
                    // Created and LastSaved both get today's long date string in local time.
                    loxmlwr.WriteLine("<Created>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                    loxmlwr.WriteLine("<LastSaved>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                    loxmlwr.WriteLine("<Company>" + System.Security.SecurityElement.Escape(CurrentCompany.Telnofen) + "</Company>");
                    loxmlwr.WriteLine("<Version>12.00</Version>");
                    loxmlwr.WriteLine("</DocumentProperties>");
                    loxmlwr.WriteLine("<Styles>");
                    //Default Style
                    loxmlwr.WriteLine("<Style ss:ID=\"Default\" ss:Name=\"Normal\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />");
                    loxmlwr.WriteLine("<Borders />");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Arial\" ss:Size=\"10\" ss:Color=\"#000000\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    loxmlwr.WriteLine("<NumberFormat />");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    // s73 has a grey fill and borders and is used for odd data rows.
                    loxmlwr.WriteLine("<Style ss:ID=\"s73\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("<NumberFormat/>");
                    loxmlwr.WriteLine("<Protection/>");
                    loxmlwr.WriteLine("</Style>");
                    // s156 has a light blue fill and is placed on each data row element.
                    loxmlwr.WriteLine("<Style ss:ID=\"s156\">");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#DCE6F1\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("</Style>");
                    // s65 has a cyan fill and borders and is used for the third column of every
                    // data row.
                    loxmlwr.WriteLine("<Style ss:ID=\"s65\" >");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#66FFFF\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("<NumberFormat/>");
                    loxmlwr.WriteLine("<Protection/>");
                    loxmlwr.WriteLine("</Style>");
                    loxmlwr.WriteLine("<Style ss:ID=\"s66\" >");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#FFFF00\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("<NumberFormat/>");
                    loxmlwr.WriteLine("<Protection/>");
                    loxmlwr.WriteLine("</Style>");
                    // s70 is the plain font used for the three title rows.
                    loxmlwr.WriteLine("<Style ss:ID=\"s70\">");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Color=\"#000000\"/>");
                    loxmlwr.WriteLine("</Style>");
                    //Font-bold
                    loxmlwr.WriteLine("<Style ss:ID=\"s62\">");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    loxmlwr.WriteLine("</Style>");

                    //Amount
                    loxmlwr.WriteLine("<Style ss:ID=\"s79\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\"/>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    loxmlwr.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("</Style>");

                    // HeaderStyle is bold and centred with a grey fill and wraps text; the column
                    // captions use it.
                    loxmlwr.WriteLine("<Style ss:ID=\"HeaderStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#BFBFBF\" ss:Pattern=\"Solid\" />");
                    loxmlwr.WriteLine("<NumberFormat />");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    // ItemStyle has a white fill and borders and is used for even data rows and
                    // the trailing empty row.
                    loxmlwr.WriteLine("<Style ss:ID=\"ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    loxmlwr.WriteLine("<NumberFormat />");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    loxmlwr.WriteLine("<Style ss:ID=\"NumberItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    loxmlwr.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    loxmlwr.WriteLine("<Style ss:ID=\"Number2ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    loxmlwr.WriteLine("<Style ss:ID=\"IntegerItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    loxmlwr.WriteLine("<Borders>");
                    loxmlwr.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    loxmlwr.WriteLine("</Borders>");
                    loxmlwr.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    loxmlwr.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    loxmlwr.WriteLine("<Protection />");
                    loxmlwr.WriteLine("</Style>");

                    loxmlwr.WriteLine("</Styles>");
                    // The sheet is named Duplicate, and its Table is filled from strBuilder, whose
                    // first lines are the Column widths.
                    loxmlwr.WriteLine("<Worksheet ss:Name=\"Duplicate\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    loxmlwr.WriteLine("<Table>");
                }
                // For CSV this is the whole file; for XML it is the Column and Row elements
                // between the opening and closing tags.
                loxmlwr.Write(strBuilder.ToString());
                if (strFormat == "XML")
                {
                    // A final row of twelve empty ItemStyle cells, one for each width written with
                    // the header, before the table, sheet and workbook are closed.
                    loxmlwr.WriteLine("<Row ss:Height=\"18\">");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    loxmlwr.WriteLine("</Row>");
                    loxmlwr.WriteLine("</Table>");
                    loxmlwr.WriteLine("</Worksheet>");
                    loxmlwr.WriteLine("</Workbook>");
                }
                // Closing the writer flushes it and also closes the stream from the dialog.
                loxmlwr.Close();
                // DeCompressor.UnZipFileOpen is called with the saved file's name only when the
                // message returns OK.
                ErrorWindow.Result res = MessageHelper.Show("Excel File Generated Successfully", "Excel", MsgBoxBtnType.YesNo, "Successful");
                if (res == ErrorWindow.Result.OK)
                    DeCompressor.UnZipFileOpen(objSFD.FileName);
            }
            BtnEnableDisable(true, true);
            return lcResult;
        }

        /// <summary>
        /// Wraps one value for the given format. XML makes a string cell with the given style. CSV
        /// quotes the value, doubles any quotes and removes line breaks, so "a\"b" becomes
        /// "\"a\"\"b\"". XML values are escaped.
        /// </summary>
        private static string FormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return String.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                case "CSV":
                    return String.Format("\"{0}\"",
                      data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
                default:
                    return data;
            }
        }

        /// <summary>
        /// Like FormatField, but the XML cell is typed Number and the value is inserted without
        /// escaping.
        /// </summary>
        private static string NumberFormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return String.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                case "CSV":
                    return String.Format("\"{0}\"",
                      data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
                default:
                    return data;
            }

        }

        /// <summary>
        /// Appends one row to strBuilder in the given format. In XML the header call also writes
        /// the column widths and three title rows; a format other than XML or CSV appends nothing,
        /// so such a file ends up empty.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            switch (strFormat)
            {
                case "XML":
                    if (lcStyle == "HeaderStyle")
                    {
                        // Twelve widths applied by position: the third and fourth columns are 200
                        // wide and the rest are 60. In SpreadsheetML, Column elements must come
                        // before any Row in a Table; this holds because the header is the first
                        // row built.
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"200\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"200\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        lcFirmCriteria = string.Empty;
                        lcEntireFirmCriteria = string.Empty;
                        // Criteria are read from the controls at export time, not taken from the
                        // values sent with the last refresh. Checked gives "Entire Firm : YES
                        // Firm Number : ALL "; unchecked gives "Entire Firm : NO   Firm Number : "
                        // followed by the combo box's display text.
                        if (nchkEntireFirmnumber.IsChecked == true)
                        {
                            lcEntireFirmCriteria = "Entire Firm : YES ";
                            lcFirmCriteria = "  Firm Number : ALL ";
                        }
                        else
                        {
                            lcEntireFirmCriteria = "Entire Firm : NO ";
                            lcFirmCriteria = "  Firm Number : " + ccboFirmnumber.DisplayText;
                        }
                        // Three title rows: the company name in upper case, the report title with
                        // the financial year, and the criteria line.
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + System.Security.SecurityElement.Escape(CurrentCompany.Telnofen.ToUpper()) + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Duplicate Email Entry for the Financial Year " + CurrentCompany.FinancialYear + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcEntireFirmCriteria + lcFirmCriteria + "</Data></Cell></Row>");
                        // Header cells sit in a row 34 high, against 18 for data rows, and
                        // HeaderStyle wraps their text.
                        strBuilder.AppendLine("<Row ss:Height=\"34\">");
                        strBuilder.AppendLine(String.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    else
                    {
                        strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");
                        strBuilder.AppendLine(String.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    break;
                case "CSV":
                    // CSV rows are the quoted fields joined by commas; no title rows or widths are
                    // written for CSV.
                    strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                    break;
            }
        }

        #endregion

        /// <summary>
        /// Records the export in option history, then runs the export under a wait cursor. The
        /// history request goes out before the save dialog appears, so it is sent even if the user
        /// cancels.
        /// </summary>
        private void ExcelClick()
        {
            if (grdDuplicateEmail.VisibleRowCount > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // The reply is not used; its handler only detaches itself.
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Duplicate Entry Report - Duplicate Email Entry - Excel Click", 2080, null);
                this.Cursor = Cursors.Wait;
                // ExportDataGrid runs on this thread, modal dialog included, so the arrow cursor
                // returns only after the file is written or the dialog is cancelled.
                lcStr = ExportDataGrid(grdDuplicateEmail);
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("Data does not Exist");
            }
        }

        public string GetTitle()
        {
            return "Duplicate E-Mail Entry";
        }

        /// <summary>
        /// The entire-firm checkbox is the control offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return nchkEntireFirmnumber; }
        }

        /// <summary>
        /// Releases the service clients, data lists, event handlers and element references. Each
        /// client is aborted and its completion handlers removed. Afterwards every named element is
        /// null, so no other method of this control may run.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.FirmDetailsCompleted -= loSrv_FirmDetailsCompleted;
                loWebSrv.DuplicateEmailDetailsCompleted -= loSrv_DuplicateEmailDetailsCompleted;
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // Each list is cleared before its reference is dropped; the grid and combo box sources
            // are reset after that.
            if (FirmMaster != null) FirmMaster.Clear();
            FirmMaster = null;

            if (FillDuplicateEmail != null) FillDuplicateEmail.Clear();
            FillDuplicateEmail = null;

            if (mContainer != null) mContainer.Clear();
            mContainer = null;

            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (lstFields != null) lstFields.Clear();
            lstFields = null;

            grdDuplicateEmail.ItemsSource = null;
            ccboFirmnumber.ItemsSource = null;

            // Detaches the input handlers before the controls themselves are set to null below.
            ccboFirmnumber.KeyDown -= ccboFirmnumber_KeyDown;
            nchkEntireFirmnumber.Checked -= nchkEntireFirmnumber_Checked;
            nchkEntireFirmnumber.Unchecked -= nchkEntireFirmnumber_Unchecked;

            lcFirmstring = null;
            lcFirmcode = null;
            lcFirmCriteria = null;
            lcEntireFirmCriteria = null;
            lcStr = null;
            strValue = null;
            strFormat = null;
            loStream = null;
            link = null;
            objSFD = null;
            strBuilder = null;

            // Drops the references to the named layout, input, grid and column elements held by
            // this control.
            LayoutRoot = null;
            DataContext = null;
            Content = null;
            layouttop = null;
            lytgFirmDetails = null;
            lblEntireFirmnumber = null;
            nchkEntireFirmnumber = null;
            lblFirmnumber = null;
            ccboFirmnumber = null;
            navCrud = null;
            lyoutGrid = null;
            grdDuplicateEmail = null;
            grvwDuplicateEmail = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col12 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;

        }
    }
}
