/*
 * Saves a client's UCC and identity-document details and sets up the client search grid. A save
 * first needs a client code. If the first tab is selected, every filled date box must be in
 * dd/MM/yyyy form, and passport and driving licence issue dates must not fall after their expiry
 * dates. Any failed check cancels the pending crud transaction, shows a message and queues focus
 * onto the offending box. Once ValidateControls passes, a fresh master service client sends
 * Assign() and the CRUD state asynchronously, and the completion handler either resets the screen
 * to a saved state or rolls back and keeps it editable. The pager, IsLoading and CurrCRUDState are
 * shared between the two halves.
 */
#pragma warning disable 1591

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
	using System;
	using System.Windows;
	using System.Windows.Controls;
	using TalteTra;
	using Model;
	using Xceed.Wpf.Toolkit;
	using DevExpress.Xpf.Editors;
	using AppControls;
	using System.Windows.Markup;
	using FenraTo.MasterProxy;
	using System.Reflection;
	using FenraTo.LDErrorWriter;
	using System.Diagnostics;
	using System.Windows.Forms;
	using System.Windows.Interactivity;
	using DevExpress.XtraReports.UI;
	using DevExpress.Xpf.DocumentViewer;
	using System.Runtime.Serialization.Formatters.Binary;
	using System.Globalization;
	using DevExpress.Mvvm.UI.Interactivity;
	using Microsoft.Win32;
	using System.Windows.Controls.Primitives;
	
	///<summary>
	///Interaction logic for cliUccDetails.xaml
	///</summary>
	public partial class cliUccDetails : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector
	{
		
        /// <summary>
        /// Validates the form and starts the asynchronous update; it returns before the server
        /// answers, and the outcome is handled in loWebSrv_GetUccUpdateCompleted, so the form stays
        /// busy until that callback runs.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
 
                // Any exception below is logged with this method's name and the busy flag is
                // cleared, so the screen is not left stuck in a loading state.
                try
                {
                    string val = string.Empty;
                    // The busy flag is cleared up front so that every early return below leaves
                    // the control idle; it is set again only when the request is actually sent.
                    this.IsLoading = false;
                    // A missing client code stops the save before any date checks run, and the
                    // pending transaction is cancelled so the crud bar leaves edit mode.
                    if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                    {
                        crud.CancelTransaction();
                        MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
                        return;
                    }
                    // Only the first tab carries the date boxes, so the date checks run only when
                    // it is selected; other tabs go straight to ValidateControls.
                    int selectedIndex = tabControl.SelectedIndex;
                    if (selectedIndex == 0)
                    {
                        //Passport
                        //valid Date
                        if (!ValidateDate(dttxtpassport.DisplayText) && !string.IsNullOrWhiteSpace(dttxtpassport.DisplayText))
                        {
                            // Each date box follows the same rule: blank is allowed and skipped,
                            // but any text must parse exactly as dd/MM/yyyy or the save is
                            // abandoned here.
                            MessageHelper.Show("Date " + dttxtpassport.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            // Focus is queued through the dispatcher rather than set directly, so
                            // it is applied after the current event handling finishes.
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtpassport.Focus(); }));
                            // The pager is disabled on each rejected date, so the user cannot page
                            // away from the record while correcting it.
                            myPager.IsEnabled = false; return;
                        }
                        // A blank issue date leaves this at DateTime.MinValue, so the issue/expiry
                        // comparison below always passes when only the expiry is filled.
                        DateTime ssuedate = default(DateTime);
                        // The display text goes through Helper.year4Dig before exact parsing with
                        // the en-GB culture, so the stored value uses the dd/MM/yyyy layout.
                        if (!string.IsNullOrWhiteSpace(dttxtpassport.DisplayText))
                            ssuedate = DateTime.ParseExact(Helper.year4Dig(dttxtpassport.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                        //valid Date
                        if (!ValidateDate(dttxtxp.DisplayText) && !string.IsNullOrWhiteSpace(dttxtxp.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtxp.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtxp.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        // Stays at DateTime.MinValue when blank; the comparison below runs only
                        // when the expiry box has text.
                        DateTime expdate = default(DateTime);
                        if (!string.IsNullOrWhiteSpace(dttxtxp.DisplayText))
                            expdate = DateTime.ParseExact(Helper.year4Dig(dttxtxp.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        
                        //compare lssue date against Expiry date
                        if (!string.IsNullOrWhiteSpace(dttxtxp.DisplayText) && (expdate).Subtract(ssuedate).Days < 0)
                        {
                            // Reached when expiry minus issue is a negative number of days, e.g.
                            // issue 10/05/2020 and expiry 09/05/2020 gives -1; equal dates give 0
                            // and are accepted.
                            MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date");
                            crud.CancelTransaction();
                            // Focus returns to the issue date rather than the expiry, since the
                            // message names the issue date as the wrong value.
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtpassport.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        
                        //valid Date
                        if (!ValidateDate(dttxtdrv.DisplayText) && !string.IsNullOrWhiteSpace(dttxtdrv.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtdrv.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtdrv.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        // Driving licence issue date; defaults to DateTime.MinValue when blank,
                        // just like the passport pair above.
                        DateTime seasusedate = default(DateTime);
                        if (!string.IsNullOrWhiteSpace(dttxtdrv.DisplayText))
                            seasusedate = DateTime.ParseExact(Helper.year4Dig(dttxtdrv.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                        //valid Date
                        if (!ValidateDate(dttxtdrvxp.DisplayText) && !string.IsNullOrWhiteSpace(dttxtdrvxp.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtdrvxp.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtdrvxp.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        // Driving licence expiry date, parsed only when present; it is compared
                        // with the issue date in the check that follows.
                        DateTime seasexpdate = default(DateTime);
                        if (!string.IsNullOrWhiteSpace(dttxtdrvxp.DisplayText))
                            seasexpdate = DateTime.ParseExact(Helper.year4Dig(dttxtdrvxp.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        
                        //compare lssue date against Expiry date
                        if (!string.IsNullOrWhiteSpace(dttxtdrvxp.DisplayText) && (seasexpdate).Subtract(seasusedate).Days < 0)
                        {
                            // Same rule as the passport pair: a non-empty expiry earlier than the
                            // issue date rejects the save, e.g. issue 01/02/2021 and expiry
                            // 31/01/2021.
                            MessageHelper.Show("Driving Licence Issue Date can not be greater than Expiry Date");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtdrv.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }


                        //voters
                        //valid Date
                        if (!ValidateDate(dttxtvoter.DisplayText) && !string.IsNullOrWhiteSpace(dttxtvoter.DisplayText))
                        {
                            // Voter, registration, ration and the later document dates are checked
                            // for format only; none is compared with another date.
                            MessageHelper.Show("Date " + dttxtvoter.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtvoter.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }


                        //cac Registration status
                        //valid Date
                        if (!ValidateDate(dttxtreg.DisplayText) && !string.IsNullOrWhiteSpace(dttxtreg.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtreg.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtreg.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        //ration
                        //valid Date
                        if (!ValidateDate(dttxtration.DisplayText) && !string.IsNullOrWhiteSpace(dttxtration.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtration.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtration.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                         
                        //UCC
                        //valid Date
                        
                        if (!ValidateDate(dttxtuccagree.DisplayText) && !string.IsNullOrWhiteSpace(dttxtuccagree.DisplayText))
                        {
                            // The UCC agreement date and the UCC date of birth are checked
                            // independently, and neither is compared with the other or with today.
                            MessageHelper.Show("Date " + dttxtuccagree.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtuccagree.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        if (!ValidateDate(dttxtuccdob.DisplayText) && !string.IsNullOrWhiteSpace(dttxtuccdob.DisplayText))
                        {
                            MessageHelper.Show("Date " + dttxtuccdob.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtuccdob.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        
                        //tenancy
                        //valid Date
                        if (!ValidateDate(dttxtlease.DisplayText) && !string.IsNullOrWhiteSpace(dttxtlease.DisplayText))
                        {
                            // Lease date for the tenancy proof; only its format is checked.
                            MessageHelper.Show("Date " + dttxtlease.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtlease.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }

                        //Residence permit
                        //valid Date
                        if (!ValidateDate(dttxtresi.DisplayText) && !string.IsNullOrWhiteSpace(dttxtresi.DisplayText))
                        {
                            // Residence permit date; only its format is checked.
                            MessageHelper.Show("Date " + dttxtresi.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtresi.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        //Gas Bill
                        //valid Date
                        if (!ValidateDate(dttxtgasbill.DisplayText) && !string.IsNullOrWhiteSpace(dttxtgasbill.DisplayText))
                        {
                            // Gas bill date; only its format is checked, and a bad value cancels
                            // the transaction and refocuses the box.
                            MessageHelper.Show("Date " + dttxtgasbill.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtgasbill.Focus(); }));
                            return;
                        }

                        //Insurance
                        //valid Date
                        if (!ValidateDate(dttxtinsdate.DisplayText) && !string.IsNullOrWhiteSpace(dttxtinsdate.DisplayText))
                        {
                            // Insurance date; only its format is checked.
                            MessageHelper.Show("Date " + dttxtinsdate.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtinsdate.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        //valid Date
                        if (!ValidateDate(dttxttel.DisplayText) && !string.IsNullOrWhiteSpace(dttxttel.DisplayText))
                        {
                            // Telephone bill date; only its format is checked.
                            MessageHelper.Show("Date " + dttxttel.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxttel.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        //Electric
                        //valid Date
                        if (!ValidateDate(dttxtelec.DisplayText) && !string.IsNullOrWhiteSpace(dttxtelec.DisplayText))
                        {
                            // Electricity bill date; only its format is checked.
                            MessageHelper.Show("Date " + dttxtelec.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtelec.Focus(); }));
                            myPager.IsEnabled = false; return;
                        }
                        //Scoiety
                        //valid Date
                        if (!ValidateDate(dttxtscobill.DisplayText) && !string.IsNullOrWhiteSpace(dttxtscobill.DisplayText))
                        {
                            // Society bill date, the last of the format-only checks before control
                            // validation.
                            MessageHelper.Show("Date " + dttxtscobill.DisplayText + " is Invalid");
                            crud.CancelTransaction();
                            myPager.IsEnabled = false;
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dttxtscobill.Focus(); }));
                            return;
                        }
                    }


                    // The remaining field rules live in ValidateControls; if it returns false,
                    // nothing is sent and IsLoading stays false from above.
                    if (ValidateControls())
                    {
                        // The busy flag and the disabled pager hold until the completion handler
                        // clears them.
                        this.IsLoading = true;
                        myPager.IsEnabled = false;
                        // A new client is created for every save and stored in the field, so the
                        // completion handler unsubscribes from this same instance.
                        loWebSrv = ServiceFactory.CreateMasterClient();
                        // The handler is attached before the async call starts, so a fast
                        // completion cannot be missed.
                        loWebSrv.GetUccUpdateCompleted += loWebSrv_GetUccUpdateCompleted;
                        // The payload comes from Assign() and the current CRUD state is sent as
                        // text, which tells the service what kind of update to apply.
                        loWebSrv.GetUccUpdateAsync(Assign(), Convert.ToString(this.CurrCRUDState));
                    }
                }
                catch (Exception ex) { this.IsLoading = false; FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
            
        }

        /// <summary>
        /// Runs when the update call finishes; it restores the busy state and then branches on
        /// whether DeCompressor.ErrorHandle accepts the result.
        /// </summary>
        private void loWebSrv_GetUccUpdateCompleted(object sender, GetUccUpdateCompletedEventArgs e)
        {
            // Detaching first means a later save, which attaches to a new client, cannot have this
            // handler fire twice.
            loWebSrv.GetUccUpdateCompleted -= loWebSrv_GetUccUpdateCompleted;
            // The pager and busy flag are reset on both outcomes; the failure branch below
            // disables the pager again.
            myPager.IsEnabled = true;
            this.IsLoading = false;
            // A true return is treated as success; any other return falls to the rollback branch.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The message is built from CurrCRUDState before it is overwritten with "Saved",
                // so it names the operation that just finished.
                MessageHelper.Show("Record " + this.CurrCRUDState.ToString() + " Successfully", "Confirmation", txtcode);
                myPager.IsEnabled = true;
                txtclname.IsEnabled = true;
                txtcode.IsEnabled = true;
                txtterminal.IsEnabled = true;
                this.CurrCRUDState = "Saved";
                // On success the detail fields are locked while the client code box is reopened
                // and cleared, ready for the next lookup.
                TextIsReadOnly(true);
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                txtClientcode.Text = string.Empty;
            }
            else
            {
                // On failure the transaction is cancelled, but the fields stay editable and the
                // client code stays locked, so the user can correct the data and save again.
                crud.CancelTransaction();
                myPager.IsEnabled = false;
                TextIsReadOnly(false);
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;

            }
        }

        /// <summary>
        /// Returns true only when the text parses exactly as dd/MM/yyyy: "31/12/2023" passes, while
        /// "1/12/2023" (one-digit day) and "31/13/2023" (month 13) fail. Empty or null input throws
        /// inside the try and yields false, so callers test for blank text separately.
        /// </summary>
        bool ValidateDate(String stringDateValue)
        {
            try
            {
                // The en-GB culture fixes the slash separator and the day-first order for
                // ParseExact.
                CultureInfo DateSeperator = new CultureInfo("en-GB");
                DateTime myDate = DateTime.ParseExact(stringDateValue, "dd/MM/yyyy", DateSeperator);
                return true;
            }
            catch (System.Exception ex)
            {
                // Every parse exception is turned into false, so this method never throws.
                return false;
            }
        }

        /// <summary>
        /// Reads the client code in the OOWNCODE column of the focused row of the search grid into
        /// a local string.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            // The cell value is cast to string, so a null cell yields null here.
            String COWNCODE = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, gcSearch.GridControl.Columns["OOWNCODE"]);

        }
        /// <summary>
        /// Rebuilds the search grid's columns from scratch; Clear runs first so that repeated calls
        /// do not add the same columns again.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                String COLUMN_CAPTION = string.Empty;
                String COLUMN_WIDTH = string.Empty;
                String COLUMN_TYPE = string.Empty;
                String COLUMN_FIELDNAME = string.Empty;
                String COLUMN_SORTING = string.Empty;
                String COLUMN_VIEWABLE = string.Empty;

                // The pipe-separated lists line up by position, so the nth caption, field name,
                // width, type, sorting and viewable entry all describe the nth column.
                COLUMN_CAPTION = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                COLUMN_FIELDNAME = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                COLUMN_WIDTH = "120|250|120|120|100|100|100";
                COLUMN_TYPE = "C|C|C|C|C|C|C";
                COLUMN_SORTING = "Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the first entry is "Y", the one lined up with the Client Code column.
                COLUMN_VIEWABLE = "Y|N|N|N|N|N|N|N";
                // SearchBox.Generate splits these lists and applies them to gcSearch's grid; any
                // exception it raises is logged rather than shown.
                grdColumnGenerate.Generate(COLUMN_CAPTION, COLUMN_FIELDNAME, COLUMN_SORTING, COLUMN_WIDTH, COLUMN_TYPE, COLUMN_VIEWABLE, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
	}
}

#pragma warning restore 1591
