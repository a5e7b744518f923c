/*
 * Hooks the transfer screen's controls to their handlers and runs the broker-transaction search.
 * The search runs only when the filter-values table has rows. It first calls the web service's
 * active/inactive client check. Only when DeCompressor.ErrorHandle accepts that call's result does
 * it subscribe the fetch-completion handler and start the transaction fetch, reusing the same
 * filter strings, marker and product list. The check handler removes itself when it fires.
 */
using AppControls;
using System;
using System.Data;
using System.Linq;

namespace FenraTo.DayToDay
{
    /// <summary>
    /// Interaction logic for AutoBrTransTransfer.xaml
    /// </summary>
    public partial class AutoBrTransTransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Each call adds another subscription to every event below, so repeated calls would make
        /// each handler fire more than once.
        /// </summary>
        private void ConnectLayoutEvents()
        {
            this.btntransdt.Click += this.DateSearchClick_Click;
            this.leExchBookType.PopupClosed += this.leExchBookType_PopupClosed;
            this.leClAccount.KeyDown += this.ClientCodeLoad_KeyDown;
            // Every ButtonInfo on the client lookup gets the same load handler, so any of its
            // buttons triggers the client-code load.
            foreach (DevExpress.Xpf.Editors.ButtonInfo loButton in this.leClAccount.Buttons.OfType<DevExpress.Xpf.Editors.ButtonInfo>())
            {
                loButton.Click += this.ClientCodeLoad_Click;
            }
            this.btnUDS.Click += this.btnUDS_Click;
            this.cboSelStatus.SelectedIndexChanged += this.cboSelStatus_SelectedIndexChanged;
            this.vwAutoBrTransTrf.KeyDown += this.vwAutoBrTransTrf_KeyDown;
            this.vwAutoBrTransTrf.RowDoubleClick += this.vwAutoBrTransTrf_Doubleclick;
            foreach (DevExpress.Xpf.Editors.ButtonInfo loButton in this.ctxtClientCode.Buttons.OfType<DevExpress.Xpf.Editors.ButtonInfo>())
            {
                loButton.Click += this.ButtonInfo_Click;
            }
            this.vwCliTrnEdit.CellValueChanged += this.vwCliTrnEdit_CellvalueChanged;
            this.leTrfClAccount.Validate += this.leTrfClAccount_Validate;
            this.client2.Click += this.client2_Click;
            // The product-category handler is bound to Validate, so it runs when the editor
            // validates its value.
            this.cboProductCat.Validate += this.cboProductCat_LostFocus;
        }
        /// <summary>
        /// Clears old edit rows, then starts the check-then-fetch chain, or shows a message window
        /// when no filter values exist.
        /// </summary>
        private void GetBrTransFetch()
        {
            DataTable tblDayTransFilVal = this.ldsDayTransFilVal.Tables[0];
            if (tblDayTransFilVal.Rows.Count > 0)
            {
                this.cboTradeSorce.Text = "ALL";
                short tnInstitutionalMarker;
                try
                {
                    // Any parse failure, including a null EditValue, an entry like "abc" or 40000
                    // (beyond short range), falls back to marker 3.
                    tnInstitutionalMarker = short.Parse(this.spnInstMarker.EditValue.ToString());
                }
                catch
                {
                    tnInstitutionalMarker = 3;
                }
                // Stale edit rows are cleared only when tblBrTransEdit is set and the data set
                // holds a dt_BrTransEdit table.
                if (this.tblBrTransEdit != null)
                {
                    if (this.ldsBrTransEdit.Tables.Contains("dt_BrTransEdit"))
                    {
                        this.ldsBrTransEdit.Tables["dt_BrTransEdit"].Clear();
                    }
                }
                // With no tables in the fetch data set, the client and scrip filters become the
                // literal two single quotes. Otherwise toConString builds them from the named
                // tables.
                string ClientFilterlist = this.ldsBrTransFetch.Tables.Count == 0 ? "''" : new ProxyConn().toConString(this.ldsBrTransFetch.Tables["dt_BrTransClient"], 4);
                string ScripFilterlist = this.ldsBrTransFetch.Tables.Count == 0 ? "''" : new ProxyConn().toConString(this.ldsBrTransFetch.Tables["dt_BrTransScrip"], 4);

                string Transaction = this.cboTransType.EditValue != null && !string.IsNullOrEmpty(this.cboTransType.EditValue.ToString()) ? this.cboTransType.EditValue.ToString() : string.Empty;
                string ProdcutList = this.cboProductCat.EditValue != null ? this.cboProductCat.EditValue.ToString() : string.Empty;
                IsLoading = false;
                // Declared as null first so the delegate can refer to itself and unsubscribe.
                EventHandler<FenraTo.DayToDayProxy.CheckActiveInactiveClientsCompletedEventArgs> loCheckHandler = null;
                loCheckHandler = delegate (object src, FenraTo.DayToDayProxy.CheckActiveInactiveClientsCompletedEventArgs eE)
                {
                    this.loWebSrv.CheckActiveInactiveClientsCompleted -= loCheckHandler;
                    this.IsLoading = false;
                    if (DeCompressor.ErrorHandle(eE.Error, string.Empty))
                    {
                        // IsLoading stays true only after the check succeeds and the fetch begins.
                        this.IsLoading = true;
                        this.loWebSrv.GetBrTransCompleted += new EventHandler<FenraTo.DayToDayProxy.GetBrTransCompletedEventArgs>(loWebSrv_GetBrTransCompleted);
                        // The transaction date is passed as both range bounds, so the fetch covers
                        // that single day.
                        this.loWebSrv.GetBrTransAsync(this.CashString, this.FoString, this.dtTransDt.DateTime, this.dtTransDt.DateTime, ClientFilterlist, ScripFilterlist, this.cTxtTerminalNo.Text, tnInstitutionalMarker, ProdcutList, Transaction, this.cTxtTerminalCode.Text, this.tcTempSettlement, this.cTxtTerminalOrderNo.Text, this.cboTradeSorce.Text, this.cTxtCPCode.Text, null);
                    }
                };
                // Subscribing before the async call ensures the completion event is not missed.
                this.loWebSrv.CheckActiveInactiveClientsCompleted += loCheckHandler;
                // Each EditValue read here must be non-null, because ToString is called on it
                // directly.
                this.loWebSrv.CheckActiveInactiveClientsAsync(this.cmbSettlement.EditValue.ToString(), dtTransDt.DateTime.ToString("yyyy-MM-dd"), ClientFilterlist, ScripFilterlist, Transaction, tnInstitutionalMarker, cTxtTerminalNo.EditValue.ToString(), "BRTRANSSEARCH", cTxtTerminalCode.EditValue.ToString(), cTxtTerminalOrderNo.EditValue.ToString(), cboTradeSorce.EditValue.ToString(), cTxtCPCode.EditValue.ToString(), ProdcutList);
            }
            else
            {
                MyMessageBox loMessageBox = new MyMessageBox(this.bcontxt, "SK", "question", "Transfer Data Upadte", "Search Condition Specified", 320, 150);
                ERP.LDWindow loWindow = new ERP.LDWindow("Information", loMessageBox);
                // "Yes" or any unrecognised click closes the window. "No" leaves it open.
                loMessageBox.emyButtonClick += (obj, args) =>
                {
                    switch (args.Click)
                    {
                        case "Yes":
                            loWindow.Close();
                            break;
                        case "No":
                            break;
                        default:
                            loWindow.Close();
                            break;
                    }
                };
                loWindow.ShowDialog();
            }
        }
    }
}
