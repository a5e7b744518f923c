/*
 * Handles asynchronous completion callbacks and teardown for the payment import control. The
 * reversal callback reports the outcome and logs any exception, the upload callback reports
 * success by item state, and the roles callback stores the option right and enables or disables
 * Save. The reversal and roles handlers unsubscribe themselves, so each new request must subscribe
 * again. GetTitle maps the option name to a header title, and Dispose aborts the proxies, unhooks
 * handlers and releases grids, collections and field references.
 */
#region Reference 
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.ImportProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.UtilityServiceProxy;
using Microsoft.Win32;
using System;
using System.IO;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
#endregion

namespace FenraTo.Import
{
    #region PaymentImport


    public partial class PaymentImport : BaseControl
    {
        void loUtility_UpdatereversalpayreqCompleted(object sender, UpdatereversalpayreqCompletedEventArgs e)
        {
            // Cleared before any check so the busy state ends even when the call failed or the
            // message throws.
            IsLoading = false;
            // Unsubscribing here stops handlers piling up across repeated requests, which would
            // otherwise show the message once per subscription.
            loUtility.UpdatereversalpayreqCompleted -= new EventHandler<UpdatereversalpayreqCompletedEventArgs>(loUtility_UpdatereversalpayreqCompleted);
            try
            {
                // The success message appears only when ErrorHandle returns true; otherwise
                // e.Error goes to the message helper as is.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    AppControls.MessageHelper.Show("Reversal Payment Entry is Updated Successfully");
                }
                else
                {
                    AppControls.MessageHelper.Show(e.Error);
                }
            }
            catch (Exception ex)
            {
                // The exception is logged under this method's name and not rethrown, so the user
                // sees no message for it.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Upload
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Concatenating with an empty string turns the state into text, so a null state
            // becomes an empty string and shows the failure message instead of throwing.
            if (e.ItemInfo.State + "" == "Uploaded")
            {
                MessageBox.Show("File Uploaded Successfully");
            }
            else
            {
                MessageBox.Show("File Fail to uploaded");
            }
        }
        #endregion

        #region Option Authentication related Code

        void _proxyaddon_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detached before the result is read so a later roles request does not run this
            // handler twice.
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {

                // The first result item is taken as the access flag; a null or empty result leaves
                // lOptionEnable and the Save button unchanged.
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                
                navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));

                if (!Convert.ToBoolean(e.Result[0]))
                {
                    AppControls.MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        #endregion

        #region IbaseControl Implementation
        public string GetTitle()
        {
            string loGetTitle = string.Empty;
            // Comparisons are case-sensitive and exact, so "Finacle_ReceiptImport" gives "Receipt
            // Entry Import", while any unlisted name returns an empty title.
            if (lcOptionName == "PersonalAd2071" || lcOptionName == "Finacle_PaymentImport")
            {
                loGetTitle = "Payment Import";
            }
            else if (lcOptionName == "ImportUtil742")
            {
                loGetTitle = "JV Entry Import";
            }
            else if (lcOptionName == "ImportUtil744" || lcOptionName == "Finacle_ReceiptImport")
            {
                loGetTitle = "Receipt Entry Import";
            }
            else if (lcOptionName == "ImportUtil746")
            {
                loGetTitle = "Payment Entry Import";
            }
            else if (lcOptionName == "RecReqMIS")
            {
                loGetTitle = "Receipt Request MIS";
            }
            else if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
            {
                loGetTitle = "Import Bulk Voucher Scanned Image";
            }
            return loGetTitle;
        }

        /// <summary>
        /// Returns null, so no control is offered for initial focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
            if (_proxyaddon != null)
            {
                // The client is aborted before its handler is removed and the field cleared.
                _proxyaddon.Abort();
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon = null;
            }
            if (loUtility != null)
            {
                // Both loUtility completion handlers are removed before Abort, so no callback can
                // reach the control after it is released.
                loUtility.UpdatereversalpayreqCompleted -= new EventHandler<UpdatereversalpayreqCompletedEventArgs>(loUtility_UpdatereversalpayreqCompleted);
                loUtility.InsertFinacleresimprecordCompleted -= new EventHandler<InsertFinacleresimprecordCompletedEventArgs>(loUtility_InsertFinacleresimprecordCompleted);
                loUtility.Abort();
                loUtility = null;
            }
            if (loWebSrv != null)
            {
                // Removed before Abort so a pending PaymentImport reply does not run on a disposed
                // control.
                loWebSrv.PaymentImportCompleted -= loWebSrv_PaymentImportCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            if (ExportGrid != null)
            {
                // Columns and ItemsSource are cleared before the reference is dropped so the grid
                // stops holding the bound rows.
                ExportGrid.Columns.Clear();
                ExportGrid.ItemsSource = null;
                ExportGrid = null;
            }

            grdErrorImport.Columns.Clear();
            grdErrorImport.ItemsSource = null;
            grdPaymentImport.Columns.Clear();
            grdPaymentImport.ItemsSource = null;

            grdErrorImport = grdPaymentImport = null;
            // The editor handler must be removed while grvwPaymentImport is still set, since the
            // field is nulled just after.
            grvwPaymentImport.ShowingEditor -= new ShowingEditorEventHandler(grvwPaymentImport_ShowingEditor);
            grvwPaymentImport.RowIndicatorContentTemplate = null;
            grvwPaymentImport = null;
            vwErrorImport = null;
            loWebSrv1 = null;
            lyGrpTiles = null;
            mainGroupBox = null;
            if (NarrationMasterTrf != null)
            {
                // Collections are emptied before being nulled so any other holder of the same
                // instance also drops its items.
                NarrationMasterTrf.Clear();
                NarrationMasterTrf =null;
            }
            if (_RecReqMIS != null)
            {
                _RecReqMIS.Clear();
                _RecReqMIS = null;
            }
            navCrud =null;
            ntxtCorrectVouchers = null;
            ntxtTotalVouchers=null;
            ntxtVouchersPer =null;
            ntxtVoucherDr=null;
            ntxtVoucherCr = null;
            // One chained assignment sets every listed string field to null.
            lcXmlFileName = lcTotalDebit = lcTotalCredit = lcTotalCount = lcErrorCount = lcOptionName = OptionName = lcDrCrfilename =  lcFileName = lcReversalxmlfile = icmainfilename = null;
            TabPayImportHeader.Items.Clear();
            TabPayImportHeader = null;
            // Tab contents are detached before the tab fields are cleared so the hosted views
            // leave the tree.
            tbiPayImportI.Content = tbiPayImportII.Content = null;
            tbiPayImportI = tbiPayImportII = null;
            _SCPaymentImport = null;
            _ScJvImport = null;
            _SCRptstatusTemp = null;
            _ScReciptImport = null;
            _SCRptstatus = null;

            // The layout's DataContext is cleared before the layout, control DataContext and
            // Content are released last.
            layOutMain.DataContext = null;

            layOutMain = null;
            DataContext = null;
            Content = null;
        }

        #endregion
    }
    #endregion
}
