/*
 * Splits one institutional trade summary row between clients and orders, then saves the result
 * through the DayToDay service. The constructor copies the row into fields and header boxes and
 * starts asynchronous loads. These are firm behaviour bands and products, order/trade rows into
 * Fillgrid, order-wise rows with NSelect ticks into Fillgrid1, and client cumulative rows into
 * Fillgrid2; each completion handler binds its list to a grid. The user edits the client
 * cumulative grid, whose cell handlers add balance rows, look up clients and net rates, and
 * recompute the brokerage, tax and GST boxes. OK or F2 runs btnOk_Click, which checks quantities,
 * fills parallel lists with one entry per trade line, and passes them to UpdateRecord, which
 * serializes and uploads them before calling ExecuteInstupdate. Service calls share the loData
 * field, which is replaced by a new client for most requests, and each completion handler detaches
 * itself from whatever client loData holds when it runs.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.IO;
using System.Linq;
using System.Collections.ObjectModel;
using DevExpress.Xpf.Editors.Settings;
using System.Globalization;
using FenraTo.LDErrorWriter;
using AppControls;
using Microsoft.Win32;
using DevExpress.Xpf.Controls;
using FenraTo.DayToDayProxy;
using FenraTo;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Core;
using System.ServiceModel;
using Xceed.Wpf.Toolkit;
using System.ComponentModel;
using System.Windows.Interactivity;
using Model;


namespace FenraTo.DayToDay.General_Deductions
{
    public partial class InstitutionalTradesTransfer : DXWindow
    {
        //Declaration Part
        string lcBuySell = string.Empty, tcclientname = string.Empty, lcBooktypecode = string.Empty, lcScripcode = string.Empty, lcScripname = string.Empty, lcParticipant = string.Empty;
        /// <summary>
        /// Settings copied from the summary row in SetRecord. lcBrok2dig, lcBrincDec, lcRoundoff,
        /// lcNetincrement and lcNet4 steer rounding in ntxtValuebrok_Lostfocus, where they are
        /// compared with "Y" (and lcBrincDec with "I"). lcOption comes from the constructor. When
        /// it equals "britsmbreak1437", strike price, option type, multiplier and ex-lot handling
        /// are switched on, and the boolean argument of each data request and of the save is false
        /// instead of true. tcOldClientid keeps the row's original client code for the save.
        /// </summary>
        string lcSaudatype = string.Empty, lcBroughtForward = string.Empty, clientcode = string.Empty, ordernumber = string.Empty, quantity = string.Empty, tcOldClientid = string.Empty, lcOperation = string.Empty, lcTurnFlag = string.Empty, lcOption = string.Empty, lcBrincDec = string.Empty, lcRoundoff = string.Empty, lcBrok2dig = string.Empty, lcNetincrement = string.Empty, lcNet4 = string.Empty, lcFamily = string.Empty;
        /// <summary>
        /// Clearing exchange and book type values taken from the summary row in the constructor.
        /// Nothing in the window changes them, and UpdateRecord passes them unchanged to
        /// ExecuteInstupdateAsync together with lnClearvallan.
        /// </summary>
        string lcClearexchcode = string.Empty, lcClearbooktypecode = string.Empty, lcClearbooktype = string.Empty;

        /// <summary>
        /// tnbalqty is the quantity still to be allotted while rows are split; getSplitquantity
        /// resets it to tnQtytosplit, the total of the ticked order-wise rows, or of all rows when
        /// none is ticked. tnInstitutionrateupdate comes from the firm behaviour reply: when it is
        /// 1 the save builds special indicators, otherwise each line gets a single space. lnProduct
        /// and lnSubProduct are taken from the first client cumulative row on save and sent with
        /// the whole update.
        /// </summary>
        int tnbalqty = 0, tnQtytosplit = 0, lnBlockdeal = 0, tnInstitutionrateupdate = 0, tnDisallowCashinstrate = 0, lnProduct = 0, lnSubProduct = 0;
        /// <summary>
        /// lnVallan is the settlement number from the summary row, set in SetRecord; lnClearvallan
        /// is its clearing counterpart from the constructor. Both are passed to
        /// ExecuteInstupdateAsync.
        /// </summary>
        int lnVallan = 0, lnClearvallan = 0;

        /// <summary>
        /// Column builder for the trade and order-wise grids; the search grid is built with a
        /// separate instance inside GridColumnGenerator.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Items for cboSpecialbrok, filled by Fillcombo with "Rs." and "%". btnOk_Click compares
        /// the combo text with "Rs." to choose between a fixed amount and a percentage of market
        /// rate as special brokerage.
        /// </summary>
        List<SpecialBrok> _listspecbrok = new List<SpecialBrok>();
        /// <summary>
        /// Working list of client split rows. The client grid is bound to it after the first
        /// Quantity edit that adds a balance row. It starts as a copy of Fillgrid2 that holds the
        /// same row objects, so an edit made through either binding changes the row seen by both.
        /// btnOk_Click reseeds it from Fillgrid2 when it is empty.
        /// </summary>
        ObservableCollection<OrderTradeDet> _listClientcumulative = new ObservableCollection<OrderTradeDet>();
        /// <summary>
        /// Client cumulative rows returned by GetClientCumulativeorddet. The grid shows this list
        /// until a Quantity edit switches it to _listClientcumulative. Several handlers index it by
        /// position, [0] or the focused row handle, so it is expected to hold at least one row once
        /// loaded.
        /// </summary>
        List<OrderTradeDet> Fillgrid2 = new List<OrderTradeDet>() { };
        /// <summary>
        /// Order-wise rows from GetOrderwisedetails, bound to grConOrderwiseScripSplit. A row's
        /// NSelect value of 1 marks it ticked; the ticks choose which orders take part in the
        /// split, and no ticks at all means every order counts.
        /// </summary>
        List<OrderTradeDet> Fillgrid1 = new List<OrderTradeDet>() { };
        /// <summary>
        /// Order and trade rows from GetOrddetwithTrade. btnOk_Click copies order number, order and
        /// trade times, terminal, CTCL values, transaction codes and BrokCont from these rows into
        /// the trade lines it builds.
        /// </summary>
        List<OrderTradeDet> Fillgrid = new List<OrderTradeDet>() { };

        /// <summary>
        /// One client search window reused for every search. ButtonInfo_Click fills and shows it,
        /// the radio handler loads its rows, and gcUds_SearchDone writes the chosen client back
        /// into the focused grid row.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        OpenFileDialog objOFD = null;
        UploadControl objUploaderClient = null;
        /// <summary>
        /// File name returned by the last UploadFile call; it is placed between "~" separators in
        /// the option string of each client cumulative request, and is empty until a file is
        /// imported.
        /// </summary>
        string tcCliTransferfile = string.Empty;
        /// <summary>
        /// Summary row as passed to the constructor. A second field, loMainGridRow, differs only by
        /// letter case; FillGriddetails sets that one, and CommandImport reads its filters.
        /// </summary>
        Institutionalsumm loMaingridrow = new Institutionalsumm();

        List<ProductMasterDetailSC> _getProductDetails = new List<ProductMasterDetailSC>();
        List<getClientlisttable> _listclient = new List<getClientlisttable>();
        List<getClientlisttable> _Combolistclient = new List<getClientlisttable>();
        /// <summary>
        /// Parallel output lists for the save. Index i of each list describes the same trade line.
        /// Each branch of btnOk_Click adds one entry to every list that UpdateRecord sends, per
        /// line, so the lists stay the same length. btnOk_Click replaces them with empty lists at
        /// the start of each save.
        /// </summary>
        List<string> lcclientcode = new List<string>();
        List<string> lcclientname = new List<string>();
        List<string> lcOrdernumber = new List<string>();
        List<string> lcOrdertime = new List<string>();
        /// <summary>
        /// Gets "U" per line only in the several-client branches of btnOk_Click and is not among
        /// the lists UpdateRecord packs into the upload.
        /// </summary>
        List<string> lcUpdateInsert = new List<string>();
        List<string> lcBranchcode = new List<string>();
        List<string> lcSpecialind = new List<string>();
        List<string> lcTerminalnumber = new List<string>();
        List<string> lcTradernumber = new List<string>();
        List<string> lcTradetime = new List<string>();
        List<string> lcCTCLterminalid = new List<string>();
        List<string> lcCTCTLOrdernumber = new List<string>();
        List<string> lcOptiontype = new List<string>();
        List<double> lnMarketrate = new List<double>();
        List<double> lnNetrate = new List<double>();
        List<double> lnStrikeprice = new List<double>();
        List<double> lnBrokcont = new List<double>();
        List<double> lnExLotqty = new List<double>();
        List<int> lnQuantity = new List<int>();
        List<int> lnTransaction = new List<int>();
        List<int> lnSubTransaction = new List<int>();
        List<int> lnInstmark = new List<int>();
        List<int> lnInstlot = new List<int>();
        List<int> lnProductcode = new List<int>();

        /// <summary>
        /// Total quantity of the loaded client cumulative rows, set when they arrive. CheckQuantity
        /// refuses any entered quantity above it, and under "britsmbreak1437" ex-lot quantities are
        /// shared out in proportion to it.
        /// </summary>
        double tnTotalqty;
        /// <summary>
        /// Net rate from the last GetnetRate reply. It keeps its previous value when a reply has no
        /// rows, and that older value is then checked and written to the focused row.
        /// </summary>
        double tnFinalNetrate = 0;
        /// <summary>
        /// Limits and brokerage values. Each low/high pair is set when the client cumulative rows
        /// load, as the base rate or brokerage minus and plus the matching firm-behaviour
        /// percentage. tnBrokerage is per-share brokerage from calculateBrok, and tnActualbrokerage
        /// is the per-share figure derived from a typed total. tnBrokpercont is an amount added on
        /// top of per-share brokerage times quantity.
        /// </summary>
        double tnNetrate, tnMarketrate, tnlowBrokerage = 0, tnHighBrokerage = 0, tnlowNetrate = 0, tnHighNetrate = 0, tnHigheMarket = 0, tnlowMarket = 0, tnIncedecBrokerage = 0, tnIncedecMarket = 0, tnIncdecNet = 0, tnBrokerage, tnBrokpershare, tnActualbrokerage = 0, tnBrokpercont;
        /// <summary>
        /// GST percentages from the getGstvalues reply. setGSTvalues applies each one to the total
        /// brokerage and shows 0 for any that is not positive.
        /// </summary>
        double lnCGSTpercent = 0, lnSGSTpercent = 0, lnIGSTpercent = 0, lnUGSTpercent = 0;

        /// <summary>
        /// Validation flag. CheckQuantity, CheckNetrate, Marketratecheck, Brokeragecheck and
        /// btnOk_Click clear it at their start and set it on failure. The Quantity edit path and
        /// the GetnetRate reply read it to decide whether to go on.
        /// </summary>
        bool lcErrorOccured = false;
        /// <summary>
        /// lbSave is set by btnOk_Click and makes CheckQuantity also compare the client rows' total
        /// with the selected split quantity. Nothing shown sets it back to false, so Quantity edits
        /// after the first OK run that comparison too. lbAllquantity is set by getSplitquantity
        /// when no order-wise row is ticked.
        /// </summary>
        bool lbSave = false, lbAllquantity = false;
        /// <summary>
        /// Public flags for the caller. lbAsynchmethodfinish turns true when the order/trade rows
        /// arrive, and lbTradeUpdate turns true after a successful save, just before the window
        /// closes.
        /// </summary>
        public bool lbAsynchmethodfinish = false;
        public bool lbTradeUpdate = false;
        /// <summary>
        /// lnExLotquantity is the row's ex-lot quantity, shared out in proportion to quantity under
        /// "britsmbreak1437". lnRoundamt is the row's round amount, compared with -0.01 in
        /// ntxtValuebrok_Lostfocus.
        /// </summary>
        double lnExLotquantity = 0, lnRoundamt = 0;
        /// <summary>
        /// Turnover brokerage switches from the constructor, passed through unchanged to
        /// ExecuteInstupdateAsync.
        /// </summary>
        bool lbRunTurnoverBrokerage = false;
        bool lbTurnAutoreinitialize = false;
        //End of Declaration

        DayToDayServiceClient loData = null;
        /// <summary>
        /// Set by FillGriddetails to the constructor's row. CommandImport reads its exchange, book
        /// type, settlement, client, scrip and option values to repeat the cumulative request after
        /// an import.
        /// </summary>
        Institutionalsumm loMainGridRow = null;
        /// <summary>
        /// Editor settings for the Productname column. The product reply replaces the field with a
        /// filled combo, and the client cumulative reply assigns whichever object the field holds
        /// at that moment to the column.
        /// </summary>
        ComboBoxEditSettings lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();

        /// <summary>
        /// True while the search window's radio filter is driving getcheckedclient. While it is
        /// set, the reply fills the search grid instead of the focused row, and client code edits
        /// skip Checkclient.
        /// </summary>
        bool lbcalledfromsearch = false;
        #region Initialization

        /// <summary>
        /// The order of calls matters. The grid columns must exist before any data is bound, and
        /// SetRecord fills ctxtexch before FillGriddetails reads it into the cumulative request.
        /// FillFirmdet's replies supply the percentages and product combo that the cumulative reply
        /// uses when it arrives. All loads are asynchronous, so the window opens before any data is
        /// shown.
        /// </summary>
        public InstitutionalTradesTransfer(Institutionalsumm loGridRow, string tdtrandate, int tnFamilySearch, string tcFamily, string tcOption, bool tbRunTurnoverBrokerage, bool tbTurnAutoreinitialize)
        {
            InitializeComponent();
            // Subscribed once per window; SrchData_Closed and Form_Unload detach it again.
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            lcOption = tcOption;
            lcClearexchcode = loGridRow.cClearexchcode;
            lcClearbooktypecode = loGridRow.cClearbooktypecode;
            lcClearbooktype = loGridRow.cClearbooktype;
            lnClearvallan = loGridRow.nClearvallan;
            lnExLotquantity = loGridRow.nExLotQuantity;
            lbRunTurnoverBrokerage = tbRunTurnoverBrokerage;
            lbTurnAutoreinitialize = tbTurnAutoreinitialize;
            GridColumnGenerator();
            Fillcombo();
            FillFirmdet();
            ActionFunction();
            loMaingridrow = loGridRow;
            SetRecord(loGridRow, tdtrandate, tnFamilySearch, tcFamily);
            FillGriddetails(loGridRow);
            Height = 750;
            // F2 anywhere in the window runs the same save path as the OK button.
            this.KeyUp += new KeyEventHandler(InstitutionalTradesTransfer_KeyUp);
        }

        void InstitutionalTradesTransfer_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.F2)
            {
                btnOk_Click();
            }
        }

        /// <summary>
        /// Copies the summary row into the header boxes and fields. The values kept here are read
        /// later by the brokerage edits and by UpdateRecord. They include the buy/sell side, book
        /// type, scrip, rounding switches, original client and settlement, so they must be set
        /// before the user can edit.
        /// </summary>
        void SetRecord(Institutionalsumm loRow, string tdtranDate, int tnFamily, string tcFamilyfilter)
        {
            ctxtClientcode.Text = loRow.icClientcode;
            ctxtclientname.Text = loRow.icClientname;
            ctxtexch.Text = loRow.icExchCode;
            ctxtBooktype.Text = loRow.icBooktype;
            ctxtSettlement.Text = Convert.ToString(loRow.inVallan);
            ctxtInstitutionalmarker.Text = Convert.ToString(loRow.inInstMark);
            ctxtParticipantid.Text = loRow.icPartcode;

            lcFamily = tcFamilyfilter;
            dtpTransactiondate.Text = tdtranDate;
            lcBuySell = loRow.icBuysell;
            lcBooktypecode = loRow.icBooktypecode;
            lcScripcode = loRow.icScripcode;
            lcScripname = loRow.icScripname;
            lcParticipant = loRow.icPartcode;
            lcSaudatype = loRow.icTrantype;
            lcBroughtForward = "BROUGHTFORWARD";
            lcOperation = loRow.icExchOperation;
            lnBlockdeal = Convert.ToInt16(loRow.inBlockdeal);
            // Kept apart from the grid, where client codes can be changed, so the save can still
            // name the row's original client.
            tcOldClientid = loRow.icClientcode;
            lcTurnFlag = loRow.icTurnbrok;
            lnVallan = Convert.ToInt32(loRow.inVallan);
            lcBrincDec = loRow.icBrincdec;
            lnRoundamt = loRow.inRoundamt;
            lcRoundoff = loRow.icRoundoff;
            lcBrok2dig = loRow.icBrok2dig;
            lcNetincrement = loRow.icNetincrement;
            lcNet4 = loRow.icNet4;
            // Starting brokerage total from the row; calculateBrok replaces it with the per-share
            // figure once the cumulative rows load.
            tnBrokerage = loRow.inTotbrok;

            Action lfcset = () =>
            {
                ntxtValuebrok.Focus();
            };
            // Focus is queued on the dispatcher so it runs after the constructor finishes and the
            // window's controls are ready to take it.
            MyExtendedMethods.BeginInvoke(Dispatcher, lfcset);
        }

        /// <summary>
        /// Wires the shared button bar. OK runs btnOk_Click and reports success in every case, and
        /// Import runs CommandImport. StraightThrough starts disabled until the order/trade reply
        /// enables it.
        /// </summary>
        void ActionFunction()
        {
            btnBasic.OkFunc = () =>
            {
                btnOk_Click();
                return true;
            };

            btnBasic.ImportFunc = CommandImport;

            btnBasic.EnableButton(ButtonType.StraightThrough, false);
        }

        /// <summary>
        /// Lets the user pick one file, uploads it with UploadFile, then asks the service again for
        /// the client cumulative rows with the uploaded name inside the option string. The reply
        /// goes through loData_GetClientCumulativeorddetCompleted, which rebuilds Fillgrid2 and
        /// _listClientcumulative and so discards earlier edits.
        /// </summary>
        bool CommandImport()
        {
            objOFD = new OpenFileDialog();
            objOFD.Multiselect = false;
            objOFD.Filter = "All files (*.*)|*.*";

            if (objOFD.ShowDialog() == true)
            {
                objUploaderClient = new UploadControl();
                tcCliTransferfile = UploadFile(new FileInfo(objOFD.FileName), "CliTrMode_" + bllBase.getFileName(), objUploaderClient);

                loData.GetClientCumulativeorddetCompleted += new EventHandler<GetClientCumulativeorddetCompletedEventArgs>(loData_GetClientCumulativeorddetCompleted);
                // The option argument is lcOption, the file name and the exchange joined by "~".
                // For lcOption "X", file "a.csv" and exchange "EX" it is "X~a.csv~EX", and a
                // failed upload, which returns null, gives "X~~EX". The boolean argument is false
                // for "britsmbreak1437" and true otherwise, as in FillGriddetails and
                // UpdateRecord.
                loData.GetClientCumulativeorddetAsync(loMainGridRow.icExchCode, loMainGridRow.icBooktypecode, Convert.ToInt32(loMainGridRow.inVallan), loMainGridRow.icClientcode, loMainGridRow.icScripcode, Convert.ToInt16(loMainGridRow.inBlockdeal), loMainGridRow.inInstMark, loMainGridRow.icBuysell, loMainGridRow.inStrikeprice, loMainGridRow.icOptiontype, (lcOption.Equals("britsmbreak1437")) ? (0 == 1) : (1 == 1), (lcOption + "~" + tcCliTransferfile + "~" + ctxtexch.Text), loMainGridRow.inProductcode);
            }
            // Returns true whether or not a file was chosen.
            return true;
        }

        /// <summary>
        /// Reads the whole file into memory, puts it on the upload control as the only item, points
        /// the control at the upload handler beside the service and starts the upload. Returns the
        /// local file name (vFileInfo.Name), which CommandImport sends to the service, or null
        /// after showing the error.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                // Clearing first leaves exactly one queued item for this upload.
                UploadProgressBar.Items.Clear();
                System.IO.Stream loStream = null;

                loStream = vFileInfo.OpenRead();

                byte[] bytes = null;
                BinaryReader br = null;

                using (br = new BinaryReader(loStream))
                {
                    // The stream length is cast to Int32 so the file is read in one call;
                    // disposing the reader also closes the stream.
                    bytes = br.ReadBytes((System.Int32)loStream.Length);
                }

                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, new MemoryStream(bytes), null));
                // The handler address is the app's current service URL with "/service1.svc"
                // replaced by "/UploadHandler.ashx"; a URL without that text is used as it stands.
                UploadProgressBar.WebHandlerUri = new Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                // This line of code is used to start the upload process

                UploadProgressBar.StartUpload();

                return vFileInfo.Name;
            }

            catch (Exception ex)
            {
                MessageHelper.Show(ex);
                return null;
            }
        }

        /// <summary>
        /// Shows the upload control's error text to the user; nothing else is undone.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Opens the client search only when a row of the client grid is focused. The radio handler
        /// is removed before it is added, so repeated clicks leave one subscription. ShowDialog
        /// blocks until the search closes, after which lbcalledfromsearch is cleared so later
        /// client code edits are checked again.
        /// </summary>
        void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (grConClientCumulative.View.FocusedRowHandle >= 0)
            {
                gcUds.ItemsSource = null;
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                gcUds.Title = "Client Search";
                GridColumnGenerator("Search");
                gcUds.ShowDialog();
                lbcalledfromsearch = false;
            }
        }

        /// <summary>
        /// Runs when a radio button in the search window is chosen, and its caption becomes the
        /// search pattern. "All" is sent as "Refresh"; anything else gets "%" appended, so "A"
        /// becomes "A%". No exchange is passed, and the family filter is sent only when the family
        /// search box is ticked. lbcalledfromsearch is set so the reply fills the search grid.
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string clientname = string.Empty;
                lbcalledfromsearch = true;
                loData = ServiceFactory.CreateDayToDayClient();
                // The sender is the radio button itself, and its caption is read as text.
                clientname = ((ContentControl)sender).Content.ToString();
                if (clientname == "All")
                {
                    clientname = "Refresh";
                }
                else
                {
                    clientname += "%";
                }
                gcUds.GridControl.ShowLoadingPanel = true;
                loData = ServiceFactory.CreateDayToDayClient();
                loData.getcheckedclientCompleted += new EventHandler<getcheckedclientCompletedEventArgs>(loData_getcheckedclientCompleted);
                loData.getcheckedclientAsync(clientname, "", (chkenablefamilysearch.IsChecked == true) ? lcFamily : "");
            }
            catch (Exception ex)
            {
                // On failure the client code column is focused and its editor reopened through the
                // dispatcher, after the current event finishes.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                grConClientCumulative.CurrentColumn = grConClientCumulative.Columns["cClientcode"];
                Action lscClosedropdown = () =>
                {
                    grVwClientCumulative.ShowEditor();
                };
                MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
            }

        }

        /// <summary>
        /// Recomputes the summary boxes for the row that gains focus. SetOtherBrokerage runs first
        /// and may change tnBrokpercont; the two boxes are then overwritten using that new value.
        /// Brokerage per share is net minus market for a buy and market minus net for a sell, and
        /// the total is that times quantity plus tnBrokpercont. Example: buy, market 100, net
        /// 100.25, quantity 200, tnBrokpercont 0 gives 0.25 and 50.
        /// </summary>
        void grVwClientCumulative_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            try
            {
                double lnmarketrate = 0;
                double lnnetrate = 0;
                OrderTradeDet loGridrow = new OrderTradeDet();
                loGridrow = grVwClientCumulative.FocusedRowData.Row as OrderTradeDet;
                if (loGridrow != null)
                {
                    SetOtherBrokerage(loGridrow);
                    lnmarketrate = loGridrow.Marketrate;
                    lnnetrate = loGridrow.Netrate;
                    double tnqty = loGridrow.Quantity;
                    ntxtBrokpershare.Text = Convert.ToString(Math.Round((lcBuySell == "B") ? (lnnetrate - lnmarketrate) : (lnmarketrate - lnnetrate), 4));
                    ntxtTotalbroker.Text = Convert.ToString(Math.Round(((lcBuySell == "B") ? (lnnetrate - lnmarketrate) : (lnmarketrate - lnnetrate)) * tnqty + tnBrokpercont, 4));
                    // GST boxes are refreshed only for a positive total, so they keep their old
                    // values when the total is zero or negative.
                    if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                        setGSTvalues();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Keeps the single client row's quantity equal to the total of the ticked order-wise rows.
        /// It acts only when Fillgrid2 has exactly one row, and the counts assume the new NSelect
        /// value is already in Fillgrid1. Example with orders of 300 and 200: ticking the first
        /// gives 300, ticking the second 500, and unticking the first 200. Unticking the second
        /// leaves no tick and falls back to the full 500.
        /// </summary>
        void grVwOrderwiseScripSplit_Cellvaluechanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (grConOrderwiseScripSplit.ItemsSource != null && Fillgrid2.Count == 1)
                {
                    OrderTradeDet loOrdGridrow = new OrderTradeDet();
                    loOrdGridrow = grVwOrderwiseScripSplit.FocusedRowData.Row as OrderTradeDet;

                    // A first tick sets the quantity outright; further ticks add their order's
                    // quantity to it.
                    if (e.Column.FieldName == "NSelect" && Convert.ToInt16(e.Value) == 1)
                    {
                        List<OrderTradeDet> lOrddetnew = Fillgrid1.Where(p => p.NSelect.Equals(1)).ToList();
                        if (lOrddetnew.Count == 1)
                        {
                            Fillgrid2[0].Quantity = 0;
                            Fillgrid2[0].Quantity = loOrdGridrow.Quantity;
                            ntxtTotalqty.Text = Convert.ToString(loOrdGridrow.Quantity);
                        }
                        else
                        {
                            Fillgrid2[0].Quantity = Fillgrid2[0].Quantity + loOrdGridrow.Quantity;
                            double dbqty = Fillgrid2[0].Quantity;
                            ntxtTotalqty.Text = Convert.ToString(dbqty);
                        }
                    }
                    else if (e.Column.FieldName == "NSelect" && Convert.ToInt16(e.Value) == 0)
                    {
                        // Unticking subtracts while any tick remains; with none left, every
                        // order-wise row counts again.
                        List<OrderTradeDet> lOrddetnew = Fillgrid1.Where(p => p.NSelect.Equals(1)).ToList();
                        if (lOrddetnew.Count > 0)
                        {
                            Fillgrid2[0].Quantity = Fillgrid2[0].Quantity - loOrdGridrow.Quantity;
                            double dbqty = Fillgrid2[0].Quantity;
                            ntxtTotalqty.Text = Convert.ToString(dbqty);
                        }
                        else
                        {
                            Fillgrid2[0].Quantity = Convert.ToInt32(Fillgrid1.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                        }
                    }
                    // A zero result also falls back to the total of all order-wise rows, so the
                    // single client row never shows 0.
                    if (Fillgrid2[0].Quantity == 0)
                    {
                        Fillgrid2[0].Quantity = Convert.ToInt32(Fillgrid1.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                    }
                    // Fillgrid2 is a plain list, so the grid is set to null and bound again to
                    // show the changed quantity.
                    grConClientCumulative.ItemsSource = null;
                    grConClientCumulative.ItemsSource = Fillgrid2;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles edits in the client cumulative grid by column. The focused row handle is used as
        /// an index into _listClientcumulative, which relies on the grid showing that list in its
        /// own order.
        /// </summary>
        void grVwClientCumulative_CellvalueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                string clientname = string.Empty;
                double marketrate = 0, netrate = 0;
                int qty = 0, lnfocusedrowhandle = 0;
                lnfocusedrowhandle = grVwClientCumulative.FocusedRowHandle;
                if (grConClientCumulative.ItemsSource != null)
                {
                    OrderTradeDet loOrdGridrow = new OrderTradeDet();
                    loOrdGridrow = grVwClientCumulative.FocusedRowData.Row as OrderTradeDet;

                    switch (e.Column.FieldName)
                    {
                        case "NSelect":

                            // Ticking NSelect on any row but the first merges that row into the
                            // row above: it is removed and its quantity added to the previous row.
                            // Example: rows 600 and 400, tick the second, and one row of 1000
                            // remains. Fillgrid2 becomes a copy of the merged list, and tnbalqty
                            // is cleared so the next Quantity edit recomputes it. Ticks on the
                            // first row and unticks do nothing.
                            if (grVwClientCumulative.FocusedRowHandle != 0)
                            {
                                if (Convert.ToInt16(e.Value) == 1)
                                {

                                    int ptnqty = Convert.ToInt32(loOrdGridrow.Quantity);
                                    // Removing first shifts later rows up, so lnfocusedrowhandle -
                                    // 1 still names the row above the removed one.
                                    _listClientcumulative.RemoveAt(lnfocusedrowhandle);
                                    _listClientcumulative[lnfocusedrowhandle - 1].Quantity = _listClientcumulative[lnfocusedrowhandle - 1].Quantity + ptnqty;
                                    grConClientCumulative.ItemsSource = null;
                                    grConClientCumulative.ItemsSource = _listClientcumulative;
                                    Fillgrid2 = new List<OrderTradeDet>(_listClientcumulative);
                                    tnbalqty = 0;
                                }
                            }
                            break;

                        case "cClientcode":

                            // A non-blank code is looked up unless the value came from the search
                            // window; a blank code sets the error flag and shows a message.
                            if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                            {
                                clientname = Convert.ToString(e.Value);

                                if (!string.IsNullOrWhiteSpace(clientname))
                                {
                                    if (lbcalledfromsearch == false)
                                        Checkclient(clientname);
                                }
                            }
                            else
                            {
                                lcErrorOccured = true;
                                MessageHelper.Show("Client Code cannot be left Empty");

                            }
                            break;

                        case "Quantity":

                            // CheckQuantity's verdict reaches this path through lcErrorOccured.
                            // With tnbalqty at 0, getSplitquantity restarts the balance from the
                            // selected split quantity.
                            if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                            {
                                CheckQuantity(Convert.ToInt32(e.Value));

                                if (tnbalqty == 0)
                                {
                                    getSplitquantity();
                                }
                                // A valid quantity below the total adds a balance row for the
                                // remainder. With one row the balance is tnbalqty minus the entry;
                                // with several it is tnTotalqty minus the sum of all rows, which
                                // already holds the new value. Example: total 1000, single row set
                                // to 600 gives a new row of 400. Setting that row to 150 then
                                // gives 1000 - 750, a third row of 250.
                                if (!lcErrorOccured)
                                    if (tnTotalqty > Convert.ToDouble(e.Value))
                                    {
                                        if (lcOption.Equals("britsmbreak1437"))
                                        {
                                            // Under "britsmbreak1437" the ex-lot quantity follows
                                            // the quantity share: total 1000, ex-lot 10 and an
                                            // entry of 600 give 6, and the 400 balance row gets 4.
                                            loOrdGridrow.nExLotQuantity = (Convert.ToDouble(e.Value) * lnExLotquantity / tnTotalqty);
                                        }
                                        OrderTradeDet loInstGridrow = new OrderTradeDet();
                                        if (_listClientcumulative.Count > 1)
                                        {
                                            tnbalqty = Convert.ToInt32(tnTotalqty - Convert.ToDouble(_listClientcumulative.Sum(OrderTradeDet => OrderTradeDet.Quantity)));
                                        }
                                        else
                                        {
                                            // With one row, tnbalqty still holds the full split
                                            // quantity, so the remainder is that minus the entry.
                                            tnbalqty = Convert.ToInt32(tnbalqty - Convert.ToDouble(e.Value));
                                        }

                                        // An empty list is reseeded from Fillgrid2 so the new row
                                        // has a previous row to copy from.
                                        if (_listClientcumulative.Count == 0)
                                        {
                                            _listClientcumulative = new ObservableCollection<OrderTradeDet>(Fillgrid2);
                                        }
                                        // The balance row copies client, rates, per-contract
                                        // brokerage, branch, turnover flag, strike price and
                                        // option type from the row that was last before it. It
                                        // starts with institutional marker 0, product 0 named
                                        // "DEFAULT PRODUCT" and cMarketchanged "N".
                                        _listClientcumulative.Add(new OrderTradeDet());
                                        _listClientcumulative[_listClientcumulative.Count - 1].Quantity = tnbalqty;
                                        _listClientcumulative[_listClientcumulative.Count - 1].cClientcode = _listClientcumulative[_listClientcumulative.Count - 2].cClientcode;
                                        _listClientcumulative[_listClientcumulative.Count - 1].cClientname = _listClientcumulative[_listClientcumulative.Count - 2].cClientname;
                                        _listClientcumulative[_listClientcumulative.Count - 1].Marketrate = _listClientcumulative[_listClientcumulative.Count - 2].Marketrate;
                                        _listClientcumulative[_listClientcumulative.Count - 1].Netrate = _listClientcumulative[_listClientcumulative.Count - 2].Netrate;
                                        _listClientcumulative[_listClientcumulative.Count - 1].BrokCont = _listClientcumulative[_listClientcumulative.Count - 2].BrokCont;
                                        _listClientcumulative[_listClientcumulative.Count - 1].Brcode = _listClientcumulative[_listClientcumulative.Count - 2].Brcode;
                                        _listClientcumulative[_listClientcumulative.Count - 1].InstMark = 0;
                                        _listClientcumulative[_listClientcumulative.Count - 1].TurnBrok = _listClientcumulative[_listClientcumulative.Count - 2].TurnBrok;
                                        _listClientcumulative[_listClientcumulative.Count - 1].inStrikeprice = _listClientcumulative[_listClientcumulative.Count - 2].inStrikeprice;
                                        _listClientcumulative[_listClientcumulative.Count - 1].icOptiontype = _listClientcumulative[_listClientcumulative.Count - 2].icOptiontype;
                                        _listClientcumulative[_listClientcumulative.Count - 1].cMarketchanged = "N";
                                        _listClientcumulative[_listClientcumulative.Count - 1].inProduct = 0;
                                        _listClientcumulative[_listClientcumulative.Count - 1].Productname = "DEFAULT PRODUCT";
                                        if (lcOption.Equals("britsmbreak1437"))
                                        {
                                            _listClientcumulative[_listClientcumulative.Count - 1].nExLotQuantity = (tnbalqty * lnExLotquantity / tnTotalqty);
                                        }
                                        // Binding to _listClientcumulative makes the grid show the
                                        // working list from here on.
                                        grConClientCumulative.ItemsSource = null;
                                        grConClientCumulative.ItemsSource = _listClientcumulative;
                                    }
                                // The total box shows the sum of the working list. Focus then
                                // moves to the next row, and its client code editor opens after
                                // the current event.
                                ntxtTotalqty.Text = Convert.ToString(Convert.ToInt32(_listClientcumulative.Sum(x => x.Quantity)));
                                grConClientCumulative.View.FocusedRowHandle = lnfocusedrowhandle + 1;
                                Action lscClosedropdown = () =>
                                {
                                    grVwClientCumulative.ShowEditor("cClientcode");
                                };
                                MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                            }
                            break;
                        // Changing the market rate asks the service for a new net rate. The reply
                        // arrives later, so the brokerage boxes below use the net rate the row
                        // holds now. loData_GetnetRateCompleted then writes the new rate and
                        // refreshes the boxes through SetOtherBrokerage.
                        case "Marketrate":

                            clientname = ((OrderTradeDet)grConClientCumulative.CurrentItem).cClientcode;
                            marketrate = ((OrderTradeDet)grConClientCumulative.CurrentItem).Marketrate;
                            qty = Convert.ToInt32(((OrderTradeDet)grConClientCumulative.CurrentItem).Quantity);
                            GetNetrate(clientname, marketrate, qty);
                            netrate = ((OrderTradeDet)grConClientCumulative.CurrentItem).Netrate;
                            ntxtBrokpershare.Text = Convert.ToString(Math.Round((lcBuySell == "B") ? (netrate - marketrate) : (marketrate - netrate), 4));
                            ntxtTotalbroker.Text = Convert.ToString(Math.Round(((lcBuySell == "B") ? (netrate - marketrate) : (marketrate - netrate)) * qty, 4));
                            if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                                setGSTvalues();
                            break;

                        // A manual net rate marks the row with cMarketchanged "Y". In the
                        // one-order and one-client layouts of btnOk_Click, this mark adds "M" to
                        // the special indicator, or gives "CM" when the indicator is blank. The
                        // totals here leave out tnBrokpercont.
                        case "Netrate":

                            loOrdGridrow.cMarketchanged = "Y";
                            marketrate = ((OrderTradeDet)grConClientCumulative.CurrentItem).Marketrate;
                            netrate = ((OrderTradeDet)grConClientCumulative.CurrentItem).Netrate;
                            qty = Convert.ToInt32(((OrderTradeDet)grConClientCumulative.CurrentItem).Quantity);

                            ntxtBrokpershare.Text = Convert.ToString(Math.Round((lcBuySell == "B") ? (netrate - marketrate) : (marketrate - netrate), 4));
                            ntxtTotalbroker.Text = Convert.ToString(Math.Round(((lcBuySell == "B") ? (netrate - marketrate) : (marketrate - netrate)) * qty, 4));
                            if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                                setGSTvalues();
                            break;

                        case "Productname":
                            // Maps the chosen product name to its code by reading the first
                            // product in _getProductDetails with that exact name.
                            List<ProductMasterDetailSC> lProductmas = _getProductDetails.Where(p => p.Productname.Equals(((OrderTradeDet)grConClientCumulative.CurrentItem).Productname)).ToList();
                            ((OrderTradeDet)grConClientCumulative.CurrentItem).inProduct = Convert.ToInt32(lProductmas[0].Productcode);
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the trade lines for the save in one of three layouts, picked by the shape of the
        /// data. With one order/trade row, each client row becomes a line on that order. With one
        /// client row, each included order becomes a line for that client. With several client
        /// rows, client quantities are allotted across the selected orders in turn. Lines go to
        /// UpdateRecord only when the quantities match; otherwise a message is shown and
        /// StraightThrough is enabled again.
        /// </summary>
        void btnOk_Click()
        {

            // Fresh lists, so a repeated OK does not add to the lines from an earlier attempt.
            lcclientcode = new List<string>() { };
            lcclientname = new List<string>() { };
            lcOrdernumber = new List<string>() { };
            lcOrdertime = new List<string>() { };
            lcUpdateInsert = new List<string>() { };
            lcBranchcode = new List<string>() { };
            lcSpecialind = new List<string>() { };
            lcTerminalnumber = new List<string>() { };
            lcTradernumber = new List<string>() { };
            lcTradetime = new List<string>() { };
            lcCTCLterminalid = new List<string>() { };
            lcCTCTLOrdernumber = new List<string>() { };
            lcOptiontype = new List<string>() { };
            lnMarketrate = new List<double>() { };
            lnNetrate = new List<double>() { };
            lnStrikeprice = new List<double>() { };
            lnBrokcont = new List<double>() { };
            lnExLotqty = new List<double>() { };
            lnQuantity = new List<int>() { };
            lnTransaction = new List<int>() { };
            lnSubTransaction = new List<int>() { };
            lnInstmark = new List<int>() { };
            lnInstlot = new List<int>() { };
            lnProductcode = new List<int>() { };

            lcErrorOccured = false;
            try
            {
                // When the user never edited the grid, the loaded rows are used as the split.
                if (_listClientcumulative.Count == 0)
                {
                    List<OrderTradeDet> Instorders = new List<OrderTradeDet>(Fillgrid2.Select(p => p).ToList());
                    _listClientcumulative = new ObservableCollection<OrderTradeDet>(Instorders);
                }
                int lnTotalQuantity = Convert.ToInt32(_listClientcumulative.Sum(OrderTradeDet => OrderTradeDet.Quantity));

                int lnexistingqty = 0, tnQtytosplits = 0, lnexistcounter = 0;
                int lnexistqty = 0;
                double lnIncItemQty = 0;
                bool lbexist = false, lbIncsamerates = false;
                string lcerrormsg = string.Empty;
                List<OrderTradeDet> lOrddet = new List<OrderTradeDet>();
                List<OrderTradeDet> lOrddetnew = new List<OrderTradeDet>();

                // A non-zero special brokerage replaces each line's net rate. "Rs." moves the
                // market rate by that amount, and any other combo text uses a percentage of the
                // market rate. Example: a buy at 200 with 0.5 gives 200.5 for "Rs." and 200 + 200
                // / 100 × 0.5 = 201 for "%"; a sell subtracts instead.
                if (!string.IsNullOrWhiteSpace(ntxtSpecialbrok.Text))
                {
                    if (Convert.ToDouble(ntxtSpecialbrok.Text) != 0)
                    {
                        lbIncsamerates = true;
                        lnIncItemQty = Convert.ToDouble(ntxtSpecialbrok.Text);
                    }
                }

                // CheckQuantity runs before lbSave is set. On the first OK only the zero and
                // over-total checks apply; from the second OK on, it also compares the client
                // rows' total with the selected quantity.
                lcerrormsg = CheckQuantity(lnTotalQuantity);

                lbSave = true;
                // Sets lbAllquantity and tnQtytosplit from the current ticks, which the branches
                // below read.
                getSplitquantity();

                if (string.IsNullOrWhiteSpace(lcerrormsg))
                {
                    // The first client row's product and sub-product go with the whole save.
                    lnProduct = _listClientcumulative[0].inProduct;
                    lnSubProduct = _listClientcumulative[0].inSubProduct;

                    int row = 0;
                    string lcmsg = string.Empty;
                    // Layout one: a single order/trade row. It goes on when all orders count or at
                    // least one order-wise row is ticked.
                    if (Fillgrid.Count == 1)
                    {
                        if (!lbAllquantity)
                        {
                            lOrddet = Fillgrid1.Where(p => p.NSelect.Equals(1)).ToList();
                            if (lOrddet.Count > 0)
                            {
                                lbexist = true;
                            }
                        }
                        else
                        {
                            lbexist = true;
                        }

                        if (lbexist)
                        {
                            // One line per client row, carrying order and trade details from
                            // Fillgrid[0]. Only the first line keeps the order's sub-transaction;
                            // the rest get 0. With tnInstitutionrateupdate 1, a row whose net rate
                            // was typed gets its indicator trimmed plus "M", or "CM" when blank,
                            // and other rows take the order's indicator. With any other setting
                            // each row gets a single space.
                            for (int counter = 0; counter <= _listClientcumulative.Count - 1; counter++)
                            {
                                lOrddetnew.Add(new OrderTradeDet());
                                lOrddetnew[counter].cClientcode = _listClientcumulative[counter].cClientcode;
                                lOrddetnew[counter].cClientname = _listClientcumulative[counter].cClientname;
                                lOrddetnew[counter].Marketrate = _listClientcumulative[counter].Marketrate;
                                lOrddetnew[counter].Netrate = _listClientcumulative[counter].Netrate;
                                // Per-contract brokerage comes from the order row, not from the
                                // client row.
                                lOrddetnew[counter].BrokCont = Fillgrid[0].BrokCont;
                                lOrddetnew[counter].Brcode = _listClientcumulative[counter].Brcode;
                                lOrddetnew[counter].InstMark = _listClientcumulative[counter].InstMark;
                                lOrddetnew[counter].inStrikeprice = _listClientcumulative[counter].inStrikeprice;
                                lOrddetnew[counter].icOptiontype = _listClientcumulative[counter].icOptiontype;
                                lOrddetnew[counter].cMarketchanged = _listClientcumulative[counter].cMarketchanged;
                                if (tnInstitutionrateupdate == 1)
                                {
                                    if (_listClientcumulative[counter].cMarketchanged.Equals("Y"))
                                    {
                                        lOrddetnew[counter].Specialind = (!string.IsNullOrWhiteSpace(_listClientcumulative[counter].Specialind)) ? _listClientcumulative[counter].Specialind.Trim() + "M" : "CM";
                                    }
                                    else
                                    {
                                        lOrddetnew[counter].Specialind = Fillgrid[0].Specialind;
                                    }
                                }
                                else
                                {
                                    lOrddetnew[counter].Specialind = " ";
                                }
                                lOrddetnew[counter].cTerminalnumber = Fillgrid[0].cTerminalnumber;
                                lOrddetnew[counter].Ordernumber = Fillgrid[0].Ordernumber;
                                lOrddetnew[counter].Ordertime = Fillgrid[0].Ordertime;
                                lOrddetnew[counter].Tradenumber = Fillgrid[0].Tradenumber;
                                lOrddetnew[counter].Tradedatetime = Fillgrid[0].Tradedatetime;
                                lOrddetnew[counter].ctclordernumber = Fillgrid[0].ctclordernumber;
                                lOrddetnew[counter].ctclTerminalid = Fillgrid[0].ctclTerminalid;
                                lOrddetnew[counter].Transaction = Fillgrid[0].Transaction;
                                if (counter == 0)
                                {
                                    lOrddetnew[counter].Subtransaction = Fillgrid[0].Subtransaction;
                                }
                                else
                                {
                                    lOrddetnew[counter].Subtransaction = 0;
                                }
                                lOrddetnew[counter].Instlot = 0;
                                lOrddetnew[counter].Quantity = _listClientcumulative[counter].Quantity;
                                lOrddetnew[counter].inProduct = _listClientcumulative[counter].inProduct;
                                lOrddetnew[counter].nTurnMarketvalue = _listClientcumulative[counter].nTurnMarketvalue;
                                if (lcOption.Equals("britsmbreak1437"))
                                {
                                    lOrddetnew[counter].nExLotQuantity = _listClientcumulative[counter].nExLotQuantity;
                                }
                                else
                                {
                                    lOrddetnew[counter].nExLotQuantity = 0;
                                }
                            }
                            // The client rows must add up to the order's quantity. Example: an
                            // order of 1000 with rows 600 and 400 saves. Rows 600 and 300 give
                            // "Total Splitted Quantity 1000 is not matched with Total Quantity
                            // 900".
                            tnQtytosplit = Convert.ToInt32(Fillgrid[0].Quantity);
                            tnbalqty = Convert.ToInt32(lOrddetnew.Sum(p => p.Quantity));
                            if (tnbalqty == tnQtytosplit)
                            {
                                foreach (OrderTradeDet item in lOrddetnew)
                                {
                                    OrderTradeDet loOrdGridrow = item;
                                    lcclientcode.Add(loOrdGridrow.cClientcode);
                                    lcclientname.Add(loOrdGridrow.cClientname);
                                    lnMarketrate.Add(loOrdGridrow.Marketrate);

                                    // Rows with TurnBrok "Y" and a "%" special brokerage use
                                    // market ± (nTurnMarketvalue / Quantity) / 100 / the entered
                                    // value. For example, a turnover value of 50000 on 100 shares
                                    // with 2 entered adds 500 / 100 / 2 = 2.5. Other rows follow
                                    // the fixed or percentage rule, or keep their own net rate
                                    // when no special brokerage is entered.
                                    if (loOrdGridrow.TurnBrok == "Y" && lbIncsamerates == true)
                                    {
                                        lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + lnIncItemQty) : (loOrdGridrow.Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + (loOrdGridrow.nTurnMarketvalue / loOrdGridrow.Quantity) / 100 / lnIncItemQty) : (loOrdGridrow.Marketrate - (loOrdGridrow.nTurnMarketvalue / loOrdGridrow.Quantity) / 100 / lnIncItemQty)));
                                    }
                                    else
                                    {
                                        lnNetrate.Add((!lbIncsamerates) ? loOrdGridrow.Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + lnIncItemQty) : (loOrdGridrow.Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + (Convert.ToDouble(loOrdGridrow.Marketrate) / 100) * lnIncItemQty) : (loOrdGridrow.Marketrate - (Convert.ToDouble(loOrdGridrow.Marketrate) / 100) * lnIncItemQty))));
                                    }
                                    lnBrokcont.Add(Convert.ToDouble(loOrdGridrow.BrokCont));
                                    lcBranchcode.Add(loOrdGridrow.Brcode);
                                    lcTerminalnumber.Add(loOrdGridrow.cTerminalnumber);
                                    lnInstmark.Add(Convert.ToInt32(loOrdGridrow.InstMark));
                                    // In this layout a special brokerage pads the indicator to two
                                    // characters and appends "M", so "C" becomes " CM". Without
                                    // one, the indicator set above is kept when
                                    // tnInstitutionrateupdate is 1, else a space is used.
                                    lcSpecialind.Add((lbIncsamerates) ? loOrdGridrow.Specialind.PadLeft(2, ' ') + "M" : ((tnInstitutionrateupdate == 1) ? loOrdGridrow.Specialind : " "));
                                    lcOrdernumber.Add(loOrdGridrow.Ordernumber);
                                    lcOrdertime.Add(loOrdGridrow.Ordertime);
                                    lcTradernumber.Add(loOrdGridrow.Tradenumber);
                                    lcTradetime.Add(loOrdGridrow.Tradedatetime);
                                    lcCTCTLOrdernumber.Add(loOrdGridrow.ctclordernumber);
                                    lcCTCLterminalid.Add(loOrdGridrow.ctclTerminalid);
                                    lnTransaction.Add(loOrdGridrow.Transaction);
                                    lnSubTransaction.Add(loOrdGridrow.Subtransaction);
                                    lnInstlot.Add(0);
                                    lnQuantity.Add(Convert.ToInt32(loOrdGridrow.Quantity));
                                    if (lcOption.Equals("britsmbreak1437"))
                                    {
                                        lnStrikeprice.Add(loOrdGridrow.inStrikeprice);
                                        lcOptiontype.Add(loOrdGridrow.icOptiontype);
                                    }
                                    else
                                    {
                                        lnStrikeprice.Add(0);
                                        lcOptiontype.Add(" ");
                                    }
                                    lnProductcode.Add(Convert.ToInt32(loOrdGridrow.inProduct));
                                    lnExLotqty.Add(Convert.ToDouble(loOrdGridrow.nExLotQuantity));
                                }
                            }
                            else
                            {
                                lcmsg = "Total Splitted Quantity " + tnQtytosplit + " is not matched with Total Quantity " + tnbalqty;
                            }
                        }
                    }
                    else if (_listClientcumulative.Count == 1)
                    {
                        if (!lbAllquantity)
                        {
                            lOrddet = Fillgrid1.Where(p => p.NSelect.Equals(1)).ToList();
                            if (lOrddet.Count > 0)
                            {
                                lbexist = true;
                            }
                        }
                        else
                        {
                            lbexist = false;
                        }

                        for (int counter = 0; counter <= Fillgrid.Count - 1; counter++)
                        {
                            // Finds ticked order-wise rows with this order's number; an empty
                            // result drops the order only when some tick exists.
                            lOrddet = Fillgrid1.Where(p => p.Ordernumber.Equals(Fillgrid[counter].Ordernumber) && p.NSelect.Equals(1)).ToList();
                            if ((lbexist && lOrddet.Count > 0) || (!lbexist))
                            {
                                lOrddetnew.Add(new OrderTradeDet()
                                {
                                    cClientcode = _listClientcumulative[0].cClientcode,
                                    cClientname = _listClientcumulative[0].cClientname,
                                    Marketrate = _listClientcumulative[0].Marketrate,
                                    Netrate = _listClientcumulative[0].Netrate,
                                    BrokCont = Fillgrid[counter].BrokCont,
                                    Brcode = _listClientcumulative[0].Brcode,
                                    InstMark = _listClientcumulative[0].InstMark,
                                    inStrikeprice = _listClientcumulative[0].inStrikeprice,
                                    icOptiontype = _listClientcumulative[0].icOptiontype,
                                    cMarketchanged = _listClientcumulative[0].cMarketchanged,
                                    Specialind = (_listClientcumulative[0].cMarketchanged.Equals("Y")) ? ((!string.IsNullOrWhiteSpace(Fillgrid[counter].Specialind)) ? Fillgrid[counter].Specialind.Trim() + "M" : "CM") : Fillgrid[counter].Specialind,
                                    cTerminalnumber = Fillgrid[counter].cTerminalnumber,
                                    Ordernumber = Fillgrid[counter].Ordernumber,
                                    Ordertime = Fillgrid[counter].Ordertime,
                                    Tradenumber = Fillgrid[counter].Tradenumber,
                                    Tradedatetime = Fillgrid[counter].Tradedatetime,
                                    ctclordernumber = Fillgrid[counter].ctclordernumber,
                                    ctclTerminalid = Fillgrid[counter].ctclTerminalid,
                                    Transaction = Fillgrid[counter].Transaction,
                                    Subtransaction = Fillgrid[counter].Subtransaction,
                                    Instlot = 0,
                                    Quantity = Fillgrid[counter].Quantity,
                                    inProduct = _listClientcumulative[0].inProduct,
                                    nExLotQuantity = Fillgrid[counter].Quantity * lnExLotquantity / tnTotalqty,
                                });
                            }
                        }

                        // The included orders must add up to the client row's quantity; for
                        // example, orders 300, 200 and 500 against a row of 1000 give three lines.
                        tnQtytosplit = Convert.ToInt32(_listClientcumulative[0].Quantity);
                        tnbalqty = Convert.ToInt32(lOrddetnew.Sum(p => p.Quantity));
                        if (tnbalqty == tnQtytosplit)
                        {
                            foreach (OrderTradeDet item in lOrddetnew)
                            {
                                OrderTradeDet loOrdGridrow = item;
                                lcclientcode.Add(loOrdGridrow.cClientcode);
                                lcclientname.Add(loOrdGridrow.cClientname);
                                lnMarketrate.Add(loOrdGridrow.Marketrate);

                                if (loOrdGridrow.TurnBrok == "Y" && lbIncsamerates == true)
                                {
                                    lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + lnIncItemQty) : (loOrdGridrow.Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + (loOrdGridrow.nTurnMarketvalue / loOrdGridrow.Quantity) / 100 / lnIncItemQty) : (loOrdGridrow.Marketrate - (loOrdGridrow.nTurnMarketvalue / loOrdGridrow.Quantity) / 100 / lnIncItemQty)));
                                }
                                else
                                {
                                    lnNetrate.Add((!lbIncsamerates) ? loOrdGridrow.Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + lnIncItemQty) : (loOrdGridrow.Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (loOrdGridrow.Marketrate + (Convert.ToDouble(loOrdGridrow.Marketrate) / 100) * lnIncItemQty) : (loOrdGridrow.Marketrate - (Convert.ToDouble(loOrdGridrow.Marketrate) / 100) * lnIncItemQty))));
                                }

                                lnBrokcont.Add(Convert.ToDouble(loOrdGridrow.BrokCont));
                                lcBranchcode.Add(loOrdGridrow.Brcode);
                                lcTerminalnumber.Add(loOrdGridrow.cTerminalnumber);
                                lnInstmark.Add(Convert.ToInt32(loOrdGridrow.InstMark));
                                // The "M" for a typed net rate was already added when the line was
                                // built above. Here a changed row keeps its indicator, or "CM"
                                // when blank; an unchanged row gets its trimmed indicator plus "M"
                                // only when a special brokerage is entered.
                                if (tnInstitutionrateupdate == 1)
                                {
                                    if (loOrdGridrow.cMarketchanged.Equals("Y"))
                                    {
                                        lcSpecialind.Add((!string.IsNullOrWhiteSpace(loOrdGridrow.Specialind)) ? loOrdGridrow.Specialind : "CM");
                                    }
                                    else
                                        lcSpecialind.Add((lbIncsamerates) ? loOrdGridrow.Specialind.Trim() + "M" : loOrdGridrow.Specialind);
                                }
                                else
                                {
                                    lcSpecialind.Add(" ");
                                }
                                lcOrdernumber.Add(loOrdGridrow.Ordernumber);
                                lcOrdertime.Add(loOrdGridrow.Ordertime);
                                lcTradernumber.Add(loOrdGridrow.Tradenumber);
                                lcTradetime.Add(loOrdGridrow.Tradedatetime);
                                lcCTCTLOrdernumber.Add(loOrdGridrow.ctclordernumber);
                                lcCTCLterminalid.Add(loOrdGridrow.ctclTerminalid);
                                lnTransaction.Add(loOrdGridrow.Transaction);
                                lnSubTransaction.Add(loOrdGridrow.Subtransaction);
                                lnInstlot.Add(0);
                                lnQuantity.Add(Convert.ToInt32(loOrdGridrow.Quantity));
                                if (lcOption.Equals("britsmbreak1437"))
                                {
                                    lnStrikeprice.Add(loOrdGridrow.inStrikeprice);
                                    lcOptiontype.Add(loOrdGridrow.icOptiontype);
                                }
                                else
                                {
                                    lnStrikeprice.Add(0);
                                    lcOptiontype.Add(" ");
                                }
                                lnProductcode.Add(Convert.ToInt32(loOrdGridrow.inProduct));
                                lnExLotqty.Add(Convert.ToDouble(loOrdGridrow.nExLotQuantity));
                            }
                        }
                        else
                            lcmsg = "Total Splitted Quantity " + tnQtytosplit + " is not matched with Total Quantity " + tnbalqty;
                    }
                    else if (_listClientcumulative.Count > 1)
                    {
                        List<OrderTradeDet> listofselectedorder = new List<OrderTradeDet>();

                        if (lbAllquantity)
                            listofselectedorder = Fillgrid;
                        else
                        {
                            int lnquantityexist = 0;
                            foreach (OrderTradeDet item in Fillgrid)
                            {
                                OrderTradeDet loOrdGridrow = item;
                                if (lnquantityexist < lnTotalQuantity)
                                {
                                    if (CheckOrderSelected(loOrdGridrow.Ordernumber))
                                    {
                                        lnquantityexist = lnquantityexist + Convert.ToInt32(loOrdGridrow.Quantity);
                                        // Marking stops once the running total reaches the client
                                        // rows' total, so later ticked orders are left out. With a
                                        // total of 500 and ticked orders of 300, 300 and 300, only
                                        // the first two are marked.
                                        loOrdGridrow.NSelect = 1;
                                    }
                                }
                            }
                            listofselectedorder = Fillgrid.Where(p => p.NSelect.Equals(1)).ToList();
                        }

                        // One selected order: each client row becomes a line on it, with only the
                        // first line keeping the order's sub-transaction and every line using that
                        // order's BrokCont.
                        if (listofselectedorder.Count == 1)
                        {
                            lnexistingqty = Convert.ToInt32(listofselectedorder[0].Quantity);

                            for (int counter = row; counter <= _listClientcumulative.Count - 1; counter++)
                            {
                                if (counter == 0) { lnProduct = _listClientcumulative[counter].inProduct; lnSubProduct = _listClientcumulative[counter].inSubProduct; }
                                lcclientcode.Add(_listClientcumulative[counter].cClientcode);
                                lcclientname.Add(_listClientcumulative[counter].cClientname);
                                lnMarketrate.Add(_listClientcumulative[counter].Marketrate);
                                if (_listClientcumulative[counter].TurnBrok == "Y" && lbIncsamerates == true)
                                {
                                    lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty)));
                                }
                                else
                                {
                                    lnNetrate.Add((!lbIncsamerates) ? _listClientcumulative[counter].Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty))));
                                }
                                lnBrokcont.Add(Convert.ToDouble(listofselectedorder[0].BrokCont));
                                lcBranchcode.Add(_listClientcumulative[counter].Brcode);
                                lnInstmark.Add(Convert.ToInt32(_listClientcumulative[counter].InstMark));
                                if (lcOption.Equals("britsmbreak1437"))
                                {
                                    lnStrikeprice.Add(_listClientcumulative[counter].inStrikeprice);
                                    lcOptiontype.Add(_listClientcumulative[counter].icOptiontype);
                                }
                                else
                                {
                                    lnStrikeprice.Add(0);
                                    lcOptiontype.Add(" ");
                                }
                                lnProductcode.Add(Convert.ToInt32(_listClientcumulative[counter].inProduct));
                                lnExLotqty.Add(Convert.ToDouble(_listClientcumulative[counter].nExLotQuantity));
                                lOrddetnew = Fillgrid1.Where(p => p.Ordernumber.Equals(listofselectedorder[0].Ordernumber)).ToList();
                                if (tnInstitutionrateupdate == 1)
                                {
                                    // With tnInstitutionrateupdate 1, the indicator depends on
                                    // whether the client row's rates differ from the order-wise
                                    // row for the same order. Different rates give the order's
                                    // indicator padded to two characters plus "M", or "CM" when
                                    // blank. Equal rates keep the indicator, or "  M" when blank.
                                    if (_listClientcumulative[counter].Netrate != lOrddetnew[0].Netrate || _listClientcumulative[counter].Marketrate != lOrddetnew[0].Marketrate)
                                    {
                                        lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[0].Specialind)) ? listofselectedorder[0].Specialind.PadLeft(2, ' ') + "M" : "CM");
                                    }
                                    else
                                    {
                                        lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[0].Specialind)) ? listofselectedorder[0].Specialind : "  M");
                                    }
                                }
                                else
                                {
                                    lcSpecialind.Add(" ");
                                }
                                lcTerminalnumber.Add(listofselectedorder[0].cTerminalnumber);
                                lcOrdernumber.Add(listofselectedorder[0].Ordernumber);
                                lcOrdertime.Add(listofselectedorder[0].Ordertime);
                                lcTradernumber.Add(listofselectedorder[0].Tradenumber);
                                lcTradetime.Add(listofselectedorder[0].Tradedatetime);
                                lcCTCTLOrdernumber.Add(listofselectedorder[0].ctclordernumber);
                                lcCTCLterminalid.Add(listofselectedorder[0].ctclTerminalid);
                                lnTransaction.Add(listofselectedorder[0].Transaction);
                                lnSubTransaction.Add((counter == 0) ? listofselectedorder[0].Subtransaction : 0);
                                lnInstlot.Add(0);
                                lnQuantity.Add(Convert.ToInt32(_listClientcumulative[counter].Quantity));
                                lcUpdateInsert.Add("U");
                                lnexistingqty = lnexistingqty - Convert.ToInt32(_listClientcumulative[counter].Quantity);
                            }
                        }
                        else if (listofselectedorder.Count > 1)
                        {
                            int lnextraqty = 0;

                            for (int counter = row; counter <= _listClientcumulative.Count - 1; counter++)
                            {
                                if (tnQtytosplits > _listClientcumulative[counter].Quantity)
                                {
                                    lnexistingqty = Convert.ToInt32(tnQtytosplits - _listClientcumulative[counter].Quantity);
                                }
                                else
                                {
                                    lnexistingqty = Convert.ToInt32(_listClientcumulative[counter].Quantity) - tnQtytosplits;
                                }
                                if (counter == 0) { lnProduct = _listClientcumulative[counter].inProduct; lnSubProduct = _listClientcumulative[counter].inSubProduct; }
                                lnexistqty = 0;

                                for (int count = lnexistcounter; count <= listofselectedorder.Count - 1; count++)
                                {
                                    if (lnextraqty == 0)
                                    {
                                        lnexistqty = Convert.ToInt32(listofselectedorder[count].Quantity);
                                    }
                                    else
                                    {
                                        lnexistqty = lnextraqty;
                                    }

                                    // The client needs more than this order has left, so the whole
                                    // remainder goes to this client and the loop moves to the next
                                    // order. The order's own sub-transaction is kept only when no
                                    // earlier client took part of it.
                                    if (lnexistingqty > lnexistqty)
                                    {
                                        lcclientcode.Add(_listClientcumulative[counter].cClientcode);
                                        lcclientname.Add(_listClientcumulative[counter].cClientname);
                                        lnMarketrate.Add(_listClientcumulative[counter].Marketrate);
                                        if (_listClientcumulative[counter].TurnBrok == "Y" && lbIncsamerates == true)
                                        {
                                            lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty)));
                                        }
                                        else
                                        {
                                            lnNetrate.Add((!lbIncsamerates) ? _listClientcumulative[counter].Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty))));
                                        }
                                        lnBrokcont.Add(Convert.ToDouble(listofselectedorder[count].BrokCont));
                                        lcBranchcode.Add(_listClientcumulative[counter].Brcode);
                                        lnInstmark.Add(Convert.ToInt32(_listClientcumulative[counter].InstMark));
                                        if (lcOption.Equals("britsmbreak1437"))
                                        {
                                            lnStrikeprice.Add(_listClientcumulative[counter].inStrikeprice);
                                            lcOptiontype.Add(_listClientcumulative[counter].icOptiontype);
                                        }
                                        else
                                        {
                                            lnStrikeprice.Add(0);
                                            lcOptiontype.Add(" ");
                                        }
                                        lnProductcode.Add(Convert.ToInt32(_listClientcumulative[counter].inProduct));
                                        lnExLotqty.Add(Convert.ToDouble(_listClientcumulative[counter].nExLotQuantity));
                                        lOrddetnew = Fillgrid1.Where(p => p.Ordernumber.Equals(listofselectedorder[count].Ordernumber)).ToList();
                                        if (tnInstitutionrateupdate == 1)
                                        {
                                            if (_listClientcumulative[counter].Netrate != lOrddetnew[0].Netrate || _listClientcumulative[counter].Marketrate != lOrddetnew[0].Marketrate)
                                            {
                                                lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind.PadLeft(2, ' ') + "M" : "CM");
                                            }
                                            else
                                            {
                                                lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind : "  M");
                                            }
                                        }
                                        else
                                        {
                                            lcSpecialind.Add(" ");
                                        }
                                        lcTerminalnumber.Add(listofselectedorder[count].cTerminalnumber);
                                        lcOrdernumber.Add(listofselectedorder[count].Ordernumber);
                                        lcOrdertime.Add(listofselectedorder[count].Ordertime);
                                        lcTradernumber.Add(listofselectedorder[count].Tradenumber);
                                        lcTradetime.Add(listofselectedorder[count].Tradedatetime);
                                        lcCTCTLOrdernumber.Add(listofselectedorder[count].ctclordernumber);
                                        lcCTCLterminalid.Add(listofselectedorder[count].ctclTerminalid);
                                        lnTransaction.Add(listofselectedorder[count].Transaction);
                                        lnSubTransaction.Add((lnextraqty == 0) ? listofselectedorder[count].Subtransaction : 0);
                                        lnInstlot.Add(0);
                                        lnQuantity.Add(lnexistqty);
                                        lcUpdateInsert.Add("U");
                                        lnexistingqty = lnexistingqty - lnexistqty;
                                        lnTotalQuantity = lnTotalQuantity - lnexistqty;
                                        lnextraqty = 0;
                                    }
                                    else
                                    {
                                        // Exact fit: the client takes the rest of this order, the
                                        // next client starts at the following order, and the inner
                                        // loop ends.
                                        if (lnexistingqty == lnexistqty)
                                        {
                                            lcclientcode.Add(_listClientcumulative[counter].cClientcode);
                                            lcclientname.Add(_listClientcumulative[counter].cClientname);
                                            lnMarketrate.Add(_listClientcumulative[counter].Marketrate);
                                            if (_listClientcumulative[counter].TurnBrok == "Y" && lbIncsamerates == true)
                                            {
                                                lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty)));
                                            }
                                            else
                                            {
                                                lnNetrate.Add((!lbIncsamerates) ? _listClientcumulative[counter].Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty))));
                                            }
                                            lnBrokcont.Add(Convert.ToDouble(listofselectedorder[count].BrokCont));
                                            lcBranchcode.Add(_listClientcumulative[counter].Brcode);
                                            lnInstmark.Add(Convert.ToInt32(_listClientcumulative[counter].InstMark));
                                            if (lcOption.Equals("britsmbreak1437"))
                                            {
                                                lnStrikeprice.Add(_listClientcumulative[counter].inStrikeprice);
                                                lcOptiontype.Add(_listClientcumulative[counter].icOptiontype);
                                            }
                                            else
                                            {
                                                lnStrikeprice.Add(0);
                                                lcOptiontype.Add(" ");
                                            }
                                            lnProductcode.Add(Convert.ToInt32(_listClientcumulative[counter].inProduct));
                                            lnExLotqty.Add(Convert.ToDouble(_listClientcumulative[counter].nExLotQuantity));
                                            lOrddetnew = Fillgrid1.Where(p => p.Ordernumber.Equals(listofselectedorder[count].Ordernumber)).ToList();
                                            if (tnInstitutionrateupdate == 1)
                                            {
                                                if (_listClientcumulative[counter].Netrate != lOrddetnew[0].Netrate || _listClientcumulative[counter].Marketrate != lOrddetnew[0].Marketrate)
                                                {
                                                    lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind.PadLeft(2, ' ') + "M" : "CM");
                                                }
                                                else
                                                {
                                                    lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind : "  M");
                                                }
                                            }
                                            else
                                            {
                                                lcSpecialind.Add(" ");
                                            }
                                            lcTerminalnumber.Add(listofselectedorder[count].cTerminalnumber);
                                            lcOrdernumber.Add(listofselectedorder[count].Ordernumber);
                                            lcOrdertime.Add(listofselectedorder[count].Ordertime);
                                            lcTradernumber.Add(listofselectedorder[count].Tradenumber);
                                            lcTradetime.Add(listofselectedorder[count].Tradedatetime);
                                            lcCTCTLOrdernumber.Add(listofselectedorder[count].ctclordernumber);
                                            lcCTCLterminalid.Add(listofselectedorder[count].ctclTerminalid);
                                            lnTransaction.Add(listofselectedorder[count].Transaction);
                                            lnSubTransaction.Add(((lnextraqty == 0) ? listofselectedorder[count].Subtransaction : 0));
                                            lnInstlot.Add(0);
                                            lnQuantity.Add((lnexistingqty));
                                            lcUpdateInsert.Add("U");
                                            // The next client's search starts after this fully
                                            // used order.
                                            lnexistcounter = count + 1;
                                            lnexistqty = 0;
                                            lnTotalQuantity = lnTotalQuantity - lnexistingqty;
                                            lnexistingqty = 0;
                                            lnextraqty = 0;
                                            break;
                                        }
                                        else if (lnexistingqty < lnexistqty)
                                        {
                                            lnQuantity.Add(lnexistingqty);
                                            lcclientcode.Add(_listClientcumulative[counter].cClientcode);
                                            lcclientname.Add(_listClientcumulative[counter].cClientname);
                                            lnMarketrate.Add(_listClientcumulative[counter].Marketrate);
                                            if (_listClientcumulative[counter].TurnBrok == "Y" && lbIncsamerates == true)
                                            {
                                                lnNetrate.Add((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (_listClientcumulative[counter].nTurnMarketvalue / _listClientcumulative[counter].Quantity) / 100 / lnIncItemQty)));
                                            }
                                            else
                                            {
                                                lnNetrate.Add((!lbIncsamerates) ? _listClientcumulative[counter].Netrate : ((cboSpecialbrok.Text == "Rs.") ? ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + lnIncItemQty) : (_listClientcumulative[counter].Marketrate - lnIncItemQty)) : ((lcBuySell == "B") ? (_listClientcumulative[counter].Marketrate + (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty) : (_listClientcumulative[counter].Marketrate - (Convert.ToDouble(_listClientcumulative[counter].Marketrate) / 100) * lnIncItemQty))));
                                            }
                                            lnBrokcont.Add(Convert.ToDouble(listofselectedorder[count].BrokCont));
                                            lcBranchcode.Add(_listClientcumulative[counter].Brcode);
                                            lnInstmark.Add(Convert.ToInt32(_listClientcumulative[counter].InstMark));
                                            if (lcOption.Equals("britsmbreak1437"))
                                            {
                                                lnStrikeprice.Add(_listClientcumulative[counter].inStrikeprice);
                                                lcOptiontype.Add(_listClientcumulative[counter].icOptiontype);
                                            }
                                            else
                                            {
                                                lnStrikeprice.Add(0);
                                                lcOptiontype.Add(" ");
                                            }
                                            lnProductcode.Add(Convert.ToInt32(_listClientcumulative[counter].inProduct));
                                            lnExLotqty.Add(Convert.ToDouble(_listClientcumulative[counter].nExLotQuantity));
                                            lOrddetnew = Fillgrid1.Where(p => p.Ordernumber.Equals(listofselectedorder[count].Ordernumber)).ToList();
                                            if (tnInstitutionrateupdate == 1)
                                            {
                                                if (_listClientcumulative[counter].Netrate != lOrddetnew[0].Netrate || _listClientcumulative[counter].Marketrate != lOrddetnew[0].Marketrate)
                                                {
                                                    lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind.PadLeft(2, ' ') + "M" : "CM");
                                                }
                                                else
                                                {
                                                    lcSpecialind.Add((!string.IsNullOrWhiteSpace(listofselectedorder[count].Specialind)) ? listofselectedorder[count].Specialind : "  M");
                                                }
                                            }
                                            else
                                            {
                                                lcSpecialind.Add(" ");
                                            }
                                            lcTerminalnumber.Add(listofselectedorder[count].cTerminalnumber);
                                            lcOrdernumber.Add(listofselectedorder[count].Ordernumber);
                                            lcOrdertime.Add(listofselectedorder[count].Ordertime);
                                            lcTradernumber.Add(listofselectedorder[count].Tradenumber);
                                            lcTradetime.Add(listofselectedorder[count].Tradedatetime);
                                            lcCTCTLOrdernumber.Add(listofselectedorder[count].ctclordernumber);
                                            lcCTCLterminalid.Add(listofselectedorder[count].ctclTerminalid);
                                            lnTransaction.Add(listofselectedorder[count].Transaction);
                                            lnSubTransaction.Add(((lnextraqty == 0) ? listofselectedorder[count].Subtransaction : 0));
                                            lnInstlot.Add(0);
                                            lcUpdateInsert.Add("U");
                                            lnTotalQuantity = lnTotalQuantity - lnexistingqty;
                                            // Leftover of this order for the next client; 500 held
                                            // against a need of 300 leaves 200.
                                            lnextraqty = lnexistqty - lnexistingqty;
                                            if (lnTotalQuantity > 0)
                                            {
                                                if (lnextraqty > 0)
                                                    lnexistcounter = count;
                                                break;
                                            }
                                            else
                                            {
                                                break;
                                            }
                                        }

                                    }
                                }
                            }
                        }

                    }
                    // Saving needs at least one line and no mismatch message. StraightThrough is
                    // disabled during the save and enabled again by the reply handler or on
                    // failure.
                    if (lcclientcode.Count > 0 && string.IsNullOrWhiteSpace(lcmsg))
                    {
                        btnBasic.EnableButton(ButtonType.StraightThrough, false);
                        // A non-zero tnBrokpercont replaces the BrokCont of the last line with a
                        // positive value, or of the first line when none is positive. Example:
                        // BrokCont values 0, 15, 0 and 20 put tnBrokpercont on the fourth line and
                        // leave the 15.
                        if (tnBrokpercont != 0)
                        {
                            bool ltValuefilled = false; Int32 lnPointer = -1;
                            for (int j = 0; j <= lnBrokcont.Count() - 1; j++)
                            {
                                if (lnBrokcont[j] > 0)
                                {
                                    ltValuefilled = true;
                                    lnPointer = j;
                                }
                            }
                            if (ltValuefilled && lnPointer >= 0)
                            {
                                lnBrokcont[lnPointer] = tnBrokpercont;
                            }
                            else
                            {
                                lnBrokcont[0] = tnBrokpercont;
                            }
                        }
                        UpdateRecord();
                    }
                    else
                    {
                        btnBasic.EnableButton(ButtonType.StraightThrough, true);
                        if (!string.IsNullOrWhiteSpace(lcmsg))
                            MessageHelper.Show(lcmsg);
                        else
                            MessageHelper.Show("No Details for Saving");
                    }
                }
                else
                {
                    // The quantity check failed: the button is enabled again and the generic
                    // message is shown.
                    btnBasic.EnableButton(ButtonType.StraightThrough, true);
                    MessageHelper.Show("No Details for Saving");
                }
            }
            catch (Exception ex)
            {
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                // The line number in the message is the text after ":line " in the exception's
                // stack trace.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name + " Line no.: " + Convert.ToString(ex.StackTrace.Substring(ex.StackTrace.IndexOf(":line ", 0) + 6)));
            }
        }

        /// <summary>
        /// Turns a typed total brokerage into a net rate for the focused row. The total becomes a
        /// percentage of trade value, rounded to 4 places and lowered by 0.0001, then per-share
        /// brokerage as market × percentage / 100. Example: 500 on 1000 shares at 250 gives 0.2,
        /// then 0.1999, then 0.49975 per share. A negative entry is refused and focus returns to
        /// the box.
        /// </summary>
        void ntxtValuebrok_Lostfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                Action lfcset = () =>
                {
                    ntxtValuebrok.Focus();
                };
                double brokerage = 0, marketrate = 0, netrate = 0, actualbrokpervalue = 0;
                int qty = 0, lnfocusedrowhandle = 0;
                double lnbroklimit = 0;

                if (!string.IsNullOrWhiteSpace(ntxtValuebrok.Text))
                {
                    if (Convert.ToDouble(ntxtValuebrok.Text) < 0)
                    {
                        lcErrorOccured = true;
                        ErrorWindow.Result loResult = MessageHelper.Show("Brokerage cannot be Less than Zero", "Brokerage Problem", MsgBoxBtnType.Ok);
                        if (loResult == ErrorWindow.Result.Ok)
                        {
                            MyExtendedMethods.BeginInvoke(Dispatcher, lfcset);
                            lcErrorOccured = true;
                        }
                        return;
                    }
                    // Clearing tnBrokpercont keeps an earlier per-contract amount from being added
                    // on top of the typed total.
                    tnBrokpercont = 0;
                    lnfocusedrowhandle = grConClientCumulative.View.FocusedRowHandle;
                    marketrate = 0;
                    actualbrokpervalue = 0;
                    brokerage = 0;

                    OrderTradeDet loOrdDet = grConClientCumulative.GetRow(lnfocusedrowhandle) as OrderTradeDet;
                    qty = Convert.ToInt32(loOrdDet.Quantity);
                    marketrate = loOrdDet.Marketrate;
                    actualbrokpervalue = Math.Round(Convert.ToDouble(ntxtValuebrok.Text) * 100 / (marketrate * qty), 4);
                    actualbrokpervalue = actualbrokpervalue - 0.0001;
                    tnActualbrokerage = marketrate * actualbrokpervalue / 100;

                    // Two-decimal brokerage: with "I" it rounds normally, so 0.49975 becomes 0.50.
                    // Any other value rounds down by subtracting 0.01 when rounding went up, so
                    // 0.49975 becomes 0.49.
                    if (lcBrok2dig == "Y")
                    {
                        if (lcBrincDec == "I")
                        {
                            tnActualbrokerage = Math.Round(tnActualbrokerage, 2);
                        }
                        else
                        {
                            lnbroklimit = tnActualbrokerage;
                            tnActualbrokerage = Math.Round(tnActualbrokerage, 2);
                            if (tnActualbrokerage - lnbroklimit > 0)
                            {
                                tnActualbrokerage = tnActualbrokerage - 0.01;
                            }

                        }
                    }
                    bool lcAcceptEntry = false;
                    if (lcRoundoff == "Y" && lnRoundamt == -0.01)
                    {
                        if (lcBrok2dig == "Y")
                        {
                            tnActualbrokerage = lcBrok2dig == "Y" ? Math.Round(tnActualbrokerage, 2) : Math.Round(tnActualbrokerage, 4);
                        }
                    }
                    lnbroklimit = tnActualbrokerage;

                    // Outside the brokerage range the user may accept or cancel; cancelling
                    // returns before the row or boxes change.
                    if (lnbroklimit < tnlowBrokerage || lnbroklimit > tnHighBrokerage)
                    {
                        ErrorWindow.Result loResult2 = MessageHelper.Show("Brokerage is greater than Acceptable Limit. Do you wish to Accept ?", "Confirm", MsgBoxBtnType.YesNo);
                        if (loResult2 == ErrorWindow.Result.Yes)
                        {
                            lcAcceptEntry = true;
                        }
                        else
                            return;
                    }

                    // A buy adds brokerage to market and a sell subtracts it. For a sell, when
                    // rounding the brokerage to 4 places went up and lcNetincrement is not "Y", a
                    // net rate that rounds down is set to its 4-place value plus 0.0001.
                    netrate = ((lcBuySell == "B") ? (marketrate + tnActualbrokerage) : (marketrate - tnActualbrokerage));
                    if (lcBuySell == "S")
                    {
                        double lnRoundednetrate = Math.Round(netrate, 4); double lnRoundedbrokerage = Math.Round(lnbroklimit, 4);
                        if (lnRoundedbrokerage > lnbroklimit && lcNetincrement != "Y")
                            if (lnRoundednetrate < netrate)
                            {
                                netrate = lnRoundednetrate + 0.0001;
                            }
                    }
                    if (netrate < tnlowNetrate || netrate > tnHighNetrate)
                    {
                        ErrorWindow.Result loResult2 = MessageHelper.Show("Net Rate is greater than Acceptable Limit. Do you wish to Accept ?", "Confirm", MsgBoxBtnType.YesNo);
                        if (loResult2 == ErrorWindow.Result.Yes)
                        {
                            lcAcceptEntry = true;
                        }
                        else
                            return;
                    }
                    // Unless lcNet4 is "Y", the net rate is cut to 2 places by rounding down, so
                    // 249.507 becomes 249.50.
                    netrate = lcNet4 == "Y" ? netrate : Math.Round(netrate, 2) > netrate ? Math.Round(netrate, 2) - 0.01 : Math.Round(netrate, 2);

                    // A changed rate sets cMarketchanged "Y" on the first row of Fillgrid2.
                    if (loOrdDet.Netrate != netrate)
                        Fillgrid2[0].cMarketchanged = "Y";
                    loOrdDet.Netrate = netrate;
                    // The focused row handle is used as an index into Fillgrid2, and the grid is
                    // bound again to Fillgrid2 so the new rate shows.
                    Fillgrid2[lnfocusedrowhandle].Netrate = loOrdDet.Netrate;

                    grConClientCumulative.ItemsSource = null;
                    grConClientCumulative.ItemsSource = Fillgrid2;
                    // The total box takes the typed value rounded to 4 places, and GST follows
                    // when it is positive.
                    ntxtTotalbroker.Text = Convert.ToString(Math.Round((Convert.ToDouble(String.IsNullOrEmpty(ntxtValuebrok.Text) ? ntxtTotalbroker.Text : ntxtValuebrok.Text)), 4));
                    if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                        setGSTvalues();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        void IsActive(bool Value)
        {
            MyControlManager.IsEnabled(this, "IsEnableData", Value);
        }

        /// <summary>
        /// Builds grid columns from pipe-separated specs whose nth entries describe the same
        /// column. strfields holds display names, strfields3 bound properties, strfields4 Y/N
        /// visibility, strfields1 widths, strfields2 type codes and strfields5 numeric flags,
        /// passed to Generate in that order. Example: the first trade column is "Order Number",
        /// bound to Ordernumber, visible, 120 wide, type C. With an argument it builds the search
        /// window's columns instead.
        /// </summary>
        void GridColumnGenerator(string lcCallingoption = "")
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                String strfields, strfields1, strfields2, strfields3, strfields4, strfields5;
                if (string.IsNullOrWhiteSpace(lcCallingoption))
                {
                    //First is  Display Columns , Second - Corresponding fields, Third- Visible columns, Fourth -Column widths, Fifth- Datatype, Sixth- NUmeric Position
                    strfields = "Order Number|Trade Number|Trade Time|CTCL Order No|CTCL Terminal ID|Scrip Code|Scrip Name|Quantity|Market|Net Rate|Tran|Subtran|Special Ind|Multiplier";
                    strfields1 = "120|120|80|110|110|70|140|60|90|90|70|70|70|70";
                    strfields2 = "C|C|C|C|C|C|C|NF|N4|N4|N|N|C|N";
                    strfields3 = "Ordernumber|Tradenumber|Tradedatetime|ctclordernumber|ctclTerminalid|cScripcode|cScripname|Quantity|Marketrate|Netrate|Transaction|Subtransaction|Specialind|nMultiplier";
                    strfields4 = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                    strfields5 = "N|N|N|N|N|N|N|Y|N|N|N|N|N|N";
                    grdColumnGenerate.Generate(strfields, strfields3, strfields4, strfields1, strfields2, strfields5, grConInstTradeTransfer, "", false, "", "");
                    // Under "britsmbreak1437" the multiplier column is made visible. Otherwise it
                    // stays hidden and leaves the column chooser, and the client grid's ex-lot
                    // column is hidden the same way.
                    if (lcOption.Equals("britsmbreak1437"))
                    {
                        grConInstTradeTransfer.Columns["nMultiplier"].Visible = true;
                    }
                    else
                    {
                        grConInstTradeTransfer.Columns["nMultiplier"].ShowInColumnChooser = false;
                        grConClientCumulative.Columns["nExLotQuantity"].Visible = false;
                        grConClientCumulative.Columns["nExLotQuantity"].ShowInColumnChooser = false;
                    }

                    //First is  Display Columns , Second - Corresponding fields, Third- Visible columns, Fourth -Column widths, Fifth- Datatype, Sixth- NUmeric Position
                    strfields = "Select|Order Number|Scrip Code|Scrip name|Quantity|Market|Net Rate|CP Code|Terminal No";
                    strfields1 = "60|135|75|140|60|90|90|90|90";
                    strfields2 = "K|C|C|C|NF|N4|N4|C|C";
                    strfields3 = "NSelect|Ordernumber|cScripcode|cScripname|Quantity|Marketrate|Netrate|cInstcpcode|sTerminal";
                    strfields4 = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    grdColumnGenerate.Generate(strfields, strfields3, strfields4, strfields1, strfields2, strfields5, grConOrderwiseScripSplit, "", false, "", "");

                    // The client cumulative grid's columns are not generated here; these five are
                    // made editable by name.
                    grConClientCumulative.Columns["cClientcode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConClientCumulative.Columns["Quantity"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConClientCumulative.Columns["Marketrate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConClientCumulative.Columns["Netrate"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConClientCumulative.Columns["InstMark"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                {
                    SearchBox grdSearchColumnGenerate = new SearchBox();

                    // Clears the search grid's columns before adding the client search columns, so
                    // repeated searches do not stack duplicates.
                    gcUds.Columns.Clear();
                    gcUds.Title = "Search Window";

                    //First is  Display Columns , Second - Corresponding fields, Third- Visible columns, Fourth -Column widths, Fifth- Datatype, Sixth- NUmeric Position
                    strfields = "Client Code|Client Name|Branch Code|Terminal Code|Family|Dealer";
                    strfields3 = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|DEALERCODE";
                    strfields4 = "Y|Y|Y|Y|Y|Y";
                    strfields4 = "100|250|100|80|80|80";
                    strfields2 = "C|C|C|C|C|C";
                    strfields5 = "N|N|N|N|N|N";
                    grdSearchColumnGenerate.Generate(strfields, strfields3, strfields4, strfields4, strfields2, strfields5, gcUds.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns true when any order-wise row with this order number is ticked. The
        /// non-short-circuit &amp; evaluates both tests on every row. A failure is logged and
        /// reported as not selected.
        /// </summary>
        bool CheckOrderSelected(string lcOrdernumber)
        {
            bool lbtransfer = false;
            List<OrderTradeDet> lOrddet = new List<OrderTradeDet>() { };
            try
            {
                lOrddet = Fillgrid1.Where(p => p.Ordernumber.Equals(lcOrdernumber) & p.NSelect.Equals(1)).ToList();
                if (lOrddet.Count > 0)
                    lbtransfer = true;
                else
                {
                    lbtransfer = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return lbtransfer;
        }

        /// <summary>
        /// Sends the built lines to the service. When no client row has TurnBrok "N", it also lists
        /// each client once per run of consecutive rows with the same code, with its marker: X, X,
        /// Y, X gives X, Y, X. The lines are serialized and uploaded under a new GUID name. Once
        /// the upload completes, ExecuteInstupdateAsync is called with that name and the header
        /// values.
        /// </summary>
        void UpdateRecord()
        {
            try
            {
                List<OrderTradeDet> mCashrest = new List<OrderTradeDet>();
                string prevclientcode = string.Empty, previnstcode = string.Empty;
                ((BusyIndicator)bsyIndctr).IsBusy = true;
                List<OrderTradeDet> lNoTurnSched = _listClientcumulative.Where(p => p.TurnBrok.Equals("N")).ToList();
                // Set to 1 when no client row has TurnBrok "N"; it is sent to the service and is
                // the only case in which mCashrest is filled.
                int lnAllturnBrokY = (lNoTurnSched.Count > 0) ? 0 : 1;

                if (lnAllturnBrokY.Equals(1))
                {
                    foreach (OrderTradeDet item in _listClientcumulative)
                    {
                        if (!prevclientcode.Equals(item.cClientcode))
                        {
                            mCashrest.Add(new OrderTradeDet
                            {
                                cClientcode = item.cClientcode,
                                InstMark = item.InstMark
                            });
                            prevclientcode = item.cClientcode;
                        }
                    }
                }
                // The date box text must start with a dd/MM/yyyy date; only its first 10
                // characters are parsed.
                DateTime tdtrandate = DateTime.ParseExact(Convert.ToString(dtpTransactiondate.Text).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Each entry fills just one of strArr, IntArr or doublearr, so its position in
                // this list is what tells the 23 lists apart. Adding, removing or reordering
                // entries changes the layout of the upload.
                List<StringArr> lotdstringarray = new List<StringArr>();
                lotdstringarray.Add(new StringArr { strArr = lcclientcode });
                lotdstringarray.Add(new StringArr { strArr = lcclientname });
                lotdstringarray.Add(new StringArr { strArr = lcOrdernumber });
                lotdstringarray.Add(new StringArr { strArr = lcOrdertime });
                lotdstringarray.Add(new StringArr { IntArr = lnQuantity });
                lotdstringarray.Add(new StringArr { IntArr = lnTransaction });
                lotdstringarray.Add(new StringArr { IntArr = lnSubTransaction });
                lotdstringarray.Add(new StringArr { doublearr = lnMarketrate });
                lotdstringarray.Add(new StringArr { doublearr = lnNetrate });
                lotdstringarray.Add(new StringArr { strArr = lcSpecialind });
                lotdstringarray.Add(new StringArr { strArr = lcBranchcode });
                lotdstringarray.Add(new StringArr { strArr = lcTerminalnumber });
                lotdstringarray.Add(new StringArr { IntArr = lnInstmark });
                lotdstringarray.Add(new StringArr { doublearr = lnBrokcont });
                lotdstringarray.Add(new StringArr { strArr = lcTradernumber });
                lotdstringarray.Add(new StringArr { strArr = lcTradetime });
                lotdstringarray.Add(new StringArr { IntArr = lnInstlot });
                lotdstringarray.Add(new StringArr { strArr = lcCTCTLOrdernumber });
                lotdstringarray.Add(new StringArr { strArr = lcCTCLterminalid });
                lotdstringarray.Add(new StringArr { doublearr = lnStrikeprice });
                lotdstringarray.Add(new StringArr { strArr = lcOptiontype });
                lotdstringarray.Add(new StringArr { IntArr = lnProductcode });
                lotdstringarray.Add(new StringArr { doublearr = lnExLotqty });
                byte[] Storearr = ServerSerialization.Client.Serialize(lotdstringarray);
                // A new GUID per save gives each upload its own file name.
                string lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                Uploader objLogo = new Uploader(lcXmlFileName, Storearr);
                objLogo.UploadError += (src, e1) =>
                {
                    MessageHelper.Show(e1.Message);
                };

                objLogo.StartUpload();

                // The service call is made only from the upload's completion event, after the file
                // has been sent, on a new client that replaces loData.
                objLogo.FileUploadCompleted += (src, e2) =>
                {
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.ExecuteInstupdateCompleted += new EventHandler<ExecuteInstupdateCompletedEventArgs>(loData_ExcuteupdatetableCompleted);
                    loData.ExecuteInstupdateAsync(lcXmlFileName, ctxtexch.Text, lcBooktypecode, lnVallan, tdtrandate, lcScripcode, lcScripname, lcBuySell, lcSaudatype, lcOperation, lnProduct, lnSubProduct, tcOldClientid, lnBlockdeal, lnAllturnBrokY, mCashrest, (lcOption.Equals("britsmbreak1437")) ? (0 == 1) : (1 == 1), Convert.ToInt16(ctxtInstitutionalmarker.Text), lbRunTurnoverBrokerage, lbTurnAutoreinitialize, lcClearexchcode, lcClearbooktypecode, lcClearbooktype, lnClearvallan);
                };
            }
            catch (Exception ex)
            {
                // On failure the busy indicator is cleared and StraightThrough enabled so the user
                // can try again.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }

        /// <summary>
        /// Per-share brokerage from tnNetrate and tnMarketrate, signed by side. A buy with net
        /// 100.25 over market 100 gives 0.25; a sell gives market minus net.
        /// </summary>
        void calculateBrok()
        {

            if (lcBuySell == "B")
            {
                tnBrokerage = tnNetrate - tnMarketrate;
            }
            else
            {
                tnBrokerage = tnMarketrate - tnNetrate;
            }
        }

        /// <summary>
        /// Checks tnBrokerage against its range only when both limits are non-zero, showing the
        /// range and setting lcErrorOccured on failure.
        /// </summary>
        void Brokeragecheck()
        {

            lcErrorOccured = false;
            try
            {
                if (tnlowBrokerage != 0 && tnHighBrokerage != 0)
                {
                    if (tnBrokerage < tnlowBrokerage || tnBrokerage > tnHighBrokerage)
                    {
                        lcErrorOccured = true;
                        ErrorWindow.Result loResult = MessageHelper.Show("Brokerage has to be between" + tnlowBrokerage + " and " + tnHighBrokerage, "Net Rate Calculation", MsgBoxBtnType.Ok);
                        if (loResult == ErrorWindow.Result.Ok)
                        {
                            lcErrorOccured = true;
                        }
                        else
                            return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks market rates only when both limits are non-zero. An argument of 0 checks every
        /// client row and shows a message for each one outside the range; any other value is
        /// checked alone. After a message, the Quantity editor reopens.
        /// </summary>
        void Marketratecheck(double lnMarketrate)
        {

            ErrorWindow.Result loResult = ErrorWindow.Result.None;

            lcErrorOccured = false;
            try
            {
                if (tnlowMarket != 0 && tnHigheMarket != 0)
                {
                    if (lnMarketrate == 0)
                    {
                        for (int counter = 0; counter <= _listClientcumulative.Count - 1; counter++)
                        {
                            if (_listClientcumulative[counter].Marketrate < tnlowMarket || _listClientcumulative[counter].Marketrate > tnHigheMarket)
                            {
                                lcErrorOccured = true;
                                loResult = MessageHelper.Show("Market Rate has to be between " + tnlowMarket + " and " + tnHigheMarket, "Net Rate Calculation", MsgBoxBtnType.Ok);
                                if (loResult == ErrorWindow.Result.Ok)
                                {
                                    Action lscClosedropdown = () =>
                                    {
                                        grVwClientCumulative.ShowEditor("Quantity");
                                    };
                                    MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                                    lcErrorOccured = true;
                                }
                                else
                                    return;
                            }
                        }
                    }
                    else if (lnMarketrate < tnlowMarket || lnMarketrate > tnHigheMarket)
                    {
                        lcErrorOccured = true;
                        loResult = MessageHelper.Show("Market Rate has to be between " + tnlowMarket + " and " + tnHigheMarket, "Net Rate Calculation", MsgBoxBtnType.Ok);
                        if (loResult == ErrorWindow.Result.Ok)
                        {
                            Action lscClosedropdown = () =>
                            {
                                grVwClientCumulative.ShowEditor("Quantity");
                            };
                            MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                            lcErrorOccured = true;
                        }
                        else
                            return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks a net rate against its range. A non-zero value is checked alone, and a negative
        /// one is refused outright. An argument of 0 checks every client row and stops at the first
        /// out of range. For an out-of-range single value, the flag is set only when the message is
        /// closed with OK.
        /// </summary>
        void CheckNetrate(double lnNewnetrate)
        {

            ErrorWindow.Result loResult = ErrorWindow.Result.None;
            lcErrorOccured = false;
            try
            {
                if (lnNewnetrate != 0)
                {
                    if (lnNewnetrate <= 0)
                    {
                        lcErrorOccured = true;
                        loResult = MessageHelper.Show("Net Rate cannot be Less than or Equal to Zero", "Net Rate Calculation", MsgBoxBtnType.Ok);
                        if (loResult == ErrorWindow.Result.Ok)
                        {
                            Action lscClosedropdown = () =>
                            {
                                grVwClientCumulative.ShowEditor("Quantity");
                            };
                            MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                            lcErrorOccured = true;
                        }
                        return;
                    }
                    if (lnNewnetrate < tnlowNetrate || lnNewnetrate > tnHighNetrate)
                    {
                        loResult = MessageHelper.Show("Net Rate has to be between " + tnlowNetrate + " and " + tnHighNetrate, "Net Rate Calculation", MsgBoxBtnType.Ok);
                        if (loResult == ErrorWindow.Result.Ok)
                        {
                            Action lscClosedropdown = () =>
                            {
                                grVwClientCumulative.ShowEditor("Quantity");
                            };
                            MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                            lcErrorOccured = true;
                        }
                        else
                            return;
                    }
                }
                else
                {
                    for (int counter = 0; counter <= _listClientcumulative.Count - 1; counter++)
                    {
                        if (_listClientcumulative[counter].Netrate < tnlowNetrate || _listClientcumulative[counter].Netrate > tnHighNetrate)
                        {
                            lcErrorOccured = true;
                            loResult = MessageHelper.Show("Net Rate has to be between " + tnlowNetrate + " and " + tnHighNetrate, "Net Rate Calculation", MsgBoxBtnType.Ok);
                            if (loResult == ErrorWindow.Result.Ok)
                            {
                                Action lscClosedropdown = () =>
                                {
                                    grVwClientCumulative.ShowEditor("Quantity");
                                };
                                MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                                lcErrorOccured = true;
                            }
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Totals the ticked order-wise quantities into tnQtytosplit and tnbalqty; with no ticks it
        /// takes all rows and sets lbAllquantity. Example: rows 300, 200 and 500 with the first two
        /// ticked give 500, and with none ticked, 1000. A null Fillgrid1 leaves all three fields as
        /// they were.
        /// </summary>
        void getSplitquantity()
        {
            try
            {
                if (Fillgrid1 != null)
                {
                    tnQtytosplit = 0;
                    lbAllquantity = false;
                    for (int counter = 0; counter <= Fillgrid1.Count - 1; counter++)
                    {
                        if (Fillgrid1[counter].NSelect == 1)
                        {
                            tnQtytosplit = tnQtytosplit + Convert.ToInt32(Fillgrid1[counter].Quantity);
                        }
                    }
                    if (tnQtytosplit == 0)
                    {
                        lbAllquantity = true;
                        tnQtytosplit = Convert.ToInt32(Fillgrid1.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                    }
                    tnbalqty = tnQtytosplit;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns an empty string for a valid quantity; otherwise it returns the message and also
        /// sets lcErrorOccured. Zero is refused and reopens the Quantity editor, and a value above
        /// tnTotalqty is refused. With lbSave set, the client rows must also add up to the selected
        /// split. Rows 600 and 400 against ticked orders 300 and 200 give a mismatch; on a match
        /// tnQtytosplit takes that total.
        /// </summary>
        string CheckQuantity(int lnNewQuantity)
        {

            lcErrorOccured = false;
            string lcerrormsg = string.Empty;
            try
            {
                if (lnNewQuantity != 0)
                {
                    if (tnTotalqty < lnNewQuantity)
                    {
                        lcErrorOccured = true;
                        lcerrormsg = "Quantity entered exceeds the allocated Quantity";
                        return lcerrormsg;
                    }
                }
                else
                {
                    lcErrorOccured = true;
                    lcerrormsg = "Quantity cannot be zero";
                    grVwClientCumulative.ShowEditor("Quantity");
                    return lcerrormsg;
                }

                if (lbSave)
                {
                    int lnoldQty = 0; int lnSplitQty = 0;
                    foreach (OrderTradeDet item in _listClientcumulative)
                    {
                        lnoldQty = lnoldQty + Convert.ToInt32(item.Quantity);
                    }
                    if (!lbAllquantity)
                    {
                        foreach (OrderTradeDet item in Fillgrid1)
                        {
                            if (item.NSelect == 1)
                            {
                                lnSplitQty = lnSplitQty + Convert.ToInt32(item.Quantity);
                            }
                        }
                    }
                    else
                    {
                        lnSplitQty = Convert.ToInt32(Fillgrid1.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                    }

                    if (lnoldQty != lnSplitQty)
                    {
                        lcErrorOccured = true;
                        lcerrormsg = "Quantity selected is not matching with Quantity allocated";
                        return lcerrormsg;
                    }
                    else
                    {
                        tnQtytosplit = lnSplitQty;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return lcerrormsg;
        }

        /// <summary>
        /// Asks the service for the net rate of a client at a market rate and quantity on the
        /// transaction date, using the product of the grid's selected row. The reply is handled by
        /// loData_GetnetRateCompleted, and nothing is returned here.
        /// </summary>
        void GetNetrate(string lcNewclientcode, double lnMarketrate, int lnQuantity)
        {
            try
            {
                // EditValue is converted to text and must be exactly in dd/MM/yyyy form.
                DateTime tdtrandate = DateTime.ParseExact(Convert.ToString(dtpTransactiondate.EditValue), "dd/MM/yyyy", new CultureInfo("en-GB"));
                int lcproduct = ((OrderTradeDet)grConClientCumulative.SelectedItem).inProduct;
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetnetRateCompleted += new EventHandler<GetnetRateCompletedEventArgs>(loData_GetnetRateCompleted);
                loData.GetnetRateAsync(ctxtexch.Text, lcBooktypecode, lcNewclientcode, lcScripcode, lcBuySell, lnMarketrate, lnQuantity, tdtrandate, lcproduct);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Looks up a typed client code for the current exchange and optional family. The reply
        /// fills the focused row and then asks for its net rate.
        /// </summary>
        void Checkclient(string tcclientcode)
        {
            try
            {
                if (lbcalledfromsearch == false)
                {
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.getcheckedclientCompleted += new EventHandler<getcheckedclientCompletedEventArgs>(loData_getcheckedclientCompleted);
                    loData.getcheckedclientAsync(tcclientcode, ctxtexch.Text, (chkenablefamilysearch.IsChecked == true) ? lcFamily : "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts two requests on one new client. Firm behaviour gives the percentage bands and the
        /// institution rate switch, and products give the Productname combo.
        /// </summary>
        void FillFirmdet()
        {
            try
            {
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetfirmBehaviourCompleted += new EventHandler<GetfirmBehaviourCompletedEventArgs>(loData_GetfirmBehaviourCompleted);
                loData.GetfirmBehaviourAsync();

                loData.getProductCompleted += new EventHandler<getProductCompletedEventArgs>(loData_getProductCompleted);
                loData.getProductAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the special brokerage combo with "Rs.", selected first, and "%".
        /// </summary>
        void Fillcombo()
        {
            _listspecbrok.Add(new SpecialBrok
            {
                SpecBrok = "Rs."
            });
            _listspecbrok.Add(new SpecialBrok
            {
                SpecBrok = "%"
            });
            cboSpecialbrok.ValueMember = "SpecBrok";
            cboSpecialbrok.DisplayMember = "SpecBrok";
            cboSpecialbrok.SelectedIndex = 0;
            cboSpecialbrok.ItemsSource = _listspecbrok;
        }

        /// <summary>
        /// Fills the value, brokerage and tax boxes for a row. Trade value is market × quantity and
        /// net value is net × quantity, both negated for a sell. Total brokerage is per-share ×
        /// quantity + tnBrokpercont. Example: a buy at 100 with net 100.25, 200 shares,
        /// tnBrokpercont 0, tax rate 18 and STT 0.1 gives value 20000, net 20050, brokerage 50, tax
        /// 9 and STT 20.
        /// </summary>
        void SetOtherBrokerage(OrderTradeDet GridRow)
        {
            try
            {
                if (GridRow != null)
                {
                    double marketrate = GridRow.Marketrate;
                    double netrate = GridRow.Netrate;
                    double quantity = GridRow.Quantity;
                    double transamt = marketrate * quantity, totalbrok, servicetax = GridRow.Servicetax, totalbrok1, stt = GridRow.STTExcashdel;
                    double tnBrokpercontgst = 0;
                    if (string.IsNullOrWhiteSpace(ntxtValuebrok.Text))
                    {
                        tnBrokpercontgst = 0;
                    }
                    else
                    {
                        tnBrokpercontgst = Convert.ToDouble(ntxtValuebrok.Text);
                    }

                    if (lcBuySell == "B")
                    {
                        totalbrok = Math.Round(netrate - marketrate, 4);
                        totalbrok1 = Math.Round(Convert.ToDouble(totalbrok * quantity) + tnBrokpercont, 4);
                        ntxtbuyvalue.Text = Convert.ToString(transamt);
                        ntxtNetvalue.Text = Convert.ToString(netrate * quantity);
                    }
                    else
                    {
                        totalbrok = Math.Round(marketrate - netrate, 4);
                        totalbrok1 = Math.Round(Convert.ToDouble(totalbrok * quantity) + tnBrokpercont, 4);
                        ntxtSellvalue.Text = Convert.ToString(transamt * -1);
                        ntxtNetvalue.Text = Convert.ToString(netrate * quantity * -1);
                    }
                    // Service tax uses the typed total when non-zero, otherwise the computed
                    // total, and is rounded to 2 places; STT is rounded to a whole number.
                    double lnServicetax = (tnBrokpercontgst == 0 ? totalbrok1 : tnBrokpercontgst) * servicetax / 100;

                    lnServicetax = Math.Round(lnServicetax, 2);
                    double lnSTT = Convert.ToDouble(transamt * stt / 100);
                    lnSTT = Math.Round(lnSTT, 0);

                    ntxtServicetax.Text = Convert.ToString(lnServicetax);
                    ntxtBrokpershare.Text = Convert.ToString(Math.Round(totalbrok, 4));
                    ntxtTotalbroker.Text = Convert.ToString(Math.Round(totalbrok1, 4));
                    ntxtSTTCharges.Text = Convert.ToString(lnSTT);
                    // With a typed total, tnBrokpercont becomes what the per-share part leaves
                    // over: typed 60 against 0.25 × 200 = 50 gives 10. The total box above was
                    // computed with the old value.
                    if (!string.IsNullOrWhiteSpace(ntxtValuebrok.Text))
                    {
                        tnBrokpercont = Convert.ToDouble(ntxtValuebrok.Text) - Math.Round(totalbrok * quantity, 4);
                    }

                    if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                        setGSTvalues();
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the three data requests for the row on one new client, and each reply binds one
        /// list to one grid. The busy indicator stays on until the order/trade reply arrives.
        /// tcCliTransferfile is empty unless a file was imported, so the option string then reads
        /// lcOption + "~~" + exchange.
        /// </summary>
        void FillGriddetails(Institutionalsumm loGridRow)
        {
            try
            {
                ((BusyIndicator)bsyIndctr).IsBusy = true;
                string vcProduct = "";
                loMainGridRow = new Institutionalsumm();
                loMainGridRow = loGridRow;
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetOrddetwithTradeCompleted += new EventHandler<GetOrddetwithTradeCompletedEventArgs>(loData_GetOrddetwithTradeCompleted);
                loData.GetOrddetwithTradeAsync(loGridRow.icExchCode, loGridRow.icBooktypecode, Convert.ToInt32(loGridRow.inVallan), loGridRow.icClientcode, loGridRow.icScripcode, Convert.ToInt16(loGridRow.inBlockdeal), loGridRow.inInstMark, loGridRow.icBuysell, loGridRow.inStrikeprice, loGridRow.icOptiontype, (lcOption.Equals("britsmbreak1437")) ? (0 == 1) : (1 == 1), lcOption, loGridRow.inProductcode);
                loData.GetOrderwisedetailsCompleted += new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);
                loData.GetOrderwisedetailsAsync(loGridRow.icExchCode, loGridRow.icBooktypecode, Convert.ToInt32(loGridRow.inVallan), loGridRow.icClientcode, loGridRow.icScripcode, Convert.ToInt16(loGridRow.inBlockdeal), loGridRow.inInstMark, loGridRow.icBuysell, loGridRow.inStrikeprice, loGridRow.icOptiontype, (lcOption.Equals("britsmbreak1437")) ? (0 == 1) : (1 == 1), lcOption, loGridRow.inProductcode);
                loData.GetClientCumulativeorddetCompleted += new EventHandler<GetClientCumulativeorddetCompletedEventArgs>(loData_GetClientCumulativeorddetCompleted);
                loData.GetClientCumulativeorddetAsync(loGridRow.icExchCode, loGridRow.icBooktypecode, Convert.ToInt32(loGridRow.inVallan), loGridRow.icClientcode, loGridRow.icScripcode, Convert.ToInt16(loGridRow.inBlockdeal), loGridRow.inInstMark, loGridRow.icBuysell, loGridRow.inStrikeprice, loGridRow.icOptiontype, (lcOption.Equals("britsmbreak1437")) ? (0 == 1) : (1 == 1), lcOption + "~" + tcCliTransferfile + "~" + ctxtexch.Text, loGridRow.inProductcode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the search succeeds, the chosen client's code and name go into the focused row and
        /// its editor reopens; lbcalledfromsearch is cleared only after the cells are written. A
        /// cancelled search reopens the client code editor.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            getClientlisttable loobj;
            try
            {
                if (completedWork)
                {
                    loobj = gcUds.GridControl.SelectedItem as getClientlisttable;
                    if (loobj != null)
                    {
                        grConClientCumulative.SetFocusedRowCellValue("cClientcode", loobj.OOWNCODE);
                        grConClientCumulative.SetFocusedRowCellValue("cClientname", loobj.FIBSACCT);
                        Action lscClosedropdown = () =>
                        {
                            grVwClientCumulative.ShowEditor();
                        };
                        MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                    }
                    lbcalledfromsearch = false;
                    gcUds.Hide();
                    completedWork = false;
                }
                else
                {
                    grConClientCumulative.CurrentColumn = grConClientCumulative.Columns["cClientcode"];
                    Action lscClosedropdown = () =>
                    {
                        grVwClientCumulative.ShowEditor();
                    };
                    MyExtendedMethods.BeginInvoke(Dispatcher, lscClosedropdown);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void SrchData_Closed(object sender, EventArgs e)
        {
            try
            {
                gcUds.Hide();
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests GST percentages for the header client code, not for a code typed into the grid.
        /// </summary>
        void Getgstvalues()
        {
            loData = ServiceFactory.CreateDayToDayClient();
            loData.getGstvaluesCompleted += new EventHandler<getGstvaluesCompletedEventArgs>(loData_getGstvaluesCompleted);
            loData.getGstvaluesAsync(ctxtClientcode.Text);
        }

        /// <summary>
        /// Each box gets total brokerage × its percentage / 100, rounded to 4 places, or 0 when the
        /// percentage is not positive; a total of 50 with 9 gives 4.5.
        /// </summary>
        void setGSTvalues()
        {
            ntxtcgstpercentage.Text = Convert.ToString((lnCGSTpercent > 0) ? Math.Round(Convert.ToDouble(ntxtTotalbroker.Text) * lnCGSTpercent / 100, 4) : 0);
            ntxtsgstpercentage.Text = Convert.ToString((lnSGSTpercent > 0) ? Math.Round(Convert.ToDouble(ntxtTotalbroker.Text) * lnSGSTpercent / 100, 4) : 0);
            ntxtigstpercentage.Text = Convert.ToString((lnIGSTpercent > 0) ? Math.Round(Convert.ToDouble(ntxtTotalbroker.Text) * lnIGSTpercent / 100, 4) : 0);
            ntxtugstpercentage.Text = Convert.ToString((lnUGSTpercent > 0) ? Math.Round(Convert.ToDouble(ntxtTotalbroker.Text) * lnUGSTpercent / 100, 4) : 0);
        }
        #region Events
        /// <summary>
        /// The product list replaces lcdpidcond with a filled combo. The client cumulative reply
        /// assigns lcdpidcond to the Productname column when it runs, so a product list arriving
        /// after that reply does not reach the column.
        /// </summary>
        void loData_getProductCompleted(object sender, getProductCompletedEventArgs e)
        {
            loData.getProductCompleted -= loData_getProductCompleted;
            try
            {
                _getProductDetails = new List<ProductMasterDetailSC>();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out _getProductDetails))
                    {
                        if (_getProductDetails.Count > 0)
                        {
                            lcdpidcond = new ComboBoxEditSettings();
                            lcdpidcond.ItemsSource = _getProductDetails;
                            lcdpidcond.DisplayMember = "Productname";
                            lcdpidcond.ValueMember = "Productname";
                            lcdpidcond.AutoComplete = true;
                            lcdpidcond.ImmediatePopup = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// GST percentages come from the first row of the reply; the boxes are refreshed when the
        /// total box is empty or positive.
        /// </summary>
        void loData_getGstvaluesCompleted(object sender, getGstvaluesCompletedEventArgs e)
        {

            try
            {
                loData.getGstvaluesCompleted -= new EventHandler<getGstvaluesCompletedEventArgs>(loData_getGstvaluesCompleted);
                List<OrderTradeDet> lgstper = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lgstper))
                    {
                        lnCGSTpercent = lgstper[0].nCGSTpercent;
                        lnSGSTpercent = lgstper[0].nSGSTpercent;
                        lnIGSTpercent = lgstper[0].nIGSTpercent;
                        lnUGSTpercent = lgstper[0].nUGSTpercent;
                        if (string.IsNullOrEmpty(ntxtTotalbroker.Text) || Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                        {
                            setGSTvalues();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save reply: the button and busy indicator are reset first. Success shows a message and,
        /// when it is closed with OK, sets lbTradeUpdate and closes the window. An error shows its
        /// text and leaves the window open for another try.
        /// </summary>
        void loData_ExcuteupdatetableCompleted(object sender, ExecuteInstupdateCompletedEventArgs e)
        {
            try
            {
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
                loData.ExecuteInstupdateCompleted -= loData_ExcuteupdatetableCompleted;
                if (e.Error == null)
                {
                    ErrorWindow.Result loResult = MessageHelper.Show("Trades Updated Successfully");
                    if (loResult == ErrorWindow.Result.Ok)
                    {
                        lbTradeUpdate = true;
                        Close();
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }

        /// <summary>
        /// Same success handling as the save reply, but without resetting the button or busy
        /// indicator outside the catch.
        /// </summary>
        void loData_ExecuteProcCashRestoremarketCompleted(object sender, ExecuteProcCashRestoremarketCompletedEventArgs e)
        {

            try
            {
                loData.ExecuteProcCashRestoremarketCompleted -= new EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs>(loData_ExecuteProcCashRestoremarketCompleted);
                if (e.Error == null)
                {
                    ErrorWindow.Result loResult = MessageHelper.Show("Trades Updated Successfully");
                    if (loResult == ErrorWindow.Result.Ok)
                    {
                        lbTradeUpdate = true;
                        Close();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }

        /// <summary>
        /// Takes the firm settings from the first row. These are three percentages for the
        /// brokerage, net rate and market bands, plus the institution rate and cash rate switches.
        /// </summary>
        void loData_GetfirmBehaviourCompleted(object sender, GetfirmBehaviourCompletedEventArgs e)
        {
            try
            {
                loData.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(loData_GetfirmBehaviourCompleted);
                List<FirmBehaviour> lFirmBehv = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lFirmBehv))
                    {
                        tnIncedecBrokerage = lFirmBehv[0].Incdecbrokerage;
                        tnIncdecNet = lFirmBehv[0].IncdecNet;
                        tnIncedecMarket = lFirmBehv[0].IncdecMarket;
                        tnInstitutionrateupdate = lFirmBehv[0].Institutionrateupdate;
                        tnDisallowCashinstrate = lFirmBehv[0].DisallowCashinstrate;
                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Net rate reply. The local Fillgrid hides the field of that name, so this reply does not
        /// touch the order/trade list. A valid rate and the last looked-up client name go into the
        /// focused row, and SetOtherBrokerage then refreshes the boxes.
        /// </summary>
        void loData_GetnetRateCompleted(object sender, GetnetRateCompletedEventArgs e)
        {
            loData.GetnetRateCompleted -= new EventHandler<GetnetRateCompletedEventArgs>(loData_GetnetRateCompleted);
            List<OrderTradeDet> Fillgrid = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out Fillgrid))
                {
                    if (Fillgrid != null && Fillgrid.Count > 0)
                        tnFinalNetrate = Fillgrid[0].Netrate;

                    // Without rows, tnFinalNetrate keeps its previous value, which is then checked
                    // and written.
                    CheckNetrate(tnFinalNetrate);
                    if (!lcErrorOccured)
                    {
                        grConClientCumulative.SetCellValue(grVwClientCumulative.FocusedRowHandle, grConClientCumulative.Columns["Netrate"], tnFinalNetrate);
                        grConClientCumulative.SetCellValue(grVwClientCumulative.FocusedRowHandle, grConClientCumulative.Columns["cClientname"], tcclientname);
                    }
                    OrderTradeDet loOrdGridrow = grVwClientCumulative.FocusedRowData.Row as OrderTradeDet;
                    SetOtherBrokerage(loOrdGridrow);
                }
            }
        }

        /// <summary>
        /// Client lookup reply. In search mode the list fills the search grid. Otherwise the first
        /// match supplies the name, participant id, branch and the State value for the TurnBrok
        /// column. A net rate request then follows with the row's market rate and quantity. A
        /// failed reply moves focus to the client code column.
        /// </summary>
        void loData_getcheckedclientCompleted(object sender, getcheckedclientCompletedEventArgs e)
        {
            try
            {
                loData.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loData_getcheckedclientCompleted);
                List<getClientlisttable> lClientList = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lClientList, true))
                {
                    if (lbcalledfromsearch)
                    {
                        gcUds.GridControl.ShowLoadingPanel = false;
                        gcUds.ItemsSource = "";
                        gcUds.ItemsSource = lClientList;
                    }
                    else
                    {
                        tcclientname = lClientList[0].FIBSACCT;
                        ctxtParticipantid.Text = lClientList[0].SUBCODE;
                        grConClientCumulative.SetCellValue(grVwClientCumulative.FocusedRowHandle, grConClientCumulative.Columns["cClientname"], tcclientname);
                        grConClientCumulative.SetCellValue(grVwClientCumulative.FocusedRowHandle, grConClientCumulative.Columns["Brcode"], lClientList[0].BRCODE);
                        grConClientCumulative.SetCellValue(grVwClientCumulative.FocusedRowHandle, grConClientCumulative.Columns["TurnBrok"], lClientList[0].State);
                        string clientname = ((OrderTradeDet)grConClientCumulative.CurrentItem).cClientcode;
                        double marketrate = ((OrderTradeDet)grConClientCumulative.CurrentItem).Marketrate;
                        int qty = Convert.ToInt32(((OrderTradeDet)grConClientCumulative.CurrentItem).Quantity);
                        GetNetrate(clientname, marketrate, qty);
                    }
                }
                else if (grConClientCumulative != null && grConClientCumulative.Columns.Count > 0)
                {
                    grConClientCumulative.CurrentColumn = grConClientCumulative.Columns["cClientcode"];
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Order/trade reply: clears the busy indicator, enables StraightThrough and sets
        /// lbAsynchmethodfinish. The first row with a positive BrokCont sets tnBrokpercont, which
        /// is added to a positive total already shown, so 50 with 15 becomes 65.
        /// </summary>
        void loData_GetOrddetwithTradeCompleted(object sender, GetOrddetwithTradeCompletedEventArgs e)
        {
            try
            {
                loData.GetOrddetwithTradeCompleted -= new EventHandler<GetOrddetwithTradeCompletedEventArgs>(loData_GetOrddetwithTradeCompleted);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
                btnBasic.EnableButton(ButtonType.StraightThrough, true);
                lbAsynchmethodfinish = true;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out Fillgrid))
                    {
                        grConInstTradeTransfer.ItemsSource = Fillgrid;
                        foreach (OrderTradeDet lItem in Fillgrid)
                        {
                            if (lItem.BrokCont > 0)
                            {
                                tnBrokpercont = lItem.BrokCont;
                                break;
                            }
                        }
                        if (!string.IsNullOrEmpty(ntxtTotalbroker.Text) && Convert.ToDouble(ntxtTotalbroker.Text) > 0 && tnBrokpercont > 0)
                        {
                            ntxtTotalbroker.Text = ((Math.Round(Convert.ToDouble(ntxtTotalbroker.Text), 4) + tnBrokpercont)).ToString();
                            if (Convert.ToDouble(ntxtTotalbroker.Text) > 0)
                                setGSTvalues();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }

        /// <summary>
        /// The order-wise reply fills Fillgrid1 and its grid; these rows' ticks drive the split
        /// calculations.
        /// </summary>
        void loData_GetOrderwisedetailsCompleted(object sender, GetOrderwisedetailsCompletedEventArgs e)
        {
            try
            {
                loData.GetOrderwisedetailsCompleted -= new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out Fillgrid1))
                    {
                        grConOrderwiseScripSplit.ItemsSource = Fillgrid1;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }

        /// <summary>
        /// Client cumulative reply. An empty result stops here and leaves the grid and limits
        /// unchanged. Otherwise the first row takes the header turnover flag and ex-lot quantity,
        /// its product name is looked up, and _listClientcumulative is rebuilt. The bands are set
        /// as the base minus and plus the firm percentage, so market 200 with 5 gives 190 to 210.
        /// </summary>
        void loData_GetClientCumulativeorddetCompleted(object sender, GetClientCumulativeorddetCompletedEventArgs e)
        {
            try
            {
                loData.GetClientCumulativeorddetCompleted -= new EventHandler<GetClientCumulativeorddetCompletedEventArgs>(loData_GetClientCumulativeorddetCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out Fillgrid2))
                    {
                        if (Fillgrid2.Count == 0)
                        {
                            return;
                        }
                        // Only the first row gets the header's turnover flag and the full ex-lot
                        // quantity.
                        Fillgrid2[0].TurnBrok = lcTurnFlag;
                        Fillgrid2[0].nExLotQuantity = lnExLotquantity;
                        grConClientCumulative.ItemsSource = Fillgrid2;

                        if (grConClientCumulative.ItemsSource != null)
                        {
                            grConClientCumulative.Columns["Productname"].EditSettings = lcdpidcond;
                            // The name is taken from the product master when the product code is
                            // found there.
                            List<ProductMasterDetailSC> lproduct = _getProductDetails.Where(p => p.Productcode.Equals(Fillgrid2[0].inProduct)).ToList();

                            if (lproduct.Count > 0)
                                Fillgrid2[0].Productname = lproduct[0].Productname;
                            grConClientCumulative.ItemsSource = Fillgrid2;
                        }
                        // Rebuilding here discards earlier splits, for example after an import.
                        _listClientcumulative = new ObservableCollection<OrderTradeDet>(Fillgrid2);

                        if (lcBuySell.Equals("B"))
                        {
                            // The side picks whether the loaded total shows as bought or sold; the
                            // same total becomes tnTotalqty.
                            ntxtboughtqty.Text = Convert.ToString(Fillgrid2.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                            tnTotalqty = Convert.ToDouble(ntxtboughtqty.Text);
                        }
                        else
                        {
                            ntxtsoldqty.Text = Convert.ToString(Fillgrid2.Sum(OrderTradeDet => OrderTradeDet.Quantity));
                            tnTotalqty = Convert.ToDouble(ntxtsoldqty.Text);
                        }
                        // The balance starts equal to the full loaded quantity.
                        ntxtbalanceqty.Text = Convert.ToString(Fillgrid2.Sum(OrderTradeDet => OrderTradeDet.Quantity));


                        tnNetrate = Fillgrid2[0].Netrate;
                        tnMarketrate = Fillgrid2[0].Marketrate;
                        ntxtServicetax.Text = Convert.ToString(Fillgrid2[0].Servicetax);
                        ntxtSTTCharges.Text = Convert.ToString(Math.Round(Fillgrid2[0].STTExcashdel, 0));
                        tnlowMarket = tnMarketrate - ((tnMarketrate * tnIncedecMarket) / 100);
                        tnHigheMarket = tnMarketrate + ((tnMarketrate * tnIncedecMarket) / 100);
                        // calculateBrok uses tnNetrate and tnMarketrate, just set from the first
                        // row.
                        calculateBrok();
                        tnlowBrokerage = tnBrokerage - ((tnBrokerage * tnIncedecBrokerage) / 100);
                        tnHighBrokerage = tnBrokerage + ((tnBrokerage * tnIncedecBrokerage) / 100);
                        tnlowNetrate = tnNetrate - ((tnNetrate * tnIncdecNet) / 100);
                        tnHighNetrate = tnNetrate + ((tnNetrate * tnIncdecNet) / 100);
                        // Row 0 of the grid is the first cumulative row, just bound.
                        SetOtherBrokerage(grConClientCumulative.GetRow(0) as OrderTradeDet);
                        // Replaces the total that SetOtherBrokerage just showed with rounded
                        // per-share brokerage × total quantity, without tnBrokpercont.
                        ntxtTotalbroker.Text = (Math.Round(tnBrokerage, 4) * Math.Round(tnTotalqty, 4)).ToString();
                        ntxtTotalqty.Text = Convert.ToString(Convert.ToInt32(_listClientcumulative.Sum(x => x.Quantity)));
                        // GST percentages are requested last so their reply applies them to the
                        // total set above.
                        Getgstvalues();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                ((BusyIndicator)bsyIndctr).IsBusy = false;
            }
        }
        #endregion


        /// <summary>
        /// Unload cleanup: detaches reply handlers from the current loData and aborts it. It also
        /// detaches grid and box handlers, clears and nulls the lists, and nulls the controls.
        /// </summary>
        private void Form_Unload(object sender, RoutedEventArgs e)
        {
            if (loData != null)
            {
                loData.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loData_getcheckedclientCompleted);
                loData.ExecuteInstupdateCompleted -= new EventHandler<ExecuteInstupdateCompletedEventArgs>(loData_ExcuteupdatetableCompleted);
                loData.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loData_getcheckedclientCompleted);
                loData.getGstvaluesCompleted -= new EventHandler<getGstvaluesCompletedEventArgs>(loData_getGstvaluesCompleted);
                loData.ExecuteProcCashRestoremarketCompleted -= new EventHandler<ExecuteProcCashRestoremarketCompletedEventArgs>(loData_ExecuteProcCashRestoremarketCompleted);
                loData.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(loData_GetfirmBehaviourCompleted);
                loData.GetnetRateCompleted -= new EventHandler<GetnetRateCompletedEventArgs>(loData_GetnetRateCompleted);
                loData.GetOrddetwithTradeCompleted -= new EventHandler<GetOrddetwithTradeCompletedEventArgs>(loData_GetOrddetwithTradeCompleted);
                loData.GetOrderwisedetailsCompleted -= new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);
                loData.GetClientCumulativeorddetCompleted -= new EventHandler<GetClientCumulativeorddetCompletedEventArgs>(loData_GetClientCumulativeorddetCompleted);
                loData.getProductCompleted -= loData_getProductCompleted;
                // Abort closes the client's channel at once without waiting for calls still open.
                loData.Abort();
                loData = null;
            }
            grConClientCumulative.CurrentItemChanged -= new CurrentItemChangedEventHandler(grVwClientCumulative_FocusedRowChanged);
            grVwOrderwiseScripSplit.CellValueChanged -= new CellValueChangedEventHandler(grVwOrderwiseScripSplit_Cellvaluechanged);
            grVwClientCumulative.CellValueChanged -= new CellValueChangedEventHandler(grVwClientCumulative_CellvalueChanged);
            ntxtValuebrok.LostFocus -= new RoutedEventHandler(ntxtValuebrok_Lostfocus);

            lcSaudatype = lcBuySell = tcclientname = lcBooktypecode = lcScripcode = lcScripname = lcParticipant = null;
            lcBroughtForward = clientcode = ordernumber = quantity = tcOldClientid = lcOperation = lcTurnFlag = lcOption = lcBrincDec = lcRoundoff = lcBrok2dig = lcNetincrement = lcNet4 = null;
            if (grdColumnGenerate != null)
                grdColumnGenerate = null;
            _listspecbrok.Clear(); _listspecbrok = null;
            _listClientcumulative.Clear(); _listClientcumulative = null;
            Fillgrid2.Clear(); Fillgrid2 = null;
            Fillgrid1.Clear(); Fillgrid1 = null;
            Fillgrid.Clear(); Fillgrid = null;
            _listclient.Clear(); _listclient = null;
            _Combolistclient.Clear(); _Combolistclient = null;
            _getProductDetails.Clear(); _getProductDetails = null;
            if (gcUds != null)
            {
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.Closed -= new EventHandler(SrchData_Closed);
                gcUds.ItemsSource = null;
                gcUds.GridControl.Columns.Clear();
                gcUds = null;
            }
            loMaingridrow = null;
            lcclientcode.Clear(); lcclientcode = null;
            lcclientname.Clear(); lcclientname = null;
            lcOrdernumber.Clear(); lcOrdernumber = null;
            lcOrdertime.Clear(); lcOrdertime = null;
            lcUpdateInsert.Clear(); lcUpdateInsert = null;
            lcBranchcode.Clear(); lcBranchcode = null;
            lcSpecialind.Clear(); lcSpecialind = null;
            lcTerminalnumber.Clear(); lcTerminalnumber = null;
            lcTradernumber.Clear(); lcTradernumber = null;
            lcTradetime.Clear(); lcTradetime = null;
            lcCTCLterminalid.Clear(); lcCTCLterminalid = null;
            lcCTCTLOrdernumber.Clear(); lcCTCTLOrdernumber = null;
            lcOptiontype.Clear(); lcOptiontype = null;
            lnMarketrate.Clear(); lnMarketrate = null;
            lnNetrate.Clear(); lnNetrate = null;
            lnStrikeprice.Clear(); lnStrikeprice = null;
            lnBrokcont.Clear(); lnBrokcont = null;
            lnQuantity.Clear(); lnQuantity = null;
            lnTransaction.Clear(); lnTransaction = null;
            lnSubTransaction.Clear(); lnSubTransaction = null;
            lnInstmark.Clear(); lnInstmark = null;
            lnInstlot.Clear(); lnInstlot = null;
            loMainGridRow = null;
            dtpTransactiondate = null;
            chkenablefamilysearch = null;
            if (cboSpecialbrok != null)
            {
                cboSpecialbrok.DataContext = null;
                cboSpecialbrok.ItemsSource = null;
                cboSpecialbrok.DisplayMember = null;
                cboSpecialbrok.ValueMember = null;
                cboSpecialbrok = null;
            }
            ctxtexch.Text = ctxtBooktype.Text = ctxtSettlement.Text = ctxtInstitutionalmarker.Text = ctxtClientcode.Text = ctxtclientname.Text = ntxtboughtqty.Text = ntxtsoldqty.Text = ntxtbalanceqty.Text = ntxtTotalqty.Text = ntxtBrokpershare.Text = ntxtTotalbroker.Text = ntxtbuyvalue.Text = ntxtSellvalue.Text = ntxtNetvalue.Text = ntxtServicetax.Text = ntxtSTTCharges.Text = ntxtcgstpercentage.Text = ntxtsgstpercentage.Text = ntxtigstpercentage.Text = ntxtugstpercentage.Text = ctxtParticipantid.Text = ntxtValuebrok.Text = ntxtSpecialbrok.Text = null;
            ctxtexch = ctxtBooktype = ctxtSettlement = ctxtInstitutionalmarker = ctxtClientcode = ctxtclientname = ntxtboughtqty = ntxtsoldqty = ntxtbalanceqty = ntxtTotalqty = ntxtBrokpershare = ntxtTotalbroker = ntxtbuyvalue = ntxtSellvalue = ntxtNetvalue = ntxtServicetax = ntxtSTTCharges = ntxtcgstpercentage = ntxtsgstpercentage = ntxtigstpercentage = ntxtugstpercentage = ctxtParticipantid = ntxtValuebrok = ntxtSpecialbrok = null;

            if (grConInstTradeTransfer != null)
            {
                grConInstTradeTransfer.DataContext = null;
                grConInstTradeTransfer.TotalSummary.Clear();
                grConInstTradeTransfer.ItemsSource = null;
                grConInstTradeTransfer.Columns.Clear();
                grConInstTradeTransfer = null;
                grVwInstTradeTransfer = null;
            }
            if (grConOrderwiseScripSplit != null)
            {
                grConOrderwiseScripSplit.DataContext = null;
                grConOrderwiseScripSplit.TotalSummary.Clear();
                grConOrderwiseScripSplit.ItemsSource = null;
                grConOrderwiseScripSplit.Columns.Clear();
                grConOrderwiseScripSplit = null;
                grVwOrderwiseScripSplit = null;
            }
            if (grConClientCumulative != null)
            {
                grConClientCumulative.DataContext = null;
                grConClientCumulative.TotalSummary.Clear();
                grConClientCumulative.ItemsSource = null;
                grConClientCumulative.Columns.Clear();
                grConClientCumulative = null;
                grVwClientCumulative = null;
            }
            DataContext = null;
            Mainlauout.DataContext = null;
            bsyIndctr.Style = null;
        }
    }
}
