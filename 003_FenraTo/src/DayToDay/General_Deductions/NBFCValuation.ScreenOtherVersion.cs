/*
 * Gathers valuation inputs from the screen's date pickers, combo boxes, check boxes and grids into
 * one ServiceParameters object and sends it asynchronously through LDServiceCLient. The criteria
 * text decides whether the square-off call or the regular call is made. The constructor wires the
 * shared button bar to the refresh, print and save handlers, fills the combos and sets both the
 * market and finance dates to the server date. Save checks the finance date and exchange book,
 * commits pending grid edits, copies the strike-price, collateral, MTF and open-date tables, and
 * attaches both completion handlers before the call. The grid handlers keep client columns and
 * serial numbers in step as rows are edited, inserted or deleted, and a helper reads suspended
 * account codes from a CSV file the user picks.
 */
#region using

using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Threading;
using System.ServiceModel;
using Microsoft.Win32;
using System.IO;

using AppControls;
using Model;

using FenraTo.DayToDayProxy;
using FenraTo.DayToDay.General_Deductions;

using TalteTra;
#endregion

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for NBFCValuation.xaml
    /// </summary>
    public partial class NBFCValuation
    {

        #region===> Constructor ===>
        /// <summary>
        /// Handlers are attached after InitializeComponent because the btnbasic child buttons exist
        /// only once the XAML has loaded. Any exception during setup is shown through
        /// General.ShowErrors and does not escape the constructor.
        /// </summary>
        public NBFCValuation()
        {
            try
            {
                InitializeComponent();
                btnbasic.btnRefresh.Click += new RoutedEventHandler(btnRefresh_Click);
                btnbasic.btnPrint.Click += new RoutedEventHandler(bntPrint_Click);
                btnbasic.btnSave.Click += new RoutedEventHandler(btnSave_Click);
                //******** The Below event Handler bind the control with its functionality *************
                ActionBarControl();
                this.Loaded += new RoutedEventHandler(UserControl_Loaded);

                BindCombo();
                ValidateAndInitialise();

                // Both dates take the date part of the server clock, and each is read by its own
                // call.
                this.dtMktDt.EditValue = General.GetServerDateTime().Date;
                this.dtFinanceDt.EditValue = General.GetServerDateTime().Date;
            }
            catch (Exception ex)
            {
                General.ShowErrors(ex.ToString());
            }
        }
        #endregion ==========> End of Constructor ===========>


        #region===> Methods ===>

        /// <summary>
        /// Handles the Click event the btnRefresh control.
        /// </summary>   
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        public void btnRefresh_Click(object sender, EventArgs e)
        {
            try
            {
                Refresh();
            }
            catch (Exception ex)
            {
                General.ShowErrors(ex.ToString());
            }
        }

        /// <summary>
        /// Handles the Click event of the print button.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        public void bntPrint_Click(object sender, EventArgs e)
        {

        }
        /// <summary>
        /// Handles the Click event of the btnSave control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        public void btnSave_Click(object sender, RoutedEventArgs e)
        {

            // The text is compared with both empty and null, so either state stops the save before
            // anything is changed. Focus moves to the date so the user can enter it.
            if (dtFinanceDt.Text == "" || dtFinanceDt.Text == null)
            {
                dtFinanceDt.Focus();
                MessageBox.Show("finance Date should not be Blank");
                return;
            }
             //--validate Exchange book before save
            if (cboExchBkSebimtf.ItemsSource != null && (cboExchBkSebimtf.EditValue == ""))
            {
                // The exchange book is required only when its combo has an items source.
                MessageBox.Show("Please Select Exchange BookType");
                return;
            }


            // The busy flag is raised first. The current tab index is kept in _selTab before the
            // tab control is switched to the first tab, so the ledger date check below still knows
            // which tab the save started from.
            btnbasic.IsBusy = true;
            ServiceParameters objSrvParam = new ServiceParameters();
            int _selTab = tbControl.SelectedIndex;
            tbControl.SelectedIndex = 0;
            #region DeductionParamater

            // PostEditor commits a cell that is still being edited, so its value is in the items
            // source read below. Without it, the last typed strike price would be left out.
            if (grVwStrikePrice.IsEditing) grVwStrikePrice.PostEditor();

            // Strike rows are sent only when a scrip is chosen, and a row is sent only when both
            // Old and New are non-empty. CRDEB is always 0.00, and the scrip from leScrip is
            // repeated on every row. Example: rows (100,110) and (200,empty) produce one table
            // row.
            if (leScrip.Text != "")
            {
                DataTable _dtStrike = new DataTable();
                objSrvParam.Product = cboProduct.Text;
              
                _dtStrike.Columns.Add("SCRIP");
                _dtStrike.Columns.Add("OLD");
                _dtStrike.Columns.Add("NEW");
                _dtStrike.Columns.Add("CRDEB");
                _dtStrike.Columns.Add("CLIENT");
                foreach (dynamic row in grdStrikePrice.ItemsSource)
                {
                    if (row.Old.ToString() != "" && row.New.ToString() != "")
                        _dtStrike.Rows.Add(leScrip.EditValue, row.Old, row.New, 0.00, row.SelectedClient);
                }
                objSrvParam.TblStrike = _dtStrike.Copy();
            }
            else objSrvParam.TblStrike = null;
            //
            if (grVwSebiMTF.IsEditing) grVwSebiMTF.PostEditor();

            // The ledger date may not be later than the finance date, but this is checked only
            // when the save started from a tab other than the first. On failure the busy flag is
            // cleared before returning.
            if (_selTab != 0)
            {
                if (this.dtLedger.DateTime.Date > this.dtFinanceDt.DateTime.Date)
                {
                    General.ShowMessage("Date should not be greater than FD Date");
                    btnbasic.IsBusy = false;
                    return;
                }
            }
            // Date and LedgerDate below both carry this same ledger date.
            objSrvParam.Date = this.dtLedger.DateTime.Date;

            objSrvParam.Flag = isFlag();
            objSrvParam.AsonDate = this.dtTransaction.DateTime.Date;
            objSrvParam.LedgerDate = this.dtLedger.DateTime.Date;
            //added for BSE SLBM partial settlement calculation
            objSrvParam.PreviousDate = this.dtPreviousDt.DateTime.Date;
          
            objSrvParam.Exch =  this["Exch"].ToString();
            // Both book types fall back to NSE. The SEBI MTF book is taken only while its combo is
            // visible, so a hidden combo's value is ignored.
            objSrvParam.ExchangeBookType = cboExchangeBooktype.EditValue != null ? cboExchangeBooktype.EditValue.ToString() : "NSE";
            objSrvParam.ExchBooktypeSEBIMTF = cboExchBkSebimtf.EditValue != null && cboExchBkSebimtf.Visibility == System.Windows.Visibility.Visible ? cboExchBkSebimtf.EditValue.ToString() : "NSE";

            objSrvParam.Scrip = Convert.ToString(this.leScrip.EditValue).Trim();
            // These three editors are read with ToString on EditValue, so each must hold a value
            // when saving.
            objSrvParam.BonusMul = this.ntxtBonusMulti.EditValue.ToString().Trim();
            objSrvParam.Reduction = this.ntxtReduction.EditValue.ToString().Trim();
            objSrvParam.FutHawalaRate = this.ntxtFutHawalaRt.EditValue.ToString().Trim();
            objSrvParam.StockValDt = dtMktDt.DateTime.Date;
            // IsChecked is a nullable bool, so comparing it with true maps both unchecked and
            // indeterminate to false.
            objSrvParam.Inclquantity = this.chkFullCr.IsChecked == true ? true : false;
            objSrvParam.Inclautofile = this.chkOdinfile.IsChecked == true ? true : false;
            objSrvParam.ParSett = this.chkParSq.IsChecked == true ? true : false;
            objSrvParam.Product = cboProduct.Text;
            // A null spin value is sent as 0; any other value is converted to an int.
            objSrvParam.ODDigitPerct = this.nspnManValFac.EditValue != null ? Convert.ToInt32(this.nspnManValFac.EditValue) : 0;
            objSrvParam.Criteria = this.cboSelectionCriteria.Text;
            objSrvParam.IncIgTrd = this.chkIgPrvTrd.IsChecked == true ? true : false;
            objSrvParam.ModFacVal = this.chkMTFValFac.IsChecked == true ? true : false;
            // added for nse Suspended Account list to calculate valuation
            objSrvParam.suspAccList = this.chkIgPrvTrd.IsChecked == true ? GetSusAccList() : null ;
            

            // The suspended account list is requested only when chkIgPrvTrd is ticked, the same
            // box that sets IncIgTrd, and the save pauses on that file dialog. NSEEXERVTParam
            // holds the partial-settlement box as text: "True", "False", or empty when the box is
            // unset.
            objSrvParam.NSEEXERVTParam = chkParSq.IsChecked.ToString();


            #endregion DeductionParamater

            #region Collaterals

            // Each collateral grid is sent as a copy of its bound table. The "as" cast means the
            // items source must be a DataTable for Copy to work.
            if (this.grSebiCollateral.ItemsSource != null)
            {
                DataTable TblCollateral = this.grSebiCollateral.ItemsSource as DataTable;
                objSrvParam.TblClientCollateral = TblCollateral.Copy();
            }
            else objSrvParam.TblClientCollateral = null;

            if (this.grFDRCollateral.ItemsSource != null)
            {
                DataTable TblFDRCollateral = this.grFDRCollateral.ItemsSource as DataTable;
                objSrvParam.TblFDRCollateral = TblFDRCollateral.Copy();
            }
            else objSrvParam.TblFDRCollateral = null;

            #endregion Collaterals

            #region Sebi MTF

            if (grVwSebiMTF.DataController.ItemsSource != null)
            {
                // The columns are removed from a copy of the table bound to the grid, so the
                // grid's source keeps these columns.
                DataTable _dtMTF = ((DataTable)grVwSebiMTF.DataController.ItemsSource).Copy();
                // The copy is renamed tblLedger, and six grid-only columns are dropped before
                // sending. Every one of these columns must exist in the bound table, because
                // DataColumnCollection.Remove throws for a missing name.
                _dtMTF.TableName = "tblLedger";
                _dtMTF.Columns.Remove("ExchCode");
                _dtMTF.Columns.Remove("RowIndex");
                _dtMTF.Columns.Remove("Exchange");
                _dtMTF.Columns.Remove("UcCode");
                //changes made for setting product wise MTF Debit and Credit balance
                _dtMTF.Columns.Remove("FinalAmtDB");
                _dtMTF.Columns.Remove("FinalAmtCR"); 

                objSrvParam.TblClientSebiMTF = _dtMTF.Copy();
            }
            else
                objSrvParam.TblClientSebiMTF = null;


            if (grOpDt.DataController.ItemsSource != null)
            {
                // Unlike the MTF table, the open-date table is renamed on the bound table itself
                // and only then copied.
                DataTable _dtMTFOpenDt = (DataTable)grOpDt.DataController.ItemsSource;
                _dtMTFOpenDt.TableName = "tblOpenDt";

                objSrvParam.TblOpenDt = _dtMTFOpenDt.Copy();
            }
            else objSrvParam.TblOpenDt = null;

            #endregion Sebi MTF


            LDServiceCLient varClient = new LDServiceCLient();
            // The progress bar is configured only when increment returns a value. It is stretched,
            // set to indeterminate and made visible, and its tooltip comes from a separate
            // increment call with different arguments.
            if (increment("dispcount", 5, 2) != null)
            {
                prgrBar.Value = Convert.ToInt32(increment("dispcount", 5, 2));
                prgrBar.VerticalAlignment = VerticalAlignment.Stretch;
                prgrBar.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                prgrBar.IsIndeterminate = true;
                prgrBar.ShowText = true;
                prgrBar.Visibility = Visibility.Visible;
                prgrBar.ToolTip = Convert.ToInt32(increment("dispcount", 2, 2)).ToString();
            }

            declarations();

            // Both completion handlers are attached before either call starts, so whichever async
            // call is made reports back to its own handler.
            varClient.setSebiMtfCompleted += new System.EventHandler<FenraTo.DayToDayProxy.setSebiMtfCompletedEventArgs>(varClient_setSebiMtfCompleted);

            varClient.setSebiMtfSqrOffCompleted += new System.EventHandler<FenraTo.DayToDayProxy.setSebiMtfSqrOffCompletedEventArgs>(varClient_setSebiMtfSqrOffCompleted);

            // Both exchange branches apply the same test: upper-casing the criteria makes the
            // SQUARED match case-insensitive. Example: "Squared Off" leads to
            // setSebiMtfSqrOffAsync, while "Margin Committed" leads to setSebiMtfAsync.
            bool bSquaredoff = false;

            if (objSrvParam.Exch.Equals("NSE"))
            {
                if (objSrvParam.Criteria.ToUpper().Contains("SQUARED"))
                    bSquaredoff = true;
            }
            else
            {
                if (objSrvParam.Criteria.ToUpper().Contains("SQUARED"))
                    bSquaredoff = true;
            }

            if (bSquaredoff)
                varClient.setSebiMtfSqrOffAsync(objSrvParam);
            else
                varClient.setSebiMtfAsync(objSrvParam);

        }
        #endregion ==========> End of Methods ===========>

        #region===> Events(Controls) ===>

        /// <summary>
        /// Handles the Validate event of the leScrip control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.Validation.ValidateEventArgs"/> instance containing the event data.</param>
        void leScrip_LostFocus(object sender, DevExpress.Xpf.Editors.Validation.ValidateEventArgs e)
        {
            // Runs on validation despite its name; the scrip's tooltip is set to the display text
            // being validated.
            leScrip.ToolTip = e.DisplayText;
        }

        /// <summary>
        /// Handles the CellValueChanged event of the grVwStrikePrice control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Grid.CellValueChangedEventArgs"/> instance containing the event data.</param>
        void grVwStrikePrice_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            DevExpress.Xpf.Grid.TableView _titleTableView = sender as DevExpress.Xpf.Grid.TableView;
            // The change is handled only while an editor is active on the view.
            if (_titleTableView.ActiveEditor != null)
            {
                GridStrikePrice a = grVwStrikePrice.DataControl.CurrentItem as GridStrikePrice;
                ServiceParameters s = new ServiceParameters();
                if (e.NewValue != null)
                {
                    if (a.SelectedClient != null)
                        s.Table = Getclientname(a.SelectedClient.ToString());
                    // The first row of the lookup table gives two column names in its first two
                    // cells, and the edited value is written into both of those columns of the
                    // edited row.
                    grVwStrikePrice.SetCellValue(e.RowHandle, s.Table.Rows[0][0] as string, e.NewValue as string);
                    grVwStrikePrice.SetCellValue(e.RowHandle, s.Table.Rows[0][1] as string, e.NewValue as string);
                }
                else
                {
                    // Clearing the value blanks both the client code and the client name of the
                    // row.
                    grVwStrikePrice.SetCellValue(e.RowHandle, "ClientCode", "");
                    grVwStrikePrice.SetCellValue(e.RowHandle, "ClientName", "");
                }
            }
        }

        /// <summary>
        /// Handles the KeyUp event of the grVwStrikePrice control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.Windows.Input.KeyEventArgs"/> instance containing the event data.</param>
        void grVwStrikePrice_KeyUp(object sender, KeyEventArgs e)
        {
            // After a delete, the first column of every remaining row is renumbered 1..n by
            // position. Example: deleting row 2 of 4 leaves the values 1, 2, 3.
            if (e.Key == Key.Delete)
            {
                Int32 _RowId = (grVwStrikePrice.GetFocusedRowHandle());
                grVwStrikePrice.DeleteRow(_RowId);

                int i = 0;
                foreach (object Candidates in grdStrikePrice.ItemsSource)
                {
                    grVwStrikePrice.SetCellValue(i, 0, i + 1);
                    i = i + 1;
                }
            }
            else if (e.Key == Key.Insert)
            {
                // The loop counts items from 1 and acts when the count first passes the focused
                // row handle, which is at the item in the focused position. Example: with handle
                // 2, the third item triggers AddNewRow and is then made current again.
                Int32 _actRow = (grVwStrikePrice.GetFocusedRowHandle());

                dynamic row = grVwStrikePrice.DataController.CurrentItem;                
                int i = 1;
                foreach (dynamic item in grdStrikePrice.ItemsSource)
                {
                    if (i > _actRow)
                    {
                        row = grVwStrikePrice.DataController.AddNewRow();
                        grVwStrikePrice.DataController.CurrentItem = item;
                        break;
                    }
                    i = i + 1; 
                }

                // Focus returns to the row whose UcCode matches the current item, with the old
                // strike price column selected, before the rows are renumbered.
                row = grVwStrikePrice.DataControl.CurrentItem as dynamic;

                grVwStrikePrice.FocusedRowHandle = grVwStrikePrice.DataController.FindRowByValue("UcCode", row.UcCode);

                grVwStrikePrice.FocusedColumn = gcOldStrikePrice;
               
                i = 0;
                foreach (object Candidates in grdStrikePrice.ItemsSource)
                {
                    grVwStrikePrice.SetCellValue(i, 0, i + 1);
                    i = i + 1;
                }
            }
        }

        /// <summary>
        /// Handles the CellValueChanged event of the grVwSebiMTF control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Grid.CellValueChangedEventArgs"/> instance containing the event data.</param>
        void grVwSebiMTF_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            DevExpress.Xpf.Grid.TableView _titleTableView = sender as DevExpress.Xpf.Grid.TableView;
            if (_titleTableView.ActiveEditor != null)
            {
                GridSebiMTF a = grVwSebiMTF.DataControl.CurrentItem as GridSebiMTF;
                // A new value is written into the column named by the first cell of the lookup
                // made with the row's UcCode. Clearing the value resets ClientCode to the row's
                // own UcCode and blanks ClientName.
                if (e.NewValue != null)
                {                   
                    ServiceParameters s = new ServiceParameters();
                    s.Table = Getmtfclientname(a.UcCode.ToString());
                    grVwSebiMTF.SetCellValue(e.RowHandle, s.Table.Rows[0][0] as string, e.NewValue as string);
                }
                else
                {
                    grVwSebiMTF.SetCellValue(e.RowHandle, "ClientCode", a.UcCode.ToString());
                    grVwSebiMTF.SetCellValue(e.RowHandle, "ClientName", "");
                }
            }
        }

        #region cboProduct comboBox Event
        /// <summary>
        /// Handles the Click event of the cboProduct control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.Windows.RoutedEventArgs"/> instance containing the event data.</param>
        private void cboProduct_Click(object sender, RoutedEventArgs e)
        {
            // Choosing a product always clears the total funds text first.
            txtTotalFunds.Text = "";

            // This applies only to the three limit and margin criteria on the BSECM book. Products
            // other than MTF, VISION and SLBM are replaced by the first entry, while those three
            // are cleared with a message. Other books and criteria keep the chosen product.
            if (cboSelectionCriteria.Text.ToString() == "Sq Off Limit" || cboSelectionCriteria.Text.ToString() == "Margin Committed" || cboSelectionCriteria.Text.ToString() == "Sq Off Margin Committed")
            {
                if (!cboProduct.Text.ToString().Equals("MTF") && !cboProduct.Text.ToString().Equals("VISION") && !cboProduct.Text.ToString().Equals("SLBM"))
                {
                    if (cboExchangeBooktype.Text == "BSECM") cboProduct.SelectedIndex = 0;
                }
                else
                {
                    if (cboExchangeBooktype.Text == "BSECM")
                    {
                        cboProduct.SelectedIndex = -1;
                        MessageBox.Show("Product should be blank for selction criteria : " + cboSelectionCriteria.Text);
                    }
                }
            }
        }
        #endregion cboProduct comboBox Event


        #region Function To Load the Suspended Account File.
        /// <summary>
        /// Gets the SUSACC list.
        /// </summary>
        /// <returns></returns>
        private DataTable GetSusAccList()
        {
            try
            {
                // The save dialog only picks a path, which is then opened for reading.
                // OverwritePrompt asks for confirmation when an existing file is chosen.
                SaveFileDialog sfdSusAcc = new SaveFileDialog();
                sfdSusAcc.DefaultExt = "*.csv";
                sfdSusAcc.Filter = "Data Files (.csv)|*.csv";
                sfdSusAcc.OverwritePrompt = true;
                // The default name has no zero padding: a finance date with day 5 and month 3
                // gives NSESUSP_5_3_ followed by the year.
                sfdSusAcc.FileName = "NSESUSP_" + String.Concat(Convert.ToString(dtFinanceDt.DateTime.Date.Day + "_" + dtFinanceDt.DateTime.Date.Month + "_" + dtFinanceDt.DateTime.Date.Year));

                // ShowDialog returns a nullable bool. Cancelling gives false, and the method then
                // returns null, so no list is sent.
                if ((bool)sfdSusAcc.ShowDialog())
                {
                    var textreader = new StreamReader(sfdSusAcc.FileName);
                    DataTable _dtSusAcc = new DataTable();
                    
                    _dtSusAcc.Columns.Add(new DataColumn("SLNO"));
                    _dtSusAcc.Columns.Add(new DataColumn("accountcode"));
                    
                    String a, b;
                    // SLNO numbers the accounts from 1 in the order they are read.
                    int _row = 1;
                    while (textreader.Peek() != -1)
                    {
                        a = Convert.ToString(textreader.ReadLine());
                     
                        String[] sa = a.Split(',');
                        String _Scrip = "";

                        for (int j = 0; j < sa.Length; j++)
                        {
                            // Lines are searched for the UCC_CODE header until it is found. Its
                            // column index j is then used on the following lines.
                            if (sa[j].Equals("UCC_CODE"))
                            {
                                // Data lines after the header are read until ReadLine returns null
                                // at end of file or a blank or whitespace-only line is reached.
                                for (b = Convert.ToString(textreader.ReadLine());
                                     !(String.IsNullOrEmpty(a) || String.IsNullOrWhiteSpace(b));
                                     b = Convert.ToString(textreader.ReadLine()))
                                {
                                   try
                                    {
                                    String[] sb = b.Split(',');

                                    // Each account is the field at the header's column index.
                                    // Example: with header "A,UCC_CODE", the line "x,y" adds y. A
                                    // line with too few fields throws inside the try, shows a
                                    // message and is skipped.
                                    _dtSusAcc.Rows.Add(_row, sb[j].ToString());
                                    _row = _row + 1;
                                    }
                                    catch (Exception ex) { MessageBox.Show("File is empty"); }
                                }
                                // Reading stops after the block under the first header found; the
                                // rest of the file is not read.
                                return _dtSusAcc;
                            }
                        }
                    }
                    // The table is returned empty when no UCC_CODE header was found.
                    return _dtSusAcc;
               }
                return null;
            }
            catch (Exception ex)
            {
                // Any failure while opening or reading the file shows a message and returns null,
                // so no list is sent.
                MessageBox.Show("Unable to Save the Suspended Account File" + ex.Message);
                return null;
            }


 
        }
        #endregion Function To Load the Suspended Account File.

        #endregion ==========> End of Events(Controls) ===========>
    }
}
