/*
 * Receives the results of asynchronous report service calls and loads them into a report screen
 * whose layout depends on OptionTyp. Most completion handlers detach themselves, clear IsLoading,
 * and check the error and decompress the reply into a List<ListContainer>. They then bind chosen
 * containers to grdContractReg or to lookup combo boxes. For the cancellation option, the contract
 * register result also sets up column editors; for the register option, it fills footer totals.
 * The role result sets IsSaveRole, which decides whether Save is enabled. GetTitle and
 * DefaultFocusableControl map the same OptionTyp codes to a caption and a first focus target.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using Model;
using TalteTra;
using System.Collections.Generic;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;

using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister : BaseControl
    {
        #region Method
        /// <summary>
        /// Loads the contract register rows from the first container (o[0]) into _ContractReg and
        /// the grid, then adjusts the screen for the active option.
        /// </summary>
        private void mClient_ContractregisterCompleted(object sender, ContractregisterCompletedEventArgs e)
        {
            // Detaching here means that a later request, which subscribes again, raises this
            // handler only once.
            mClient.ContractregisterCompleted -= new EventHandler<ContractregisterCompletedEventArgs>(mClient_ContractregisterCompleted);
            IsLoading = false;
            List<ListContainer> o;
            // If ErrorHandle reports a failure or the reply cannot be decompressed, nothing below
            // runs, and the grid keeps whatever it showed before.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out o))
            {
                // Data Loading

                _ContractReg = DeCompressor.Execute<List<ModContractRegSC>>(o[0].ListItem);
                // A null or empty list goes to the else branch, which clears the grid and shows a
                // no-data message.
                if (_ContractReg != null && _ContractReg.Count > 0)
                {
                    // Export is enabled only when there are rows to export.
                    BtnBasic.EnableButton(ButtonType.ExportInMDIExcel, true);
                    BtnBasic.EnableButton(ButtonType.ExporttoExcel, true);

                    TextEditSettings ContractRegTex = new TextEditSettings();
                    CheckEditSettings ContractRegCheck = new CheckEditSettings();
                    DateEditSettings ContractRegDate = new DateEditSettings();

                    grdContractReg.ItemsSource = _ContractReg;

                    // The cancellation option makes the rejection reason, disposal number and
                    // disposal date editable and gives each column its own editor.
                    if (OptionTyp.Equals("brContractNo1732"))
                    {
                        // Save follows IsSaveRole, which _OptionHistory_GetRolesDetailsCompleted
                        // sets from the user's role.
                        BtnBasic.EnableButton(ButtonType.Save, IsSaveRole);
                        ContractRegTex = new TextEditSettings();
                        ContractRegTex.MaskType = MaskType.RegEx;
                        // The editor accepts 1 to 200 characters: uppercase letters, digits, space
                        // and the listed punctuation. MaxLength matches the upper bound.
                        ContractRegTex.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,200}";
                        ContractRegTex.MaxLength = 200;
                        grdContractReg.Columns["CREASONFORREJECTION"].EditSettings = ContractRegTex;

                        ContractRegTex = new TextEditSettings();
                        ContractRegTex.MaskType = MaskType.RegEx;
                        // Uses the same character set as the rejection reason but is capped at 10
                        // characters.
                        ContractRegTex.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,10}";
                        ContractRegTex.MaxLength = 10;
                        grdContractReg.Columns["CDIPDISNUMBER"].EditSettings = ContractRegTex;
                        grdContractReg.Columns["CDIPDISNUMBER"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        ContractRegCheck = new CheckEditSettings();
                        grdContractReg.Columns["NCONTRACTACKNOWLEDGE"].EditSettings = ContractRegCheck;

                        // This CheckEditSettings instance is also given to NOMGEOACKNOWLEDGE and
                        // NEXPORTSTP below, so those three columns share one editor object.
                        ContractRegCheck = new CheckEditSettings();
                        grdContractReg.Columns["NCANCELLED"].EditSettings = ContractRegCheck;

                        ContractRegDate = new DateEditSettings();
                        ContractRegDate.DisplayFormat = "dd/MM/yyyy";
                        ContractRegDate.MaskUseAsDisplayFormat = true;
                        // Treating DateTime.MinValue as null with an empty NullText makes unset
                        // dates show as blank cells instead of the minimum date.
                        ContractRegDate.NullValue = DateTime.MinValue;
                        ContractRegDate.NullText = string.Empty;

                        // The same date editor serves the read-only acknowledgement date and the
                        // editable disposal date.
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].EditSettings = ContractRegDate;

                        grdContractReg.Columns["DDIPDISDATE"].EditSettings = ContractRegDate;
                        grdContractReg.Columns["DDIPDISDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        grdContractReg.Columns["NOMGEOACKNOWLEDGE"].EditSettings = ContractRegCheck;
                        grdContractReg.Columns["NOMGEOACKNOWLEDGE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        grdContractReg.Columns["NEXPORTSTP"].EditSettings = ContractRegCheck;
                        grdContractReg.Columns["NEXPORTSTP"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                    }
                    else if (OptionTyp.Equals("brContractNo1708"))
                    {

                        // Each footer label shows the plain sum of one column, formatted with the
                        // invariant culture. For example, NQUANTITY values 10 and 5.5 give
                        // "15.50". Market value is shown to four decimals.
                        croQty.Content = _ContractReg.Sum(l => l.NQUANTITY).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                        croAvgMkt.Content = _ContractReg.Sum(l => l.NMARKET).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                        croMarkVal.Content = _ContractReg.Sum(l => l.NMARKETVALUE).ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture);
                        CrocAvgNet.Content = _ContractReg.Sum(l => l.NNETRATE).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                        CroNetVal.Content = _ContractReg.Sum(l => l.NNETVALUE).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                        CroBrok.Content = _ContractReg.Sum(l => l.NNETBROK).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                        CroTot.Content = _ContractReg.Sum(l => l.NTOTBROK).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);

                        // In the register option, the acknowledgement flag is display only.
                        grdContractReg.Columns["NCONTRACTACKNOWLEDGE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }

                    // Collapsing the selection group and moving focus to the grid's first column
                    // lets the user start browsing results right away.
                    lyGroupSelect.IsCollapsed = true;
                    grdContractReg.Focus();
                    grdContractReg.CurrentColumn = grdContractReg.Columns[0];
                }
                else
                {
                    grdContractReg.ItemsSource = null;
                    MessageHelper.Show("No data Found", "No Data", dtFrm);
                }
            }

        }

        /// <summary>
        /// Fills the lookup controls from a multi-container reply whose container indexes depend on
        /// OptionTyp.
        /// </summary>
        private void mClient_getZonalCompairDetailCompleted(object sender, getZonalCompairDetailCompletedEventArgs e)
        {

            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getZonalCompairDetailCompleted -= new EventHandler<getZonalCompairDetailCompletedEventArgs>(mClient_getZonalCompairDetailCompleted);
            IsLoading = false;
            List<ListContainer> o;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out o))
            {
                IDictionary<string, string> setting;
                // The SEBI MTF shortfall option uses only the products in o[3] and preselects
                // product code 1. SingleOrDefault gives null when no product has that code and
                // throws when several do.
                if (OptionTyp.Equals("brVallanWise2656"))
                {
                    _productcode = DeCompressor.Execute<List<GetProductMaster>>(o[3].ListItem);

                    cboProduct.ItemsSource = _productcode;
                    cboProduct.SelectedItem = _productcode.Where(x => x.NPRODUCTCODE == 1).SingleOrDefault();

                    // Container o[4] is optional, so the count and null checks guard it before its
                    // saved settings are deserialized. The `as` cast passes null to Assignsetting
                    // if the payload is not a Dictionary<string, string>.
                    if (o != null && o.Count > 4 && o[4] != null && ((o[4].ListItem) != null))
                    {
                        setting = ServerSerialization.Client.Deserialize(o[4].ListItem) as Dictionary<string, string>;
                        Assignsetting(setting);
                    }
                }
                else
                {

                    // All other options read the firm list from o[2].
                    _Firm = DeCompressor.Execute<List<GetFirmMaster>>(o[2].ListItem);

                    // Options other than brVallanWise1780 and brInternalMa1148 also read exchanges
                    // from o[0] and book types from o[1].
                    if (!OptionTyp.Equals("brVallanWise1780") && !OptionTyp.Equals("brInternalMa1148"))
                    {
                        _Exch = DeCompressor.Execute<List<getExchangemaster>>(o[0].ListItem);
                        _Booktype = DeCompressor.Execute<List<Booktype>>(o[1].ListItem);

                        cbcExchange.ItemsSource = _Exch;
                        cbcExchange.SelectedIndex = 0;
                        // Runs once for each selected exchange after the first is selected. Each
                        // pass replaces the book type list with the types whose NEXCHCD matches
                        // that exchange or is 0. For example, exchange 2 keeps types with code 2
                        // or 0. Because each pass overwrites the list, the last selected exchange
                        // decides the result.
                        for (int i = 0; i <= cbcExchange.SelectedItems.Count - 1; i++)
                        {
                            var cbcExch = (getExchangemaster)cbcExchange.SelectedItems[i];
                            var variable = new List<Booktype>();
                            variable.AddRange(DeCompressor.Execute<List<Booktype>>(o[1].ListItem).Where(l => l.NEXCHCD == cbcExch.NEXCHCD || l.NEXCHCD == 0).ToList());
                            cbcBookType.ItemsSource = variable;
                            cbcBookType.SelectedIndex = 0;
                            // Resets _Booktype to the full, unfiltered list, so only the combo box
                            // shows the filtered set.
                            _Booktype = DeCompressor.Execute<List<Booktype>>(o[1].ListItem);
                        }
                    }
                    if (OptionTyp.Equals("brInternalMa1148"))
                    {
                        _Booktype = DeCompressor.Execute<List<Booktype>>(o[1].ListItem);
                        // Grouping by BookType and keeping the first of each group lists every
                        // book type name once. Distinct then compares the remaining objects by
                        // reference.
                        cboBuyin.ItemsSource = _Booktype.GroupBy(x => x.BookType).Select(y => y.First()).Distinct();
                        cboBuyin.SelectedIndex = 0;

                        if (o != null && o.Count > 4 && o[4] != null && ((o[4].ListItem) != null))
                        {
                            setting = ServerSerialization.Client.Deserialize(o[4].ListItem) as Dictionary<string, string>;
                            Assignsetting(setting);
                        }
                    }

                    cbcFirm.ItemsSource = _Firm;

                    // The cast holds because ItemsSource was just set to _Firm, which is a
                    // List<GetFirmMaster>.
                    var variablt = (List<GetFirmMaster>)cbcFirm.ItemsSource;

                    int cnt = cbcFirm.Items.Count;

                    // Selects the firm whose code, as a string, equals the current company's firm
                    // number. If several match, the last one wins; if none match, the selection is
                    // left unchanged.
                    for (int x = 0; x <= variablt.Count - 1; x++)
                    {
                        if (variablt[x].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        { cbcFirm.SelectedIndex = x; }
                    }

                    if (OptionTyp.Equals("brVallanWise1780"))
                    {
                        // The transfer-type combo lists every firm except the current company's
                        // and preselects the first.
                        cboTranTyp.ItemsSource = _Firm.Where(x => x.CUSERFIRMCODE != CurrentCompany.Firmnumber).ToList();
                        cboTranTyp.SelectedIndex = 0;
                    }

                }
            }

        }
        /// <summary>
        /// Loads the NBFC control sheet rows from o[0] into _NBFCControl and shows them in the same
        /// grid that the contract register uses.
        /// </summary>
        private void mClient_NbfcctrlCompleted(object sender, NbfcctrlCompletedEventArgs e)
        {
            mClient.NbfcctrlCompleted -= new EventHandler<NbfcctrlCompletedEventArgs>(mClient_NbfcctrlCompleted);
            IsLoading = false;
            List<ListContainer> o;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out o))
            {
                // Data Loading
                _NBFCControl = DeCompressor.Execute<List<ModNBFCControlSheetSC>>(o[0].ListItem);
                if (_NBFCControl != null && _NBFCControl.Count > 0)
                {
                    grdContractReg.ItemsSource = _NBFCControl;
                    lyGroupSelect.IsCollapsed = true;
                    grdContractReg.Focus();
                    grdContractReg.CurrentColumn = grdContractReg.Columns[0];
                }
                else
                {
                    grdContractReg.ItemsSource = null;
                    // The no-data message here is tied to dtCurrFrm, the date control this option
                    // focuses, rather than dtFrm.
                    MessageHelper.Show("No data Found", "No Data", dtCurrFrm);
                }
            }
        }
        /// <summary>
        /// When checked, opens a "JV Charges for Retention" tab built from _NBFCControl and the
        /// selected product code. If grdSebimtfctrl has no data, the box is unchecked again.
        /// </summary>
        private void chkExpJV_Checked(object sender, RoutedEventArgs e)
        {
            if (chkExpJV.IsChecked == true)
            {
                if (grdSebimtfctrl.ItemsSource != null)
                {
                    var control = new PrintingCharges("JvforRetaintion", _NBFCControl, ((GetProductMaster)cboProduct.SelectedItem).NPRODUCTCODE);
                    // Hides the charges control's date group and detail grid, so only the parts
                    // needed for retention JV appear.
                    control.lygDate.Visibility = Visibility.Collapsed;
                    control.grConjvDet.Visibility = Visibility.Collapsed;
                    control.TabHeader = "JV Charges for Retention";
                    AddTabItem(control, "JV Charges for Retention");

                }
                else
                    chkExpJV.IsChecked = false;
            }
        }
        /// <summary>
        /// Applies the role lookup. The first element of the result decides whether the user may
        /// save.
        /// </summary>
        private void _OptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _OptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_OptionHistory_GetRolesDetailsCompleted);

            // On an error, the message is shown and IsSaveRole keeps its previous value. An empty
            // result also leaves it unchanged.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                IsSaveRole = Convert.ToBoolean(e.Result[0]);
                BtnBasic.EnableButton(ButtonType.Save, IsSaveRole);
            }
        }
        #endregion

        #region Override methods

        /// <summary>
        /// Returns the caption for the current OptionTyp and also renames the first tab, for
        /// example to "Contract Cancellation - Main Window" for brContractNo1732. An unmatched code
        /// returns an empty string and leaves the tab header as it was.
        /// </summary>
        public string GetTitle()
        {
            string title = string.Empty;
            if (OptionTyp.Equals("brContractNo1708"))
            {
                title = "Contract Register";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brContractNo1732"))
            {
                title = "Contract Cancellation";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brzonebrok1931"))
            {
                title = "Previous + Today Comparision";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brVallanWise1780"))
            {
                title = "NBFC Control Sheet";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brInternalMa1272"))
            {
                title = "Demat Reversal";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brInternalMa1148"))
            {
                title = "Provisional Auction Dr";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                title = "SEBI MTF Shortfall Report";
                ((DXTabItem)TabControl.Items[0]).Header = title + " - Main Window";
            }
            return title;
        }

        /// <summary>
        /// Chooses the control that gets focus first for each option. Any code not listed falls
        /// back to dtTransaction.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (OptionTyp == "brContractNo1708" || OptionTyp.Equals("brContractNo1732"))
                    return dtFrm;
                else if (OptionTyp == "brzonebrok1931")
                    return chkEntireExch;
                else if (OptionTyp == "brVallanWise1780" || OptionTyp.Equals("brVallanWise2656"))
                    return dtCurrFrm;
                return dtTransaction;
            }
        }

        #endregion
    }
}
