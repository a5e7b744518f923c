/*
 * Runs the voucher series master screen: it loads the series, exchange and branch lists from the
 * master service, shows one series at a time through a pager, and switches the form between
 * read-only display and editable add or edit states. The CRUD toolbar delegates set CurrCRUDState
 * before calling their handlers. Assign then turns that state and the form fields into a
 * GetVoucharSeriesParam, whose user action is the state's first letter. Save checks the last
 * number and the date. For a correlated series it first looks up the bank code, then sends the
 * parameter object, and the completion handler either reloads the list or resets the form for
 * another insert. Each request uses a newly created client, and its completion handler detaches
 * itself from the client held in the field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using AppControls.Helpers;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using Model;
using AppControls;
using TalteTra;

namespace FenraTo.Master.GeneralMaster
{
    public partial class VoucherSeriesMaster : BaseControl, IBaseControl
    {
        ////Local Variable
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Replaced by the XAML check box when nchkCorrelateseries_Loaded fires; until then reads
        /// and writes go to this detached instance.
        /// </summary>
        private CheckEdit chkcorr = new CheckEdit();
        /// <summary>
        /// 1 when the correlate box is checked, 0 otherwise. It is sent as INSERIESCORRELATE,
        /// decides whether Save runs the bank lookup first, and decides whether Assign pads an
        /// empty bank code.
        /// </summary>
        int nchkcorrseries = 0;
        /// <summary>
        /// Zero-based index into _seriesText of the record on screen, set from the pager, the
        /// search combo and the browse grid.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Number of loaded series, handed to the pager as its record count.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Set to 1 when Add or Edit starts and back to 0 when the list reloads;
        /// ccboSeriestag_SelectedIndexChanged acts only while it is 1.
        /// </summary>
        int AddEditCurr = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Assign sends its first letter as the
        /// user action, and the save completion shows it in the success message.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Financial year bounds parsed as day/month/year with en-GB rules when the control is
        /// built; a company date string in another layout throws here. Save uses both bounds to
        /// limit a Daily series date.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

        /// <summary>
        /// Rebuilt by AddFunction with the three fixed tags JV, PY and RE.
        /// </summary>
        private List<SeriesTag> _SeTag = new List<SeriesTag>();
        /// <summary>
        /// Wraps one string so the tag combo can bind DisplayMember to SeriesTagValues.
        /// </summary>
        public class SeriesTag
        {
            private string _SeriesTag;
            public string SeriesTagValues
            {
                get { return _SeriesTag; }
                set { _SeriesTag = value; }
            }
        }
        /// <summary>
        /// Rebuilt by AddFunction with Daily, Monthly and Yearly.
        /// </summary>
        private List<SeriesType> _SerType = new List<SeriesType>();
        /// <summary>
        /// Wraps one string so the type combo can bind DisplayMember to SeriesTypeValues.
        /// </summary>
        public class SeriesType
        {
            private string _SeriesType;
            public string SeriesTypeValues
            {
                get { return _SeriesType; }
                set { _SeriesType = value; }
            }
        }
        /// <summary>
        /// Month codes listed from 04 to 12 and then 01 to 03, rebuilt by AddFunction.
        /// </summary>
        private List<ValidMonth> _VFmonth = new List<ValidMonth>();
        /// <summary>
        /// Wraps one two-digit month code for the month combo's DisplayMember.
        /// </summary>
        public class ValidMonth
        {
            private string _VFMonth;
            public string ValidMonthValues
            {
                get { return _VFMonth; }
                set { _VFMonth = value; }
            }
        }
        /// <summary>
        /// Series records from the last load; the pager, search combo, browse grid and Excel export
        /// all index into this list.
        /// </summary>
        private List<Model.getSeriesmaster> _seriesText = new List<getSeriesmaster>();
        private List<Model.GetBranchMaster> _BranchCode = new List<GetBranchMaster>();
        /// <summary>
        /// Exchange list from the load reply; AddFunction and Edit use it to fill the exchange
        /// combo.
        /// </summary>
        private List<Model.getExchangemaster> _Exchange = new List<getExchangemaster>();
        /// <summary>
        /// Filled by the bank code lookup that Save runs for correlated series.
        /// </summary>
        private List<Model.getClientlisttable> _ListClient = new List<getClientlisttable>();
        /// <summary>
        /// Rows for the shortcut key grid, built by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Recreated on every Assign call, so it only holds the form state from the last request.
        /// </summary>
        GetVoucharSeriesParam VovSeriesParam = new GetVoucharSeriesParam();
        /// <summary>
        /// Decompressed reply containers; in the load reply, index 0 holds the series list, 1 the
        /// exchanges and 2 the branches.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Replaced by a new client for each request; Dispose aborts whichever one is held last.
        /// </summary>
        MasterServiceClient mVovSereMaster = null;
        /// <summary>
        /// Client for the option history log, recreated on each Search, Browse and Excel click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        //Constructor
        public VoucherSeriesMaster()
        {
            AllowMultipleInstance = false;
            ////Initialize Control
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            //Fill Data
            FillData();
            CrudNavigation();
            ShortCutBind();
        }

        //Crud Navigation
        private void CrudNavigation()
        {
            //Add Click
            btnBasic.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            //Edit Click
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            //Delete Click
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            //Save Click
            btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };
            //Excel Click
            btnBasic.ExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            //Browse Click
            btnBasic.BrowseFunc = () =>
            {
                btnBasic_BrowseClick();
                return true;
            };
            //Search Click
            btnBasic.SearchFunc = () =>
            {
                btnBasic_SearchClick();
                return true;
            };
            //Cancel Click
            btnBasic.CancelFunc = () =>
            {
                // Cancel reloads from the service, and FillData also clears the CRUD state.
                FillData();
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // The toolbar calls Validate itself, presumably before saving; the form is rejected
            // when the validation helper reports errors.
            btnBasic.ValidateFunc = Validate;
        }

        //Validate
        bool Validate()
        {
            // When the helper finds an invalid field, the error is shown and false stops the
            // toolbar action.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        //Info Click
        void InfoClick()
        {
            // Sets the base control flag that shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        //ShortCut Bind
        void ShortCutBind()
        {
            // Eight rows: key name, key combination and description. Only Add, Edit and Delete
            // also carry a fourth code value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SERIESADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SERIESEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SERIESDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Fill Initial Control Data
        /// </summary>
        void FillData()
        {
            // Clearing the state first means nothing counts as in progress while the list reloads.
            CurrCRUDState = string.Empty;
            // A fresh client is created and its completion handler attached before the request,
            // and IsLoading stays true until the reply arrives.
            mVovSereMaster = ServiceFactory.CreateMasterClient();
            mVovSereMaster.getVovSeriesMasterCompleted += new EventHandler<getVovSeriesMasterCompletedEventArgs>(mVovSereMaster_getVovSeriesMasterCompleted);
            mVovSereMaster.getVovSeriesMasterAsync(null);
            IsLoading = true;
        }

        /// <summary>
        /// Puts the form into display mode. Every data field becomes read-only, and the series code
        /// and exchange are shown through their text boxes instead of their combos.
        /// </summary>
        void Validation()
        {
            this.chkcorr.IsReadOnly =
            this.ctxtBankcode.IsReadOnly =
            this.ctxtExchcode.IsReadOnly =
            this.ntxtLastseriesno.IsReadOnly =
            this.dtxtValidfordate.IsReadOnly =
            this.ccboValidformonth.IsReadOnly =
             this.ccboSeriestype.IsReadOnly =
              this.ccboSeriestag.IsReadOnly =
            this.ctxtSeriesdescription.IsReadOnly =
              this.ccboBranchho.IsReadOnly =
            this.ctxtSeriescode.IsReadOnly = true;

            this.LayOutCcboSeriesC.Visibility = Visibility.Collapsed;
            this.LayOutCtxtSerieC.Visibility = Visibility.Visible;

            this.LayOutCcboExchange.Visibility = Visibility.Collapsed;
            this.LayOutCtxtExhange.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Normalises the fields for the chosen series type, writing the results back into the
        /// controls, and then copies them into a new parameter object. Yearly gets a blank month
        /// padded to two spaces and no date. Monthly gets month 04 if none was picked and no date.
        /// Daily gets a two-space month and today's date if the date is empty.
        /// </summary>
        GetVoucharSeriesParam Assign()
        {
            VovSeriesParam = new GetVoucharSeriesParam();

            if (ccboSeriestype.Text == "Yearly")
            {
                if (string.IsNullOrEmpty(ccboValidformonth.Text))
                {
                    ccboValidformonth.Text = "  ";
                }
                dtxtValidfordate.Text = "";
            }
            else if (ccboSeriestype.Text == "Monthly")
            {
                if (string.IsNullOrEmpty(ccboValidformonth.Text))
                {
                    ccboValidformonth.Text = "04";
                }
                dtxtValidfordate.Text = "";
            }
            else if (ccboSeriestype.Text == "Daily")
            {
                ccboValidformonth.Text = "  ";
                if (dtxtValidfordate.Text == "")
                {
                    dtxtValidfordate.Text = System.DateTime.Now.ToString("dd/MM/yyyy");
                }
            }
            // An empty description is sent as a single space rather than an empty string.
            if (string.IsNullOrEmpty(ctxtSeriesdescription.Text))
            {
                ctxtSeriesdescription.Text = " ";
            }

            // For a series that is not correlated, an empty bank code is sent as ten spaces.
            if (nchkcorrseries == 0)
            {
                if (string.IsNullOrEmpty(this.ctxtBankcode.Text))
                {
                    this.ctxtBankcode.Text = "          ";
                }
            }

            VovSeriesParam.ICFIRMNUMBER = CurrentCompany.Firmnumber;
            VovSeriesParam.ICFINANCIALYEAR = CurrentCompany.FinancialYear;
            VovSeriesParam.ICSERIRSCODE = ctxtSeriescode.Text;
            VovSeriesParam.ICSERIESDESCRIPTION = ctxtSeriesdescription.Text;
            // While inserting, the branch comes from the editable combo ccboBranchho; in any other
            // state it comes from the display combo ccboBranchhoShow.
            VovSeriesParam.ICSERIESBRANCH = Convert.ToString(CurrCRUDState == "Inserted" ? ccboBranchho.Text : ccboBranchhoShow.Text);
            VovSeriesParam.ICSERIESTAG = ccboSeriestag.Text;
            VovSeriesParam.ICSERIESTYPE = ccboSeriestype.Text;
            // A non-empty date is taken from the editor's DateTime and formatted as day,
            // abbreviated month and year separated by dashes; an empty date is sent as an empty
            // string.
            if (dtxtValidfordate.Text.ToString() != "")
            {
                VovSeriesParam.IDSERIESDATE = dtxtValidfordate.DateTime.ToString("dd-MMM-yyyy");
            }
            else
            {
                VovSeriesParam.IDSERIESDATE = dtxtValidfordate.Text.ToString();
            }
            VovSeriesParam.ICSERIESMONTH = ccboValidformonth.Text;
            // Throws when the text is not an integer. Save replaces empty text with "0" before it
            // reaches this point.
            VovSeriesParam.INLASTSERIESNUMBER = Convert.ToInt32(ntxtLastseriesno.Text);
            VovSeriesParam.INSERIESCORRELATE = nchkcorrseries;
            // When the exchange text box is showing, its text is used. Otherwise the selected
            // combo item's CODE is used, or a single space when nothing is selected.
            VovSeriesParam.ICEXCHANGECODE = ((LayOutCtxtExhange.Visibility == Visibility.Visible) ? ctxtExchcode.Text : ccboExchange.SelectedItem != null ? ((Model.getExchangemaster)ccboExchange.SelectedItem).CODE : " ");
            VovSeriesParam.ICBANKCODE = ctxtBankcode.Text;
            // "Inserted", "Updated" and "Deleted" become I, U and D. An empty state would make
            // Substring throw, so the state must be set before Assign runs.
            VovSeriesParam.ICUSERACTION = Convert.ToString(CurrCRUDState).Substring(0, 1);
            return VovSeriesParam;
        }

        #region CRUD Function

        /// <summary>
        /// Prepares the form for a new series. It needs a series list object plus at least one
        /// branch and one exchange; otherwise it only shows a message. The save completion also
        /// calls it after a successful insert, so it resets every field it touches.
        /// </summary>
        void AddFunction()
        {
            #region Add
            if (_seriesText != null && _BranchCode.Count > 0 && _Exchange.Count > 0)
            {
                // The pager is disabled so moving between records cannot overwrite the form
                // mid-entry.
                myPager.IsEnabled = false;
                AddEditCurr = 1;
                // Unlocks the entry fields. The bank code is left as it is, and the exchange combo
                // is handled by the tag branch below.
                this.chkcorr.IsReadOnly =
                this.ccboBranchho.IsReadOnly =
                this.ntxtLastseriesno.IsReadOnly =
                this.dtxtValidfordate.IsReadOnly =
                this.ccboValidformonth.IsReadOnly =
                 this.ccboSeriestype.IsReadOnly =
                  this.ccboSeriestag.IsReadOnly =
                this.ctxtSeriesdescription.IsReadOnly =
                 this.ctxtExchcode.IsReadOnly =
                this.ctxtSeriescode.IsReadOnly = false;

                chkcorr.IsChecked = false;
                nchkcorrseries = 0;
                // Exchange switches to its combo and branch to its editable combo, while the
                // current branch text is carried over.
                LayOutCtxtExhange.Visibility = Visibility.Collapsed;
                LayOutCcboExchange.Visibility = Visibility.Visible;
                showbranchlayot.Visibility = Visibility.Collapsed;
                commanBranchlayot.Visibility = Visibility.Visible;
                ccboBranchho.Text = ccboBranchhoShow.Text;
                // Branches are sorted by name but both shown and stored by code.
                this.ccboBranchho.ItemsSource = _BranchCode.OrderBy(x => x.BRANCHNAME).ToList();
                this.ccboBranchho.ValueMember = "BRANCHCODE"; this.ccboBranchho.DisplayMember = "BRANCHCODE";
                ctxtBankcode.Text = string.Empty;
                this.ctxtSeriescode.Focus();
                // Earlier the load handler may have bound this combo to the series list with
                // SERIESTAG as display member, so the source, members and items are all cleared
                // before binding the fixed tag list.
                this.ccboSeriestag.ItemsSource = null; this.ccboSeriestag.DisplayMember = string.Empty; this.ccboSeriestag.ValueMember = string.Empty; ccboSeriestag.Items.Clear();
                _SeTag = new List<SeriesTag>();
                _SeTag.Add(new SeriesTag { SeriesTagValues = "JV" });
                _SeTag.Add(new SeriesTag { SeriesTagValues = "PY" });
                _SeTag.Add(new SeriesTag { SeriesTagValues = "RE" });
                this.ccboSeriestag.ItemsSource = _SeTag; this.ccboSeriestag.DisplayMember = "SeriesTagValues";
                // RE, the third entry, becomes the default tag, set by index and by text.
                this.ccboSeriestag.SelectedIndex = 2; ccboSeriestag.Text = "RE";

                this.ccboSeriestype.ItemsSource = null; this.ccboSeriestype.DisplayMember = string.Empty; this.ccboSeriestype.ValueMember = string.Empty; ccboSeriestype.Items.Clear();
                _SerType = new List<SeriesType>();
                _SerType.Add(new SeriesType { SeriesTypeValues = "Daily" });
                _SerType.Add(new SeriesType { SeriesTypeValues = "Monthly" });
                _SerType.Add(new SeriesType { SeriesTypeValues = "Yearly" });
                this.ccboSeriestype.ItemsSource = _SerType;
                // Yearly, the third entry, becomes the default type.
                this.ccboSeriestype.DisplayMember = "SeriesTypeValues"; this.ccboSeriestype.SelectedIndex = 2; 
                this.ccboSeriestype.Text = "Yearly";

                this.ccboValidformonth.ItemsSource = null; this.ccboValidformonth.DisplayMember = string.Empty; this.ccboValidformonth.ValueMember = string.Empty; ccboValidformonth.Items.Clear();
                _VFmonth = new List<ValidMonth>();
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "04" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "05" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "06" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "07" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "08" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "09" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "10" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "11" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "12" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "01" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "02" });
                _VFmonth.Add(new ValidMonth { ValidMonthValues = "03" });
                this.ccboValidformonth.ItemsSource = _VFmonth;
                this.ccboValidformonth.DisplayMember = "ValidMonthValues";
                // The month list starts with nothing selected; the type rules below decide the
                // month text.
                this.ccboValidformonth.SelectedIndex = -1;

                dtxtValidfordate.EditValue = ""; ctxtSeriescode.Text = string.Empty; ctxtSeriesdescription.Text = string.Empty;
                ntxtLastseriesno.Text = string.Empty;

                // Because the default tag is RE, this branch runs on every Add. It unlocks the
                // correlate box and fills the exchange combo with distinct entries, selecting the
                // first.
                if (ccboSeriestag.Text != "JV")
                {
                    this.chkcorr.IsReadOnly = false;
                    LayOutCtxtExhange.Visibility = Visibility.Collapsed;
                    LayOutCcboExchange.Visibility = Visibility.Visible;
                    ccboExchange.ItemsSource = _Exchange.Distinct().ToList(); ccboExchange.SelectedIndex = 0;
                }
                // The change handlers are attached only after the defaults above are set, so those
                // defaults do not fire them. FetchingRecord and the load handler detach them
                // again.
                ccboSeriestype.SelectedIndexChanged += ccboSeriestype_SelectedIndexChanged;
                ccboSeriestag.SelectedIndexChanged += ccboSeriestag_SelectedIndexChanged;
                // These blocks apply the same per-type field rules as
                // ccboSeriestype_SelectedIndexChanged. With the Yearly default only the first
                // block runs, which clears and locks both the month and the date.
                if (ccboSeriestype.Text == "Yearly")
                {
                    ccboValidformonth.Text = "";
                    dtxtValidfordate.EditValue = "";
                    ccboValidformonth.IsReadOnly = true;
                    dtxtValidfordate.IsReadOnly = true;
                }
                if (ccboSeriestype.Text == "Monthly")
                {
                    ccboValidformonth.Text = "04"; dtxtValidfordate.EditValue = "";
                    ccboValidformonth.IsReadOnly = false;
                    dtxtValidfordate.IsReadOnly = true;
                }
                if (ccboSeriestype.Text == "Daily")
                {
                    this.ccboValidformonth.IsReadOnly = true;
                    this.dtxtValidfordate.IsReadOnly = false;
                    dtxtValidfordate.EditValue = System.DateTime.Now.ToString("dd/MMM/yyyy");
                    ccboValidformonth.Text = "  ";
                }
            }
            else
            {
                // Reached when the series list is null or the branch or exchange list is empty.
                MessageHelper.Show("Table does not contain any records", "No Data");
            }
            #endregion
        }

        private void btnBasic_AddClick()
        {
            //Add Click
            AddFunction();
        }
        /// <summary>
        /// Edit needs at least one loaded series. It locks the key fields (code, date, month, type,
        /// tag and branch) and leaves only the description, the last number and, when correlated,
        /// the exchange and bank code open.
        /// </summary>
        private void btnBasic_EditClick()
        {
            //Edit Click
            if (_seriesText != null && _seriesText.Count > 0)
            {
                myPager.IsEnabled = false;
                AddEditCurr = 1;
                // Focus is posted through the dispatcher so it is applied after the current
                // toolbar action finishes.
                this.Dispatcher.BeginInvoke(delegate
                {
                    ctxtSeriesdescription.Focus();
                });
                this.ctxtSeriescode.IsReadOnly =
                this.dtxtValidfordate.IsReadOnly =
                this.ccboValidformonth.IsReadOnly =
                 this.ccboSeriestype.IsReadOnly =
                  this.ccboSeriestag.IsReadOnly =
                this.ccboBranchhoShow.IsReadOnly = true;
                // For a JV series the exchange and bank boxes are disabled outright, not just made
                // read-only.
                if (ccboSeriestag.Text=="JV")
                {
                    this.ctxtExchcode.IsEnabled = false;
                    this.ctxtBankcode.IsEnabled = false;
                }
                this.ctxtSeriesdescription.IsReadOnly =
                this.ntxtLastseriesno.IsReadOnly = false;
                if (chkcorr.IsChecked == false)
                {
                                       this.ctxtExchcode.IsReadOnly = true;
                    this.ccboExchange.IsEnabled = false;
                    this.ctxtBankcode.IsReadOnly = true;
                }
                // For other tags, the exchange combo replaces the text box. The current exchange
                // code's position in _Exchange is found with an indexed Select before the combo is
                // rebound, so the same entry can be selected again. When no exchange matches,
                // nothing is selected.
                if (ccboSeriestag.Text != "JV")
                {
                    this.chkcorr.IsReadOnly = false;
                    LayOutCtxtExhange.Visibility = Visibility.Collapsed;
                    LayOutCcboExchange.Visibility = Visibility.Visible;
                    ccboExchange.ItemsSource = null;
                    var result = _Exchange.Select((value, index) => new { value, index }).Where(k => k.value.CODE == ctxtExchcode.Text).FirstOrDefault();
                    // Correlated series keep the exchange combo and bank code editable.
                    if (chkcorr.IsChecked == true)
                    {
                        ccboExchange.IsEnabled = true;
                        this.ctxtBankcode.IsReadOnly = false;
                        ccboExchange.ItemsSource = _Exchange.ToList();
                        if (result!=null)
                            ccboExchange.SelectedIndex = result.index;
                    }
                    // A series that is not correlated is rebound the same way but keeps exchange
                    // and bank locked.
                    if (chkcorr.IsChecked == false)
                    {
                        this.ctxtExchcode.IsReadOnly = true;
                        this.ccboExchange.IsEnabled = false;
                        this.ctxtBankcode.IsReadOnly = true;
                        ccboExchange.ItemsSource = null;
                        ccboExchange.ItemsSource = _Exchange.ToList();
                        if (result != null)
                            ccboExchange.SelectedIndex = result.index;
                    }
                }
                // Yearly series carry no month or date, so the month is padded to two spaces and
                // the date blanked.
                if (ccboSeriestype.Text == "Yearly")
                {
                    ccboValidformonth.Text = "  ";
                    dtxtValidfordate.EditValue = "";
                }
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }

        /// <summary>
        /// Sends the current form through Assign with state Deleted, so the user action is D. The
        /// completion handler reloads the list afterwards.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            //Delete Click
            if (_seriesText != null && _seriesText.Count > 0)
            {
                mVovSereMaster = ServiceFactory.CreateMasterClient();
                mVovSereMaster.GetExProcVovSeriesMastCompleted += new EventHandler<GetExProcVovSeriesMastCompletedEventArgs>(mClient_GetExProcVovSeriesMastCompleted);
                mVovSereMaster.GetExProcVovSeriesMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// Replaces the series code text box with a combo bound to a copy of the series list.
        /// Picking an entry and closing the popup jumps to that record. The pager stays disabled
        /// until ccboSeriescode_PopupClosed runs.
        /// </summary>
        private void btnBasic_SearchClick()
        {
            //Search
            if (_seriesText != null && _seriesText.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Logs the click through the addon service; the reply is only used to detach the
                // handler.
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - Voucher Series Master - Search Click", 59);
                myPager.IsEnabled = false;
                // Detached so tag text set while jumping to a record does not run the add/edit tag
                // logic.
                ccboSeriestag.SelectedIndexChanged -= ccboSeriestag_SelectedIndexChanged;
                this.LayOutCtxtSerieC.Visibility = Visibility.Collapsed;
                this.LayOutCcboSeriesC.Visibility = Visibility.Visible;
                this.LayOutCcboExchange.Visibility = Visibility.Collapsed;
                this.LayOutCtxtExhange.Visibility = Visibility.Visible;
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    ccboSeriescode.Focus();
                }));
                ccboSeriescode.IsReadOnly = false;
                this.ccboSeriescode.Text = ctxtSeriescode.Text;
                ccboSeriescode.ItemsSource = _seriesText.ToList();
                // Attached on every search and removed by the handler itself when the popup
                // closes.
                ccboSeriescode.PopupClosed += new ClosePopupEventHandler(ccboSeriescode_PopupClosed);
            }
            else
            {
                MessageHelper.Show("No record found", "No Data");
            }
        }

        /// <summary>
        /// Shows the record at a zero-based index and returns every swapped field to its display
        /// layout. An index at or past the end of the list only shows a message.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            this.LayOutCtxtSerieC.Visibility = Visibility.Visible;
            this.LayOutCcboSeriesC.Visibility = Visibility.Collapsed;
            this.showbranchlayot.Visibility = Visibility.Visible;
            this.commanBranchlayot.Visibility = Visibility.Collapsed;
            this.LayOutCcboExchange.Visibility = Visibility.Collapsed;
            this.LayOutCtxtExhange.Visibility = Visibility.Visible;
            if (nRecordNo < _seriesText.Count)
            {
                // Both change handlers are detached first; otherwise setting the type text would
                // make the type handler overwrite the month and date just loaded.
                ccboSeriestype.SelectedIndexChanged -= ccboSeriestype_SelectedIndexChanged;
                ccboSeriestag.SelectedIndexChanged -= ccboSeriestag_SelectedIndexChanged;
                ctxtSeriescode.Text = _seriesText[nRecordNo].SERIESCODE;
                ccboBranchho.Text = _seriesText[nRecordNo].BRCODE;
                ccboBranchhoShow.Text = _seriesText[nRecordNo].BRCODE;
                ctxtSeriesdescription.Text = _seriesText[nRecordNo].SERIESDESC;
                ccboSeriestag.Text = _seriesText[nRecordNo].SERIESTAG;
                ccboSeriestype.Text = _seriesText[nRecordNo].SERIESTYPE;
                ccboValidformonth.Text = _seriesText[nRecordNo].SERIESMONTH;
                dtxtValidfordate.EditValue = _seriesText[nRecordNo].SERIESDATE;
                // Accepts Y or True as correlated and N or False as not. Any other value leaves
                // the flag and check box as the previous record left them.
                if (_seriesText[nRecordNo].NCORRELATE == "Y" || _seriesText[nRecordNo].NCORRELATE == "True")
                {
                    nchkcorrseries = 1;
                    chkcorr.IsChecked = true;
                    ctxtExchcode.IsReadOnly = true;
                    ctxtBankcode.IsReadOnly = true;
                }
                if (_seriesText[nRecordNo].NCORRELATE == "N" || _seriesText[nRecordNo].NCORRELATE == "False")
                {
                    nchkcorrseries = 0;
                    chkcorr.IsChecked = false;
                }
                // The stored number is converted to decimal for the numeric editor.
                ntxtLastseriesno.Value = Convert.ToDecimal(_seriesText[nRecordNo].LASTSERIESNO);
                ctxtExchcode.Text = _seriesText[nRecordNo].EXCHCODE;
                ctxtBankcode.Text = _seriesText[nRecordNo].BANKCODE;
                ccboSeriestag.SelectedIndexChanged -= ccboSeriestag_SelectedIndexChanged;
            }
            else
            {
                MessageHelper.Show("You are at last record pointer", "Record Navigation");
            }
        }

        /// <summary>
        /// Opens a new search grid in its own tab, listing all loaded series. A double-click on a
        /// row returns to the form and shows that record.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            //Browse
            if (_seriesText != null && _seriesText.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - Voucher Series Master - Browse Click", 59);
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                base.AddTabItem(this.mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _seriesText;
                // The Correlate column is made read-only in the grid.
                mSearchBox.GridControl.Columns["NCORRELATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }

        }

        /// <summary>
        /// Configures the grid with eleven columns. Each call below lists one value per column in
        /// the same order, so the field names, headers, widths, type codes, visibility and summary
        /// flags must all change together.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            this.mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Voucher Series Master Browser");
            mSearchBox.SetFieldHeader("Sr. Code", "Br. / H.O.", "Series Description", "Sr. Tag", "Sr. Type", "Month", "Date", "Last Sr. No.", "Correlate", "Exchange", "Bank Code");
            mSearchBox.SetColumnWidth("90", "90", "150", "80", "90", "80", "90", "90", "90", "90", "100");
            mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "DT", "N", "C", "C", "C");
            mSearchBox.SetFieldName("SERIESCODE", "BRCODE", "SERIESDESC", "SERIESTAG", "SERIESTYPE", "SERIESMONTH", "SERIESDATE", "LASTSERIESNO", "NCORRELATE", "EXCHCODE", "BANKCODE");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
        }

        /// <summary>
        /// Runs its checks in order and stops at the first failure, cancelling the toolbar
        /// transaction and pointing the message at the relevant control. The last number must be
        /// between 0 and 900000 inclusive; for example 900000 passes and 900001 is refused. A Daily
        /// series needs a date within the financial year bounds, inclusive.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            //Save
            if (ntxtLastseriesno.Text == "")
            {
                // An empty last number is saved as 0.
                ntxtLastseriesno.Text = "0";
            }
            // int.Parse throws on text that is not a whole number, before any range message can
            // appear.
            if (int.Parse(ntxtLastseriesno.Text) < 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Last Series Number cannot be Less than Zero", "Last Number Problem", ntxtLastseriesno);
                return;
            }
            if (int.Parse(ntxtLastseriesno.Text) > 900000)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Last Series Number cannot be Greater than 900000", "Last Number Problem", ntxtLastseriesno);
                return;
            }
            if (string.IsNullOrEmpty(this.dtxtValidfordate.Text) && this.ccboSeriestype.Text == "Daily")
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Invalid Date entered by the User", "Invalid Series Date", dtxtValidfordate);
                return;
            }
            if (ccboSeriestype.Text == "Daily" && ((this.dtxtValidfordate.DateTime < this.ldStartsysdate) || (this.dtxtValidfordate.DateTime > this.ldEndsysdate)))
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Series date should be within the start and end financial dates", "Series date problem", dtxtValidfordate);
                return;
            }
            // A correlated series needs a non-blank bank code. The save is then deferred to
            // mClientlist_getClientlisttableCompleted, which first checks that the code is a bank
            // account.
            if (nchkcorrseries == 1)
            {
                if (string.IsNullOrEmpty(ctxtBankcode.Text.Trim()))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Bank Code cannot be left Empty", "Bank Code Problem", ctxtSeriescode);
                    return;
                }
                mVovSereMaster = ServiceFactory.CreateMasterClient();
                mVovSereMaster.getClientlisttableCompleted += new EventHandler<MasterProxy.getClientlisttableCompletedEventArgs>(mClientlist_getClientlisttableCompleted);
                mVovSereMaster.getClientlisttableAsync(ctxtBankcode.Text);
            }
            else
            {
                // Otherwise the form goes straight to the save procedure with the current state.
                mVovSereMaster = ServiceFactory.CreateMasterClient();
                mVovSereMaster.GetExProcVovSeriesMastCompleted += new EventHandler<GetExProcVovSeriesMastCompletedEventArgs>(mClient_GetExProcVovSeriesMastCompleted);
                mVovSereMaster.GetExProcVovSeriesMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
        }

        /// <summary>
        /// Exports the series list through the browse grid. The grid is configured and loaded only
        /// when series exist; the export runs only if the grid has visible rows. The search box is
        /// closed afterwards in both cases.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            //Excel
            if (_seriesText != null && _seriesText.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _seriesText;
            }
            if (mSearchBox.GridControl.VisibleRowCount > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "Voucher Series Master - Excel Click", 59);
                this.Cursor = Cursors.Wait;
                string heading = "Series Master Details For F.Y." + CurrentCompany.FinancialYear;
                // Two pipe-terminated strings passed to the exporter: one lists field names and
                // the other colour names.
                string Color = "SERIESDESC|LASTSERIESNO|", Summary = "Cyan|Yellow|";
                string str = ExportToExcel.ExportDataGrid(this.mSearchBox.GridControl, "VoucherSeriesMaster", "VoucherSeriesMaster", heading, CurrentCompany.Telnofen, Color, Summary, AppResources.XLVersion, 0, null);
                // A non-blank return from the exporter is shown to the user as a message.
                if (!string.IsNullOrWhiteSpace(str))
                {
                    MessageHelper.Show(str, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
            mSearchBox.Close();
        }
        #endregion

        #region myPager
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager reports a one-based page, so page 3 shows _seriesText[2].
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
        #endregion

        #region OpenSearch
        /// <summary>
        /// Ignored with a message while adding or editing. Otherwise the first tab is selected
        /// again, deferred through the dispatcher.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    base.TabControl.SelectedIndex = 0;
                }));
                if (SelectedRecordNo > -1)
                {
                    // The focused row handle is mapped back to its list index, so a sorted or
                    // filtered grid still selects the right element of _seriesText.
                    int nRecordNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(nRecordNo);
                    ln_RecNo = nRecordNo;
                    // The pager's current record and its one-based display are kept in step with
                    // the record shown.
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion
        #region Events
        /// <summary>
        /// Captures the XAML check box into chkcorr and attaches its value handler. It then
        /// detaches itself, so the capture runs once.
        /// </summary>
        private void nchkCorrelateseries_Loaded(object sender, RoutedEventArgs e)
        {
            chkcorr = (CheckEdit)sender;
            chkcorr.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkcorr_EditValueChanged);
            chkcorr.Loaded -= nchkCorrelateseries_Loaded;
        }

        /// <summary>
        /// Checking unlocks the exchange text, the exchange combo and the bank code, and unchecking
        /// locks them again.
        /// </summary>
        private void chkcorr_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                this.ctxtExchcode.IsReadOnly = false;
                this.ccboExchange.IsEnabled = true;
                this.ctxtBankcode.IsReadOnly = false;
            }
            else
            {
                this.ctxtExchcode.IsReadOnly = true;
                this.ccboExchange.IsEnabled = false;
                this.ctxtBankcode.IsReadOnly = true;
            }
        }
        /// <summary>
        /// Keeps the correlate flag in step with the check box for Assign and Save.
        /// </summary>
        private void nchkCorrelateseries_Checked(object sender, RoutedEventArgs e)
        {
            nchkcorrseries = 1;
        }

        private void nchkCorrelateseries_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecking also clears the bank code, so a value entered while correlated is not
            // kept.
            nchkcorrseries = 0;
            ctxtBankcode.Text = string.Empty;
        }

        /// <summary>
        /// Acts only during add or edit. Tags other than JV unlock the correlate box and show the
        /// exchange combo, which is refilled and enabled if the box is already checked. JV unchecks
        /// and locks the correlate box, clears the bank code and locks the exchange and bank
        /// fields.
        /// </summary>
        private void ccboSeriestag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (AddEditCurr == 1)
            {
                if (ccboSeriestag.Text != "JV")
                {
                    this.chkcorr.IsReadOnly = false;
                    LayOutCtxtExhange.Visibility = Visibility.Collapsed;
                    LayOutCcboExchange.Visibility = Visibility.Visible;
                    if (chkcorr.IsChecked == true)
                    {
                        ccboExchange.ItemsSource = _Exchange.Distinct().ToList();
                        ccboExchange.SelectedIndex = 0;
                        ccboExchange.IsEnabled = true;
                        this.ctxtBankcode.IsReadOnly = false;
                    }
                }
                else
                {
                    this.chkcorr.IsReadOnly = true;
                    this.chkcorr.IsChecked = false;
                    this.ctxtBankcode.Text = string.Empty;
                    this.ctxtExchcode.IsReadOnly = true;
                    this.ccboExchange.IsEnabled = false;
                    this.ctxtBankcode.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Yearly clears and locks both the month and the date. Monthly opens the month with 04 and
        /// locks the date. Daily opens the date, set to today, and locks the month padded to two
        /// spaces.
        /// </summary>
        private void ccboSeriestype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboSeriestype.Text == "Yearly")
            {
                ccboValidformonth.Text = "  ";
                dtxtValidfordate.EditValue = "";
                ccboValidformonth.IsReadOnly = true;
                dtxtValidfordate.IsReadOnly = true;
            }
            if (ccboSeriestype.Text == "Monthly")
            {
                ccboValidformonth.Text = "04"; dtxtValidfordate.EditValue = "";
                ccboValidformonth.IsReadOnly = false;
                dtxtValidfordate.IsReadOnly = true;
            }
            if (ccboSeriestype.Text == "Daily")
            {
                this.dtxtValidfordate.IsReadOnly = false;
                this.ccboValidformonth.IsReadOnly = true;
                // The editor is cleared before today's date is set as text.
                this.dtxtValidfordate.Clear();
                dtxtValidfordate.EditValue = System.DateTime.Now.ToString("dd/MMM/yyyy");
                ccboValidformonth.Text = "  ";
            }
        }
        /// <summary>
        /// Runs once per search, re-enabling the pager and detaching itself. A picked series is
        /// found by reference in _seriesText and shown through FetchingRecord, with the pager
        /// updated to match. The text box layout then returns whether or not anything was picked.
        /// </summary>
        private void ccboSeriescode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            myPager.IsEnabled = true;
            ccboSeriescode.PopupClosed -= ccboSeriescode_PopupClosed;
            if (ccboSeriescode.SelectedIndex != -1)
            {
                var selStore = this.ccboSeriescode.SelectedItem as Model.getSeriesmaster;

                if (selStore == null) return;

                int nRecordNo = _seriesText.IndexOf(selStore);
                this.showbranchlayot.Visibility = Visibility.Visible;
                this.commanBranchlayot.Visibility = Visibility.Collapsed;
                ln_RecNo = nRecordNo;
                FetchingRecord(nRecordNo);
                myPager._CurrRec = ln_RecNo;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
            }
            this.LayOutCtxtSerieC.Visibility = Visibility.Visible;
            this.LayOutCcboSeriesC.Visibility = Visibility.Collapsed;
        }

        #region keypress

        /// <summary>
        /// Space opens the branch popup, and opens it again if it is already open.
        /// </summary>
        private void ccboBranchho_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboBranchho.IsPopupOpen)
                {
                    ccboBranchho.ShowPopup();//Keep open
                }
                else
                {
                    ccboBranchho.ShowPopup();//Open
                }
            }
        }
        /// <summary>
        /// Space toggles the tag popup.
        /// </summary>
        private void ccboSeriestag_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboSeriestag.IsPopupOpen)
                {
                    ccboSeriestag.ClosePopup();//Close
                }
                else
                {
                    ccboSeriestag.ShowPopup();//Open
                }
            }
        }
        /// <summary>
        /// Space toggles the type popup.
        /// </summary>
        private void ccboSeriestype_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboSeriestype.IsPopupOpen)
                {
                    ccboSeriestype.ClosePopup();//Close
                }
                else
                {
                    ccboSeriestype.ShowPopup();//Open
                }
            }
        }
        /// <summary>
        /// Space toggles the month popup.
        /// </summary>
        private void ccboValidformonth_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboValidformonth.IsPopupOpen)
                {
                    ccboValidformonth.ClosePopup();//Close
                }
                else
                {
                    ccboValidformonth.ShowPopup();//Open
                }
            }
        }
        /// <summary>
        /// Space opens the series code popup.
        /// </summary>
        private void ccboSeriescode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                this.ccboSeriescode.ShowPopup();
            }
        }

        #endregion

        #region

        /// <summary>
        /// These handlers close a popup as soon as it opens on a read-only editor, so locked fields
        /// do not offer their lists.
        /// </summary>
        private void ccboBranchhoShow_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboBranchhoShow.IsReadOnly)
            {
                ccboBranchhoShow.IsPopupOpen = false;
            }
            else
            {
                ccboBranchhoShow.IsPopupOpen = true;
            }
        }

        private void ccboSeriestag_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboSeriestag.IsReadOnly)
            {
                ccboSeriestag.IsPopupOpen = false;
            }
            else
            {
                ccboSeriestag.IsPopupOpen = true;
            }
        }

        private void ccboSeriestype_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboSeriestype.IsReadOnly)
            {
                ccboSeriestype.IsPopupOpen = false;
            }
            else
            {
                ccboSeriestype.IsPopupOpen = true;
            }
        }

        private void ccboValidformonth_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboValidformonth.IsReadOnly)
            {
                ccboValidformonth.IsPopupOpen = false;
            }
            else
            {
                ccboValidformonth.IsPopupOpen = true;
            }
        }
        private void dtxtValidfordate_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtValidfordate.IsReadOnly)
            {
                dtxtValidfordate.IsPopupOpen = false;
            }
            else
            {
                dtxtValidfordate.IsPopupOpen = true;
            }
        }

        private void ccboBranchho_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboBranchho.IsReadOnly)
            {
                ccboBranchho.IsPopupOpen = false;
            }
            else
            {
                ccboBranchho.IsPopupOpen = true;
            }
        }
        #endregion
        /// <summary>
        /// Only warns while typing; the negative value stays, and btnBasic_SaveClick rejects it.
        /// </summary>
        private void ntxtLastseriesno_EditValueChanging(object sender, DevExpress.Xpf.Editors.EditValueChangingEventArgs e)
        {
            decimal lnNewValue;
            if (decimal.TryParse(Convert.ToString(e.NewValue), out lnNewValue) && lnNewValue < 0)
            {
                MessageHelper.Show("Last Series Number cannot be Less than Zero", "Last Number Problem");
            }
        }

        /// <summary>
        /// Tab from the bank code moves focus back to the series code.
        /// </summary>
        private void ctxtBankcode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                this.ctxtSeriescode.Focus();
        }

        #endregion

        #region ReadBack Events

        /// <summary>
        /// The history reply carries nothing used here; the handler only detaches itself.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Handles the load reply. It resets add/edit mode and re-enables the pager. On success it
        /// applies the role rights to the toolbar, unpacks the three lists, and puts the form in
        /// display mode. The first series then fills the fields, and the tag, type and branch
        /// display combos are bound to the series list. With no series the form is cleared and a
        /// message is shown. Exceptions are logged with this method's name.
        /// </summary>
        void mVovSereMaster_getVovSeriesMasterCompleted(object sender, getVovSeriesMasterCompletedEventArgs e)
        {
            try
            {
                AddEditCurr = 0;
                mVovSereMaster.getVovSeriesMasterCompleted -= mVovSereMaster_getVovSeriesMasterCompleted;
                IsLoading = false;
                mContainer = null;
                myPager.IsEnabled = true;
                // Returns true when the reply decompresses without error and yields the containers
                // used below.
                if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    Helper.RoleButton(this.btnBasic, e.RoleButton);
                    _seriesText = DeCompressor.Execute<List<getSeriesmaster>>(mContainer[0].ListItem, "");
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem, "");
                    _BranchCode = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[2].ListItem, "");
                    // Detached so binding the type combo below does not run the add/edit type
                    // rules.
                    ccboSeriestype.SelectedIndexChanged -= ccboSeriestype_SelectedIndexChanged;
                    Validation();
                    if (_seriesText != null && _seriesText.Count > 0)
                    {
                        ln_MaxRecNo = _seriesText.Count;
                        // The pager gets the series count as its record total.
                        myPager.InitializePager(ln_MaxRecNo);
                        ctxtSeriescode.Text = _seriesText.FirstOrDefault().SERIESCODE;
                        ctxtSeriesdescription.Text = _seriesText.FirstOrDefault().SERIESDESC;
                        this.ccboSeriestag.ItemsSource = _seriesText;
                        this.ccboSeriestag.DisplayMember = "SERIESTAG";
                        this.ccboSeriestag.SelectedIndex = 0;
                        this.ccboSeriestype.ItemsSource = _seriesText;
                        this.ccboSeriestype.DisplayMember = "SERIESTYPE";
                        this.ccboSeriestype.SelectedIndex = 0;
                        ntxtLastseriesno.Value = Convert.ToDecimal(_seriesText.FirstOrDefault().LASTSERIESNO);
                        dtxtValidfordate.EditValue = _seriesText.FirstOrDefault().SERIESDATE;
                        this.showbranchlayot.Visibility = Visibility.Visible;
                        this.commanBranchlayot.Visibility = Visibility.Collapsed;
                        ccboBranchhoShow.ItemsSource = _seriesText;
                        this.ccboBranchhoShow.DisplayMember = "BRCODE";
                        this.ccboBranchhoShow.SelectedIndex = 0;
                        if (_seriesText.FirstOrDefault().NCORRELATE == "Y" || _seriesText.FirstOrDefault().NCORRELATE == "True")
                        {
                            nchkcorrseries = 1;
                            chkcorr.IsChecked = true;
                            ctxtExchcode.IsReadOnly = true;
                            ctxtBankcode.IsReadOnly = true;
                        }
                        if (_seriesText.FirstOrDefault().NCORRELATE == "N" || _seriesText.FirstOrDefault().NCORRELATE == "False")
                        {
                            nchkcorrseries = 0;
                            chkcorr.IsChecked = false;
                        }
                        ctxtExchcode.Text = _seriesText.FirstOrDefault().EXCHCODE;
                        ctxtBankcode.Text = _seriesText.FirstOrDefault().BANKCODE;
                    }
                    else
                    {
                        ctxtSeriescode.Text = string.Empty;
                        ctxtSeriesdescription.Text = string.Empty;
                        this.ccboSeriestag.Text = string.Empty;
                        this.ccboSeriestype.Text = string.Empty;
                        this.ntxtLastseriesno.Value = (decimal)Convert.ToUInt64(0);
                        this.dtxtValidfordate.EditValue = string.Empty;
                        this.showbranchlayot.Visibility = Visibility.Visible;
                        this.commanBranchlayot.Visibility = Visibility.Collapsed;
                        ccboBranchhoShow.Text = string.Empty;
                        nchkcorrseries = 0;
                        chkcorr.IsChecked = false;
                        ctxtExchcode.Text = string.Empty;
                        ctxtBankcode.Text = string.Empty;
                        MessageHelper.Show("No Data Found", "No Data");
                        // Returns early after clearing the fields; IsLoading was already cleared
                        // above.
                        return;
                    }
                    ln_RecNo = 1;
                }
                IsLoading = false;
            }
            catch (Exception err)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Continues a correlated save. When the lookup finds no client or the first client's
        /// FIBSTYPE lacks "Bank Account", a message is shown and nothing is saved. Otherwise the
        /// form is sent to the save procedure.
        /// </summary>
        private void mClientlist_getClientlisttableCompleted(object sender, MasterProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mVovSereMaster.getClientlisttableCompleted -= mClientlist_getClientlisttableCompleted;
                mContainer = null;
                if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    _ListClient = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem, "");
                    if (_ListClient.Count == 0)
                    {
                        MessageHelper.Show(this.ctxtBankcode.Text + " is not a Bank Account", "Bank Account Problem", this.ctxtBankcode);
                        return;
                    }
                    if (!_ListClient.FirstOrDefault().FIBSTYPE.Contains("Bank Account"))
                    {
                        MessageHelper.Show(this.ctxtBankcode.Text + " is not a Bank Account", "Bank Account Problem", this.ctxtBankcode);
                        return;
                    }
                    mVovSereMaster = ServiceFactory.CreateMasterClient();
                    mVovSereMaster.GetExProcVovSeriesMastCompleted += new EventHandler<GetExProcVovSeriesMastCompletedEventArgs>(mClient_GetExProcVovSeriesMastCompleted);
                    mVovSereMaster.GetExProcVovSeriesMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                    IsLoading = true;
                }
            }
            catch (Exception err)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the save procedure reply. On success it shows the state with "Successfully.". An
        /// edit or delete then reloads the list and commits the toolbar transaction. An insert
        /// resets the form through AddFunction for the next entry and cancels the transaction. A
        /// failed reply only cancels the transaction.
        /// </summary>
        void mClient_GetExProcVovSeriesMastCompleted(object sender, GetExProcVovSeriesMastCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mVovSereMaster.GetExProcVovSeriesMastCompleted -= mClient_GetExProcVovSeriesMastCompleted;
                // Returns true when the reply carries no error.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show(CurrCRUDState + " Successfully.", "Voucher Series Master", ctxtSeriescode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                }
            }
            catch (Exception err)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Voucher Series Master";
        }

        /// <summary>
        /// No control is named for default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts any client still held, detaches every handler this code attached, and drops the
        /// lists and pager so the screen holds no service callbacks or data after closing.
        /// </summary>
        public void Dispose()
        {
            if (mVovSereMaster != null)
            {
                mVovSereMaster.Abort();
                mVovSereMaster.getVovSeriesMasterCompleted -= mVovSereMaster_getVovSeriesMasterCompleted;
                mVovSereMaster.getClientlisttableCompleted -= mClientlist_getClientlisttableCompleted;
                mVovSereMaster.GetExProcVovSeriesMastCompleted -= mClient_GetExProcVovSeriesMastCompleted;
                mVovSereMaster = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
                mSearchBox = null;
            }
            this.ccboBranchho.KeyDown -= ccboBranchho_KeyDown;
            this.ccboBranchho.PopupOpened -= ccboBranchho_PopupOpened;
            this.ccboBranchhoShow.PopupOpened -= ccboBranchhoShow_PopupOpened;
            this.ccboSeriescode.KeyDown -= ccboSeriescode_KeyDown;
            this.ccboSeriescode.PopupClosed -= ccboSeriescode_PopupClosed;
            this.ccboSeriestag.KeyDown -= ccboSeriestag_KeyDown;
            this.ccboSeriestag.PopupOpened -= ccboSeriestag_PopupOpened;
            this.ccboSeriestag.SelectedIndexChanged -= ccboSeriestag_SelectedIndexChanged;
            this.ccboSeriestype.KeyDown -= ccboSeriestype_KeyDown;
            this.ccboSeriestype.PopupOpened -= ccboSeriestype_PopupOpened;
            this.ccboSeriestype.SelectedIndexChanged -= ccboSeriestype_SelectedIndexChanged;
            this.ccboValidformonth.KeyDown -= ccboValidformonth_KeyDown;
            this.ccboValidformonth.PopupOpened -= ccboValidformonth_PopupOpened;
            this.ntxtLastseriesno.EditValueChanging -= ntxtLastseriesno_EditValueChanging;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            chkcorr.EditValueChanged -= chkcorr_EditValueChanged;
            CurrCRUDState = null;
            _BranchCode = null;
            _Exchange = null;
            _ListClient = null;
            _seriesText = null;
            _SerType = null;
            _SeTag = null;
            _VFmonth = null;
            myPager = null;
            
        }
        #endregion
    }
}
