/*
 * Event handlers and helpers for a demat stock transfer screen whose behaviour branches on the
 * FormType string and on the text of the cmbmultislctn combo. Lookup handlers keep two selectors
 * in step and relabel their popup grids. Grid edit handlers clamp a typed transfer quantity to the
 * row's permitted quantity. Other methods start asynchronous service calls for roles and
 * settlement masters, and build grid columns from pipe-delimited definitions. Import either
 * uploads a chosen file to a server handler and then reloads with Refresh("exben"), or reads a
 * local pipe-delimited file into NSTKPICKUP. Several methods share the fields rowhandleg,
 * brgrid/brtable and mOptionHistory, plus param (the layout's DataContext) and listBentoBen (the
 * grid's ItemsSource).
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using DevExpress.Xpf.Editors;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using GETAllTimeStampEntry = Model.GETAllTimeStampEntry;
using S2DAPIParamReceipt = Model.S2DAPIParamReceipt;
using Microsoft.Win32;
using DevExpress.Xpf.Controls;
using DevExpress.XtraReports.UI;
using FenraTo.MainReportProxy;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.Windows.Threading;
using System.IO;
using System.Xml.Linq;
using System.Web;
using System.Runtime.CompilerServices;
using DevExpress.Xpf.Core;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    /// <summary>
    /// Interaction logic for NBFCtoPOA.xaml
    /// </summary>
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {

        /// <summary>
        /// In the "brDematStock2893" form the beneficiary lookup follows the pledge lookup by
        /// index, so both lookups must list their items in the same order. The margin combo is then
        /// enabled only when the selected GetBenMaster has a non-zero nexchangemargin.
        /// </summary>
        private void leDpdetails1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (FormType == "brDematStock2893")
                leBenSelctndetails.SelectedIndex = leDpdetails1.SelectedIndex;
            if ((leDpdetails1.SelectedItem as GetBenMaster).nexchangemargin == 0)
                cmbToMargin.IsEnabled = false;
            else cmbToMargin.IsEnabled = true;
        }

        /// <summary>
        /// Renames the first three popup columns for the pledgor side. The grid and its view are
        /// kept in the shared brgrid/brtable fields, which hold whichever popup opened most
        /// recently.
        /// </summary>
        private void leBenSelctndetails_PopupOpened(object sender, RoutedEventArgs e)
        {
            brgrid = leBenSelctndetails.GetGridControl();
            if (brgrid != null)
            {
                brtable = brgrid.View as EvraNex;
                brgrid.Columns[0].Header = "Pledgor ID";
                brgrid.Columns[1].Header = "Pledgor Code";
                brgrid.Columns[2].Header = "Pledgor Name";
            }
        }

        /// <summary>
        /// Same as the pledgor popup handler, with pledge-side captions; it overwrites the same
        /// shared brgrid/brtable fields.
        /// </summary>
        private void leDpdetails1_PopupOpened(object sender, RoutedEventArgs e)
        {
            brgrid = leDpdetails1.GetGridControl();
            if (brgrid != null)
            {
                brtable = brgrid.View as EvraNex;
                brgrid.Columns[0].Header = "Pledge ID";
                brgrid.Columns[1].Header = "Pledge Code";
                brgrid.Columns[2].Header = "Pledge Name";
            }
        }

        /// <summary>
        /// Reads and writes the grid's ItemsSource directly. The getter yields null when the source
        /// is not a List&lt;BentoBendetails&gt;, so callers test for null and for an empty list.
        /// </summary>
        List<BentoBendetails> listBentoBen
        {
            get
            {
                return (gridnbfctopoa.ItemsSource as List<BentoBendetails>);
            }
            set
            {
                gridnbfctopoa.ItemsSource = value;
            }
        }

        /// <summary>
        /// Only edits to the "any" column on a focused row are checked. The row's Indexvalue is
        /// used as a position in loExchMargPl, so each row's Indexvalue must match its list index.
        /// </summary>
        private void viewEx_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "any" && (e.Source).FocusedRowData.Row != null)
            {
                ExchMargPledg investScoccext = e.Row as ExchMargPledg;
                rowhandleg = investScoccext.Indexvalue;
                // The limit is the absolute pledgeable quantity. Example: pledgeable 100 and
                // entered 120 gives the message and a reset to 100. NENTEREDVALUE is recomputed
                // only in the else branch.
                if (loExchMargPl[rowhandleg].NENTEREDQTY > Math.Abs((double)loExchMargPl[rowhandleg].NPLEDGEBLEQTY))
                {

                    viewnbfctopoa.FocusedRowHandle = rowhandleg;
                    MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridEx, gridEx.Columns["NENTEREDQTY"]);
                    loExchMargPl[rowhandleg].NENTEREDQTY = loExchMargPl[rowhandleg].NPLEDGEBLEQTY;

                }
                else
                {
                    // Example: entered 80, market 250, value factor 0.5 gives an entered value of
                    // 80 × 250 × 0.5 = 10000.
                    loExchMargPl[rowhandleg].NENTEREDVALUE = loExchMargPl[rowhandleg].NENTEREDQTY * loExchMargPl[rowhandleg].MARKET * loExchMargPl[rowhandleg].NVALFACTOR;
                }
            }
        }

        private void viewnbfctopoa_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {

            // The handler detaches itself while it runs and reattaches at the end, so the quantity
            // writes made below are not handled again by this method.
            viewnbfctopoa.CellValueChanged -= new CellValueChangedEventHandler(viewnbfctopoa_CellValueChanged);
            if (e.Column.FieldName == "NSTKPICKUP" && (e.Source).FocusedRowData.Row != null)
            {
                

                // The NBFC form validates against listnbfctopoa. Every other form type validates
                // against the BentoBendetails rows bound to the grid.
                if(FormType == "NBFC")
                {
                    modNBFCtoPOAdetails investScoccext = e.Row as modNBFCtoPOAdetails;
                    rowhandleg = investScoccext.Indexvalue;
                    double? dNSTKPICKUP = listnbfctopoa[rowhandleg].NSTKPICKUP;
                    double? dNSTKAVAILABLE = listnbfctopoa[rowhandleg].NSTKAVAILABLE;
                    // Assumes NSTKAVAILABLE has a value; .Value on a null nullable throws
                    // InvalidOperationException.
                    double value = Math.Abs(dNSTKAVAILABLE.Value);

                    // Example: available 40 and pickup 50 shows the message and resets pickup to
                    // 40. A pickup of 40 or less is left as typed.
                    if (dNSTKPICKUP > value && dNSTKPICKUP != null)
                    {
                        viewnbfctopoa.FocusedRowHandle = rowhandleg;

                        MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);

                        listnbfctopoa[rowhandleg].NSTKPICKUP = listnbfctopoa[rowhandleg].NSTKAVAILABLE;

                    }
                }

                else

                {

                BentoBendetails investScoccext = e.Row as BentoBendetails;
                rowhandleg = investScoccext.Indexvalue;
                // With normal transfer the limit is mismatch plus available quantity. Example:
                // mismatch 10 and available 30 give a limit of 40, so a pickup of 45 is reset to
                // 40.
                if (param.tnNormalTransfer == 1)
                {
                    if (listBentoBen[rowhandleg].NSTKPICKUP > Math.Abs(listBentoBen[rowhandleg].NMISMATCHQTY + listBentoBen[rowhandleg].NSTKAVAILABLE))
                    {
                        viewnbfctopoa.FocusedRowHandle = rowhandleg;
                        MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);
                        listBentoBen[rowhandleg].NSTKPICKUP = listBentoBen[rowhandleg].NMISMATCHQTY + listBentoBen[rowhandleg].NSTKAVAILABLE;
                    }
                }
                else if (listBentoBen[rowhandleg].NSTKPICKUP > Math.Abs(listBentoBen[rowhandleg].NMISMATCHQTY))
                {
                    viewnbfctopoa.FocusedRowHandle = rowhandleg;
                    MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);
                    listBentoBen[rowhandleg].NSTKPICKUP = listBentoBen[rowhandleg].NMISMATCHQTY;
                }
              }
            }
            viewnbfctopoa.CellValueChanged += new CellValueChangedEventHandler(viewnbfctopoa_CellValueChanged);
        }

        /// <summary>
        /// The screen's parameters live in LayoutRoot.DataContext, so bound controls and code share
        /// one object. The getter returns null if the DataContext holds any other type.
        /// </summary>
        private modNBFCtoPOAparam param
        {
            get
            {
                return LayoutRoot.DataContext as modNBFCtoPOAparam;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// The service client is created once and pointed at the application's Current_Url. Each
        /// call attaches the completion handler and requests role details for "EXCHMARGINPLEDGE";
        /// the result is handled in mOptionHistory_GetRolesDetailsCompleted.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endAdd = new EndpointAddress((Application.Current as App).Current_Url);
                mOptionHistory.Endpoint.Address = endAdd;
            }
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("EXCHMARGINPLEDGE", "", "", null);
        }

        /// <summary>
        /// Stops early unless Helper.DateCheck accepts dtstart and dtend against the company's
        /// start and end dates. It then shows loading and asks a fresh reports client for
        /// settlement masters between param.Startdt and param.Enddt. The reply goes to
        /// loMainWebSrv2_getSettlementmasterwithtwodatesCompleted.
        /// </summary>
        private void CallSettlement2()
        {
            if (!Helper.DateCheck(dtstart, dtend, CurrentCompany.Startdate, CurrentCompany.Enddate)) return;
            IsLoading = true;
            loMainWebSrv2 = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv2.getSettlementmasterwithtwodatesCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterwithtwodatesCompletedEventArgs>(loMainWebSrv2_getSettlementmasterwithtwodatesCompleted);
            loMainWebSrv2.getSettlementmasterwithtwodatesAsync(9, "", "", 0, Convert.ToDateTime(param.Startdt), Convert.ToDateTime(param.Enddt));
        }
        /// <summary>
        /// The transaction date must lie within StartDate..EndDate inclusive, because
        /// DateTime.Compare &gt; 0 rejects only dates strictly outside. Example: a date equal to
        /// EndDate passes. A valid date requests "BenToBen" settlement masters for param.Trasdt;
        /// the reply goes to loMainWebSrv_getSettlementmasterCompleted.
        /// </summary>
        private void CallSettlement()
        {

            if (DateTime.Compare(StartDate, dttrasdate.DateTime) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dttrasdate);
            }
            else if (DateTime.Compare(dttrasdate.DateTime, EndDate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dttrasdate);
            }
            else
            {


                IsLoading = true;

                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.getSettlementmasterAsync(9, "BenToBen", "", 0, Convert.ToDateTime(param.Trasdt));
            }
        }

        private void FormatComboString()
        {
            // Collects the settlement rows ticked in lstStlemntMstr2.
            _listselected = (from p in lstStlemntMstr2
                             where p.NSelect.Equals(true)
                             select p).ToList();

            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                // exch is passed as both out arguments, so it keeps whichever value the helper
                // writes last; _settlement receives the settlement number. With nothing ticked,
                // the combo text is cleared instead.
                Helper.ExchBookSettle(leExchBookType2, out exch, out exch, out _settlement);
            }
            else leExchBookType2.Text = string.Empty;
        }

        private void EnableControls(bool value)
        {
            // One flag enables or disables all the selection inputs together, so they change as a
            // group.
            dtpoadate.IsEnabled = dttrandt.IsEnabled = leExchBookType.IsEnabled = dtexecdt.IsEnabled = cmbmultislctn.IsEnabled = leFirm.IsEnabled = leExchBookType2.IsEnabled = dttrasdate.IsEnabled = dtpoadt.IsEnabled = leBenSelctndetails.IsEnabled = cmbStatus.IsEnabled = value;
            lyDpCode.IsEnabled = value;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            // The Save entry carries a code in STr4 chosen by FormType. "brDematStock2889" and
            // "brDematStock2893" map to "EXCHMARGINPLEDGE", "Beneficiary" and "NBFC" map to
            // "DEMATINSERT", and any other form gets an empty string.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = FormType == "brDematStock2889" ? "EXCHMARGINPLEDGE" : FormType == "Beneficiary" ? "DEMATINSERT" : FormType == "NBFC" ? "DEMATINSERT" : FormType == "brDematStock2893" ? "EXCHMARGINPLEDGE" : "" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        private void CrudNavigation()
        {
            // Each toolbar callback runs the matching method and returns true whatever happens.
            // Refresh is always called with "exben".
            btnbasic.RefreshFunc = () => { Refresh("exben"); return true; };
            btnbasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SaveFunc = () => { Save(); return true; };
            btnbasic.ClearDataFunc = () => { ClearData(); return true; };
            btnbasic.PrintFunc = () => { PrintClick(); return true; };
            btnbasic.ImportFunc = () => { ImportClick(); return true; };
            btnbasic.SettingsFunc = () => { SettingsClick(); return true; };
        }

        /// <summary>
        /// Each column is described by the same position in six pipe-separated strings (caption,
        /// field, read-only flag, width, data type, format flag). Example: in the Auto Beneficiary
        /// set, position 1 of each string gives the column "Scrip Code" on COMPCODE, read-only,
        /// width 100.
        /// </summary>
        private void gridcolumngen(GridControl gdexp)
        {
            string bcaption = string.Empty;
            string bfieldname = string.Empty;
            string breadonly = string.Empty;
            string bwidth = string.Empty;
            string bdatatype = string.Empty;
            string bformatstring = string.Empty;
            // Existing columns are removed first, so each call replaces the layout rather than
            // adding to it.
            gdexp.Columns.Clear();

            // The combo text is tested before FormType, so a matching combo selection decides the
            // layout for every form type.
            if (cmbmultislctn.Text.Contains("Auto Beneficiary Transfer"))
            {
                bcaption = "Scrip Code|Scrip Name|DP ID|Client Code|Client Name|Term Code|Branch Code|DP Code|Client Depository|Ben Stock|Led Bal|Val Factor|Max Limit|Max Allowed|Market|Stock Value|Sum Scrip|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code";
                bfieldname = "COMPCODE|CSCRIPNAME|DPID|CLIENTOCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|DPCODE|CCLIENTDEPOSITORY|NBENSTOCK|NLEDBALANCE|NVALFACTOR|NMAXLIMIT|NMAXALLOWED|MARKET|NSTOCKVALUE|NSUMSCRIP|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                breadonly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                bwidth = "100|175|100|100|175|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                bdatatype = "C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C";
                bformatstring = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            else if (cmbmultislctn.Text.Contains("Exchange Pledge Formula"))
            {
                bfieldname = "CLIENTOCODE|COMPCODE|DPID|DPCODE|CCLIENTDEPOSITORY|NBENSTOCK|NBANKPLEDGESTOCK|NSELLQTY|NFREEQTY|NEXCHMAXLIMIT|NFREEVALUE|NRUNSTOCK|NSORTORD|NRUNFREEVALUE";
                bcaption = "Client Code|Scrip Code|Dp Id|Dp Code|Client Depository|Ben Stock|Bank Pledge Stock|Sell Qty|Free Qty|Exch Max Limit|Free Value|Run Stock|Sort Order|Run Free Value";
                bdatatype = "C|C|C|C|C|N2|N2|N|N|N2|N2|N2|N|N2";
                bwidth = "100|100|100|150|100|100|100|100|100|100|100|100|80|100";
                breadonly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                bformatstring = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (cmbmultislctn.Text.Contains("Exchange UnPledge Formula"))
            {
                bfieldname = "CLIENTOCODE|CCLIENTNAME|COMPCODE|CSCRIPNAME|DPID|DPCODE|CCLIENTDEPOSITORY|NBENSTOCK|CBRANCHCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPLEDGESTOCK|NFREEQTY";
                bcaption = "Client Code|Client Name|Scrip Code|Scrip Name|DP ID|DP Code|Client Depository|Ben Stock|Branch Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Pledge Stock|Free Qty.";
                breadonly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                bwidth = "100|250|100|250|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                bdatatype = "C|C|C|C|C|C|C|N2|C|C|C|C|C|C|C|N2|N";
                bformatstring = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            else if (FormType == "brDematStock2889")
            {
                bfieldname = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NGROSSQTY|NSEBIMTFPLEDGE|NEXCHANGEPLEDGE|NPLEDGEBLEQTY|NRUNPLEDGEBLEQTY" +
                             "|CPRFNUMBER|NTRANSACTIONNO|NSUBTRANSACTIONNO|NDPTRANSACTIONNO|NVALFACTOR|NMAXLIMIT|MARKET|NSTKQTY1|NMARKETVAL|NRUNMARKETVAL|NENTEREDVALUE|NENTEREDQTY|nUnpledgecounter|nPayinshort";
                bcaption = "Tran. Date|Client Code|Client Name|Branch|Family|Sub Family|Dealer|Team Leader|Introducer|Relationship|Scrip Code|Scrip Name|ISIN Code|Gross Qty|Sebi MTF Pledge|Exchange Pledge|Available Quantity|Running Pledge Qty" +
                             "|Internal Pledge #|Tran No|Sub Tran No|Depository Pledge #|Val. Factor|Max Limit|Market Rate|Stock Qty|Market Value|Running Val|Pickup Pledge Val.|Pickup Quantity|Un Pledge Count|Payin Short";
                breadonly = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|Y|Y|N|Y|N|Y|N|Y|Y|Y|N";
                bwidth = "100|100|150|70|80|80|80|80|80|80|100|150|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                bdatatype = "D|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N|N|N|N|N2|N2|N2|N3|N2|N2|N2|N3|N3|N2";
                bformatstring = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
            }

            else if (FormType == "brDematStock2893")
            {
                bfieldname = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NPLEDGEBLEQTY|NRUNPLEDGEBLEQTY" +
                             "|CPRFNUMBER|NTRANSACTIONNO|NSUBTRANSACTIONNO|NDPTRANSACTIONNO|NVALFACTOR|NMAXLIMIT|MARKET|NSTKQTY1|NMARKETVAL|NRUNMARKETVAL|NENTEREDVALUE|NENTEREDQTY|NPICKUPVALUE";
                bcaption = "Tran. Date|Client Code|Client Name|Branch|Family|Sub Family|Dealer|Team Leader|Introducer|Relationship|Scrip Code|Scrip Name|ISIN Code|Available Quantity|Running Pledge Qty" +
                             "|Internal Pledge #|Tran No|Sub Tran No|Depository Pledge #|Val. Factor|Max Limit|Market Rate|Stock Qty|Market Value|Running Val|Pickup Pledge Val.|Pickup Quantity|Pickup Value";
                breadonly = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|N|N|Y|Y|N|Y|N|Y|N|Y|Y|Y";
                bwidth = "100|100|150|70|80|80|80|80|80|80|100|150|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                bdatatype = "D|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N|N|N|N|N4|N2|N2|N2|N2|N2|N2|N2|N2";
                bformatstring = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            // These two form types generate their columns with the existing view; the
            // others get a fresh table view before generation.
            if (FormType != "brDematStock2889" && FormType != "brDematStock2893")
            {
                // The group panel is hidden and the column chooser switched off only after
                // generation on the new view.
                EvraNex tblview = new EvraNex();
                gdexp.View = tblview;
                generateCol.Generate(bcaption, bfieldname, breadonly, bwidth, bdatatype, bformatstring, gdexp);
                tblview.ShowGroupPanel = false;
                generateCol.ShowColumnChooser(false);
            }
            else
            {
                generateCol.Generate(bcaption, bfieldname, breadonly, bwidth, bdatatype, bformatstring, gdexp);
            }
        }

        private void ImportClick()
        {


            mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            // Records the import action in option history for form types 1417 and 2889 only.
            if (FormType == "brDematStock1417") mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Beneficiary to Beneficiary Transfer - Import Click", 1417);
            if (FormType == "brDematStock2889") mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Exchange Margin Pledge - Import Click", 2889);


            // Forms other than "brDematStock2889" import into rows already in the grid, so they
            // need those rows loaded first.
            if (!(FormType == "brDematStock2889"))
            {
                if (listBentoBen == null || listBentoBen.Count == 0)
                {
                    MessageHelper.Show("No Details Exist");
                    return;
                }
            }

            var objDialog = new OpenFileDialog();
            objDialog.Multiselect = false;
            objDialog.Filter = "All files (*.*)|*.*";
            bool? userClickedOK = objDialog.ShowDialog();
            if (userClickedOK == true)
            {
                // The "brDematStock2889" form sends the whole file to the server under a new
                // GUID-based ".txt" name kept in param.tcXmlfile. The grid reloads when the upload
                // completes.
                if (FormType == "brDematStock2889")
                {
                    UploadControl UploadImport = new UploadControl();
                    param.tcXmlfile = Convert.ToString(Guid.NewGuid()) + ".txt";
                    IsLoading = true;
                    UploadFile(new FileInfo(objDialog.FileName), param.tcXmlfile, UploadImport);
                    return;
                }

                Stream fileStream = objDialog.OpenFile();
                sw = new StreamReader(fileStream);
                // The first line is checked with FileCheck before any prompt, so a bad file is
                // rejected before any quantity changes.
                text = sw.ReadLine();
                if (text == null) return;
                ErrMesg = FileCheck(text);
                if (!string.IsNullOrWhiteSpace(ErrMesg))
                {
                    MessageHelper.Show(ErrMesg);
                    return;
                }
                // Answering yes sets every row's pickup to zero first, so rows missing from the
                // file end at zero. Answering no keeps their current pickups.
                var value = MessageHelper.Show("Shall i make all permissible Quantity to Zero and then Allocate ?", "All Zero or Formula+File Upload", MsgBoxBtnType.yesno);

                if (value == ErrorWindow.Result.yes)
                {
                    listBentoBen.ForEach(x => x.NSTKPICKUP = 0);
                    gridnbfctopoa.RefreshData();
                }
                do
                {
                    ErrMesg = FileCheck(text);
                    if (!string.IsNullOrWhiteSpace(ErrMesg))
                    {
                        MessageHelper.Show(ErrMesg);
                        return;
                    }
                    // Fields by position: 0 exchange, 1 group, 2 valan, 3 client code, 4 scrip
                    // code, 5 quantity, 6 beneficiary DP code, 7 beneficiary DP id.
                    lcString = text.Split(new string[] { "|" }, StringSplitOptions.None);

                    // Lines for any exchange, group or valan other than the selected one are
                    // skipped. Example: a line "E|G|12|C1|S1|100|D1|I1" applies only when the
                    // selection is E, G and valan 12.
                    if (param.SelectedBseEXchItem.EXCHCODE == lcString[0] && param.SelectedBseEXchItem.GROUPCODE == lcString[1] && param.SelectedBseEXchItem.VALLAN == Convert.ToInt32(lcString[2]))
                    {
                        {
                            // Every grid row matching client, scrip, DP code and DP id gets the
                            // quantity. If the file repeats a key, the later line wins.
                            if ((listBentoBen).Any(x => x.CCLIENTCODE == lcString[3] && x.CSCRIPCODE == lcString[4] && x.CBENDPCODE == lcString[6] && x.CBENDPID == lcString[7]))
                                (listBentoBen).Where(x => x.CCLIENTCODE == lcString[3] && x.CSCRIPCODE == lcString[4] && x.CBENDPCODE == lcString[6] && x.CBENDPID == lcString[7]).ToList().
                                    ForEach(x => x.NSTKPICKUP = Convert.ToDouble(lcString[5]));
                        }
                    }
                    // Reading stops at end of file or at the first blank line; lines after a blank
                    // line are ignored.
                    text = sw.ReadLine();

                } while (text != null && !string.IsNullOrWhiteSpace(text));

                // Refreshes the grid so the quantities written to the rows are displayed.
                gridnbfctopoa.RefreshData();
            }
        }

        /// <summary>
        /// Queues the opened file stream under the given upload name. The target URI is built by
        /// replacing "/service1.svc" in Current_Url with the handler path. Error and completion
        /// handlers are attached and the upload is started. It returns the local file's name, which
        /// ImportClick does not use.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {

            UploadProgressBar.Items.Clear();
            Stream input = null;
            input = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new ItemInfo(FileName, input));
            UploadProgressBar.WebHandlerUri = new Uri((Application.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.StartUpload();
            UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);

            return vFileInfo.Name;
        }

        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // On completion the screen reloads its data through the same refresh the toolbar uses.
            Refresh("exben");
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clears the loading state set by ImportClick and shows the upload's error message.
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

    }

}
