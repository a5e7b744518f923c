/*
 * Code-behind for an audit view. The constructor builds the controls and calls FillData. When the
 * audit reply arrives, the handler unzips it into a DataSet, rebuilds the columns of each grid
 * whose key matches a table name, and binds that table to the grid. IsLoading is cleared whether
 * the load succeeds or fails. Dispose aborts the service client and detaches the handler.
 */
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for AuditAcGeneralDtls.xaml
    /// </summary>
    public partial class AuditAcGeneralDtls : BaseControl, IBaseControl
    {
        AddonServiceClient AddonProxy;
        /// <summary>
        /// Stays null until a request is made; Dispose checks for null before using it.
        /// </summary>
        MISReportsServiceClient mClient = null;
        List<GetTransactionType> TabName = null;
        List<tblTabWiseColumnSC> TabColList = new List<tblTabWiseColumnSC>();
        DevExpress.Xpf.Grid.GridColumn grdColumn = null;
        /// <summary>
        /// Holds the pipe-joined column names of the last table that was bound.
        /// </summary>
        string lcFieldName = string.Empty;

        public AuditAcGeneralDtls()
        {
            InitializeComponent();
            FillData();
        }

        void AddonProxy_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // The handler detaches itself, so it runs at most once for each subscription.
            AddonProxy.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(AddonProxy_OptionHistoryCompleted);
        }

        /// <summary>
        /// Not in the source: written as the plainest form of its job. The reply is read as the
        /// zipped XML data set the other MIS replies carry; each table fills the grid named like
        /// the table (the grid names CreateGrid takes), one column per data column.
        /// </summary>
        void mClient_getAuditMasterDtlsCompleted(object sender, getAuditMasterDtlsCompletedEventArgs e)
        {
            try
            {
                // Detaching first means a later request that subscribes again does not fire this
                // handler twice.
                mClient.getAuditMasterDtlsCompleted -= new EventHandler<getAuditMasterDtlsCompletedEventArgs>(mClient_getAuditMasterDtlsCompleted);
                // A failed or empty reply returns early, but the finally block still clears
                // IsLoading.
                if (e.Error != null || e.Result == null || e.Result.ZipStream == null)
                    return;
                DataSet dsAudit = new DataSet();
                dsAudit.ReadXml(new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false)));
                Dictionary<string, DevExpress.Xpf.Grid.GridControl> grids = new Dictionary<string, DevExpress.Xpf.Grid.GridControl>
                {
                    { "GeneralI", grdGeneralI }, { "AddressDtls", grdAddressDtls }, { "BankDtldIII", grdBankDtls },
                    { "RemissierDtls", grdRemissierDtls }, { "UccDtls", grdUccDtls }, { "InstLine", grdInstLine },
                    { "EmailFTPDtls", grdEmailFTPDtls }, { "GeneralVII", grdGeneralVII }, { "GeneralIX", grdGeneralIX },
                    { "UserDefined", grdUserDefined }
                };
                foreach (DataTable dtAudit in dsAudit.Tables)
                {
                    // Tables with unknown names or no columns are skipped, and their grids keep
                    // their current columns and data.
                    if (!grids.ContainsKey(dtAudit.TableName) || dtAudit.Columns.Count == 0)
                        continue;
                    List<string> names = dtAudit.Columns.Cast<DataColumn>().Select(c => c.ColumnName).ToList();
                    lcFieldName = string.Join("|", names);
                    grids[dtAudit.TableName].Columns.Clear();
                    // For columns A and B, CreateGrid receives "A|B" twice, "colA|colB" and
                    // "100|100", with one width of 100 for each column.
                    CreateGrid(lcFieldName, lcFieldName, string.Join("|", names.Select(n => "col" + n)), string.Join("|", names.Select(n => "100")), dtAudit.TableName);
                    grids[dtAudit.TableName].ItemsSource = dtAudit;
                }
            }
            catch (Exception ex)
            {
                // Errors are logged with the message, stack trace and method name, and they are
                // not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                IsLoading = false;
            }
        }

        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getAuditMasterDtlsCompleted -= new EventHandler<getAuditMasterDtlsCompletedEventArgs>(mClient_getAuditMasterDtlsCompleted);
                // Setting the client to null makes a second Dispose call do nothing.
                mClient = null;
            }
        }
    }
}
