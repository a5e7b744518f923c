/*
 * Handles the UI events of a report screen whose behavior branches on the option name held in
 * tcoptionname. Checkbox and radio handlers switch between three client-selection modes: entire
 * client, a from/to code range, and a user-defined selection list. They enable or disable the
 * matching editors and set integer flags that are read outside these handlers. The search popup's
 * completion callback writes the picked client codes into whichever editor the current option and
 * mode call for. The export and OK actions either export visible grids to Excel on the spot or
 * start asynchronous service calls on freshly created ServiceFactory clients, and IsLoading marks
 * the busy state until their completion handlers run.
 */
#region Using directives

using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.IO;
using System.ComponentModel;
using System.Globalization;
using System.Linq.Expressions;
using System.Reflection;
using System.Collections.Concurrent;

using Model;

using AppControls;

using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using TalteTra;


using DataColumn = System.Data.DataColumn;
using MessageBoxButton = System.Windows.MessageBoxButton;
using MessageBoxResult = System.Windows.MessageBoxResult;

using System.Windows.Threading;


using FenraTo.AddonProxy;

using Helper = FenraTo.Helper;
#endregion

namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl
    {
        /// <summary>
        /// Disables only the two date labels; the date editors themselves are enabled and disabled
        /// in chkdate_EditValueChanged.
        /// </summary>
        private void chkdate_Checked(object sender, RoutedEventArgs e)
        {
            lblapstartdt.IsEnabled = lblApdtEnd.IsEnabled = false;
        }

        /// <summary>
        /// Clearing entire-client (new value false) sets tnEntireClient to 0, re-enables the
        /// selection layout and turns back on only the editors of the active mode. Setting it sets
        /// the flag to 1, and empties and disables all three code editors.
        /// </summary>
        private void chkEntireClients_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The new value is unboxed straight to bool, so the editor must report a non-null
            // boolean here.
            if (!((bool)e.NewValue))
            {
                tnEntireClient = 0;
                layUnderlyingSelection.IsEnabled = true;
                // Only the editors of the selected mode come back, so the other mode's editors
                // stay disabled after re-enabling.
                if (chkRange.IsChecked == true)
                {

                    butNameTo.IsEnabled = butNameFrom.IsEnabled = true;
                }
                else if (chkUDS.IsChecked == true)
                    ctxtUdsSel.IsEnabled = true;
                // Focus moves to the selection layout so the user can pick a mode or code right
                // away.
                layUnderlyingSelection.Focus();
            }
            else
            {
                tnEntireClient = 1;
                layUnderlyingSelection.IsEnabled = false;
                butNameFrom.Text = butNameTo.Text = ctxtUdsSel.Text = string.Empty;

                butNameTo.IsEnabled = butNameFrom.IsEnabled = ctxtUdsSel.IsEnabled = false;
            }
        }

        /// <summary>
        /// tnchkdate mirrors the check as 1 or 0, and the start and end date labels and editors are
        /// disabled while it is 1.
        /// </summary>
        private void chkdate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {

            if (!((bool)e.NewValue))
            {
                tnchkdate = 0;
                lblapstartdt.IsEnabled = lblApdtEnd.IsEnabled = true;
                dtAPStart.IsEnabled = dtAPEnd.IsEnabled = true;
            }
            else
            {
                tnchkdate = 1;
                lblapstartdt.IsEnabled = lblApdtEnd.IsEnabled = false;
                dtAPStart.IsEnabled = dtAPEnd.IsEnabled = false;
            }
        }

        #region chekbox

        /// <summary>
        /// Switching to the user-defined selection clears the range radio, disables and empties
        /// both range editors and enables the selection text instead.
        /// </summary>
        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {

            if (chkUDS.IsChecked == true)
            {
                chkRange.IsChecked = false;
                butNameFrom.IsEnabled = butNameTo.IsEnabled = false;
                ctxtUdsSel.IsEnabled = true;
                butNameFrom.Text = butNameTo.Text = string.Empty;
                butNameFrom.IsTextEditable = true;
                butNameFrom.IsReadOnly = false;
                // The RegEx mask lets butNameFrom accept up to 300 characters made of uppercase
                // letters, digits, spaces and commas.
                butNameFrom.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                butNameFrom.Mask = "[A-Z 0-9,]{0,300}";
            }
        }

        /// <summary>
        /// Both info buttons open the same search and differ only in the flag passed to ShowSearch.
        /// </summary>
        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            ShowSearch(false);
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            ShowSearch(true);
        }

        /// <summary>
        /// Unchecking the range radio checks the user-defined selection instead, so leaving range
        /// mode falls over to that mode.
        /// </summary>
        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = true;
        }

        /// <summary>
        /// The work is skipped while ctxtUdsSel is still null. Range mode mirrors chkUDS_Checked:
        /// it clears chkUDS, makes both code editors enabled and editable, and empties and disables
        /// the selection text.
        /// </summary>
        void chkRange_Checked(object sender, RoutedEventArgs e)
        {

            if (ctxtUdsSel != null && chkRange.IsChecked == true)
            {
                chkUDS.IsChecked = false;
                chkRange.IsEnabled = true;//#08704
                butNameFrom.IsEnabled = butNameTo.IsEnabled = true;

                fromclient = toclient;
                butNameFrom.IsTextEditable = true;
                butNameTo.IsTextEditable = true;
                butNameFrom.IsReadOnly = false;
                butNameTo.IsReadOnly = false;
                ctxtUdsSel.IsEnabled = false;
                ctxtUdsSel.Text = string.Empty;
            }

        }

        #endregion chekbox

        /// <summary>
        /// Space opens the lookup popup from the keyboard.
        /// </summary>
        private void lePledgee_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ((DevExpress.Xpf.Grid.LookUp.LookUpEdit)sender).ShowPopup();
        }

        #region "cboSegment_keydown"
        /// <summary>
        /// Space opens the segment popup only while the combo is enabled.
        /// </summary>
        private void cboSegment_keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space && CboSegment.IsEnabled == true)
            {
                CboSegment.ShowPopup();
            }
        }
        #endregion

        #region "search"
        /// <summary>
        /// Called when the search popup closes. completedWork is true when the user confirmed a
        /// choice and false when the search was dismissed. Both paths hide the popup and clear
        /// IsLoading.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Model.getClientlisttable t;
                    t = search.GridControl.SelectedItem as Model.getClientlisttable;
                    // These two options fill the range or user-defined selection editors; every
                    // other option fills a single client code editor in the else branch below.
                    if (tcoptionname == "brPersonalAd2761" || tcoptionname == "brInspection2760")
                    {
                        if (chkUDS.IsChecked == true)
                        {
                            // molSelectedItems holds lists of selected rows as its values, so they
                            // are flattened into _listclient before the codes are read.
                            _listclient = new List<Model.getClientlisttable>();
                            string fractions = string.Empty;
                            short index;
                            for (index = 0; index < search.molSelectedItems.Count; index++)
                            {

                                KeyValuePair<string, object> item = search.molSelectedItems.ElementAt<KeyValuePair<string, object>>((int)index);
                                foreach (object x1 in (item.Value as IList<object>))
                                    _listclient.Add((x1 as Model.getClientlisttable));
                            }
                            Model.getClientlisttable _clientselection;
                            // brInspection2760 collects OOWNCODE and the other option collects
                            // CTERMCODE. Each row with NSelect true is appended with a trailing
                            // comma, so rows A1 and B2 give "A1,B2,".
                            if (tcoptionname == "brInspection2760")
                            {
                                foreach (Model.getClientlisttable x in _listclient)
                                {
                                    _clientselection = x;
                                    if (_clientselection.NSelect == true) fractions = fractions + _clientselection.OOWNCODE + ",";
                                }
                            }

                            else
                            {
                                foreach (Model.getClientlisttable x in _listclient)
                                {
                                    _clientselection = x;
                                    if (_clientselection.NSelect == true) fractions = fractions + _clientselection.CTERMCODE + ",";
                                }
                            }

                            // An empty string means no row was marked, and the selection text is
                            // left as it was. Otherwise the current butNameFrom text and the new
                            // codes, with spaces removed, go through FormatUDSFiled and its result
                            // is shown.
                            if (fractions != "")
                                ctxtUdsSel.Text = FormatUDSFiled(butNameFrom.Text.Replace(" ", " "), fractions.Replace(" ", ""));
                        }
                        else
                        {
                            // When the start code is being picked, _listclient is reset and the
                            // code goes into butNameFrom. Otherwise the pick is treated as the end
                            // code.
                            if (IsRangeFromSelected)
                            {
                                _listclient = new List<Model.getClientlisttable>();
                                if (tcoptionname == "brInspection2760") butNameFrom.Text = t.OOWNCODE; else butNameFrom.Text = t.CTERMCODE;
                            }
                            else
                            {
                                // An end code cannot be set before a start code exists.
                                if (string.IsNullOrWhiteSpace(butNameFrom.Text))
                                {
                                    MessageHelper.Show("Start Code is required");
                                    return;
                                }

                                if (tcoptionname == "brInspection2760")
                                {
                                    if (butNameFrom.Text.Trim() != string.Empty)
                                    {
                                        // The comparison is culture-sensitive string order, and
                                        // equal codes are accepted. With start "B100", picking
                                        // "A200" compares greater than 0, so the message shows and
                                        // the end code is cleared. Picking "C001" is written as
                                        // the end code.
                                        if (string.Compare(butNameFrom.Text, t.OOWNCODE) > 0)
                                        {
                                            MessageHelper.Show("End Account Code Should be greater than Start Account Code");
                                            butNameTo.Text = string.Empty;
                                        }
                                        else
                                            butNameTo.Text = t.OOWNCODE;
                                    }
                                }
                                else if (tcoptionname != "brInspection2760")
                                {
                                    if (butNameFrom.Text.Trim() != string.Empty)
                                    {
                                        // Same ordering rule as above, applied to CTERMCODE for
                                        // the other option.
                                        if (string.Compare(butNameFrom.Text, t.CTERMCODE) > 0)
                                        {
                                            MessageHelper.Show("End Account Code Should be greater than Start Account Code");
                                            butNameTo.Text = string.Empty;
                                        }
                                        else
                                            butNameTo.Text = t.CTERMCODE;
                                    }
                                }
                            }
                        }
                    }
                    else
                    {
                        // brInspection2760 sets the client code from OOWNCODE, and brperadd22984
                        // also fills the name from FIBSACCT. brperadd22972 uses the value in
                        // tcClientCode to choose the GST editor when searchclick is true; a name
                        // that matches none of the three editors writes nothing.
                        if (tcoptionname == "brInspection2760") ctxtClientCode.Text = t.OOWNCODE;
                        else if (tcoptionname == "brperadd22984")
                        {
                            ctxtClientCode.Text = t.OOWNCODE;
                            txtClName.Text = t.FIBSACCT;
                        }
                        else if (tcoptionname == "brperadd22972")
                        {

                            if (searchclick == true)
                            {
                                if (tcClientCode == "ctxtGCST")
                                {
                                    ctxtGCST.Text = t.OOWNCODE;
                                }
                                else if (tcClientCode == "ctxtSGST")
                                {
                                    ctxtSGST.Text = t.OOWNCODE;
                                }
                                else if (tcClientCode == "ctxtIGST")
                                {
                                    ctxtIGST.Text = t.OOWNCODE;
                                }
                            }
                            else
                                ctxtClientCode.Text = t.OOWNCODE;
                        }
                        else ctxtClientCode.Text = t.CTERMCODE;
                        // brSEBIQtrlyR2699 gets its code from the final else above, and this line
                        // adds the client name.
                        if (tcoptionname == "brSEBIQtrlyR2699") txtClName.Text = t.FIBSACCT;
                    }
                    // Confirmed path: hide the popup and clear IsLoading. For brperadd22984, focus
                    // returns to the code box.
                    search.Hide();
                    completedWork = false;
                    if (tcoptionname == "brperadd22984") ctxtClientCode.Focus();
                    IsLoading = false;
                    return;
                }
                // Dismissed path: the same cleanup without writing any code.
                IsLoading = false;
                search.Hide();
                if (tcoptionname == "brperadd22984") ctxtClientCode.Focus();
                completedWork = false;
            }

            catch (Exception ex)
            {
                // Exceptions are written to the error log with the message, stack trace and method
                // name, and are not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion "search"

        /// <summary>
        /// The radio loses its highlight by getting a transparent border. The sender is kept in the
        /// ctrl field.
        /// </summary>
        private void chkUDS_LostFocus(object sender, RoutedEventArgs e)
        {
            ctrl = (RadioButton)sender;
            ctrl.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }
        /// <summary>
        /// A purple border marks the focused radio. The sender is kept in the ctrl1 field.
        /// </summary>
        private void chkUDS_GotFocus(object sender, RoutedEventArgs e)
        {
            ctrl1 = (RadioButton)sender;
            ctrl1.BorderBrush = new SolidColorBrush(Colors.Purple);
        }

        #region "imported"

        /// <summary>
        /// The export request starts only when the upload item's state text is "Uploaded". Each
        /// upload creates a new addon client and subscribes the completion handler to it before
        /// calling getcanaraexportAsync with tcfilename.
        /// </summary>
        private void oUpload_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = true;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                string strError = string.Empty;
                loaddonpro = ServiceFactory.CreateAddonServiceClient();
                loaddonpro.getcanaraexportCompleted += new EventHandler<getcanaraexportCompletedEventArgs>(loaddonpro_getcanaraexportCompleted);
                loaddonpro.getcanaraexportAsync(tcfilename);
            }
        }
        /// <summary>
        /// The handler unsubscribes itself, so after the first error no later upload error reaches
        /// it until it is subscribed again.
        /// </summary>
        private void oUpload_UploadError(object sender, UploadErrorEventArgs e)
        {
            oUpload.UploadError -= oUpload_UploadError;
            MessageHelper.Show(e.Message);
        }

        #endregion

        #region "Export"
        /// <summary>
        /// nchkEntBranch holds 1 while the entire-branch box is checked and 0 otherwise. The zone
        /// and region flags are reset to 0 in the same way when their boxes are unchecked.
        /// </summary>
        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 1;
        }

        private void chkentireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 0;
        }

        private void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }

        private void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }

        /// <summary>
        /// Space toggles the combo popup: it closes it when open and opens it otherwise. The sender
        /// must be a ComboBoxEdit, because the cast throws for any other type.
        /// </summary>
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit ctrl = (ComboBoxEdit)sender;
                if (ctrl.IsPopupOpen == true)
                {
                    ctrl.ClosePopup();
                }
                else
                {
                    ctrl.ShowPopup();
                }
            }
        }
        /// <summary>
        /// Same toggle for lookups. The sender is cast with as, so a sender of another type is
        /// ignored instead of throwing.
        /// </summary>
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit ctrl = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                if (ctrl != null && ctrl.IsPopupOpen == true)
                {
                    ctrl.ClosePopup();
                }
                else if (ctrl != null)
                {
                    ctrl.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Space toggles the popup of a ComboBoxEdit. For a LookUpEditBase, the popup is toggled
        /// the same way as in the combo branch.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {

            // The sender is cast to Control before the key is checked, so this handler must only
            // be attached to controls.
            Control ctrltype = (Control)sender;

            if (e.Key == Key.Space)
            {

                if (ctrltype is ComboBoxEdit)
                {
                    ComboBoxEdit ctrl = (ComboBoxEdit)ctrltype;
                    if (ctrl.IsPopupOpen == true) ctrl.ClosePopup(); else ctrl.ShowPopup();
                }
                if (ctrltype is LookUpEditBase)
                {
                    LookUpEditBase vlc = (LookUpEditBase)ctrltype;
                    if (vlc.IsPopupOpen == true) vlc.ClosePopup(); else vlc.ShowPopup();
                }
            }
        }
        public void AddTabItem()
        {
        }

        /// <summary>
        /// brperadd22948 needs a non-empty FileExt and opens a BeneficaryCharges tab for dtEnd.
        /// brexpindfl2982 fills vparam and requests the dealer rank export. Any other option needs
        /// at least one of the four result lists to hold rows before the export service is called
        /// with FileExt.
        /// </summary>
        private void BtnBasic_ExportClick()
        {
            if (tcoptionname == "brperadd22948")
            {
                if (FileExt != string.Empty)
                {
                    FenraTo.DayToDay.HoldingTransactionCharges.BeneficaryCharges nobj = new FenraTo.DayToDay.HoldingTransactionCharges.BeneficaryCharges(tcoptionname, FileExt, dtEnd.DateTime);
                    AddTabItem(nobj, "Upfront Reversal Export");
                }
            }
            else if (tcoptionname == "brexpindfl2982")
            {
                // vparam carries the CSV name and the option name into getdealerrankAsync,
                // together with its own tcoutputselc value.
                vparam.passCSVFile = "APCLient";
                vparam.tcoptname = tcoptionname;
                IsLoading = true;
                loaddonpro = ServiceFactory.CreateAddonServiceClient();
                loaddonpro.getdealerrankCompleted += new EventHandler<getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);
                loaddonpro.getdealerrankAsync(vparam, vparam.tcoutputselc);

            }
            else
            {

                // All four lists must be non-null here, since Count is read on each of them.
                if (listcanclibank.Count > 0 || listcanclient.Count > 0 || listcandp.Count > 0 || listProductDet.Count > 0)
                {
                    IsLoading = true;
                    loaddonpro = ServiceFactory.CreateAddonServiceClient();
                    loaddonpro.getcanaraexportCompleted += new EventHandler<getcanaraexportCompletedEventArgs>(loaddonpro_getcanaraexportCompleted);
                    loaddonpro.getcanaraexportAsync(FileExt);

                }
                else
                {
                    MessageHelper.Show("No Data found for Export", "No Data");

                }
            }
        }


        /// <summary>
        /// Shows the wait cursor first, and each grid branch restores the arrow cursor when it
        /// finishes or finds nothing to export.
        /// </summary>
        private void BtnBasic_ExportToExcle()
        {
            this.Cursor = Cursors.Wait;
            List<DevExpress.Xpf.Grid.GridControl> grdlist = new List<DevExpress.Xpf.Grid.GridControl>();
            // Records option history, then exports only grids that have an ItemsSource. gridname
            // grows in step with grdlist, so gridname[i] becomes the sheet name for grdlist[i].
            if (tcoptionname == "brPersonalAd2761")
            {
                loaddonpro = ServiceFactory.CreateAddonServiceClient(); loaddonpro.OptionHistoryAsync("Personal Addon III", "Selveto Client Bank - Excel Click", 2761, null);
                //#07803
                List<string> gridname = new List<string>();
                if (gridCanaraclient.ItemsSource != null)
                {
                    grdlist.Add(gridCanaraclient); gridname.Add("Selveto Client Detail");
                }
                if (gridCanaraclientbnk.ItemsSource != null)
                {
                    grdlist.Add(gridCanaraclientbnk); gridname.Add("Selveto Client Bank");
                }
                if (gridCanaradp.ItemsSource != null)
                {
                    grdlist.Add(gridCanaradp); gridname.Add("Selveto DP");
                }
                if (gridProductDet.ItemsSource != null)
                {
                    grdlist.Add(gridProductDet); gridname.Add("Product Details");
                }
                // None of the four grids holds data, so nothing is exported.
                if (grdlist.Count == 0)
                {
                    MessageHelper.Show("No Details ");
                    this.Cursor = Cursors.Arrow;
                    IsLoading = false;
                    return;
                }

                // The header text ends with "|", and every segment added to later headers ends the
                // same way.
                string reportheader = "Selveto Client Bank Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                string filePath = ExportToExcel.ExportDataGrids(grdlist, "Selveto", gridname, reportheader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
                this.Cursor = Cursors.Arrow;
                IsLoading = false;
            }
            else if (tcoptionname == "brDpPoolDeta2910")
            {

                // brDpPoolDeta2910 exports the one grid under the "Pledge" sheet name, with the
                // start and end dates taken from the date editors' display text.
                if (grdmtfstock.ItemsSource != null)
                {


                    List<string> gridname = new List<string>();



                    grdlist.Add(grdmtfstock);
                    gridname.Add("Pledge");

                    string reportheader = "Pledge Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                    reportheader = reportheader + "Start Date:-" + dtStart.DisplayText + "   End Date:-" + dtEnd.DisplayText + "|";
                    string filePath = ExportToExcel.ExportDataGrids(grdlist, "Register Of Securities", gridname, reportheader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);

                    // The grid view gets the same header text used for the Excel file.
                    viewmtfstockmovre.CustomReportHeader = reportheader;
                    this.Cursor = Cursors.Arrow;
                    IsLoading = false;

                }
                else
                {
                    if (grdmtfstock.ItemsSource == null)
                    {
                        MessageHelper.Show("No Details ");
                        this.Cursor = Cursors.Arrow;
                        IsLoading = false;
                        return;
                    }


                }

            }

            // This starts a separate if chain, but the option names are distinct, so at most one
            // branch in the method runs.
            if (tcoptionname == "brInspection2760")
            {
                if (grdmtfstock.ItemsSource != null)
                {


                    List<string> gridname = new List<string>();



                    grdlist.Add(grdmtfstock);
                    gridname.Add("Register Of Securities");

                    string reportheader = "Register Of Securities Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                    reportheader = reportheader + "Start Date:-" + dtStart.DisplayText + "   End Date:-" + dtEnd.DisplayText + "|";
                    string filePath = ExportToExcel.ExportDataGrids(grdlist, "Register Of Securities", gridname, reportheader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);

                    viewmtfstockmovre.CustomReportHeader = reportheader;
                    this.Cursor = Cursors.Arrow;
                    IsLoading = false;

                }
                else
                {
                    if (grdmtfstock.ItemsSource == null)
                    {
                        MessageHelper.Show("No Details ");
                        this.Cursor = Cursors.Arrow;
                        IsLoading = false;
                        return;
                    }

                }
            }
            else if (tcoptionname == "brperadd22972")
            {
                // Same single-grid export as above, with its own sheet and workbook title.
                if (grdmtfstock.ItemsSource != null)
                {


                    List<string> gridname = new List<string>();



                    grdlist.Add(grdmtfstock);
                    gridname.Add("Super Saver GA Reconcilation");

                    string reportheader = "Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                    reportheader = reportheader + "Start Date:-" + dtStart.DisplayText + "   End Date:-" + dtEnd.DisplayText + "|";
                    string filePath = ExportToExcel.ExportDataGrids(grdlist, "Super Saver GA Reconcilation", gridname, reportheader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);

                    viewmtfstockmovre.CustomReportHeader = reportheader;
                    this.Cursor = Cursors.Arrow;
                    IsLoading = false;

                }
                else
                {
                    if (grdmtfstock.ItemsSource == null)
                    {
                        MessageHelper.Show("No Details ");
                        this.Cursor = Cursors.Arrow;
                        IsLoading = false;
                        return;
                    }

                }
            }
            else if (tcoptionname == "brPersonalAd2923")
            {
                // brPersonalAd2923 exports no grid. It records option history and downloads the
                // server-side file named by CsvFileName, and the result is handled in
                // loaddonpro_DownloadFileCompleted.
                if (!string.IsNullOrWhiteSpace(CsvFileName))
                {
                    loaddonpro = ServiceFactory.CreateAddonServiceClient(); loaddonpro.OptionHistoryAsync("Personal Addon III", "FII Brokerage Details - Excel Click", 2923, null);


                    IsLoading = true;
                    string filename = CsvFileName;
                    loaddonpro = ServiceFactory.CreateAddonServiceClient();
                    loaddonpro.DownloadFileCompleted += new EventHandler<DownloadFileCompletedEventArgs>(loaddonpro_DownloadFileCompleted);
                    loaddonpro.DownloadFileAsync(filename);
                }
                else
                    MessageHelper.Show("Details does not exist");
            }
        }

        /// <summary>
        /// Clears IsLoading and returns when there is no result. Reading e.Result on a failed call
        /// raises that call's error, and the outer catch shows it as a message.
        /// </summary>
        private void loaddonpro_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Result == null) return;
                byte[] data = e.Result.ZipStream;
                // The user is asked to confirm, then a zip SaveFileDialog opens with the server's
                // ZipName as the default file name.
                ErrorWindow.Result result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                try
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.zip";
                    objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                    objSFD.DefaultFileName = e.Result.ZipName;
                    objSFD.FilterIndex = 1;
                    bool? userClickedOK = objSFD.ShowDialog();
                    // On OK, the bytes are written through a BinaryWriter over the chosen file's
                    // stream. Answering Yes to the next prompt passes the saved path to
                    // DeCompressor.UnZipFileOpen.
                    if (userClickedOK == true)
                    {
                        System.IO.BinaryWriter writer = new System.IO.BinaryWriter(objSFD.OpenFile());
                        writer.Write(data);
                        writer.Close();
                        //#08316
                        ErrorWindow.Result result1 = MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);
                        if (result1 == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
                catch (Exception ex)
                {
                    // Errors while saving or unzipping are reported here, separately from errors
                    // in reading the result.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error");
            }
        }

        /// <summary>
        /// Branches on the option name: two branches re-parse the date editors and start a utility
        /// service export, and brPersonalAd2850 saves cheque details through the master service.
        /// </summary>
        private void BtnBasic_OkClick()
        {

            if (tcoptionname == "brOmnesys2744")
            {
                // Each date's display text goes through Helper.year4Dig and is then parsed with
                // the exact pattern dd/MM/yyyy under en-GB. Text that does not match that shape
                // after conversion makes ParseExact throw FormatException.
                dtStart.DateTime = DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEnd.DateTime = DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                lodata = ServiceFactory.CreateUtilityServiceClient();
                // Inside this branch tcoptionname is "brOmnesys2744", which contains "Omnesys", so
                // this flag is true whenever the call is made.
                Boolean isOmnestsNCLIC = tcoptionname.Contains("Omnesys");
                tcfilename = string.Empty;

                lodata.dealer2fapswCompleted += new System.EventHandler<FenraTo.UtilityServiceProxy.dealer2fapswCompletedEventArgs>(lodata_dealer2fapswCompleted);
                // The active-participant check is sent as 1 or 0, along with the version combo
                // text and the tcfilename that was just emptied.
                lodata.dealer2fapswAsync(dtStart.DateTime, dtEnd.DateTime, Convert.ToInt32(chkActiveClientParticipant.IsChecked == true ? 1 : 0), ccboVersionControl.Text, isOmnestsNCLIC, tcfilename);
            }
            else if (tcoptionname == "brPersonalAd2850")
            {
                // The new cheque, receipt and old cheque numbers and the option name are copied
                // into rmschild before setrmschildcatAsync runs. This branch parses no dates.
                rmschild.tcchequeno = txtnewchqno.Text;
                rmschild.tcreceiptno = txtrecno.Text;
                rmschild.tcoldchequeno = txtoldchqno.Text;
                rmschild.tcoptname = tcoptionname;
                _master = ServiceFactory.CreateMasterClient();
                _master.setrmschildcatCompleted += new EventHandler<FenraTo.MasterProxy.setrmschildcatCompletedEventArgs>(_master_setrmschildcatCompleted);
         
                _master.setrmschildcatAsync(rmschild,"");
            }
            
            else
            {
                // Default path: re-parse both dates the same way, set IsLoading and request
                // ipofileexp for the range. The busy state stays until lodata_ipofileexpCompleted
                // runs.
                dtStart.DateTime = DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEnd.DateTime = DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                lodata = ServiceFactory.CreateUtilityServiceClient();
                IsLoading = true;
                lodata.ipofileexpCompleted += new EventHandler<FenraTo.UtilityServiceProxy.ipofileexpCompletedEventArgs>(lodata_ipofileexpCompleted);
                lodata.ipofileexpAsync(dtStart.DateTime, dtEnd.DateTime);
            }
        }


        #endregion "Export"
    }
}
