/*
 * Sets up one demat transfer screen whose layout, toolbar callbacks and grid report codes depend
 * on the menu option string given to the constructor. The option "brDematStock2890" gives the
 * margin pledge to client screen, "brDematStock2713" gives beneficiary to OFS participation, and
 * any other value gives beneficiary to client transfer. The option is kept in lcOption and read
 * again by PageLoad, CrudAction, setCroud and CommandSampleFile, so it has to be stored before
 * PageLoad runs. PageLoad builds the layout, binds the toolbar, fills the grids and then attaches
 * grid and checkbox events. A direct import reads a pipe-delimited file, caps permitted quantities
 * on the main grid rows and lists the parsed records on the import tab.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using AppControls;
using System.Windows;
using Model;
using System.Data;
using System.Windows.Media;
using System.ComponentModel;
using System.IO;
using System.Windows.Media.Animation;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraRichEdit;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Grid;
using FenraTo.MISReportProxy;
using DevExpress.Xpf.Core;
using FenraTo.MainReportProxy;
using AddonProxy = FenraTo.AddonProxy;
using DayToDayProxy = FenraTo.DayToDayProxy;
using DxBars = DevExpress.Xpf.Bars;
using FenraTo.MainReports;
using FenraTo.MISReports;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class BenToClient : BaseControl
    {
        /// <summary>
        /// The order of calls matters here: lcOption is assigned before PageLoad because every
        /// branch in PageLoad, and the toolbar binding it calls, reads that field.
        /// </summary>
        public BenToClient(string tcMenuoption)
        {
            this.InitializeComponent();
            AllowMultipleInstance = false;
            ShortCutBind();
            lcOption = tcMenuoption;
            // Print starts disabled for every option, and only the margin pledge branch of
            // PageLoad turns it back on.
            crud1.SetEnable(ButtonType.Print, false);
            PageLoad();
        }
        private string[] _value = new string[66];
        /// <summary>
        /// Applies the option-specific layout first, then wires the toolbar, generates columns,
        /// fills details and only after that attaches events, so the event handlers exist only once
        /// the screen is populated.
        /// </summary>
        private void PageLoad()
        {
            if (lcOption == "brDematStock2713")
            {
                TabHeader = "Beneficiary to OFS Participation";
            }
            else if (lcOption == "brDematStock2890")
            {
                crud1.SetEnable(ButtonType.Print, true);
                TabHeader = "Margin Pledge To Client Transfer";
                TabSelection.Header = "P_ledge-To-Client";
                lyBenSel.Label = "Pledgee A/c Name";
                lyTrnModeClear.Label = "No Condition for Permissable Qty";
                // In margin pledge mode the main crud toolbar is hidden and crud1 is shown, which
                // is also the toolbar that CrudAction binds for this option.
                lyLedger.Visibility = lyReason.Visibility = lySettle.Visibility = lycrud.Visibility = Visibility.Collapsed;
                Tab_Pledge1.Visibility = Tab_Pledge2.Visibility = lyEffLed.Visibility = lyFinLed.Visibility = lyAsendingOrd.Visibility = lycrud1.Visibility = Visibility.Visible;
                crud1.HorizontalAlignment = lycrud1.HorizontalAlignment = lyFlpp.HorizontalAlignment = myFlipper.HorizontalAlignment = HorizontalAlignment.Left;
                lycrud1.Width = 330; lyFlpp.Margin = new Thickness(-5, 5, 5, 0); lycrud1.Padding = new Thickness(-5, 0, 0, 0); lycrud1.Margin = new Thickness(-5, 5, 5, 0);
                txtHairCut.HorizontalAlignment = dtxtSpandate.HorizontalAlignment = HorizontalAlignment.Left;
                grVwBenToClient.ReportCode = "1039";
                grVwBenToClientFormula.ReportCode = "1040";
                grVwBenToClientBranch.ReportCode = "1041";
                grVwBenToClientImport.ReportCode = "1042";
                crud1.SetEnable(ButtonType.Refresh, false);
                // The popup handler that renames the lookup columns is attached only in this mode,
                // so the other screens keep the default lookup headers.
                leBenDp.PopupOpened += new System.Windows.RoutedEventHandler(leBenDp_PopupOpened);
                // Removing a handler that was never attached has no effect, so this line is
                // harmless whatever the designer wired.
                dtpTranDate.LostFocus -= dtpTranDate_LostFocus;
            }
            else
            {
                TabHeader = "Beneficiary To Client Transfer";
                lyexcludesebi.Visibility = lyInclCashVar.Visibility = Visibility.Visible;
                chkExcludeSEBIMTFLedger.Margin = new Thickness(0, 0, 5, 0);
            }
            CrudAction();
            GridColumnGenerator();
            FillDetails();
            // Only the default beneficiary to client screen shows the settings button on crud,
            // even though setCroud also gives the 2890 toolbar a settings callback.
            if (lcOption != "brDematStock2713" && lcOption != "brDematStock2890")
            {
                crud.ShowSettings = true;
                lycrud.Width = 300;
            }
            PageEvents();
            ButtonEnable(false, true, false);
        }
        /// <summary>
        /// Runs each time the beneficiary lookup popup opens and relabels its first three columns
        /// in pledge terms, which assumes the popup grid has at least three columns. The null check
        /// covers the case where the popup grid does not exist yet.
        /// </summary>
        private void leBenDp_PopupOpened(object sender, System.Windows.RoutedEventArgs e)
        {
            GridControl tlookUpGridControl = this.leBenDp.GetGridControl();
            if (tlookUpGridControl != null)
            {
                tlookUpGridControl.Columns[0].Header = "Pledge ID";
                tlookUpGridControl.Columns[1].Header = "Pledge Code";
                tlookUpGridControl.Columns[2].Header = "Pledge Name";
            }
        }
        private DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        private MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        private AddonProxy.AddonServiceClient _AddonProxy = null;
        private string OptionName = string.Empty;
        private bool SortingFlag = true;
        private bool SortingFlagBen = true;
        /// <summary>
        /// Binds the same callbacks to whichever toolbar PageLoad left visible: crud1 for margin
        /// pledge and crud for every other option.
        /// </summary>
        private void CrudAction()
        {
            if (lcOption == "brDematStock2890")
                setCroud(crud1);
            else
                setCroud(crud);
        }
        /// <summary>
        /// Records the chosen toolbar as the current CRUD control and assigns its callbacks. The
        /// lambda wrappers always report true to the toolbar, whatever the wrapped command does.
        /// AddFunc and SettingsFunc are method groups, so their own return values reach the toolbar
        /// unchanged.
        /// </summary>
        private void setCroud(Operations paramCroud)
        {
            _CurrCRUDControl = paramCroud;
            paramCroud.SaveFunc = () =>
            {
                CommandSave();
                return true;
            };
            paramCroud.RefreshFunc = () =>
            {
                CommandRefresh();
                return true;
            };
            paramCroud.ImportFunc = () =>
            {
                CommandImport();
                return true;
            };
            paramCroud.ExcelFunc = () =>
            {
                CommandExcel();
                return true;
            };
            paramCroud.AddFunc = CommandAdd;
            // The OFS participation option gets no settings callback at all.
            if (lcOption != "brDematStock2713")
                paramCroud.SettingsFunc = CommandSaveSetting;
            paramCroud.CancelFunc = () =>
            {
                // Cancel resets the buttons and calls DisableControl(true), and it still reports
                // success to the toolbar.
                ButtonEnable(false, true, true);
                DisableControl(true);
                return true;
            };
            paramCroud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Only the margin pledge screen offers a sample file download.
            if (lcOption == "brDematStock2890")
                paramCroud.SampleFileFunc = () =>
                {
                    CommandSampleFile();
                    return true;
                };
        }
        private AddonProxy.AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// For margin pledge this logs the click through the option history service. It then
        /// creates a new addon client, keeps it in _proxyaddon and requests the pipe-delimited
        /// sample file, passing this control as the async user state.
        /// </summary>
        private bool CommandSampleFile()
        {
            if (lcOption == "brDematStock2890")
                _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Margin Pledge To Client - SampleFile Click", 2890, null);
            // Any option other than margin pledge sends a single space as the sample file name.
            string param1 = (lcOption == "brDematStock2890") ? "Margin Pledge Client" : " ";
            string delimiter = "Pipe Delimited";

            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.getSampleFilesAsync(param1, delimiter, this, null);
            return true;
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private DownloadEngine DownloadEngine = null;
        private DXWindow dxZoom = null;
        //Event Bindings
        private void ShortCutBind()
        {
            // Each row gives the shortcut info grid an action name, its key chord and a
            // description. The last two rows have no key and explain the row colours used in the
            // grid.
            List<tbllds> llstXML = new List<tbllds>();
            llstXML.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT" });
            llstXML.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            llstXML.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export to Database" });
            llstXML.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            llstXML.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            llstXML.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            llstXML.Add(new tbllds() { STr1 = "Green Color", STr2 = "", STr3 = "Marking for POA Client" });
            llstXML.Add(new tbllds() { STr1 = "Orange Color", STr2 = "", STr3 = "Client donot have own DP Id" });
            ShortcutKeyInfo.FillGrid(llstXML, true);
        }
        /// <summary>
        /// Called once per PageLoad, so each handler is attached once for each instance of the
        /// control.
        /// </summary>
        private void PageEvents()
        {
            grVwBenToClient.CellValueChanged += grVwBenToClient_CellValueChanged;
            grVwBenToClient.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwBenToClient_RowDoubleClick);
            grVwBenToClient.ShowingEditor += new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwBenToClient_ShowingEditor);
            // Only Checked is subscribed, so unchecking these boxes runs none of this code.
            chkAutoHold.Checked += chkAutoHold_Checked;
            chkImpDirect.Checked += chkImpDirect_Checked;
            chkProcReqQty.Checked += chkProcReqQty_Checked;
        }

        /// <summary>
        /// Refuses the check by clearing the box straight away when any selected beneficiary in the
        /// lookup has NCMACCOUNT equal to 3. The cast expects the lookup to hold a List of
        /// GetBenMaster.
        /// </summary>
        private void chkProcReqQty_Checked(object sender, RoutedEventArgs e)
        {
            List<GetBenMaster> lstrcvbens;
            lstrcvbens = ((List<GetBenMaster>)leBenDp.ItemsSource).Where(Obj => Obj.NSelect && Obj.NCMACCOUNT == 3).ToList();
            if (lstrcvbens.Count > 0)
            {
                chkProcReqQty.IsChecked = false;
            }
        }

        /// <summary>
        /// Lets the user pick one file and applies its lines to the main grid. Matching rows get a
        /// capped PERMITQTY, and every accepted line becomes a GrossNotionalDel record on the
        /// import tab.
        /// </summary>
        private void chkImpDirect_Checked(object sender, RoutedEventArgs e)
        {
            string cErrStr = string.Empty;
            Microsoft.Win32.OpenFileDialog lobjDialog = new Microsoft.Win32.OpenFileDialog();
            lobjDialog.Multiselect = false;
            lobjDialog.Filter = "All files (*.*)|*.*";
            if (lobjDialog.ShowDialog() == true)
            {
                Stream _obgStream = lobjDialog.OpenFile();
                StreamReader _obgSreamReader = new StreamReader(_obgStream);

                // The first line is read before the checks, so a grid with no rows always reports
                // an error, while an empty file just returns without a message.
                string line = _obgSreamReader.ReadLine();
                List<BenToClientSC> datafrom = (List<BenToClientSC>)grBenToClient.ItemsSource;
                if (datafrom == null || datafrom.Count == 0)
                {
                    MessageHelper.Show("Details does not exist for import");
                    return;
                }
                else if (line == null)
                {
                    return;
                }
                List<GrossNotionalDel> ldatafrom = new List<GrossNotionalDel>();
                string cexchcode, cbookcode;
                int ivalan;
                // The selected exchange and book type entry gives the exchange code, group code
                // and VALLAN that every file line must match before it is applied.
                cexchcode = (((getSettlementMaster)leExchBookType.SelectedItem).EXCHCODE).Trim();
                cbookcode = (((getSettlementMaster)leExchBookType.SelectedItem).GROUPCODE).Trim();
                ivalan = (((getSettlementMaster)leExchBookType.SelectedItem).VALLAN);
                if (line != null)
                {
                    do
                    {
                        string ErrStr;
                        // A line that fails FileCheck stops the whole import with its message.
                        // Rows already changed by earlier lines keep their new PERMITQTY because
                        // they are edited in place, but neither grid is reassigned.
                        ErrStr = FileCheck(line);
                        if (!string.IsNullOrWhiteSpace(ErrStr))
                        {
                            MessageHelper.Show(ErrStr);
                            return;
                        }

                        string[] lcStr;
                        // Field layout, taken from the mapping below: 0 exchange, 1 book type, 2
                        // settlement, 3 client, 4 scrip, 5 hold qty, 6 release qty, 7 DP code, 8
                        // DP id, and for CUSA also 9 book type and 10 settlement. For example,
                        // E1|B1|101|C01|S01|100|40|D1|ID1 splits into nine fields.
                        lcStr = line.Split(new string[] { "|" }, StringSplitOptions.None);
                        // In CM account mode a line needs at least eleven fields, a non-empty
                        // field 9 and a non-zero field 10, otherwise the import stops.
                        if (lbCMAccount)
                            if (lcStr.Length < 11)
                            {
                                MessageHelper.Show("Invalid Client file for CUSA account ");
                                return;
                            }
                            else
                            {
                                if (Convert.ToString(lcStr[9]) == "" || Convert.ToInt32(lcStr[10]) == 0)
                                {
                                    MessageHelper.Show("Settlement and Book Type not given for CUSA account ");
                                    return;
                                }
                            }

                        // Settlement is compared as a double against the integer VALLAN, so both
                        // "101" and "101.0" match 101. Lines for any other exchange, book or
                        // settlement are skipped silently.
                        if (cexchcode == lcStr[0].Trim() && cbookcode == lcStr[1].Trim() && ivalan == Convert.ToDouble(lcStr[2]))
                        {
                            // Every row with the same client and scrip and a positive net quantity
                            // is updated, and in CM account mode the CUSA book type and settlement
                            // must match as well. The release quantity is capped at PERMITQTYORIG:
                            // with an original of 50, a file value of 80 gives 50 and a file value
                            // of 30 gives 30.
                            if (lbCMAccount)
                                foreach (BenToClientSC datafrom1 in datafrom.Where(Obj => Obj.CCLIENTCODE == lcStr[3].Trim() && Obj.CSCRIPCODE == lcStr[4].Trim() && Obj.NNETQTY > 0 && Obj.OEXCHBOOKTYPECODE == lcStr[9].Trim() && Obj.NSETTLEMENT == Convert.ToInt32(lcStr[10])))
                                {
                                    if (Convert.ToDouble(lcStr[6]) > datafrom1.PERMITQTYORIG)
                                        datafrom1.PERMITQTY = datafrom1.PERMITQTYORIG;
                                    else
                                        datafrom1.PERMITQTY = Convert.ToDouble(lcStr[6]);
                                }
                            else
                                foreach (BenToClientSC datafrom1 in datafrom.Where(Obj => Obj.CCLIENTCODE == lcStr[3].Trim() && Obj.CSCRIPCODE == lcStr[4].Trim() && Obj.NNETQTY > 0))
                                {
                                    if (Convert.ToDouble(lcStr[6]) > datafrom1.PERMITQTYORIG)
                                        datafrom1.PERMITQTY = datafrom1.PERMITQTYORIG;
                                    else
                                        datafrom1.PERMITQTY = Convert.ToDouble(lcStr[6]);
                                }

                            // The try block covers only building the import record. A parse error
                            // here shows the line and the error, and the loop goes on to the next
                            // line, even though the grid rows above may already carry the new
                            // quantity.
                            try
                            {
                                if (lbCMAccount)
                                {
                                    ldatafrom.Add(new GrossNotionalDel
                                    {
                                        CEXCHCODE = lcStr[0],
                                        CBOOKTYPECODE = lcStr[1],
                                        NSETTLEMENT = Convert.ToDouble(lcStr[2]),
                                        CCLIENTCODE = lcStr[3],
                                        CSCRIPCODE = lcStr[4],
                                        NHOLDQUANTITY = Convert.ToDouble(lcStr[5]),
                                        NRELEASEQUANTITY = Convert.ToDouble(lcStr[6]),
                                        CBENDPCODE = lcStr[7].Trim(),
                                        CBENDPID = lcStr[8].Trim(),
                                        cCusaBooktypecode = lbCMAccount ? lcStr[9] : " ",
                                        nCusaVallan = lbCMAccount ? Convert.ToInt32(lcStr[10]) : 0
                                    });
                                }
                                else
                                {
                                    ldatafrom.Add(new GrossNotionalDel
                                    {
                                        CEXCHCODE = lcStr[0],
                                        CBOOKTYPECODE = lcStr[1],
                                        NSETTLEMENT = Convert.ToDouble(lcStr[2]),
                                        CCLIENTCODE = lcStr[3],
                                        CSCRIPCODE = lcStr[4],
                                        NHOLDQUANTITY = Convert.ToDouble(lcStr[5]),
                                        NRELEASEQUANTITY = Convert.ToDouble(lcStr[6]),
                                        CBENDPCODE = lcStr[7].Trim(),
                                        CBENDPID = lcStr[8].Trim(),
                                        cCusaBooktypecode = " ",
                                        nCusaVallan = 0
                                    });
                                }
                            }
                            catch (Exception ex)
                            {
                                MessageHelper.Show("Issue in " + line + "  -   " + ex.Message);
                            }

                        }
                        // Reading stops at end of file or at the first blank or whitespace-only
                        // line, so any lines after a blank line are ignored.
                        line = _obgSreamReader.ReadLine();
                    } while (line != null && !string.IsNullOrWhiteSpace(line));
                }
                // The main grid gets back its own list with the adjusted quantities, and the
                // import grid gets only the lines that matched and parsed.
                grBenToClient.ItemsSource = datafrom;
                grBenToClientImport.ItemsSource = ldatafrom;
                if (lbCMAccount)
                {
                    // The CUSA columns are shown only in CM account mode, and nothing in this
                    // handler hides them again.
                    grBenToClientImport.Columns["cCusaBooktypecode"].Visible = grBenToClientImport.Columns["nCusaVallan"].Visible = true;
                }
                // Switches to the fourth tab, index 3.
                tabControl.SelectedIndex = 3;
            }
        }
        private string ExcelFileName = string.Empty;
        private string IpAddress = string.Empty;
        private string lcOption = string.Empty;
        /// <summary>
        /// Checking the box switches the grid columns to the TBLDEMATDELREQ layout and opens a new
        /// risk monitoring window at the top left, replacing any earlier dxZoom reference. Closing
        /// that window clears the box and restores the TBLGROSSNOTIONDEL layout. Unchecking the box
        /// directly restores that layout as well.
        /// </summary>
        private void chkFormula_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (chkFormula.IsChecked.Value)
            {
                GridColumnGenerator("TBLDEMATDELREQ");
                FenraTo.QuanevoData.MultiCombineFirmDetails.RelRiskFact _RelRiskFact = new FenraTo.QuanevoData.MultiCombineFirmDetails.RelRiskFact("Zoom");
                dxZoom = new DXWindow();
                dxZoom.Top = 00;
                dxZoom.Left = 00;
                dxZoom.Title = "Stock Limit Risk Monitoring";
                dxZoom.HorizontalAlignment = HorizontalAlignment.Left;
                dxZoom.Content = _RelRiskFact;
                dxZoom.Show();
                dxZoom.Closing += new System.ComponentModel.CancelEventHandler(delegate (object sender1, CancelEventArgs e1)
                {
                    chkFormula.IsChecked = false;
                    GridColumnGenerator("TBLGROSSNOTIONDEL");
                });
            }
            else
                GridColumnGenerator("TBLGROSSNOTIONDEL");
        }
        #region DataGridSelect
        private void TabSelection_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        private void TabSelection1_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        private void TabSelection2_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        private void TabSelection3_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        #endregion
        private void DisableControl(bool Flag)
        {
        }
        private Model.benoperation _benoperation = new Model.benoperation();
        #region drilldown

        /// <summary>
        /// Finds the first formula row whose CCLIENTCODE equals the selected row's OOWNCODE, moves
        /// to tab 1 and focuses it, using the position in the bound list as the row handle. When no
        /// row matches, nothing changes.
        /// </summary>
        private void grVwBenToClient_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            BenToClientSC lSelectedClient = (BenToClientSC)grBenToClient.SelectedItem;
            if (grBenToClientFormula.ItemsSource != null)
            {
                int tiRow = 0;
                foreach (BenToClientRelformula client in (List<BenToClientRelformula>)grBenToClientFormula.ItemsSource)
                {
                    if (lSelectedClient.OOWNCODE == client.CCLIENTCODE)
                    {
                        tabControl.SelectedIndex = 1;
                        grVwBenToClientFormula.FocusedRowHandle = tiRow;
                        break;
                    }
                    tiRow += 1;
                }
            }
        }
        /// <summary>
        /// Starts false. When true, the import requires the CUSA fields 9 and 10, matches rows on
        /// them and shows the CUSA columns in the import grid.
        /// </summary>
        bool lbCMAccount = false;
        #endregion

        private string tcBenidxmlfile = string.Empty;


        /// <summary>
        /// Reapplies the auto hold formula with an empty argument, but only when the main grid has
        /// a data source.
        /// </summary>
        private void chkAutoHold_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (grBenToClient.ItemsSource != null)
                AutoHoldFormula("");
        }

        private MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        private Uploader objUploader = null;
    }
}
