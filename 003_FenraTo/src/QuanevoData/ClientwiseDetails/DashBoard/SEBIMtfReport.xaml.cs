/*
 * Shows one client's SEBI MTF dashboard. The summary text boxes are bound through lytSebi to the
 * first ModSebimtf row, and three grids show fund and MTM rows, collateral rows and sell rows. The
 * constructor builds the grid columns from pipe-separated descriptor strings. CommandRefresh sends
 * _SebiParam to the data service asynchronously, and the completion handler decompresses a list of
 * containers into the layout and the grids. The static UpdateTabIndicator callback gets Fetching
 * when a request starts and Fetched when its reply arrives, and Dispose aborts any pending request
 * before clearing bindings, content and control references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Data;
using DevExpress.Xpf.Grid;
using AppControls;
using Model;
using TalteTra;
namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    /// <summary>
	/// Interaction logic for SEBIMtfReport.xaml
	/// </summary>
	public partial class SEBIMtfReport : BaseControl, IBaseControl
    { 
        /// <summary>
        /// Holds the service client of the latest request; it is replaced on every refresh and set
        /// to null in Dispose.
        /// </summary>
        FenraTo.QueryDataProxy.QuanevoDataServiceClient mClient = null;
        public string tcClientcode = string.Empty;
        public DateTime tdFundStkdate = DateTime.Now;
        public DateTime tdFinancedate = DateTime.Now;
        public DateTime tdMarketdate = DateTime.Now;
        public DateTime tdVardate = DateTime.Now;

        /// <summary>
        /// Static, so it is shared by every instance of this control; each call site checks it for
        /// null first, and Dispose on any instance sets it to null.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Sent as the whole request in CommandRefresh; it is public, so the criteria can be set
        /// from outside before a refresh.
        /// </summary>
        public ModTurnoverSC _SebiParam = new ModTurnoverSC();
        /// <summary>
        /// Decompressed summary rows from the reply; only the first row is shown, as lytSebi's
        /// DataContext.
        /// </summary>
        List<ModSebimtf> _listSebimtf = null;
		/// <summary>
		/// Constructor
		/// </summary>
		public SEBIMtfReport()
		{
            this.InitializeComponent();
            // Columns are created once, before any data arrives, so the ItemsSource lists assigned
            // later in the completion handler land on grids that already have their columns.
            GridColGenerator();
		}
        /// <summary>
        /// Columns in grid
        /// </summary>
        void GridColGenerator()
        {
            // One SearchBox instance is reused for all three grids; only the six strings and the
            // target grid change between Generate calls.
            SearchBox loSearchBox = new SearchBox();
            string headerNames = string.Empty;
            string fieldNames = string.Empty;
            string fieldSizes = string.Empty;
            string capsLock = string.Empty;
            string lockColumns = string.Empty;
            string visibleColumns = string.Empty;

            // Each string holds one pipe-separated entry per column in the same order, so the n-th
            // entry of every string describes the same column; grid 1 has 13 entries per string,
            // grid 2 has 10 and grid 3 has 6.
            headerNames = "Client Code|Scrip Code|Scrip Name|Market Rate|Val. Factor|ELM Rate|*|Market Valuation|To Deliver|O/s Stock|SEBI MTF Demat Cost|SEBI Mtf MTM|Var Margin";
            lockColumns = "C|C|C|N2|N4|N4|N|N2|N|N|N2|N2|N2";
            capsLock = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NVALFACTOR|NELMRATE|NTTIMES|NSEBIMTFMARKETVALUE|NSEBIMTFTODEL|NOSSTOCK|NSEBIMTFDEMATCOST|NSEBIMTFMTM|NVARMARGIN";
            fieldSizes = "100|100|160|90|90|90|50|90|90|90|90|90|90";
            // Client code is the only hidden column here; it is also hidden in the other two
            // grids.
            visibleColumns = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            fieldNames = "N|N|N|N|N|N|N|N|N|N|N|N|N";

            loSearchBox.Generate(headerNames, capsLock, visibleColumns, fieldSizes, lockColumns, fieldNames, grdSebi1);


            // Columns for grdSebi2, which later gets ModCollateral rows; its last column, the
            // collateral B value, is generated but marked N in visibleColumns.
            headerNames = "Client Code|Scrip Code|Scrip Name|Market Rate|Val. Factor|EML Rate|Personal Val. Factor|SEBI MTF Collateral Qty.|SEBI MTF Collateral|SEBI MTF Collateral B Val";
            lockColumns = "C|C|C|N4|N4|N|N|N|N2|N2";
            capsLock = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NVALFACTOR|NELMRATE|NPERSONALVALFACTOR|NSEBIMTFCOLLATQTY|NSEBIMTFCOLLATERAL|NSEBIMTFCOLLATBVAL";
            fieldSizes = "100|100|160|90|90|90|90|90|90|90";
            visibleColumns = "N|Y|Y|Y|Y|Y|Y|Y|Y|N";
            fieldNames = "N|N|N|N|N|N|N|N|N|N";
            loSearchBox.Generate(headerNames, capsLock, visibleColumns, fieldSizes, lockColumns, fieldNames, grdSebi2);


            // Columns for grdSebi3, which later gets ModtblTdaysell rows: quantity, market rate
            // and sell value.
            headerNames = "Client Code|Scrip Code|Scrip Name|Qty.|Rate|Amount";
            lockColumns = "C|C|C|N|N2|N2";
            capsLock = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NMARKETRATE|NSELLVAL";
            fieldSizes = "100|100|160|90|90|90";
            visibleColumns = "N|Y|Y|Y|Y|Y";
            fieldNames = "N|N|N|N|N|N";
            loSearchBox.Generate(headerNames, capsLock, visibleColumns, fieldSizes, lockColumns, fieldNames, grdSebi3);

        }

        /// <summary>
        /// Refreshes the report data
        /// </summary>
        public void CommandRefresh()
        {
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.SEBIMtfReport, PageStatus.Fetching);
            // A new client is created on every refresh; the older one is detached and aborted
            // first, so its callback cannot arrive later.
            if (mClient != null)
            {
                mClient.SebimtfclientreportCompleted -= new EventHandler<FenraTo.QueryDataProxy.SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
                mClient.Abort();
            }
            mClient = ServiceFactory.CreateQuanevoDataClient();
            mClient.SebimtfclientreportCompleted += new EventHandler<FenraTo.QueryDataProxy.SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
            // The call returns at once; the result arrives in
            // mClient_SebimtfclientreportCompleted, and IsLoading stays true until then.
            mClient.SebimtfclientreportAsync(_SebiParam);
            this.IsLoading = true;
        }

        /// <summary>
        /// Sets the indicator to Fetched and clears IsLoading before any error check, so the busy
        /// state ends even when the reply is an error or is discarded.
        /// </summary>
        void mClient_SebimtfclientreportCompleted(object sender, FenraTo.QueryDataProxy.SebimtfclientreportCompletedEventArgs e)
        {
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.SEBIMtfReport, PageStatus.Fetched);
            this.IsLoading = false;
            // Unhooks itself, so each client delivers at most one completion here; the next
            // refresh subscribes its own new client.
            mClient.SebimtfclientreportCompleted -= new EventHandler<FenraTo.QueryDataProxy.SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
            List<ListContainer> loListContainer = null;
            // An error whose lower-cased message contains this text returns before ErrorHandle is
            // called, so the layout and grids keep whatever they showed before.
            if (e.Error != null && e.Error.Message.ToLower().Contains("sebi mtf instructions details does not exist for criteria selected"))
                return;
            // The reply is first decompressed into a list of containers; the block runs only when
            // ErrorHandle returns true and Execute succeeds, and then reads indexes 0 to 3, so a
            // reply with fewer than four containers cannot be handled here.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loListContainer, true))
            {
                this._listSebimtf = DeCompressor.Execute<List<ModSebimtf>>(loListContainer[0].ListItem);
                // With a null or empty summary list the DataContext is left as it was, so the text
                // boxes keep the values from the previous reply.
                if(this._listSebimtf != null && _listSebimtf.Count > 0)
                    lytSebi.DataContext = _listSebimtf[0];
                // Container 1 goes to grdSebi2 and container 2 to grdSebi1, which matches the
                // columns built in GridColGenerator: collateral columns on grdSebi2 and MTM
                // columns on grdSebi1.
                grdSebi2.ItemsSource = DeCompressor.Execute<List<ModCollateral>>(loListContainer[1].ListItem);
                grdSebi1.ItemsSource = DeCompressor.Execute<List<ModFundMTM>>(loListContainer[2].ListItem);
                grdSebi3.ItemsSource = DeCompressor.Execute<List<ModtblTdaysell>>(loListContainer[3].ListItem);
            }
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Dash Board";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // txtFinBal gets default focus; after Dispose this field is null.
            get { return txtFinBal; }
        }
        /// <summary>
        /// First aborts and unhooks any pending client so that no reply reaches controls that are
        /// being torn down, then clears bindings, content and references.
        /// </summary>
        public void Dispose()
        {

            if (mClient != null)
            {
                mClient.SebimtfclientreportCompleted -= new EventHandler<FenraTo.QueryDataProxy.SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
                mClient.Abort();
                mClient = null;
            }
            _SebiParam = null;
            tcClientcode = null;
            // Because the field is static, this clears the callback for every SEBIMtfReport
            // instance, not only this one.
            UpdateTabIndicator = null;

            // Clears the Text bindings of all sixteen summary boxes before their layout groups are
            // emptied and their fields are set to null.
            BindingOperations.ClearBinding(txtFinBal, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtSebiCltrl, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtT1Pstn, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtFoMrgn, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtFndStk, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtSebiMtf, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtSellVal, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtActGrsExp, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtLs1Pstn, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtNetExp, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtCmfPer, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtCmfVal, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtMtfBal, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtOthrBal, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtVarMrgn, DevExpress.Xpf.Editors.TextEditBase.TextProperty);
            BindingOperations.ClearBinding(txtShrtFall, DevExpress.Xpf.Editors.TextEditBase.TextProperty);

            // Each layout group is emptied and its header removed before its field is dropped; the
            // text boxes are still reachable through their own fields and are cleared below.
            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;
            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;
            lytGrp3.Children.Clear();
            lytGrp3.Header = null;
            lytGrp3 = null;
            lytGrp4.Children.Clear();
            lytGrp4.Header = null;
            lytGrp4 = null;
            lytSebi.Children.Clear();
            lytSebi.Header = null;
            lytSebi = null;


            // Each summary box has Text, Mask and EditValue cleared in turn, and then its field is
            // set to null.
            txtSebiCltrl.Text = null;
            txtSebiCltrl.Mask = null;
             ((DevExpress.Xpf.Editors.BaseEdit)txtSebiCltrl).EditValue = null;
            txtSebiCltrl = null;
            txtFinBal.Text = null;
            txtFinBal.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtFinBal).EditValue = null;
            txtFinBal = null;
            txtFoMrgn.Text = null;
            txtFoMrgn.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtFoMrgn).EditValue = null;
            txtFoMrgn = null;
            txtT1Pstn.Text = null;
            txtT1Pstn.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtT1Pstn).EditValue = null;
            txtT1Pstn = null;
            txtSebiMtf.Text = null;
            txtSebiMtf.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtSebiMtf).EditValue = null;
            txtSebiMtf = null;
            txtFndStk.Text = null;
            txtFndStk.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtFndStk).EditValue = null;
            txtFndStk = null;
            txtActGrsExp.Text = null;
            txtActGrsExp.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtActGrsExp).EditValue = null;
            txtActGrsExp = null;
            txtSellVal.Text = null;
            txtSellVal.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtSellVal).EditValue = null;
            txtSellVal = null;
            txtNetExp.Text = null;
            txtNetExp.Mask = null;
             ((DevExpress.Xpf.Editors.BaseEdit)txtNetExp).EditValue = null;
            txtNetExp = null;
            txtLs1Pstn.Text = null;
            txtLs1Pstn.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtLs1Pstn).EditValue = null;
            txtLs1Pstn = null;
            txtCmfVal.Text = null;
            txtCmfVal.Mask = null;
             ((DevExpress.Xpf.Editors.BaseEdit)txtCmfVal).EditValue = null;
            txtCmfVal = null;
            txtCmfPer.Text = null;
            txtCmfPer.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtCmfPer).EditValue = null;
            txtCmfPer = null;
            txtOthrBal.Text = null;
            txtOthrBal.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtOthrBal).EditValue = null;
            txtOthrBal = null;
            txtMtfBal.Text = null;
            txtMtfBal.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtMtfBal).EditValue = null;
            txtMtfBal = null;
            txtShrtFall.Text = null;
            txtShrtFall.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtShrtFall).EditValue = null;
            txtShrtFall = null;
            txtVarMrgn.Text = null;
            txtVarMrgn.Mask = null;
            ((DevExpress.Xpf.Editors.BaseEdit)txtVarMrgn).EditValue = null;
            txtVarMrgn = null;
            // The tab control's items are cleared first, then each tab's header and content are
            // released.
            tbSebi.Items.Clear();
            tbSebi = null;
            tbSelction1.Header = null;
            tbSelction1.Content = null;
            tbSelction1 = null;
            tbSelction2.Header = null;
            tbSelction2.Content = null;
            tbSelction2 = null;
            tbSelction3.Header = null;
            tbSelction3.Content = null;
            tbSelction3 = null;
            // The summary list is emptied as well as dropped, so any holder of the same list
            // reference also sees it empty.
            if (_listSebimtf != null)
                _listSebimtf.Clear();
            _listSebimtf = null;
            // Unlike the other controls, the grids are null-checked. Summaries, ItemsSource and
            // the columns made in GridColGenerator are cleared, and then the view and grid fields
            // are dropped.
            if (grdSebi1 != null)
            {
                grdSebi1.DataContext = null;
                grdSebi1.TotalSummary.Clear();
                grdSebi1.GroupSummary.Clear();
                grdSebi1.ItemsSource = null;
                grdSebi1.Columns.Clear();
            }
            vwSebi1 = null;
            grdSebi1 = null;
            if (grdSebi2 != null)
            {
                grdSebi2.DataContext = null;
                grdSebi2.TotalSummary.Clear();
                grdSebi2.GroupSummary.Clear();
                grdSebi2.ItemsSource = null;
                grdSebi2.Columns.Clear();
            }
            vwSebi2 = null;
            grdSebi2 = null;
            if (grdSebi3 != null)
            {
                grdSebi3.DataContext = null;
                grdSebi3.TotalSummary.Clear();
                grdSebi3.GroupSummary.Clear();
                grdSebi3.ItemsSource = null;
                grdSebi3.Columns.Clear();
            }
            vwSebi3 = null;
            grdSebi3 = null;

            // The root is cleared last, after every child it held has been emptied and released.
            LayoutRoot.DataContext = null; LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

        #endregion
    }
}
