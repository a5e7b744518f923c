/*
 * Drives a WPF screen for allocating corporate-benefit shares against scrips. The string passed to
 * the constructor (tcOption) selects which controls are shown, where Tab moves focus, and which
 * validations run. Check boxes enable or force their dependent controls. Scrip codes typed into
 * text boxes or grid cells are looked up in cached lists to fill in the name and ISIN. ISIN and
 * office-account entries are checked through asynchronous checkisin calls on the day-to-day
 * service, and tcCallingfrom records which field started the request. A details grid backed by
 * loScripData adds a row after its focused row validates, and deletes rows unless only the first
 * remains.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Layout.Core.FlowLayout;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using System.ServiceModel;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Docking;
using System.Data;
using DevExpress.Xpf.Core;
using DevExpress.XtraReports.UI;
using AppControls;
using System.Diagnostics;
using Model;

namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    /// <summary>
    /// Corporate Benefit
    /// To allocate a bonus, either on traditional 1:1 basis (e.g. 1 bonus share 
    /// for each 1 share held), on a discretionary ratio basis (e.g. 1 bonus share for 
    /// each 3 held) and in respect of non-discretionary fractions and discretionary 
    /// fractions, to give allocation priorities to the nondiscretionary fractions (thus 
    /// ensuring at output they are allocated a bonus share).
    /// </summary>
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Contains options,based on which the page contents are loaded 
        /// </summary>
        private string tcOption = string.Empty;
        private string tcXmlfile = string.Empty;
        private string tcScripfile = string.Empty;
        #region Variable Declaration
        //Object initialization dataservice to utilise the day to day service
        //MainReport service to utilise the All Report services
        //AddOnservice to utilise the Addon services 
        FenraTo.DayToDayProxy.DayToDayServiceClient loData = null;
        MainReportsServiceClient loMainWebSrv = null;
        AddonServiceClient mOptionHistory = null;
        //List Collection of BookType,Exchange, Allocated,Scripcode,BenId,TransactionBooktype and POA TransactionBooktype
        private List<Model.BonusallocationSC> _BookType;
        private List<Model.BonusallocationSC> _ExchangMaster;
        private List<Model.BonusallocationSC> _Maincllist;
        /// <summary>
        /// Read by leScrip_EditValueChanged to find a scrip name from its code, so it must be
        /// filled before that event fires, because LINQ Where on a null list throws
        /// ArgumentNullException.
        /// </summary>
        private List<Model.BonusallocationSC> _Scripcode;
        private List<Model.ScripDataSC> _ImportScripcode;
        private List<Model.LiquidBeesSc> _ImportLiqScrip;
        private List<Model.BonusallocationSC> _Benidlist;
        private List<Model.BonusallocationSC> _TranBooktype;
        private List<Model.BonusallocationSC> _POATranBooktype;
        /// <summary>
        /// Lookup list used both for the grid's scrip-code cell and for the new-scrip-code box;
        /// codes are compared after trimming both sides.
        /// </summary>
        private List<Model.BonusallocationSC> _DemergScrip;
        private bool lRefreshedClicked = false;
        /// <summary>
        /// Read by position using the grid's focused row handle in the lookup popup handler, so its
        /// order is expected to line up with the grid rows.
        /// </summary>
        private ObservableCollection<Model.BonusallocationSC> loScripData = new ObservableCollection<Model.BonusallocationSC>();
        DevExpress.Xpf.Grid.LookUp.LookUpEditSettings ExchCombo = new LookUpEditSettings();
        /// <summary>
        /// Set when a scrip-code lookup's button is clicked and read later by
        /// mLookUpEdit_PopupOpened to reach that lookup's inner grid.
        /// </summary>
        LookUpEdit mLookUpEdit = null;
        bool lbScripimport = false;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        /// <summary>
        /// Set to "OFFICEAc" before the office-account check and to an empty string before the ISIN
        /// check; both requests use the same completion handler.
        /// </summary>
        string tcCallingfrom = string.Empty;
        bool lbLiquidsave = false;
        /// <summary>
        /// Parsed as day/month/year with British culture when the field is initialised, so a
        /// company date in any other format throws FormatException and the control is not
        /// constructed.
        /// </summary>
        DateTime LDStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
        DateTime LDEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
        Uploader objUploader;
        SearchBox generateCol;
        #endregion Variable Declaration
        /// <summary>
        /// Initializes a new instance of the <see cref="BonusAllocation" /> class.
        /// </summary>
        /// <param name="Option">Option contains options to decide which the page content to be loaded</param>
        public BonusAllocation(string Option)
        {
            AllowMultipleInstance = false;
            tcOption = Option;
            InitializeComponent();
            // The transaction date and both pool-period dates start at the current date and time.
            dtxtDate.EditValue = dtStartDate.EditValue = dtEndDate.EditValue = System.DateTime.Now;
            // The entry date and the funded-stock group are shown only for options
            // brCorporateB1306 and brCorporateB1310, and only when the application's licence value
            // differs from this one.
            if (((App)Application.Current).lcLicVal != "UTI-000001")
            {
                if (tcOption == "brCorporateB1306" || tcOption.Equals("brCorporateB1310"))
                {
                    lyentrydate.Visibility = Visibility.Visible;
                    dtEntryDate.EditValue = System.DateTime.Now;

                    lyFundedStock.Visibility = Visibility.Visible;

                    lytgCorpBene.Width = 500;
                    layoutTop.Width = 1550;
                    cboExchangeBooktypeFudedestock.Width = 150;
                    lyFundedStock.Visibility = Visibility.Visible;
                }
            }
            // These steps run after InitializeComponent because they use named controls such as
            // navCrud, which exist only once the XAML has loaded.
            ShortCutBind();
            _CurrActionControl = navCrud;
            CheckRole();
            GridColumnnGenerator();
        }


        private void chkonlyPOAstock_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Any change to the "only POA stock" box, checked or unchecked, enables and checks the
            // POA stock box; chkPOAstock_EditValueChanged then enables the POA date when that
            // value changes.
            this.chkPOAstock.IsEnabled = true;
            this.chkPOAstock.IsChecked = true;

        }

        private void chkPOAstock_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // IsChecked is nullable, so comparing it with true treats an indeterminate (null)
            // state as unchecked.
            this.dtPOADate.IsEnabled = chkPOAstock.IsChecked == true ? true : false;

        }

        /// <summary>
        /// Event called while the funded Stock is Checked 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkFundedStock_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            this.cboExchangeBooktypeFudedestock.IsEnabled = chkFundedStock.IsChecked == true ? true : false;
            // The as-cast yields null if the items source is not a list of getSettlementMaster,
            // and null is handled like an empty list, so the message appears on every change while
            // no settlement types are loaded.
            List<Model.getSettlementMaster> dsSettlemntType = cboExchangeBooktypeFudedestock.ItemsSource as List<Model.getSettlementMaster>;
            if (dsSettlemntType == null || dsSettlemntType.Count == 0)
            {
                 MessageHelper.Show("Funded Stock Exchange Booktype cannot Blank", "Validation", cboExchangeBooktypeFudedestock);
            }
        }

        private void dtEntryDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkonlyPool_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Only a new value of true forces the pool account on; clearing this box leaves
            // chkPoolac unchanged, and Convert.ToBoolean(null) gives false.
            if (Convert.ToBoolean(e.NewValue) == true)
            {
                chkPoolac.IsChecked = true;
            } 
        }

        private void chkPoolac_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // The pool start and end dates are enabled and disabled together, following the pool
            // account box.
            this.dtEndDate.IsEnabled = chkPoolac.IsChecked == true?true:false;
            this.dtStartDate.IsEnabled = this.dtEndDate.IsEnabled;
        }

        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Editors.ComboBoxEdit cboExchange = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;
                if (cboExchange.IsEnabled == false)
                    cboExchange.ShowPopup();
            }
        }

        private void leScrip_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // The code string is compared with the editor's value as an object, so a null or
            // non-string value matches nothing, and the displayed scrip name is then left as it
            // was.
            List<BonusallocationSC> dsScrip = _Scripcode.Where(p => p.CSCRIPCODE.Equals(leScrip.EditValue)).ToList();
            if (dsScrip.Count > 0)
                ctxtScripName.Text = dsScrip[0].CSCRIPNAME;
            dsScrip = null;
        }

        private void dtTransactionDate_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                // For brCorporateB1310 only, pressing Tab in the transaction date copies that date
                // into the entry date.
                if (tcOption.Equals("brCorporateB1310"))
                {
                    dtxtEntryDate.EditValue = dtTransactionDate.EditValue;
                }
            }
        }

        private void leScrip_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (leScrip.IsEnabled == true)
                {
                    leScrip.ShowPopup();
                }
            }
        }

        private void leScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            mLookUpEdit = sender as LookUpEdit;
            // The popup handler is attached here, so the filter is applied when the popup opens
            // after this click.
            if (mLookUpEdit != null) mLookUpEdit.PopupOpened += mLookUpEdit_PopupOpened;

        }

        void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.GridControl sb = mLookUpEdit.GetGridControl();
            // Pre-filters the lookup's grid to the focused row's current code and name, trimmed;
            // the row handle is used directly as an index into loScripData.
            sb.Columns["CSCRIPCODE"].AutoFilterValue = loScripData[grVwDpDetails.FocusedRowHandle].CSCRIPCODE.Trim();
            sb.Columns["CSCRIPNAME"].AutoFilterValue = loScripData[grVwDpDetails.FocusedRowHandle].CSCRIPNAME.Trim();

        }

        private void grVwDpDetails_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "CSCRIPCODE")
            {
                // A null or empty code skips the lookup, but the edit is still committed below.
                if (e.Value != null && !e.Value.Equals(string.Empty))
                {
                    string ScripCode = e.Value.ToString();
                    BonusallocationSC dsrow = grConDpDetails.SelectedItem as BonusallocationSC;
                    // Both sides are trimmed, so a typed " ABC " matches a stored "ABC "; the
                    // first match fills the row's name and ISIN, and an unknown code leaves them
                    // unchanged.
                    List<BonusallocationSC> dsscrip = _DemergScrip.Where(p => p.CSCRIPCODE.Trim().Equals(ScripCode.Trim())).ToList();
                    if (dsscrip.Count > 0)
                    {
                        grConDpDetails.SetCellValue(grVwDpDetails.FocusedRowHandle, "CSCRIPNAME", dsscrip[0].CSCRIPNAME);
                        grConDpDetails.SetCellValue(grVwDpDetails.FocusedRowHandle, "CISINCODE", dsscrip[0].CISINCODE);
                    }
                }
            }
            // Commits after a change to any column, not just the scrip code, so the row holds the
            // new value at once.
            grVwDpDetails.CommitEditing();
        }

        private void grVwDpDetails_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                grVwDpDetails.CommitEditing();
            }
        }

        private void grVwDpDetails_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                // Enter commits in every column (via KeyDown), but only in the ISIN column does it
                // also validate the focused row and add a new one.
                if ((sender as TableView).Grid.CurrentColumn.FieldName == "CISINCODE")
                {
                    grVwDpDetails.CommitEditing();
                    // A new row is created only when the focused row passes CheckValidation;
                    // otherwise the user stays on the current row.
                    if (CheckValidation(grVwDpDetails.FocusedRowHandle))
                        CreateRow();
                }
            }

        }

        private void AddNewRow_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                if (CheckValidation(grVwDpDetails.FocusedRowHandle))
                    CreateRow();

            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtNewScripCode_Validate(object sender, RoutedEventArgs e)
        {
            if (tcOption.Equals("brCorporateB1310"))
            {
                if (string.IsNullOrWhiteSpace(ctxtNewScripCode.Text) == false)
                {
                    var scripData = _DemergScrip.Where(p => p.CSCRIPCODE.Trim().Equals(Convert.ToString(ctxtNewScripCode.Text.Trim()))).ToList();
                    // An unknown code clears the box and shows a message; returning here leaves
                    // the previous name and ISIN as they were.
                    if (scripData.Count() == 0)
                    {
                        ctxtNewScripCode.Text = "";
                        MessageHelper.Show("Invalid Scrip Code", "Validation", ctxtNewScripCode);
                        return;
                    }
                    this.ctxtNewScripName.Text = scripData[0].CSCRIPNAME;    //Scripname automatically populated
                    this.ctxtSecurityISINCOde.Text = scripData[0].CISINCODE; // ISIN Code Automatically populated
                    // The ISIN box is enabled only after a valid code has filled it, and losing
                    // focus there starts the ISIN check.
                    this.ctxtSecurityISINCOde.IsEnabled = true;
                }
            }
        }

        private void ntxtBonusRatio2_KeyDown(object sender, KeyEventArgs e)
        {
            if (tcOption.Equals("brCorporateB1310"))
            {
                if (e.Key == Key.Tab)
                {
                    // BeginInvoke defers the focus change until the Tab key's own focus move has
                    // finished; otherwise the default navigation would override it.
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtNewScripCode.Focus();
                    });
                }

            }
            else
                if ((tcOption.Equals("brCorporateB1306") || tcOption.Equals("brCorporateB1308")))
                {

                    if (e.Key == Key.Tab)
                    {
                        Dispatcher.BeginInvoke(() =>
                        {
                            dtTransactionDate.Focus();
                        });
                    }
                }
        }

        private void leScrip_Lostfocus(object sender, RoutedEventArgs e)
        {
            // Focus moves to allocate-by-quantity for brCorporateB1306, or for any option while
            // the allocation-quantity group is visible.
            if (tcOption.Equals("brCorporateB1306") || lytgAllocqty.Visibility == Visibility.Visible)
                chkAllocatebyQty.Focus();
        }

        //Validate OfficeAccount Number
        private void ctxtOfficeAccount_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (tcOption.Equals("brCorporateB1310"))
            {
                if (!string.IsNullOrWhiteSpace(ctxtOfficeAccount.Text.ToString()))
                {
                    tcCallingfrom = "OFFICEAc";
                    // A new client is created for each check, and the completion handler is
                    // attached to that client before the async call starts.
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.checkisinCompleted += new EventHandler<FenraTo.DayToDayProxy.checkisinCompletedEventArgs>(loData_checkisinCompleted);
                    loData.checkisinAsync(Convert.ToString(ctxtOfficeAccount.Text), Convert.ToString(ctxtOfficeAccount.Text), "", null);  //ISINCODE value send As office account
                }
            }
        }

        //Validate Security ISIN Code
        private void ctxtSecurityISINCOde_lostfocus(object sender, RoutedEventArgs e)
        {

            if (tcOption.Equals("brCorporateB1310"))
            {
                if (!string.IsNullOrWhiteSpace(ctxtSecurityISINCOde.Text.ToString()))//Condition# ISIN Code cannot be blank
                {
                    tcCallingfrom = "";
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.checkisinCompleted += new EventHandler<FenraTo.DayToDayProxy.checkisinCompletedEventArgs>(loData_checkisinCompleted);
                    // The ISIN check sends the ISIN, an empty office account and the new scrip
                    // code, with an empty user state.
                    loData.checkisinAsync(Convert.ToString(ctxtSecurityISINCOde.Text), "", Convert.ToString(ctxtNewScripCode.Text), "");
                }

            }


        }

        private void DeleteRow_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Deletion is blocked only when the focused row is the first and is the only visible
            // row; in every other case the focused row is deleted.
            if (grVwDpDetails.FocusedRowHandle == 0 && grConDpDetails.VisibleRowCount == 1)
            {
                MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
            }
            else

                grVwDpDetails.DeleteRow(grVwDpDetails.FocusedRowHandle);
        }

    }

}
