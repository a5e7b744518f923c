/*
 * Runs a delivery-markup screen in one of two modes: scrip mode by default, or client mode when
 * built with the form name brCommodityD1200. The mode decides which code combo is shown, which
 * grid columns exist and which tag goes with the upload. Leaving the transaction date loads
 * commodity settlements, and picking a settlement loads the client and scrip lists. Refresh then
 * fetches positions for the chosen code into a grid where Delivery can be edited. Save checks each
 * row's Delivery against its net quantity, asks for confirmation, compresses the rows, uploads
 * them as a file and asks the service to process that file. Each service call shown creates a
 * fresh client and wires a completion handler that detaches itself, with IsLoading set around the
 * wait.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using FenraTo.DayToDayProxy;
using System.Linq.Expressions;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Core.Native;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using AppControls;
using System.Windows.Threading;
using Model;
using TalteTra;
using System.ServiceModel;
using System.Windows.Threading;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.CF_Value_Markup.Commodities_Delivery
{
    public partial class ScripWiseDeliveryMarkup : AppControls.BaseControl, IBaseControl
    {
        #region Local Variable
        /// <summary>
        /// Set to "Save" or "Refresh" by the navigator lambdas just before the matching click
        /// method runs, and set to null in Dispose.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Replaced with a new client on every DayToDay call, so a completion handler always
        /// detaches from whatever client this field holds when the handler runs.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        MainReportsServiceClient loMainWebSrv = null;
        /// <summary>
        /// Client and scrip caches filled together by the client-list completion handler;
        /// RefreshClick checks typed codes against them, and a null cache counts as no match.
        /// </summary>
        List<ClientInfo> _listClient = null;
        List<Scriplist> _listScrip = null;
        /// <summary>
        /// Kept in a field so the upload handlers can detach themselves and so Dispose can detach
        /// them.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// The form name given to the constructor; every branch between client mode and scrip mode
        /// compares it with brCommodityD1200.
        /// </summary>
        String OptionName = String.Empty;
        #endregion
        #region Constructor

        /// <summary>
        /// The visibility settings come first so the default is scrip mode; client mode then
        /// overrides them. The columns are built only after OptionName is set because the column
        /// list depends on it.
        /// </summary>
        public ScripWiseDeliveryMarkup(String FormName)
        {
            InitializeComponent();
            this._CurrActionControl = navCrud;
            OptionName = FormName;
            ccboScripCode.Visibility = lcAcccode.Visibility = Visibility.Visible;
            ccboScripCodeClient.Visibility = lcAcccodeclient.Visibility = Visibility.Collapsed; 
            // Client mode shows the client combo under a "Client Code" label, hides the
            // rate-of-amount field and gives the grid a different report code.
            if (OptionName.Equals("brCommodityD1200"))
            {
                ccboScripCode.Visibility = lcAcccode.Visibility = Visibility.Collapsed;
                ccboScripCodeClient.Visibility = lcAcccodeclient.Visibility = Visibility.Visible;
                lcAcccodeclient.Label = "Client Code";
                ctxtScripName.NullText = "Client Name";
                lytRateofAmount.Visibility = Visibility.Collapsed;
                grvScripWise.ReportCode = "548";
            }
            GridColumnGenerator(OptionName);
            dtTransactionDate.DateTime = System.DateTime.Now;
            // The focus call is queued on the dispatcher so it runs after the control has finished
            // loading, not inside the constructor.
            this.Dispatcher.BeginInvoke(() => { dtTransactionDate.Focus(); });
            // Each navigator callback records the CRUD state, runs the handler and returns true.
            navCrud.SaveFunc = () => { CurrCRUDState = "Save"; SaveClick(); return true; };
            navCrud.RefreshFunc = () => { CurrCRUDState = "Refresh"; RefreshClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            // View stays disabled until a refresh returns rows; the role flag in that reply then
            // decides it.
            navCrud.EnableButton(ButtonType.View, false);
            ShortCutBind();
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            // Each entry is one row of the shortcut help grid: the action, its key chord and a
            // description. Only the Save row carries a fourth value.
            List<tbllds> licollection = new List<tbllds>();
            licollection.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            licollection.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DELIVERYMARKUP" });
            ShortcutKeyInfo.FillGrid(licollection, true);
        }
        #endregion

        #region Events
        /// <summary>
        /// Handles the reply to the request made in CallChangedFocus. The reply holds two
        /// compressed lists, and only the one for the current mode is bound to a combo.
        /// </summary>
        private void loWebSrv_getClientlisttableCompleted(object sender, FenraTo.DayToDayProxy.getClientlisttableCompletedEventArgs e)
        {
            // Detached first, so this client instance never runs this handler again.
            loWebSrv.getClientlisttableCompleted -= new EventHandler<FenraTo.DayToDayProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
            try
            {
                IsLoading = false;
                List<ListContainer> lolist = new List<ListContainer>();
                // A service error or a failed decode clears both code combos and the name box,
                // then stops.
                if (!DeCompressor.ErrorHandle(e.Error, string.Empty) || !DeCompressor.Execute<List<ListContainer>>(e.Result, out lolist))
                {
                    ccboScripCode.ItemsSource = ccboScripCodeClient.ItemsSource = null;
                    ctxtScripName.Text = string.Empty;
                    return;
                }

                // Index 0 holds clients and index 1 holds scrips. Both are decoded and cached in
                // either mode, because RefreshClick validates against the cache for its own mode.
                _listClient = DeCompressor.Execute<List<ClientInfo>>(lolist[0].ListItem);
                _listScrip = DeCompressor.Execute<List<Scriplist>>(lolist[1].ListItem);

                if (OptionName.Equals("brCommodityD1200"))
                {
                    // On a non-empty list the first entry is preselected and its name shown. On an
                    // empty list only a message appears, and the combo's existing items are left
                    // in place.
                    if (_listClient.Count > 0)
                    {
                        ccboScripCodeClient.ItemsSource = _listClient;
                        ccboScripCodeClient.DisplayMember = "CLIENTCODE";
                        ccboScripCodeClient.ValueMember = "CLIENTCODE";
                        ctxtScripName.Text = _listClient[0].CLIENTNAME;
                        ccboScripCodeClient.SelectedIndex = 0;
                    }
                    else
                    {
                        ccboScripCodeClient.ItemContainerStyle = null;
                        MessageHelper.Show("Clients does not exist for the criteria selected by you.");
                        return;
                    }
                }
                else
                {
                    if (_listScrip.Count > 0)
                    {
                        ccboScripCode.ItemsSource = _listScrip;
                        ccboScripCode.DisplayMember = "SCRIPCODE";
                        ccboScripCode.ValueMember = "SCRIPCODE";
                        ctxtScripName.Text = _listScrip[0].SCRIPNAME;
                        ccboScripCode.SelectedIndex = 0;
                    }
                    else
                    {
                        ccboScripCode.ItemContainerStyle = null;
                        MessageHelper.Show("Security Code does not exist for the criteria selected by you.");
                        return;
                    }
                } 
            }
            catch (Exception ex) { IsLoading = false; LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Builds the grid columns from six pipe-delimited strings. Entry i of each string
        /// describes column i: caption, field name, visibility (Y/N), width, type code and sum flag
        /// (Y/N). How the codes are read is left to SearchBox.Generate.
        /// </summary>
        private void GridColumnGenerator(String FormName)
        {
            try
            {
                grdScripWsie.Columns.Clear();

                // Client mode appends one more entry to each string for the editable RateOfAmount
                // column. An added column needs an entry in every string, or the lists fall out of
                // step.
                String Fieldcaption = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                Fieldcaption += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                Fieldcaption += "Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                Fieldcaption += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                Fieldcaption += "TradeablLot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|Product Code|Operation|";
                Fieldcaption += "Purchase Qty|Purchase Value|Purchase Average|Sales Qty|Sales Value|Sales Average|";
                Fieldcaption += "Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit/Loss|BookType Code|Delivery";
                if (FormName.Equals("brCommodityD1200"))
                    Fieldcaption += "|Rate Of Amount";

                String Fieldname = "TermCode|BrCode|Family|SubCode|SubFamily|";
                Fieldname += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                Fieldname += "TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                Fieldname += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                Fieldname += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|ProductCode|Operation|";
                Fieldname += "PurchaseQty|PurchaseValue|PurchaseAverage|SalesQty|SalesValue|SalesAverage|";
                Fieldname += "NetQty|NetValue|NetAverage|MarketRate|MarketValue|ProfitLoss|BookTypeCode|Delivery";
                if (FormName.Equals("brCommodityD1200"))
                    Fieldname += "|RateOfAmount";

                String FieldVisibility = string.Empty;
                // Client mode uses its own visibility list, which ends with the extra Y for Rate
                // Of Amount.
                if (FormName.Equals("brCommodityD1200")) {
                    FieldVisibility = "N|N|N|N|N|";
                    FieldVisibility += "N|N|N|N|";
                    FieldVisibility += "N|N|N|N|Y|Y|N|N|N|N|";
                    FieldVisibility += "N|N|N|N|N|";
                    FieldVisibility += "N|N|N|N|N|N|N|N|";
                    FieldVisibility += "Y|Y|N|Y|Y|N|";
                    FieldVisibility += "Y|Y|N|Y|Y|N|N|Y|Y"; }
                else {
                    FieldVisibility = "N|N|N|N|N|";
                    FieldVisibility += "N|N|N|N|";
                    FieldVisibility += "N|N|N|N|N|N|Y|Y|N|N|";
                    FieldVisibility += "N|N|N|N|N|";
                    FieldVisibility += "N|N|N|N|N|N|N|N|";
                    FieldVisibility += "Y|Y|N|Y|Y|N|";
                    FieldVisibility += "Y|Y|N|Y|Y|N|N|Y";
                }
                String Fieldwidth = "80|80|80|80|80|";
                Fieldwidth += "80|80|80|80|";
                Fieldwidth += "80|80|80|87|90|150|80|150|40|70|";
                Fieldwidth += "30|80|80|80|80|";
                Fieldwidth += "80|80|80|80|80|80|80|80|";
                Fieldwidth += "100|100|100|100|100|100|";
                Fieldwidth += "100|100|100|80|100|100|100|100";
                if (FormName.Equals("brCommodityD1200"))
                    Fieldwidth += "|100";

                String FieldType = "C|C|C|C|C|";
                FieldType += "C|C|C|C|";
                FieldType += "D|C|C|C|C|C|C|C|N|N4|";
                FieldType += "C|C|N|N|N|";
                FieldType += "C|N|N|N|N|DT|C|N|";
                FieldType += "N3|N2|N4|N3|N2|N4|";
                FieldType += "N3|N2|N4|N2|N2|N2|C|N";
                if (FormName.Equals("brCommodityD1200"))
                    FieldType += "|N2";

                String Fieldsum = "N|N|N|N|N|";
                Fieldsum += "N|N|N|N|";
                Fieldsum += "N|N|N|N|N|N|N|N|N|N|N|";
                Fieldsum += "N|N|N|N|N|";
                Fieldsum += "N|N|N|N|N|N|N|";
                Fieldsum += "Y|Y|N|Y|Y|N|";
                Fieldsum += "Y|Y|N|N|Y|Y|N|N";
                if (FormName.Equals("brCommodityD1200"))
                    Fieldsum += "|N";

                // The SearchBox exists only to generate the columns onto grdScripWsie; it is
                // disposed as soon as Generate returns. Any exception here is shown to the user,
                // not logged.
                using (SearchBox source = new SearchBox())
                {
                    source.Generate(Fieldcaption, Fieldname, FieldVisibility, Fieldwidth, FieldType, Fieldsum, grdScripWsie, "", false, string.Empty, string.Empty);
                }
            }
            catch (Exception ex) { MessageHelper.Show(ex.Message); }
        }
        /// <summary>
        /// Checks the inputs and then requests positions for the chosen code and settlement; the
        /// reply is handled in loWebSrv_getNoDeliveryInformationCompleted.
        /// </summary>
        private void RefreshClick()
        {
            IsLoading = true;
            // The grid is set to an empty list before validation, so rows from an earlier refresh
            // disappear even when validation fails.
            grdScripWsie.ItemsSource = new List<NotionalProfitLossDerEntity>();
            string resultStr = string.Empty;
            if (OptionName.Equals("brCommodityD1200"))
            {
                if (string.IsNullOrEmpty(ccboScripCodeClient.Text))
                {
                    MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem", ccboScripCodeClient);
                    IsLoading = false;
                    return;
                }
            }
            else
            {
                if (string.IsNullOrEmpty(ccboScripCode.Text))
                {
                    MessageHelper.Show("Scrip Code cannot be Left Empty", "Scrip Code Problem", ccboScripCode);
                    IsLoading = false;
                    return;
                }
            }

            if (OptionName.Equals("brCommodityD1200"))
            {
                // Counts cached entries whose code exactly equals the typed text, case-sensitive.
                // Zero, or a cache never filled, rejects the refresh.
                int count = _listClient == null ? 0 : _listClient.Where(p => p.CLIENTCODE.Equals(ccboScripCodeClient.Text)).Select(p => p.CLIENTCODE).Count();
                if (count <= 0)
                {
                    IsLoading = false;
                    MessageHelper.Show("Client Code does not exist in the Company Master", "Client Code Problem");
                    return;
                }
                // The selected settlement must be a getSettlementMaster; an empty selection stops
                // the refresh with a message focused on the combo.
                getSettlementMaster loSelectedCaltatra = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (loSelectedCaltatra == null)
                {
                    IsLoading = false;
                    MessageHelper.Show("Settlement cannot be Left Empty", "Settlement Problem", cboExchangeBooktype);
                    return;
                }
                // The settlement goes to the service as one comma-joined string of exchange code,
                // group code and VALLAN, for example "X,FU,V" for those three values.
                string Cs_for_excp = loSelectedCaltatra.EXCHCODE + "," + loSelectedCaltatra.GROUPCODE + "," + loSelectedCaltatra.VALLAN;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getNoDeliveryInformationCompleted +=new EventHandler<getNoDeliveryInformationCompletedEventArgs>(loWebSrv_getNoDeliveryInformationCompleted);
                // The typed code, the form name and the settlement string are sent, with the reply
                // wired just before the call.
                loWebSrv.getNoDeliveryInformationAsync(ccboScripCodeClient.Text, OptionName, Cs_for_excp);
                loSelectedCaltatra = null;
            }
            else 
            {
                // Scrip mode repeats the client branch against the scrip cache and the scrip
                // combo.
                int count = _listScrip == null ? 0 : _listScrip.Where(p => p.SCRIPCODE.Equals(ccboScripCode.Text)).Select(p => p.SCRIPCODE).Count();
                if (count <= 0)
                {
                    IsLoading = false;
                    MessageHelper.Show("Security Code does not exist in the Company Master", "Security Code Problem");
                    IsLoading = false;
                    return;
                }
                getSettlementMaster loSelectedCaltatra = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (loSelectedCaltatra == null)
                {
                    IsLoading = false;
                    MessageHelper.Show("Settlement cannot be Left Empty", "Settlement Problem", cboExchangeBooktype);
                    return;
                }
                string Cs_for_excp = loSelectedCaltatra.EXCHCODE + "," + loSelectedCaltatra.GROUPCODE + "," + loSelectedCaltatra.VALLAN;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getNoDeliveryInformationCompleted += new EventHandler<getNoDeliveryInformationCompletedEventArgs>(loWebSrv_getNoDeliveryInformationCompleted);
                loWebSrv.getNoDeliveryInformationAsync(ccboScripCode.Text, OptionName, Cs_for_excp);
                loSelectedCaltatra = null;
            }
        }
        /// <summary>
        /// Runs once the compressed rows file has been uploaded. It asks the service to process
        /// that file, using the uploaded item's name.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            IsLoading = true;
            try
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.GetXMLFileNameCompleted += new EventHandler<GetXMLFileNameCompletedEventArgs>(loWebSrv_GetXMLFileNameCompleted);
                
                // Client mode always sends the rate "0.00" with the tag CLIENT. Scrip mode sends
                // the typed rate, or "0.00" when it is blank, with the tag SCRIP.
                if (OptionName.Equals("brCommodityD1200"))
                    loWebSrv.GetXMLFileNameAsync(e.ItemInfo.Name, "0.00", "CLIENT");
                else                   
                loWebSrv.GetXMLFileNameAsync(e.ItemInfo.Name, string.IsNullOrWhiteSpace(ctxtRateOfAmount.Text) ? "0.00" : ctxtRateOfAmount.Text, "SCRIP");
            }
            catch (Exception ex) { IsLoading = false; LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Ends the save. Only the exact string "True" counts as success, and success clears the
        /// grid so the same rows are not saved twice from the screen.
        /// </summary>
        private void loWebSrv_GetXMLFileNameCompleted(object sender, GetXMLFileNameCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.GetXMLFileNameCompleted -= new EventHandler<GetXMLFileNameCompletedEventArgs>(loWebSrv_GetXMLFileNameCompleted);
            try
            {
                if (e.Result.Equals("True"))
                {
                    grdScripWsie.ItemsSource = null;
                    MessageHelper.Show("Record Saved Successfully", "Message", dtTransactionDate);
                }
                else
                    MessageHelper.Show("Record cannot be Inserted", "Message", dtTransactionDate);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Detaches itself and shows the upload error text; IsLoading is not touched here.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Fills the grid from the positions reply. A transport error is shown and ends the handler
        /// before any decoding.
        /// </summary>
        private void loWebSrv_getNoDeliveryInformationCompleted(object sender, getNoDeliveryInformationCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getNoDeliveryInformationCompleted -= new EventHandler<getNoDeliveryInformationCompletedEventArgs>(loWebSrv_getNoDeliveryInformationCompleted);
            List<NotionalProfitLossDerEntity> lolist = new List<NotionalProfitLossDerEntity>();
            try
            {
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                else
                {
                    // A decode failure clears the settlement combo and sends focus back to the
                    // date, so the settlement flow starts again.
                    if (!DeCompressor.ErrorHandle(e.Error, string.Empty) || !DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(e.Result, out lolist))
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        this.Dispatcher.BeginInvoke(() => { dtTransactionDate.Focus(); });
                        return;
                    }
                    else
                    {
                        // An empty list changes nothing, so the grid keeps the empty list set in
                        // RefreshClick and the inputs stay enabled.
                        if(lolist.Count > 0)
                        {
                            // The first role flag from the reply, converted to bool, enables or
                            // disables View.
                            bool buttonRights = Convert.ToBoolean(e.RoleButton[0]);
                            navCrud.EnableButton(ButtonType.View, buttonRights);
                            grdScripWsie.ItemsSource = lolist;
                            // Delivery is made editable here, and so is RateOfAmount in client
                            // mode; the column names must match the field names in
                            // GridColumnGenerator.
                            grdScripWsie.Columns["Delivery"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            if (OptionName.Equals("brCommodityD1200"))
                                grdScripWsie.Columns["RateOfAmount"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                            // Opening the Delivery editor is queued so it runs after the grid has
                            // bound the new rows.
                            this.Dispatcher.BeginInvoke(() => 
                            {
                                grvScripWise.ShowEditor("Delivery");
                            });

                            // Locks the date, settlement and scrip combos. They stay locked until
                            // the No branch of Proceed enables them again.
                            EnableDisable(false);
                        }
                    } 
                }   
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Disables the date, settlement and scrip-code controls. The client combo and the rate
        /// field are not touched.
        /// </summary>
        public void EnableDisable(bool Status)
        {
            dtTransactionDate.IsEnabled = cboExchangeBooktype.IsEnabled =   ccboScripCode.IsEnabled = false;
        }
        /// <summary>
        /// Validates Delivery against net quantity before saving. Rows where Delivery equals NetQty
        /// fall into neither list and always pass. A row with Delivery 0 and NetQty below zero is
        /// also skipped.
        /// </summary>
        private void SaveClick()
        {
            if (grdScripWsie.ItemsSource == null)
                return;
            // Works on a copy of the bound list, so the filtering below never changes the grid's
            // source.
            List<NotionalProfitLossDerEntity> loEnt = ((List<NotionalProfitLossDerEntity>)grdScripWsie.ItemsSource).Select(p => p).ToList();
            // Rows whose Delivery exceeds NetQty, for example NetQty 5 with Delivery 8, or NetQty
            // -10 with Delivery -4.
            List<NotionalProfitLossDerEntity> toDT1 = loEnt.Where(p => p.NetQty < p.Delivery).ToList();
            toDT1 = toDT1.Where(p => p.Delivery != 0).ToList();

            List<NotionalProfitLossDerEntity> toDT = loEnt.Where(p => p.NetQty > p.Delivery).ToList();
            foreach (NotionalProfitLossDerEntity row in toDT1)
            {
                string name = OptionName.Equals("brCommodityD1200") ? row.ScripName : row.ClientName;
                double NetQty = row.NetQty;
                double Delivery = row.Delivery;
                // A positive Delivery above NetQty is always rejected: NetQty 5 with Delivery 8
                // stops the save.
                if(Delivery > 0)
                {
                    MessageHelper.Show("Quantity for Delivery cannot be Greater than O/s Quantity for " + name);
                    return;
                }
                else
                {
                    // For a negative Delivery both sides are compared as magnitudes. NetQty -10
                    // with Delivery -4 gives 10 against 4 and passes; NetQty -4 with Delivery -3
                    // gives 4 against 3 and also passes.
                    if (NetQty < 0)
                    {
                        NetQty = row.NetQty * -1;
                    }
                    if (Delivery < 0)
                    {
                        Delivery = row.Delivery * -1;
                    }
                    if (NetQty <= Delivery)
                    {
                        MessageHelper.Show("Quantity for Delivery cannot be Greater than O/s Quantity for " + name);
                        return;
                    }
                }
            }
            // Rows where NetQty exceeds Delivery are compared as magnitudes. NetQty 10 with
            // Delivery 4 passes, NetQty -2 with Delivery -5 gives 2 against 5 and fails, and
            // NetQty 3 with Delivery -3 gives 3 against 3 and fails.
            foreach (NotionalProfitLossDerEntity row in toDT)
            {
                string name = OptionName.Equals("brCommodityD1200") ? row.ScripName : row.ClientName;
                double NetQty = row.NetQty;
                double Delivery = row.Delivery;
                if (NetQty < 0)
                {
                    NetQty = row.NetQty * -1;
                }
                if (Delivery < 0)
                {
                    Delivery = row.Delivery * -1;
                }
                if (NetQty <= Delivery)
                {
                    MessageHelper.Show("Quantity for Delivery cannot be Greater than O/s Quantity for " + name);
                    return;
                }
            }
            // Reached only when no row failed; the first failing row shows a message and ends the
            // save.
            Proceed();
        }
        /// <summary>
        /// Confirms the save. Yes compresses the grid rows and uploads them, and No resets the
        /// whole screen to its starting state.
        /// </summary>
        private void Proceed()
        {
            IsLoading = true;
            List<NotionalProfitLossDerEntity> loEnt = ((List<NotionalProfitLossDerEntity>)grdScripWsie.ItemsSource).Select(p => p).ToList();
            ErrorWindow.Result messageBoxResult = MessageHelper.Show("Do You Want to Save Data ? ", "Save Data", MsgBoxBtnType.YesNo);
            if (ErrorWindow.Result.Yes == messageBoxResult)
            {
                // The rows are compressed into a byte array and uploaded under a new GUID-based
                // file name, so concurrent saves do not share a name.
                byte[] gzBuffer = DeCompressor.ExecuteCompressInByte<List<NotionalProfitLossDerEntity>>(loEnt);
                string fileName = "ScripWiseDelivery_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(fileName, gzBuffer);
                // Both handlers are attached before StartUpload so neither outcome can be missed.
                objUploader.UploadError += objUploader_UploadError;
                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                objUploader.StartUpload();
            }
            else if (ErrorWindow.Result.No == messageBoxResult)
            {
                // The No answer clears every list and text box, enables all inputs again and puts
                // focus back on the date.
                IsLoading = false;
                dtTransactionDate.DateTime = System.DateTime.Now;
                grdScripWsie.ItemsSource = null;
                cboExchangeBooktype.ItemsSource = null;
                ccboScripCode.ItemsSource = ccboScripCodeClient.ItemsSource = null;
                ctxtScripName.Text =  ctxtRateOfAmount.Text = string.Empty;
                dtTransactionDate.IsEnabled = cboExchangeBooktype.IsEnabled = ccboScripCode.IsEnabled = ccboScripCodeClient.IsEnabled =  ctxtRateOfAmount.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => { dtTransactionDate.Focus();});
            }
            else
                IsLoading = false;
            // Runs even while an upload is still in progress; objUploader_FileUploadCompleted sets
            // IsLoading again when the upload finishes.
            IsLoading = false;
        }
        /// <summary>
        /// After the popup closes, the name box shows the name of the selected client or scrip.
        /// With no selection the name box keeps its old text.
        /// </summary>
        private void ccboScripCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (OptionName.Equals("brCommodityD1200"))
            {
                ClientInfo loSelected = ccboScripCodeClient.SelectedItem as ClientInfo;
                if (loSelected != null)
                    ctxtScripName.Text = loSelected.CLIENTNAME;
            }
            else
            {
                Scriplist loSelected = ccboScripCode.SelectedItem as Scriplist;
                if (loSelected != null)
                    ctxtScripName.Text = loSelected.SCRIPNAME;
            }
        }
        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal, for example
        /// A'B becomes A''B. Convert.ToString turns null into an empty string.
        /// </summary>
        private static string SqlText(object value)
        {
            return Convert.ToString(value).Replace("'", "''");
        }
        /// <summary>
        /// Requests the client and scrip lists for the selected settlement, and does nothing while
        /// the settlement text is empty.
        /// </summary>
        private void CallChangedFocus()
        {
            if (!string.IsNullOrEmpty(cboExchangeBooktype.Text))
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                getSettlementMaster loSelectedCaltatra = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                // Two filter fragments are built from the same settlement, one on SAUDA and one on
                // FOSAUDA. Each uses the Oracle (+) outer-join marker, and every value passes
                // through SqlText.
                string ls_Sel = "And SAUDA.exchcode (+)='" + SqlText(loSelectedCaltatra.EXCHCODE) + "'  and SAUDA.egroup (+)='" + SqlText(loSelectedCaltatra.GROUPCODE) + "'  and SAUDA.vallan (+) ='" + SqlText(loSelectedCaltatra.VALLAN) + "'";
                string ls_Selfut = "And FOSAUDA.exchcode (+)='" + SqlText(loSelectedCaltatra.EXCHCODE) + "'  and FOSAUDA.egroup (+)='" + SqlText(loSelectedCaltatra.GROUPCODE) + "'  and FOSAUDA.vallan (+) ='" + SqlText(loSelectedCaltatra.VALLAN) + "'";
                IsLoading = true;
                loWebSrv.getClientlisttableCompleted += new EventHandler<FenraTo.DayToDayProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
                loWebSrv.getClientlisttableAsync(ls_Sel, ls_Selfut, 5, 6, "", "", "", "", "");
            }
        }
        /// <summary>
        /// IsLoading is raised only when settlement text exists, which is also the only case in
        /// which CallChangedFocus makes a call.
        /// </summary>
        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            IsLoading = !string.IsNullOrEmpty(cboExchangeBooktype.Text);
            CallChangedFocus();
        }
        /// <summary>
        /// Reloads settlements when the date loses focus, unless the current list already has an
        /// entry for that date with group NM, NN or RN. When no list is loaded at all, it always
        /// reloads.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    // The cast expects the combo to be bound to a List of getSettlementMaster, as
                    // set in the settlement reply handler. An existing but empty list causes no
                    // reload.
                    var settlementListCount = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if(settlementListCount.Count > 0)
                    {
                        int lst = settlementListCount.Where(p => p.OP_DATE.Equals(dtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if(lst == 0)
                        CallSettlementDetails();
                    }
                }else
                CallSettlementDetails(); 
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requests the settlement master for the chosen date from the main reports service; the
        /// reply is handled in loWebSrv_getSettlementmasterCompleted.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            { 
                IsLoading = true;
                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, dtTransactionDate.DateTime);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Keeps only commodity settlements, binds them to the combo and goes straight on to
        /// loading client and scrip lists for the first one.
        /// </summary>
        private void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<getSettlementMaster> loEnt = new List<getSettlementMaster>();
            loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            loEnt = new List<getSettlementMaster>();
            try
            {
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                else
                {
                    if (!DeCompressor.ErrorHandle(e.Error, "", null) || !DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out loEnt))
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        this.Dispatcher.BeginInvoke(() => { dtTransactionDate.Focus(); });
                        return;
                    }
                    else
                    {
                        if (loEnt.Count > 0)
                        {
                            // Only group FU entries whose operation is M, X, E, FC or XO are kept.
                            loEnt = loEnt.Where(obj => obj.GROUPCODE == "FU" && (obj.OPERATION.Equals("M") || obj.OPERATION.Equals("X") || obj.OPERATION.Equals("E") || obj.OPERATION.Equals("FC") || obj.OPERATION.Equals("XO"))).ToList(); 
                            if (loEnt.Count > 0)
                            {
                                cboExchangeBooktype.ItemsSource = loEnt;
                                cboExchangeBooktype.DisplayMember = "EXCHGRPVal";
                                cboExchangeBooktype.ValueMember = "EXCHGRPVal";
                                // The first settlement is preselected, and the client and scrip
                                // lists are requested for it at once.
                                cboExchangeBooktype.SelectedIndex = 0;
                                CallChangedFocus();
                            }
                            else
                                MessageHelper.Show("Settlement does not exist for Commodity.");
                        }
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Has no body; Dispose still detaches it from the grid view.
        /// </summary>
        private void grvScripWise_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
        }
        #endregion
        #region IBaseControl members
        /// <summary>
        /// The title follows the mode set in the constructor.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brCommodityD1200"))
                return "Client Wise Delivery Markup";
            else
                return "Scrip Wise Delivery Markup";
        }
        public Control DefaultFocusableControl
        {
            get { return this.dtTransactionDate; }
        }
        /// <summary>
        /// Detaches event handlers, aborts any service client that is still open and drops
        /// references to controls and data. Each service client is aborted before its handlers are
        /// removed, and item sources are cleared before the controls holding them are set to null.
        /// </summary>
        public void Dispose()
        {
            if (chkMarkFullDel != null)
                chkMarkFullDel.EditValueChanged -= chkMarkFullDel_EditValueChanged;

            CurrCRUDState = null;
            grvScripWise.CellValueChanged -= grvScripWise_CellValueChanged;
            dtTransactionDate.LostFocus -= dtTransactionDate_LostFocus;
            cboExchangeBooktype.SelectedIndexChanged -= cboExchangeBooktype_SelectedIndexChanged;
            ccboScripCode.PopupClosed -= ccboScripCode_PopupClosed;
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype = null;
            grdScripWsie.ItemsSource = null;
            grdScripWsie = null;
            // Upload handlers are removed only when an upload was ever started.
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getClientlisttableCompleted -= new EventHandler<FenraTo.DayToDayProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
                loWebSrv.getNoDeliveryInformationCompleted -= new EventHandler<getNoDeliveryInformationCompletedEventArgs>(loWebSrv_getNoDeliveryInformationCompleted);
                loWebSrv.GetXMLFileNameCompleted -= new EventHandler<GetXMLFileNameCompletedEventArgs>(loWebSrv_GetXMLFileNameCompleted);
            }
            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            }
            loMainWebSrv = null;
            loWebSrv = null;
            _listClient = null;
            _listScrip = null;
            objUploader = null;
            OptionName = null;
            this.dtTransactionDate = null;
            ccboScripCode.ItemsSource = ccboScripCodeClient.ItemsSource = null;
            ccboScripCode = ccboScripCodeClient = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            layoutTop = null;
            navCrudOK = null;
            cboExchangeBooktype = null;
            lcAcccode = null;
            ccboScripCode = null;
            lcAcccodeclient = null;
            ccboScripCodeClient = null;
            ctxtScripName = null;
            lytRateofAmount = null;
            ctxtRateOfAmount = null;
            navCrud = null;
            grdScripWsie = null;
            grvScripWise = null;
        }
        /// <summary>
        /// Checking the box copies each visible row's NetQty into Delivery, rounded to a whole
        /// number by Convert.ToInt64; unchecking sets every visible Delivery to 0. Nothing happens
        /// while the grid has no rows.
        /// </summary>
        private void chkMarkFullDel_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (grdScripWsie.ItemsSource != null)
            {
                if((bool)e.NewValue)
                {
                    for (int i=0; i < grdScripWsie.VisibleRowCount; i++)
                    {
                        Int64 delqty = Convert.ToInt64(grdScripWsie.GetCellValue(i, "NetQty"));
                        grdScripWsie.SetCellValue(i, "Delivery", delqty);
                    }
                }
                else
                {
                    for (int i = 0; i < grdScripWsie.VisibleRowCount; i++)
                        grdScripWsie.SetCellValue(i, "Delivery", 0);
                }
                // Commits the edited values so an editor still open on a cell does not overwrite
                // them.
                grvScripWise.CommitEditing();
            }
        }
        #endregion
    }
}
