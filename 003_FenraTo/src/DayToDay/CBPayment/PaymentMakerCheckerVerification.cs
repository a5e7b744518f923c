/*
 * A WPF screen for maker-checker verification of cash/bank vouchers. It runs in receipt mode when
 * the option name is "brcashrecadd1263" and in payment mode for any other name. Refresh checks the
 * two dates and calls the day-to-day service. Its completion fills grid1 with voucher rows, grid3
 * with bank balances and grid2 with operator/branch rows that carry a Clear Entries choice. Key,
 * click and selection handlers flip each voucher row's CDESELECT mark between "A" and "U", and a
 * Clear Entries change in grid2 sets the marks for matching grid1 rows. Save compresses and
 * uploads the "U" rows together with the grid3 and grid2 data, then asks the service to process
 * the uploaded file. Delete sends the voucher numbers of the "U" rows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Globalization;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;

using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using Model;
using TalteTra;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using DevExpress.Xpf.Printing;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentMakerCheckerVerification : BaseControl, IBaseControl
    {
        #region "Global"

        /// <summary>
        /// Service client that is created anew for each Refresh, Delete and upload completion;
        /// Dispose aborts whichever instance is current and detaches the load and save handlers
        /// from it.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Combo editor for grid2's third column; it is attached after a load, with its items taken
        /// from the fourth result list.
        /// </summary>
        private ComboBoxEditSettings lcClearEntries = new ComboBoxEditSettings();
        /// <summary>
        /// Kept in a field so the upload event handlers can detach themselves from the same
        /// instance that raised them.
        /// </summary>
        private Uploader objUploader = null;
        private string OptionName = string.Empty;
        /// <summary>
        /// The first SelectedItemChanged on grid1 after construction only changes this to "UnLoad";
        /// later selection changes toggle the row mark.
        /// </summary>
        private string Load = "Load";
        /// <summary>
        /// Addon client created on each Excel and Delete click, only to record the action in option
        /// history.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        #endregion

        #region "Public"

        /// <summary>
        /// Columns are generated and the CRUD buttons disabled before any data exists; Delete, Save
        /// and Cancel are enabled again only when a load returns voucher rows.
        /// </summary>
        public PaymentMakerCheckerVerification(string OptName)
        {
            InitializeComponent();

            OptionName = OptName;
            // Registers navcrud with the base control; SaveClick and the delete completion later
            // commit through CurrCRUDControl.
            _CurrCRUDControl = navcrud;
            
            GridColumnGenerator();
            ButtonFunc();
            EnableDisable(false);
            // Receipt mode gets one set of report codes for the three grid views and every other
            // option name gets the other set.
            if (OptionName.Equals("brcashrecadd1263"))
            {
                gv1.ReportCode = "413";
                gv2.ReportCode = "414";
                gv3.ReportCode = "415";
            }
            else
            {
                gv1.ReportCode = "416";
                gv2.ReportCode = "417";
                gv3.ReportCode = "418";
            }

            // The financial date defaults to two days after the effective date (effective day 10
            // gives financial day 12), which passes Refresh's rule that the financial date is not
            // earlier than the effective date.
            DateTime lddt = DateTime.Now;
            DateTime lddtfin = lddt.AddDays(2);
            dtEffectiveDate.EditValue = lddt;
            dtFinancialDate.EditValue = lddtfin;

            ShortCutBind();
            
            // The third-party cheque row is shown only in receipt mode, but RefreshClick sends
            // chkThirdPartyCheque's value in both modes.
            if(OptionName.Equals("brcashrecadd1263"))
                LayItemThirdParty.Visibility = System.Windows.Visibility.Visible;
            else
                LayItemThirdParty.Visibility = System.Windows.Visibility.Collapsed;

        }

        private void ShortCutBind()
        {
            // Each entry gives the action (STr1), its key combination (STr2) and a description
            // (STr3); only Delete and Save also carry a comma-separated code list in STr4.
            List<tbllds> Shortcutobj = new List<tbllds> 
            { 
                new tbllds
                {
                    STr1= "Delete",
                    STr2= "Alt + X",
                    STr3 ="Delete Data",
                    STr4="CASHBANKDEL"
                },
                new tbllds
                {
                    STr1= "Save",
                    STr2= "Alt + S",
                    STr3 ="Save Data",
                    STr4="CASHBANKADD,CASHBANKEDIT"
                },
                new tbllds
                {
                    STr1= "Cancel",
                    STr2= "Alt + C",
                    STr3 ="Cancel Data"
                },
                     new tbllds
                {
                    STr1= "Excel",
                    STr2= "Alt + Q",
                    STr3 ="Export to Excel"
                },
                new tbllds
                {
                    STr1= "Refresh",
                    STr2= "Alt + R",
                    STr3 ="Refresh Data"
                }
            };

            ShortcutKeyInfo.FillGrid(Shortcutobj, true);// use this fillgrid method to bind shortcut keys
        }
        
        /// <summary>
        /// Besides returning the title, this renames the first tab, so TabControl must already hold
        /// at least one DXTabItem or the cast or the index fails.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brcashrecadd1263"))
            {
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Receipt Maker-Checker Verification";
                return "Receipt Maker-Checker Verification";
            }
            else
            {
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Payment Maker-Checker Verification";
                return "Payment Maker-Checker Verification";
            }
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtEffectiveDate; }
        }

        /// <summary>
        /// Clears the dates, aborts and drops the service client, detaches the grid handlers and
        /// nulls the grid sources and fields; the control cannot be used afterwards because
        /// OptionName and Content are null.
        /// </summary>
        public void Dispose()
        {
            dtEffectiveDate.EditValue = null;
            dtFinancialDate.EditValue = null;
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.PaymentCheckerMakerCompleted -= new EventHandler<PaymentCheckerMakerCompletedEventArgs>(loWebSrv_PaymentCheckerMakerCompleted);
                loWebSrv.PaymentCheckerMakerSaveCompleted -= new EventHandler<PaymentCheckerMakerSaveCompletedEventArgs>(loWebSrv_PaymentCheckerMakerSaveCompleted);                
            }
            loWebSrv = null;
            gv1.KeyDown -= new KeyEventHandler(gv1_KeyDown);
            gv1.MouseLeftButtonUp -= new MouseButtonEventHandler(gv1_MouseLeftButtonUp);
            grid1.SelectedItemChanged -= new DevExpress.Xpf.Grid.SelectedItemChangedEventHandler(grid1_SelectedItemChanged);
            gv2.ColumnHeaderClick -= new ColumnHeaderClickEventHandler(gv2_ColumnHeaderClick);
            gv2.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grid2_CellValueChanged);
            grid1.ItemsSource = grid2.ItemsSource = grid3.ItemsSource = null;
            lcClearEntries = null;
            objUploader = null;
            OptionName = null;
         
            Content = null;
            LayoutRoot = null;
            this.DataContext = null;
        }
        #endregion

        #region "Private"

        /// <summary>
        /// Every delegate returns true as soon as the action has been started, so navcrud sees
        /// success even when the action stops on a validation message or finishes later
        /// asynchronously.
        /// </summary>
        private void ButtonFunc()
        {
            navcrud.RefreshFunc = () => { RefreshClick(); return true; };
            navcrud.SaveFunc = () => { SaveClick(); return true; };
            navcrud.DeleteFunc = () => { DeleteClick(); return true; };
            navcrud.ExcelFunc = () => { ExcelClick(); return true; };
            navcrud.InfoFunc = () => { InfoClick(); return true; };
            navcrud.CancelFunc = () => { CancelClick(); return true; };
        }

        /// <summary>
        /// Toggles Delete, Save and Cancel together, but Delete stays off for OleClass users even
        /// when IsEnable is true; Info and Excel are not touched here.
        /// </summary>
        private void EnableDisable(bool IsEnable)
        {
            navcrud.SetEnable(ButtonType.Delete, IsEnable);
            navcrud.SetEnable(ButtonType.Save, IsEnable);
            navcrud.SetEnable(ButtonType.Cancel, IsEnable);
            if (CurrentUser.OleClass)
            {
                navcrud.SetEnable(ButtonType.Delete, false);
            }//if
        }

        /// <summary>
        /// Each grid's columns come from pipe-separated strings read in parallel, so entry i of
        /// every string describes column i and all six strings must hold the same number of
        /// entries. For grid1 that is 35: only the first 16 columns are visible, and CDESELECT, the
        /// mark the handlers toggle, is one of the hidden ones.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {

                string strColCaption = "Rec-Pay Dt|Voucher|Client Code|Client Name|Bank Code|Bank Name|Branch Code|Cheque Number|Voucher Amt.|Eff.Dr-Cr.|Finance Dr-Cr.|Operator|Description(1)|Description(2)|Description(3)|Description(4)|Dealer Code|Group Code|Term Code|Rec. Bank Code|Bank Account Number|De. Select |Contra|B. Pos|Cash Bank Type|Order|Family Code|Sub Family|Team Leader|Introducer Code|Relationship Code|Exchange|Bank GroupCode|Bank Family Code|Bank SubGroup";
                string strColFields = "CBDATE|CBNUMBER|OOWNCODE|FIBSACCT|CBANKCODE|CBANKNAME|CBRANCHCODE|CCHEQUENO|NVOUCHERAMT|NEFFDRCR|NEFFDRCR|CLASTMODIFIEDBY|CDESCRIPT1|CDESCRIPT2|CDESCRIPT3|CDESCRIPT4|CDEALERCODE|CGROUPCODE|CTERMCODE|CRECBANKCODE|CBANKACCOUNTNUMBER|CDESELECT|CCONTRA|CBPOS|NCASHBANKTYPE|NJORDER|CFAMILYCODE|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|EXCHANGE|CBANKGROUPCODE|CBANKFAMILYCODE|CBANKSUBGROUP";
                string strColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                string strColWidth = "100|120|100|200|100|200|100|100|150|150|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|50|100|100|100";
                string strColType = "D|C|C|C|C|C|C|C|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|C|C";
                string strColReadOnly = "N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                SearchBox objSchBox = new SearchBox();
                // A fresh SearchBox is used for each grid and disposed as soon as its columns are
                // generated.
                using (objSchBox)
                {
                    objSchBox.Generate(strColCaption, strColFields, strColVisible, strColWidth, strColType, strColReadOnly, grid1, "");
                }


                strColCaption = "Operator|Branch Code|Clear Entries";
                strColFields = "CLASTMODIFIEDBY|CBRANCHCODE|CCLEARENTRIES";
                strColVisible = "Y|Y|Y";
                strColWidth = "100|200|100";
                strColType = "C|C|C";
                strColReadOnly = "N|N|N";

                objSchBox = new SearchBox();
                using (objSchBox)
                {
                    objSchBox.Generate(strColCaption, strColFields, strColVisible, strColWidth, strColType, strColReadOnly, grid2, "");
                }

                strColCaption = "Bank Code|Bank Name|Bank Balance|Finance Balance|Eff.Dr-Cr.";
                strColFields = "CBANKCODE|CBANKNAME|NEFFBALANCE|NFINAMT|NEFFBALANCE";
                strColVisible = "Y|Y|Y|Y|Y";
                strColWidth = "100|200|150|150|150";
                strColType = "C|C|N2|N2|N2";
                strColReadOnly = "N|N|Y|Y|N";

                objSchBox = new SearchBox();
                using (objSchBox)
                {
                    objSchBox.Generate(strColCaption, strColFields, strColVisible, strColWidth, strColType, strColReadOnly, grid3, "");
                }

            }
            catch (Exception ex)
            {
                // A failure here is only shown to the user, so the constructor carries on,
                // possibly with grids that lack some columns.
                MessageHelper.Show(ex.Message);
            }

        }

        /// <summary>
        /// The result must decompress into at least four containers, used by index: 0 for voucher
        /// rows (grid1), 1 for bank balances (grid3), 2 for operator/branch rows (grid2) and 3 for
        /// the Clear Entries choices. The handler detaches from the client that raised it because
        /// each Refresh attaches to a new client.
        /// </summary>
        private void loWebSrv_PaymentCheckerMakerCompleted(object sender, PaymentCheckerMakerCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.PaymentCheckerMakerCompleted -= loWebSrv_PaymentCheckerMakerCompleted;
            List<ListContainer> loRst = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute<List<ListContainer>>(e.Result, out loRst))
            {
                List<ModMakerChecker> ginPk = DeCompressor.Execute<List<ModMakerChecker>>(loRst[0].ListItem);
                List<ModMakerChecker> ggnPk = DeCompressor.Execute<List<ModMakerChecker>>(loRst[1].ListItem);
                List<ModMakerChecker> ginRk = DeCompressor.Execute<List<ModMakerChecker>>(loRst[2].ListItem);
                List<ModMakerChecker> ginECE = DeCompressor.Execute<List<ModMakerChecker>>(loRst[3].ListItem);

                // With no voucher rows the grids keep whatever they showed before and only a
                // message appears.
                if (ginPk != null && ginPk.Count>0)
                {
                    EnableDisable(true);
                    grid1.ItemsSource = ginPk;

                    if (ginPk.Count > 0)
                    {
                        // The total is stored on the first row only and shown with thousands
                        // separators; for example, amounts of 100 and 2500.5 display as
                        // "2,600.50".
                        double lcnTotVouAmt = ginPk.Sum(p => p.NVOUCHERAMT);
                        ginPk[0].TotalVoucherAmount = lcnTotVouAmt;
                        ctxtVoucherAmt.Content = string.Format("{0:#,##0.00}", ginPk[0].TotalVoucherAmount);
                    }

                    grid2.ItemsSource = ginRk;
                    grid3.ItemsSource = ggnPk;

                    // Column 2 of grid2 is rebound and given the combo editor, whose display and
                    // value are both CCLEARENTRIES; editing is allowed so a choice raises
                    // CellValueChanged and reaches SelectBillSum.
                    grid2.Columns[2].FieldName = "CCLEARENTRIES";
                    lcClearEntries.ItemsSource = ginECE;
                    lcClearEntries.DisplayMember= "CCLEARENTRIES";
                    lcClearEntries.ValueMember = "CCLEARENTRIES";
                    lcClearEntries.AutoComplete = true;
                    grid2.Columns[2].EditSettings = lcClearEntries;
                    grid2.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                }
                else MessageHelper.Show("No Details for Checker Maker is in Existence");
            }
        }

        /// <summary>
        /// Sets CDESELECT in place on grid1's list for every row whose branch and operator match
        /// the grid2 row: "Y" marks all of them "U" and "N" marks them "A", while any other value
        /// matches nothing. For example, choosing "Y" for branch B1 and operator OP1 marks every
        /// B1/OP1 voucher row "U". grid1 must already hold a List&lt;ModMakerChecker&gt;.
        /// </summary>
        private void SelectBillSum(ModMakerChecker _listTemp)
        {
            List<ModMakerChecker> lsm = (List<ModMakerChecker>)grid1.ItemsSource;

            if (_listTemp.CCLEARENTRIES == "Y")
                lsm.Where(p => p.CBRANCHCODE == _listTemp.CBRANCHCODE && p.CLASTMODIFIEDBY ==
                    _listTemp.CLASTMODIFIEDBY && _listTemp.CCLEARENTRIES == "Y").ToList().ForEach(x => x.CDESELECT = "U");
            else
                lsm.Where(p => p.CBRANCHCODE == _listTemp.CBRANCHCODE && p.CLASTMODIFIEDBY ==
                   _listTemp.CLASTMODIFIEDBY && _listTemp.CCLEARENTRIES == "N").ToList().ForEach(x => x.CDESELECT = "A");

            // The same list object is assigned back to ItemsSource after the marks are changed.
            grid1.ItemsSource = lsm;

        }

        /// <summary>
        /// Success requires both that ErrorHandle returns true and that e.Error is null; only then
        /// is the message shown, Info and Excel enabled and all three grids cleared. If ErrorHandle
        /// returns false, the navcrud transaction is cancelled.
        /// </summary>
        private void loWebSrv_PaymentCheckerMakerSaveCompleted(object sender, PaymentCheckerMakerSaveCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.PaymentCheckerMakerSaveCompleted -= loWebSrv_PaymentCheckerMakerSaveCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Error == null)
                {
                    MessageHelper.Show("Record Inserted Successfully");
                    navcrud.SetEnable(ButtonType.Info, true);
                    navcrud.SetEnable(ButtonType.Excel, true);
                    grid3.ItemsSource = grid2.ItemsSource = grid1.ItemsSource = null;
                }
            }
            else
                navcrud.CancelTransaction();
        }

        /// <summary>
        /// Unlike EnableDisable, this also covers Info and Excel and does not apply the OleClass
        /// restriction on Delete.
        /// </summary>
        private void EnableDisableCrud(bool IsEnabled)
        {
            navcrud.SetEnable(ButtonType.Delete, IsEnabled);
            navcrud.SetEnable(ButtonType.Save, IsEnabled);
            navcrud.SetEnable(ButtonType.Info, IsEnabled);
            navcrud.SetEnable(ButtonType.Cancel, IsEnabled);
            navcrud.SetEnable(ButtonType.Excel, IsEnabled);
        }

        #endregion

        #region "EVENTS"

        /// <summary>
        /// Space on a data row flips the mark of every grid1 row that shares the focused row's
        /// voucher number, so all lines of one voucher move together. For example, a focused status
        /// of "A" sets each line with that CBNUMBER to "U". Non-OleClass users only; the logged-in
        /// user may not check an entry they last modified. That comparison trims and ignores case,
        /// so "abc " and "ABC" count as the same operator.
        /// </summary>
        private void gv1_KeyDown(object sender, KeyEventArgs e)
        {
            int _currRowHandle = gv1.FocusedRowHandle;
            if (_currRowHandle >= 0)
            {
                if (e.Key == Key.Space)
                {
                    if (grid1.ItemsSource != null && CurrentUser.OleClass==false) // it is not ole class, then it can auth
                    {
                        List<ModMakerChecker> lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                        if (grid1.IsGroupRowHandle(_currRowHandle) != true)
                        {
                            ModMakerChecker selItem = grid1.SelectedItem as ModMakerChecker;
                            if (((App)Application.Current).gcUserid.ToUpper().Trim() == selItem.CLASTMODIFIEDBY.ToUpper().Trim())
                            {
                                MessageHelper.Show("Maker & Checker cannot be same Operator");
                                return;
                            }

                            // The status is read from the focused row, while the operator check
                            // above uses SelectedItem; both are expected to be the same row.
                            string status = (string)grid1.GetCellValue(_currRowHandle, grid1.Columns["CDESELECT"]);
                            string cbnumber = (string)grid1.GetCellValue(_currRowHandle, "CBNUMBER");

                            // The nested assignment leaves x.CDESELECT as "U" when the focused
                            // status was "A", and as "A" in every other case.
                            foreach (var x in lsm)
                                if (x.CBNUMBER.Equals(cbnumber))
                                    x.CDESELECT = status.Equals("A") ? x.CDESELECT = "U" : x.CDESELECT = "A";

                        }
                        gv1.CommitEditing();
                        lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                        grid1.ItemsSource = lsm;

                    }
                }

            }
        }

        /// <summary>
        /// A left click flips only the focused row's mark, from "A" to "U" or from anything else to
        /// "A", for users who are not OleClass.
        /// </summary>
        private void gv1_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            if (grid1.ItemsSource != null && CurrentUser.OleClass == false)
            {
                int currRowHandle = gv1.FocusedRowHandle;
                List<ModMakerChecker> lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                if (currRowHandle >= 0)
                {
                    if (grid1.IsGroupRowHandle(currRowHandle) != true)
                    {
                        string status = (string)grid1.GetCellValue(currRowHandle, grid1.Columns["CDESELECT"]);
                        if (status.Equals("A"))
                            grid1.SetCellValue(currRowHandle, "CDESELECT", "U");
                        else
                            grid1.SetCellValue(currRowHandle, "CDESELECT", "A");
                    }
                }
                // Editing is committed and the same list is reassigned as ItemsSource, as in the
                // key handler.
                gv1.CommitEditing();
                lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                grid1.ItemsSource = lsm;
            }
        }

        /// <summary>
        /// Selection changes after the first one flip the focused row's mark in the same way as the
        /// mouse handler.
        /// </summary>
        private void grid1_SelectedItemChanged(object sender, DevExpress.Xpf.Grid.SelectedItemChangedEventArgs e)
        {
            if (grid1.ItemsSource != null)
            {
                if (Load.Equals("Load"))
                {
                    Load = "UnLoad";
                }//if
                else if (CurrentUser.OleClass == false)// it is not ole class, then it can auth
                {
                    int currRowHandle = gv1.FocusedRowHandle;
                    List<ModMakerChecker> lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                    if (currRowHandle >= 0)
                    {
                        if (grid1.IsGroupRowHandle(currRowHandle) != true)
                        {
                            string status = (string)grid1.GetCellValue(currRowHandle, grid1.Columns["CDESELECT"]);
                            if (status.Equals("A"))
                                grid1.SetCellValue(currRowHandle, "CDESELECT", "U");
                            else
                                grid1.SetCellValue(currRowHandle, "CDESELECT", "A");
                        }
                    }
                    gv1.CommitEditing();
                    lsm = (List<ModMakerChecker>)grid1.ItemsSource;
                    grid1.ItemsSource = lsm;
                }//else
            }//if
        }

        /// <summary>
        /// Clicking the Clear Entries header flips every visible row according to row 0: if row 0
        /// is "Y", all rows become "N", otherwise all become "Y". At least one row must be present,
        /// because status is used without a null check.
        /// </summary>
        private void gv2_ColumnHeaderClick(object sender, DevExpress.Xpf.Grid.ColumnHeaderClickEventArgs e)
        {
            string fieldname = e.Column.FieldName;
            if (fieldname.Equals("CCLEARENTRIES"))
            {
                string status = (string)grid2.GetCellValue(0, "CCLEARENTRIES");
                for (int i = 0; i < grid2.VisibleRowCount; i++)
                {
                    if (status.Equals("Y"))
                        grid2.SetCellValue(i, "CCLEARENTRIES", "N");
                    else
                        grid2.SetCellValue(i, "CCLEARENTRIES", "Y");
                }
                gv2.CommitEditing();
            }
        }

        /// <summary>
        /// Only an edit in the CCLEARENTRIES column passes the changed grid2 row on to
        /// SelectBillSum to update grid1's marks.
        /// </summary>
        private void grid2_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (gv2 != null)
            {
                if (e.Cell.Property == "CCLEARENTRIES")
                {
                    ModMakerChecker item = grid2.GetRow(e.RowHandle) as ModMakerChecker;
                    SelectBillSum(item);
                }
            }
        }
        #endregion

        #region "Buttons"

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Clears all three grids and disables Delete, Save and Cancel until the next load.
        /// </summary>
        private void CancelClick()
        {
            grid3.ItemsSource = grid2.ItemsSource = grid1.ItemsSource = null;
            EnableDisable(false);
        }

        /// <summary>
        /// Records the click in option history first (fire and forget), then exports only the grids
        /// that have data, each paired by index with its name in gridNames. The sub-header has
        /// three "|"-separated parts: financial year, both dates as dd/MM/yyyy, and whether F&amp;O
        /// balance is included. Errors are written to the error log and not shown to the user.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                
                if(OptionName.Equals("brCashBankPa1265"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK PAYMENTS - Maker-Checker Clearance - Excel Click", 1265);
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK RECEIPT - Maker-Checker Clearance - Excel Click", 1263);

                List<GridControl> grd = new List<GridControl>();
                List<string> gridNames = new List<string>();
                if (grid1.ItemsSource != null)
                {
                    grd.Add(grid1);
                    gridNames.Add("BillSum");
                }

                if (grid2.ItemsSource != null)
                {
                    grd.Add(grid2);
                    gridNames.Add("FinBal");
                }

                if (grid3.ItemsSource != null)
                {
                    grd.Add(grid3);
                    gridNames.Add("ModPerson");
                }

                string lmstrSubHeader="";

                lmstrSubHeader += string.Format("Payment Maker Checker for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                lmstrSubHeader += string.Format("Effective Date : {0}    Financial Date : {1} |", dtEffectiveDate.DateTime.ToString("dd/MM/yyyy"), dtFinancialDate.DateTime.ToString("dd/MM/yyyy"));
                lmstrSubHeader += string.Format("Include F&O Balance : {0}", chkIncludeBalance.IsChecked == true ? "Yes" : "No"); 

                ExportToExcel.ExportDataGrids(grd, "PaymentMakerChecker", gridNames, lmstrSubHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validation runs in order and stops at the first failure: the financial date must not be
        /// earlier than the effective date, then each date must fall within
        /// FinStartdate..FinEnddate inclusive. The dates are re-parsed from the first ten
        /// characters of their current-culture string as dd/MM/yyyy. When the culture does not
        /// produce that layout, ParseExact throws and the exception is only logged.
        /// </summary>
        private void RefreshClick()
        {
            try
            {

                //checking date validation
                if (Convert.ToDateTime(dtFinancialDate.EditValue) < Convert.ToDateTime(dtEffectiveDate.EditValue))
                {
                    MessageHelper.Show("Financial Date Cannot be Less then Effective Date", "Date Problem", dtFinancialDate);
                    return;
                }

                CultureInfo culture = new System.Globalization.CultureInfo("en-GB");
                DateTime financialDate = System.DateTime.ParseExact(Convert.ToString(dtFinancialDate.DateTime).Substring(0, 10), "dd/MM/yyyy", culture);
                DateTime effectiveDate = System.DateTime.ParseExact(Convert.ToString(dtEffectiveDate.DateTime).Substring(0, 10), "dd/MM/yyyy", culture);

               if (financialDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || financialDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show("Financial Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtFinancialDate);
                    return;
                }

               if (effectiveDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || effectiveDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show("Effective Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtEffectiveDate);
                    return;
                }

                // The handler is attached before the asynchronous call so the completion cannot be
                // missed; each checkbox is sent as 1 when checked and 0 otherwise.
                IsLoading = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();

                loWebSrv.PaymentCheckerMakerCompleted += loWebSrv_PaymentCheckerMakerCompleted;

                loWebSrv.PaymentCheckerMakerAsync(dtEffectiveDate.DateTime,
                                                dtFinancialDate.DateTime,
                                                Convert.ToInt32(chkIncludeBalance.IsChecked),
                                                Convert.ToInt32(chkThirdPartyCheque.IsChecked),
                                                OptionName); 
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the voucher number of each row marked "U", repeated once per marked line, and the
        /// request is sent even if the list is empty. grid1 must hold data, because the cast and
        /// the Where run before any check and there is no try/catch here.
        /// </summary>
        private void DeleteClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            
            if(OptionName.Equals("brCashBankPa1265"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK PAYMENTS - Maker-Checker Clearance - Delete Click", 1265);
            else
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK RECEIPT - Maker-Checker Clearance - Delete Click", 1263);
            
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateDayToDayClient();

            List<string> lsCbnumber = new List<string>();


            List<ModMakerChecker> lspost = ((List<ModMakerChecker>)grid1.ItemsSource).Where(p => p.CDESELECT.Equals("U")).ToList();

            foreach (ModMakerChecker l in lspost)
            {
                lsCbnumber.Add(l.CBNUMBER);
            }

            loWebSrv.PaymentCheckerMakerDeleteCompleted += new EventHandler<PaymentCheckerMakerDeleteCompletedEventArgs>(loWebSrv_PaymentCheckerMakerDeleteCompleted);
            loWebSrv.PaymentCheckerMakerDeleteAsync(lsCbnumber);
        }

        /// <summary>
        /// Does not inspect e; it always resets the total to "0.00", clears the grids, commits the
        /// transaction and enables all five buttons.
        /// </summary>
        private void loWebSrv_PaymentCheckerMakerDeleteCompleted(object sender, PaymentCheckerMakerDeleteCompletedEventArgs e)
        {
            ctxtVoucherAmt.Content= string.Format("{0:#,##0.00}", 0); 
            grid3.ItemsSource = grid2.ItemsSource = grid1.ItemsSource=null;
            IsLoading = false;
            CurrCRUDControl.CommitTransaction();
            EnableDisableCrud(true);
        }

        /// <summary>
        /// Packs, in this order, the rows marked "U", grid3's source and grid2's source, compresses
        /// them and uploads the bytes under a unique "PayMaker_&lt;guid&gt;.txt" name. The save
        /// service is called only after the upload completes. The commit and button enabling at the
        /// end run right after the upload starts, and they also run on the nothing-marked path
        /// after the cancel.
        /// </summary>
        private void SaveClick()
        {
            ListContainerObj obj = new ListContainerObj();
            List<ModMakerChecker> lspost = ((List<ModMakerChecker>)grid1.ItemsSource).Where(p => p.CDESELECT.Equals("U")).ToList();

            if (lspost != null && lspost.Count > 0)
            {
                IsLoading = true;
                obj.AddCollection(new object[] { lspost, grid3.ItemsSource, grid2.ItemsSource });
                byte[] cmpstrm = DeCompressor.ExecuteCompressInByte(obj);

                string lsmFileName = "PayMaker_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(lsmFileName, cmpstrm);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();

            }
            else
            {
                MessageHelper.Show("No Details are Marked for Saving", "Save");
                navcrud.CancelTransaction();
            }
            CurrCRUDControl.CommitTransaction();
            EnableDisableCrud(true);
        }

        /// <summary>
        /// Only the error handler is detached here; the completion handler stays attached to this
        /// uploader.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Detaches itself, then passes the uploaded file's name and the option name to the save
        /// service on a new client; the result arrives in
        /// loWebSrv_PaymentCheckerMakerSaveCompleted.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.PaymentCheckerMakerSaveCompleted += new EventHandler<FenraTo.DayToDayProxy.PaymentCheckerMakerSaveCompletedEventArgs>(loWebSrv_PaymentCheckerMakerSaveCompleted);
                loWebSrv.PaymentCheckerMakerSaveAsync(e.ItemInfo.Name, OptionName);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Opens the voucher in an entry screen chosen by its number prefix: "PY" opens the payment
        /// entry and "RE" the receipt entry, while other prefixes do nothing. The entry grid is
        /// stretched to fill the new tab.
        /// </summary>
        private void gv1_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            ModMakerChecker item = (ModMakerChecker)grid1.SelectedItem;
            if (item != null)
                if (item.CBNUMBER.StartsWith("PY"))
                {
                    CBPayManualEntry lcPayEntry = new CBPayManualEntry(item.CBNUMBER,"");
                    lcPayEntry.grAutoCashBank.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                    lcPayEntry.grAutoCashBank.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    AddTabItem(lcPayEntry, "Cash/Bank Payment Entry");
                }
                else if (item.CBNUMBER.StartsWith("RE"))
                {
                    CBReceipt.CBManualEntry lcRecEntry = new CBReceipt.CBManualEntry(item.CBNUMBER, "");
                    lcRecEntry.grAutoCashBank.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                    lcRecEntry.grAutoCashBank.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    AddTabItem(lcRecEntry, "Cash/Bank Receipt Entry");
                }
        }
        #endregion
    }
}
