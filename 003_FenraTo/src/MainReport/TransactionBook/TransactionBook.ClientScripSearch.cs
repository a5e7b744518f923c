/*
 * Builds and shows the NBFC and demat register reports when their asynchronous data requests
 * finish, and runs a shared search window that picks either a client account or a scrip. It also
 * fetches the name for a code typed by hand, fills the firm-number list for NACH download, and
 * downloads CMS research and circular documents as zip files. The search flow goes from a field's
 * button click, to RadioButtonChecked, to a service request, to a completion handler that fills
 * the grid, and then to SearchDone, which copies the chosen row into the form. All of these steps
 * read the shared AddEditBtn field: 1 means client mode and 2 means scrip mode. It decides the
 * grid layout, which service is called and which text boxes get the result. OptionType further
 * changes filters, target fields and CMS behaviour.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.Web.Reports;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.PdfViewer;
using System.ComponentModel;
using DevExpress.Xpf.Bars;
using DevExpress.XtraPrinting.Preview;
using System.Data;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Mvvm;
using DevExpress.XtraReports.UI;
using Model;
using System.Windows.Controls.Primitives;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Editors;
using FenraTo.AddonProxy;
using System.Reflection;
using FenraTo.QueryDataProxy;
using System.Security;
using DevExpress.XtraRichEdit;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// Completion handler for the NBFC register request. It detaches itself first, so each
        /// subscription handles one response only. On error it shows the error; on success it
        /// unzips the result and opens an NBFCReg report filled with company details and the chosen
        /// transaction date.
        /// </summary>
        private void mWindowRep_getDosNBFCRegisterCompleted(object sender, FenraTo.ReportDataProxy.getDosNBFCRegisterCompletedEventArgs e)
        {
            try
            {
                mWindowRep.getDosNBFCRegisterCompleted -= mWindowRep_getDosNBFCRegisterCompleted;
                IsLoading = false;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // The returned archive is unpacked (the ".xml" argument) before the report is
                    // created. The report then gets the archive name through cRptZipFileName.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    NBFCReg Report = new NBFCReg();
                    Report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    Report.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    Report.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                    Report.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                    // The date is formatted day/month/year with zero padding, so day 5 of month 3
                    // gives "05/03/" followed by the four-digit year.
                    Report.Parameters["pcTransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    // Removes the ".zip" suffix from the archive name, so "reg123.zip" becomes
                    // "reg123".
                    Report.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    // The ReportModel instance is not kept in a variable; it is built from the
                    // report and this control.
                    new ReportModel(Report, this);
                }


            }
            catch (Exception ex)
            {
                // On any exception the loading flag is cleared so the control is usable again.
                // Focus goes back to the transaction date through the dispatcher queue, and the
                // error is logged with the method name.
                IsLoading = false;
                Dispatcher.BeginInvoke((Action)(() =>
                                                    {
                                                        dtTransaction.Focus();
                                                    }));
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion handler for the demat register request. It has the same pattern as the NBFC
        /// handler, but builds a ShareRegNormalWRpt report.
        /// </summary>
        private void mWindowRep_getDosDematregisterCompleted(object sender, FenraTo.ReportDataProxy.getDosDematregisterCompletedEventArgs e)
        {
            try
            {
                mWindowRep.getDosDematregisterCompleted -= mWindowRep_getDosDematregisterCompleted;
              


                IsLoading = false;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    ShareRegNormalWRpt Report = new ShareRegNormalWRpt();

                    // Each parameter is set to Visible = false, which hides it from the report's
                    // parameter panel. This way the values set here are used without asking the
                    // user for them.
                    Report.Parameters["DematRegFile"].Visible = false;
                    Report.Parameters["Datetrans"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    Report.Parameters["Datetrans"].Visible = false;
                    // The transaction type sent to the report is the visible text of cboTransType,
                    // not its selected value.
                    Report.Parameters["lcTransType"].Value = cboTransType.Text;
                    Report.Parameters["lcTransType"].Visible = false;
                    // Like the NBFC report, the archive name without ".zip" tells the report which
                    // unpacked file to use.
                    Report.Parameters["DematRegFile"].Value = e.Result.ZipName.Replace(".zip", "");


                    new ReportModel(Report, this);
                    return;
                }


            }
            catch (Exception ex)
            {
                // Same recovery as the NBFC handler: clear loading, refocus the date field after
                // the current event, log the error.
                IsLoading = false;
                Dispatcher.BeginInvoke((Action)(() =>
                {
                    dtTransaction.Focus();
                }));
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the search window in client mode. AddEditBtn = 1 is read later by
        /// RadioButtonChecked, both completion handlers and SearchDone. A RadioButtonChecked
        /// subscription is added on every click; mClientSearch_Closed removes one subscription when
        /// the window closes.
        /// </summary>
        private void ctxtClientCode_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            AddEditBtn = 1;
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            ClientGridColumnGenerator();
            mClientSearch.ShowDialog();
            mClientSearch.Title = "Account Search";
        }

        /// <summary>
        /// Sets up the client-search grid by passing six pipe-separated strings of ten entries each
        /// to mSearchBox.Generate. The nth entry of every string describes the same column. For
        /// example, entry 2 gives caption "Account Name", field FIBSACCT and width 250. A column
        /// must be added or removed at the same position in all six strings. Old columns and any
        /// grid filter are cleared first, and exceptions are logged, not rethrown.
        /// </summary>
        public void ClientGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                string CaptionColumn = "Account Code|Account Name|Terminal Code|Branch Code|Family|SubFamily|Dealer|TeamLeader|Introducer|RelationShip";
                string FieldName = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE|FAMILY|SUBFAMILY|DEALERCODE|TEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                string Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string GridColumnWidth = "100|250|100|100|100|100|100|100|100|100";
                string GridColumnCellAlignment = "C|C|C|C|C|C|C|C|C|C";
                string GridColumnReadOnly = "N|N|N|N|N|N|N|N|N|N";

                mSearchBox.Generate(CaptionColumn,
                                       FieldName,
                                       Visible,
                                       GridColumnWidth,
                                       GridColumnCellAlignment,
                                       GridColumnReadOnly,
                                       mClientSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets up the scrip-search grid with three columns. It binds scrip code and name to
        /// OOWNCODE and FIBSACCT, the same property names the client rows use, so SearchDone can
        /// read both row types the same way.
        /// </summary>
        public void ScripGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                string CaptionColumn = "Scrip Code|Scrip Name|Demat";
                string FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                string Visible = "Y|Y|Y";
                string GridColumnWidth = "100|250|100";
                string GridColumnCellAlignment = "C|C|C";
                string GridColumnReadOnly = "N|N|N";

                mSearchBox.Generate(CaptionColumn,
                                       FieldName,
                                       Visible,
                                       GridColumnWidth,
                                       GridColumnCellAlignment,
                                       GridColumnReadOnly,
                                       mClientSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
   
        /// <summary>
        /// When focus leaves a non-empty client code box, asks the master service for that code's
        /// name with kind "CLIENT". A new service client and a lambda handler are made for each
        /// call. The name box gets the first row's SEARCHNAME, or is cleared when no rows come
        /// back. On a service or unpacking failure the name box keeps its old text.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
            {
                mMastProxy = ServiceFactory.CreateMasterClient();
                mMastProxy.GetClientScripnNameCompleted += (src, ex) =>
                {
                    mListContainer = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    // ErrorHandle must pass first; Execute then fills mListContainer. Only the
                    // first container's ListItem is read as the result list.
                    if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out mListContainer))
                    {
                        loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem).ToList();
                        if (loClientScripName.Count() > 0)
                        {
                            ctxtClientName.Text = loClientScripName[0].SEARCHNAME;
                        }
                        else
                        {
                            ctxtClientName.Text = "";
                        }
                    }
                };
                mMastProxy.GetClientScripnNameAsync("CLIENT", ctxtClientCode.Text);
            }
           

        }

        /// <summary>
        /// Runs when a filter button in the search window is pressed. It rebuilds the columns for
        /// the current mode and reads the button's Content as the filter label, using "All" when
        /// Content is null. From the label it builds an SQL condition fragment that the service
        /// appends to its query. "Confirm" sends no request; "Refresh" sends one with an empty
        /// filter.
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {      
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();   
            // These values are passed unchanged to getClientlisttableAsync as its first two
            // arguments.
            int mDatabaseid = 58;
            int mCommandType=0;
            if (AddEditBtn == 1)
            {
                ClientGridColumnGenerator();
            }
            else
            {
                ScripGridColumnGenerator();
            }
            string mStrFilter = "";
            string mBolFiller = "";

            if (((System.Windows.Controls.ContentControl)(sender)).Content != null)
            {
                mBolFiller = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            }
            else
            {
                mBolFiller = "All";
            }
           
            // The two-character prefix that client codes must start with: "Fa" when OptionType is
            // brMarginPled2937, otherwise "In". It is compared with Substr(Ldfibs.Code, 1, 2).
            string mstrFilterCod = OptionType == "brMarginPled2937" ? "Fa" : "In";

            if (AddEditBtn == 1)
            {

                if (mBolFiller != "Refresh" && mBolFiller != "Confirm")
                {
                    // Client-mode filters. "All" keeps only the code prefix. "0-9" keeps names
                    // whose first character code is below 65 or above 90, that is, anything other
                    // than upper-case A to Z. Any other label becomes a starts-with match. For
                    // example, prefix "In" and label "B" give "And Substr(Ldfibs.Code, 1, 2) =
                    // 'In' And Ldfibs.fibsacct like 'B%' ". Single quotes in the label are doubled
                    // so they stay inside the SQL literal.
                    if (mBolFiller == "All")
                        mStrFilter = "And Substr(Ldfibs.Code, 1, 2) = '" + mstrFilterCod + "' ";
                    else if (mBolFiller == "0-9")
                        mStrFilter = "And Substr(Ldfibs.Code, 1, 2) = '" + mstrFilterCod + "' And (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90)";
                    else
                        mStrFilter = "And Substr(Ldfibs.Code, 1, 2) = '" + mstrFilterCod + "' And Ldfibs.fibsacct like '" + mBolFiller.Replace("'", "''") + "%' ";
                    // The last argument "Button" comes back as e.UserState.
                    // mClient_getClientlisttableCompleted fills the grid only when it equals
                    // "Button". The loading panel stays shown until that handler hides it.
                    _AddonProxy.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    _AddonProxy.getClientlisttableAsync(mDatabaseid, mCommandType, "Ldfibs", "Fibsacct1", mStrFilter, "", "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
                // Refresh sends the request with mStrFilter still empty, so no extra condition is
                // added and no code prefix is applied.
                if (mBolFiller == "Refresh")
                {
                    if (mBolFiller == "All")
                        mStrFilter = "";
                    _AddonProxy.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    _AddonProxy.getClientlisttableAsync(mDatabaseid, mCommandType, "Ldfibs", "Fibsacct1", mStrFilter, "", "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            else
            {
                // Scrip-mode filters use the same label rules on Company.fibsacct but with no code
                // prefix. "All" sends an empty condition. A new master client is created for this
                // request.
                if (mBolFiller != "Refresh" && mBolFiller != "Confirm")
                {
                    if (mBolFiller == "All") mStrFilter = "";
                    else if (mBolFiller == "0-9") mStrFilter = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                    else mStrFilter = "And Company.fibsacct like '" + mBolFiller.Replace("'", "''") + "%' ";
                    mMastProxy = ServiceFactory.CreateMasterClient();
                    mMastProxy.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mMastProxy.getClientScripCompanyAsync(mStrFilter, "", "Button"); 
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }

                // Refresh in scrip mode sends an empty filter through the mMastProxy instance the
                // field holds at that moment, without creating a new client.
                if (mBolFiller == "Refresh")
                {
                    if (mBolFiller == "All") mStrFilter = "";
                    mMastProxy.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mMastProxy.getClientScripCompanyAsync(mStrFilter, "", "Button"); 
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }

        }


        /// <summary>
        /// Completion handler for the scrip search. On success and when UserState is "Button", it
        /// rebuilds the scrip columns and binds distinct rows sorted by FIBSACCT, or shows "No data
        /// found" when the list is empty. The loading panel is hidden either way. Distinct uses
        /// whatever equality GetClientScripCompany provides.
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;

                List<ListContainer> mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    List<GetClientScripCompany> loList = DeCompressor.Execute<List<GetClientScripCompany>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();
                        if (loList.Count > 0)
                        {
                            mClientSearch.ItemsSource = loList.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                        }
                        else MessageHelper.Show("No data found", "Data");
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion handler for the client list request. It checks AddEditBtn when the response
        /// arrives, not when the request was sent. In client mode an empty result clears the grid
        /// before showing "No data found". In the other branch it reads the payload as scrip rows
        /// and switches to the scrip layout.
        /// </summary>
        private void mClient_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> mContainer = null;
                if (AddEditBtn == 1)
                {

                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        List<getClientlisttable> loList = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);

                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            if (loList.Count > 0)
                            {
                                if (AddEditBtn == 1)
                                {
                                    // Rows are made distinct and sorted by name (FIBSACCT) before
                                    // binding, so the grid opens in alphabetical order.
                                    mClientSearch.ItemsSource = loList.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                }
                            }
                            else
                            {
                                if (AddEditBtn == 1)
                                {
                                    mClientSearch.ItemsSource = null;
                                }
                                MessageHelper.Show("No data found", "Data");
                            }
                            if (AddEditBtn == 1)
                            {
                                mClientSearch.GridControl.ShowLoadingPanel = false;
                            }
                        }
                    }
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        List<GetClientScripCompany> loList = DeCompressor.Execute<List<GetClientScripCompany>>(mContainer[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            mClientSearch.Columns.Clear();
                            ScripGridColumnGenerator();
                            // This branch also checks for a null list, so a null payload shows the
                            // "No data found" message instead of throwing.
                            if (loList != null && loList.Count > 0) mClientSearch.ItemsSource = loList.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            else MessageHelper.Show("No data found", "Data");
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Called when the search window reports a finished choice. The selected row is cast to the
        /// row type of the current mode. If the cast fails, the result is null and the form fields
        /// stay unchanged. The window is hidden and its DataContext cleared whenever completedWork
        /// is true, even if nothing was selected.
        /// </summary>
        private void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (AddEditBtn == 1)
                {
                    var mselected = mClientSearch.TableView.DataControl.SelectedItem as getClientlisttable;
                    if (mselected != null)
                    {
                        // In client mode the code goes to ctxtCrClientCode when OptionType is
                        // brMarginPled2937, otherwise to ctxtClientCode. The name always goes to
                        // ctxtClientName.
                        if (OptionType == "brMarginPled2937")
                            ctxtCrClientCode.Text = mselected.OOWNCODE;
                        else
                            ctxtClientCode.Text = mselected.OOWNCODE;
                        ctxtClientName.Text = mselected.FIBSACCT;
                    }
                }
                else
                {
                    var mselected = mClientSearch.TableView.DataControl.SelectedItem as GetClientScripCompany;
                    if (mselected != null)
                    {
                        ctxtScripCode.Text = mselected.OOWNCODE;
                        ctxtScripName.Text = mselected.FIBSACCT;
                    }
                }
                mClientSearch.Hide();
                mClientSearch.DataContext = null;
                completedWork = false;
            }
        }

        /// <summary>
        /// Scrip version of the name lookup: a non-empty scrip code is sent with kind "SCRIP". The
        /// first SEARCHNAME goes into the scrip name box, which is cleared when no row is found.
        /// </summary>
        private void ctxtScripCode_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {

            if (!string.IsNullOrWhiteSpace(ctxtScripCode.Text))
            {
                mMastProxy = ServiceFactory.CreateMasterClient();
                mMastProxy.GetClientScripnNameCompleted += (src, ex) =>
                {
                    mListContainer = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out mListContainer))
                    {
                        loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem).ToList();
                        if (loClientScripName.Count() > 0)
                        {
                            ctxtScripName.Text = loClientScripName[0].SEARCHNAME;
                        }
                        else
                        {
                            ctxtScripName.Text = "";
                        }
                    }
                };
                mMastProxy.GetClientScripnNameAsync("SCRIP", ctxtScripCode.Text);
            }

        }

        /// <summary>
        /// The dp28 file option is enabled only while an item is selected and the transaction type
        /// text is exactly "CDSL". In every other case it is disabled.
        /// </summary>
        private void cboTransType_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboTransType.SelectedItem != null && cboTransType.Text == "CDSL")
            {
                chkdp28file.IsEnabled = true;
            }
            else chkdp28file.IsEnabled = false;
        }

        /// <summary>
        /// Opens the search window in scrip mode. AddEditBtn = 2 sends later callbacks and
        /// SearchDone to the scrip layout and the scrip fields.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {

            AddEditBtn = 2;
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            ScripGridColumnGenerator();
            mClientSearch.ShowDialog();
            mClientSearch.Title = "Account Search";
      
        }

        /// <summary>
        /// Removing and then re-adding SearchDone leaves the handler attached for the next search
        /// without adding a second copy when one is already attached. One RadioButtonChecked
        /// subscription is removed to match the one added when the window was opened. An empty
        /// string as ItemsSource leaves the grid with no rows.
        /// </summary>
        private void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Drops the reference to the bill print window once it has closed.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }

        #region NACH Download
        /// <summary>
        /// On first load, stores the check box from sender in the field and applies the remembered
        /// lbchkEntireFirmnumber state. It then detaches itself, so reloading the control does not
        /// apply that state again.
        /// </summary>
        private void nchkEntireFirmnumber_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireFirmnumber = (CheckEdit)sender;
            nchkEntireFirmnumber.IsChecked = lbchkEntireFirmnumber;

            nchkEntireFirmnumber.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
        }

        /// <summary>
        /// When the entire-firm box is checked, the firm list is locked and every firm is selected,
        /// so the whole firm is covered.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            var nechk = nchkEntireFirmnumber.IsChecked;
            if (nechk.GetValueOrDefault() && nechk.HasValue)
            {
                ccboFirmnumber.IsEnabled = false;
                ccboFirmnumber.SelectAll();
            }
        }

        /// <summary>
        /// Unchecking only unlocks the firm list. The selections made while it was checked stay in
        /// place.
        /// </summary>
        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            var nechk = nchkEntireFirmnumber.IsChecked;
            if (!nechk.GetValueOrDefault() && nechk.HasValue)
            {
                ccboFirmnumber.IsEnabled = true;
            }

        }

        /// <summary>
        /// Lets the space bar open the firm number drop-down.
        /// </summary>
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }

        /// <summary>
        /// Fills the firm number list from the exchange-details response, using CUSERFIRMCODE as
        /// both display text and value. For brSEBIInspec2871 the list stays enabled and the current
        /// company's firm is preselected. First() throws if no row has that code, and this method
        /// does not catch it. For every other option type the list becomes a checked list with all
        /// firms selected.
        /// </summary>
        private void objService_GetExchangeDetailsCompleted(object sender, FenraTo.QueryDataProxy.GetExchangeDetailsCompletedEventArgs e)
        {
            objService.GetExchangeDetailsCompleted -= objService_GetExchangeDetailsCompleted;
            IsLoading = false;
            mContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                var lsExchBookData = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[0].ListItem);
                if (lsExchBookData != null)
                {
                    ccboFirmnumber.ItemsSource = lsExchBookData;
                    ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                    ccboFirmnumber.ValueMember = "CUSERFIRMCODE";

                    if (OptionType == "brSEBIInspec2871")
                    {
                        ccboFirmnumber.IsEnabled = true;
                        ccboFirmnumber.SelectedIndex = lsExchBookData.IndexOf(lsExchBookData.Where(x => x.CUSERFIRMCODE == CurrentCompany.Firmnumber).First());
                    }
                    if (OptionType != "brSEBIInspec2871")
                    {
                        ccboFirmnumber.StyleSettings = new CheckedComboBoxStyleSettings();
                        ccboFirmnumber.SelectAllItems();
                    }
                }
            }

        }
        #endregion

        #region CMS reports

        /// <summary>
        /// Starts a download of the document behind the clicked row. The research grid is used for
        /// brSystemSupp2933 and brSystemSupp2934, and the circular grid otherwise. Research rows
        /// send their scrip code and research id. Circular rows send an empty scrip and the
        /// circular id. IsLoading is set here and cleared by the completion handler.
        /// </summary>
        private void Image_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            modCMSBank mresearch = new modCMSBank();
            if (OptionType == "brSystemSupp2933"|| OptionType== "brSystemSupp2934")
            {
                mresearch = grdResearch.CurrentItem as modCMSBank;
            }
            else
            {
                mresearch = grdCircular.CurrentItem as modCMSBank;
            }

            string Scrip = string.Empty;
            string ResearchID = string.Empty;

            IsLoading = true;
            if (OptionType == "brSystemSupp2933")
            {
                Scrip = mresearch.CSCRIPCODE;
                ResearchID = mresearch.CRESEARCHID;
            }
            else if (OptionType == "brSystemSupp2934")
            {
                Scrip = mresearch.CSCRIPCODE;
                ResearchID = mresearch.CRESEARCHID;
            }
            else
            {
                Scrip = string.Empty;
                ResearchID = mresearch.CCIRCULARID;
            }
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.ExportExcBankAccBalCompleted += new EventHandler<ExportExcBankAccBalCompletedEventArgs>(mClient_ExportExcBankAccBalCompleted);
            mClient.ExportBankAccBalAsync(DateTime.Today, "", ResearchID, mresearch.CDOCUMENTPATH, OptionType, Scrip);
        }

        /// <summary>
        /// After a successful export, marks the row as having its document by setting IsImage and
        /// writing it to the focused grid cell. It then asks where to save the returned bytes as a
        /// zip. The row is read again at this point, so if the user moved focus in the meantime,
        /// the new current row is the one marked.
        /// </summary>
        private void mClient_ExportExcBankAccBalCompleted(object sender, ExportExcBankAccBalCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.ExportExcBankAccBalCompleted -= new EventHandler<ExportExcBankAccBalCompletedEventArgs>(mClient_ExportExcBankAccBalCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                modCMSBank mresearch;
                if (OptionType == "brSystemSupp2933" || OptionType == "brSystemSupp2934")
                {
                    mresearch = grdResearch.CurrentItem as modCMSBank;
                    mresearch.IsImage = true;
                    grdResearch.SetCellValue(tblResearch.FocusedRowHandle, "IsImage", mresearch.IsImage);
                }
                else
                {
                    mresearch = grdCircular.CurrentItem as modCMSBank;
                    mresearch.IsImage = true;
                    grdCircular.SetCellValue(tblCircular.FocusedRowHandle, "IsImage", mresearch.IsImage);
                }

                
                byte[] zipFile = e.Result.ZipStream;
                SaveFileDialog SaveDialog = new SaveFileDialog();
                SaveDialog.DefaultExt = "*.zip";
                SaveDialog.Filter = "All files (*.zip)|*.zip";
                string ext = Path.GetExtension(e.Result.ZipName);
                // The default name keeps the server file name but replaces its extension with
                // ".zip", so "circ01.pdf" becomes "circ01.zip".
                SaveDialog.DefaultFileName = Path.GetFileName(e.Result.ZipName).Replace(ext, "") + ".zip";
                SaveDialog.FilterIndex = 1;
                if (SaveDialog.ShowDialog() == true)
                {
                    BinaryWriter writer = new BinaryWriter(SaveDialog.OpenFile());
                    writer.Write(zipFile);
                    writer.Close();
                    writer = null;
                    var result = MessageHelper.Show("File Downloaded Successfully ", "Export Completed", MsgBoxBtnType.OkCancel);
                    // Cancel on the confirmation opens the saved zip; OK just closes the message.
                    if (result == ErrorWindow.Result.Cancel)
                        DeCompressor.UnZipFileOpen(SaveDialog.FileName);
                }
            }
        }

        #endregion

        #region Exchanged Book Transaction

        private void DateSearchClick_Click2(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// When the settlement drop-down closes, collects the items with NSelect true. More than
        /// two selected shows a message and stops. One or two reset _Exch and _Settlement and pass
        /// the combo to Helper.ExchBookSettle to fill them. With nothing selected the previous
        /// values are left as they were.
        /// </summary>
        private void cboExchangeBooktype2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            #region Check Settlement
            if (cboExchangeBooktype2.ItemsSource == null) return;
            _listselected = ((List<getSettlementMaster>)cboExchangeBooktype2.ItemsSource).Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                if (_listselected.Count > 2)
                {
                    MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", cboExchangeBooktype2);
                    return;
                }
                else
                {
                    _Exch = string.Empty; _Settlement = 0;
                    Helper.ExchBookSettle(cboExchangeBooktype2, out _Exch, out _Exch, out _Settlement);
                }
            }
            #endregion

        }

        

        /// <summary>
        /// Shows a confirmation message when a file download finishes.
        /// </summary>
        private void wc_DownloadFileCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
           
            MessageHelper.Show("File DownLoaded Sucessfully");
        }

        #endregion
    }
}
