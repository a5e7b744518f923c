/*
 * A screen for exporting institutional trades. The user picks a transaction date and one or more
 * exchange, book type and settlement combinations, the matching trade rows are fetched from the
 * DayToDay service and shown in a grid, and the service's text file is offered for saving, after
 * which the export is reported back. The menu constructor starts empty, and a Tab on the date
 * loads the settlement list through FillDetails. The zoom constructor receives the settlement list
 * and client rows from its caller and fetches at once. Ok and Refresh go through Createfilter and
 * ImportClick to the GetBlockOmgeo call; its callback fills the grid, saves the file and calls
 * UpdateOmgeoBl. Each callback unsubscribes itself from the client that fired it.
 */
namespace FenraTo.DayToDay.General_Deductions
{
    #region Using
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Reflection;
    using AppControls;
    using Model;
    using TalteTra;
    using FenraTo.DayToDayProxy;
    using System.IO;
    using System.Windows.Media;
    using System.Windows.Media.Effects;
    using DevExpress.Xpf.Ribbon;
    using DevExpress.Xpf.Document;
    using DevExpress.Xpf.Docking;
    using FenraTo.QueryDataProxy;
   
    #endregion

    public partial class OmgeoFileExport : BaseControl, IBaseControl
    {
        #region Variabledeclaration
        private string lcVarFile = string.Empty;
        /// <summary>
        /// Exchange code, book type and settlement number set by Createfilter from the combo text.
        /// ImportClick uses them to find the matching settlement row and also sends them to the
        /// service.
        /// </summary>
        private int tnSettlement = 0;
        private string tcExchangecode = string.Empty;
        private string tcBooktype = string.Empty;
        private string tcFilepath= string.Empty;
        /// <summary>
        /// Sent as the last argument of GetBlockOmgeoAsync; in this class it only holds
        /// string.Empty until Dispose sets it to null.
        /// </summary>
        private string tcBlockOmgeo= string.Empty;
        private string tcOption = string.Empty;
        private string tcUseraction = string.Empty;
        /// <summary>
        /// Date parsed in Createfilter. The update call after a file save reuses it, so it holds
        /// the date of the rows currently in the grid.
        /// </summary>
        private DateTime tdTransandate;
        /// <summary>
        /// Window hosting the zoom instance; the update callback closes it in the Institutional
        /// Summary case.
        /// </summary>
        private BaseDXWindow dxZoom = null;
        /// <summary>
        /// Both service clients are created fresh for each call and kept here so that callbacks can
        /// unsubscribe from them and Dispose can abort them.
        /// </summary>
        QuanevoDataServiceClient objService = null;
        DayToDayServiceClient loOmgeo = null;
        /// <summary>
        /// Menu identifier sent to both DayToDay calls. It comes from the option string in the menu
        /// constructor and from a parameter in the zoom constructor.
        /// </summary>
        private int _MenuUniqueID = 0;
        /// <summary>
        /// When true, Fillcombo selects the second file-creation entry instead of the first.
        /// </summary>
        private bool tbOmgeobreak = false;
        /// <summary>
        /// Settlement rows behind cboExchBooktype; a row counts as chosen when its NSelect is true.
        /// </summary>
        List<getSettlementMaster> _Settle = null;
        /// <summary>
        /// Starts as the client rows handed in by a zoom caller and narrows the query in
        /// ImportClick. Each fetch callback replaces it with the returned rows, so any later fetch
        /// builds its filter from those rows.
        /// </summary>
        List<Institutionalsumm> _Institutionalsumm = null;
        #endregion
        /// <summary>
        /// Constructor used from the menu. The settlement list stays empty here until a Tab on the
        /// date field runs FillDetails.
        /// </summary>
        public OmgeoFileExport(string lcOption, bool OmgeoCTM,bool tbOmgeobrk)
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;
            _CurrActionControl = btnBasic;
            ChangeThemeColor();
            tcOption = lcOption;
            // The two known option strings map to fixed menu identifiers; any other option leaves
            // _MenuUniqueID at 0.
            if (tcOption == "brexpindfl2364")
            {
                _MenuUniqueID = 2364;
            }
            else if (tcOption == "brexpindfl2365")
            {
                _MenuUniqueID = 2365;
            }
            tbOmgeobreak = tbOmgeobrk;
            _Settle = new List<getSettlementMaster>();
            // Keeps the two border brushes in step with later theme changes as well as with the
            // theme at construction.
            DevExpress.Xpf.Core.ThemeManager.ApplicationThemeChanged += new DevExpress.Xpf.Core.ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            // Grid columns and button callbacks are set up before FormInitialize, which enables
            // and disables btnBasic buttons.
            GridColumnGenerator(); ActionFunction();
            // The list is null and tdTransandate still holds its default value. Neither is read on
            // this path, because a menu option does not contain "Institutional Summary".
            FormInitialize(lcOption,null,tdTransandate);
            Fillcombo();
        }

        /// <summary>
        /// Constructor used when zooming from an institutional summary. The caller supplies the
        /// settlement rows, the date, the host window, the menu identifier and the client rows used
        /// to filter the fetch.
        /// </summary>
        public OmgeoFileExport(List<getSettlementMaster> _listsettle, DateTime tdTrandate, bool OmgeoCTM, bool tbOmgeobrk,  string lcOption = "",  BaseDXWindow dxZoom = null,int nZoomMenuUniqueID=0, List<Institutionalsumm> _Clientlistfor = null)
        {
            InitializeComponent();
            if (dxZoom != null)
                this.dxZoom = dxZoom;

            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;
            _CurrActionControl = btnBasic;
            _Institutionalsumm = _Clientlistfor;
            ChangeThemeColor();
            tcOption = lcOption;
            tbOmgeobreak = tbOmgeobrk;
            _MenuUniqueID = nZoomMenuUniqueID;
            _Settle = new List<getSettlementMaster>();
            DevExpress.Xpf.Core.ThemeManager.ApplicationThemeChanged += new DevExpress.Xpf.Core.ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            GridColumnGenerator(); ActionFunction();
            FormInitialize(lcOption, _listsettle, tdTrandate);
            Fillcombo();
            // Runs the fetch at once. This works because FormInitialize has already filled the
            // date and selected every combo item, which btnOk_Click requires.
            if (tcOption.Contains("Institutional Summary"))
            {
                btnOk_Click();
            }
        }
        private void ActionFunction()
        {
            // Routes each btnBasic toolbar action to a handler on this screen; each delegate
            // returns true whatever the handler does.
            btnBasic.OkFunc = new Func<bool>(() =>
            {
                btnOk_Click();
                return true;
            });
            btnBasic.ExportToExcelFunc = new Func<bool>(() =>
            {
                btnExcel_click();
                return true;
            });
            btnBasic.RefreshFunc = new Func<bool>(() =>
            {
                btnRefresh_click();
                return true;
            });
            btnBasic.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        //Method To Set ShortCutKeys
        private void ShortCutBind()
        {
            // Rows for the shortcut help grid, which is shown when InfoClick sets
            // ShowShortcutKeyInfo.
            List<tbllds> listInfo = new List<tbllds>();
            listInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + K", STr3 = "Excute Method" });
            listInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            listInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            listInfo.Add(new tbllds { STr1 = "Info", STr2 = "Alt + I", STr3 = "Info" });
            ShortcutKeyInfo.FillGrid(listInfo, true);
        }
        
        /// <summary>
        /// function to initiliaze items of xaml
        /// </summary>
        private void FormInitialize(string lcoption,List <getSettlementMaster> _listtemp ,DateTime tdtrdate)
        {
           
            cboFileCreation.IsEnabled = true;

            // In the zoom case the caller's settlements are all marked selected, the selection
            // controls are locked and only Ok is enabled. _listtemp must therefore not be null on
            // this path.
            if (lcoption.Contains("Institutional Summary"))
            {
              
                // Formatting to dd/MM/yyyy and parsing back drops the time of day, so any time
                // part on the passed date becomes midnight of the same day.
                dtpTransactiondate.EditValue = DateTime.ParseExact(tdtrdate.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                foreach (var lSelda in _listtemp)
                {
                    lSelda.NSelect = true;
                }
                // Makes a new list that holds the same row objects, so the NSelect flags set above
                // are kept.
                _Settle = _listtemp.Select(p => p).ToList();
                cboExchBooktype.ItemsSource = _Settle;
                cboExchBooktype.SelectAllItems();
                SetExchbooktype();
                cboExchBooktype.IsEnabled = false;
                cboClstatus.IsEnabled = false;
                chkSelectiveClient.IsEnabled = false;
                ctxtClientcode.IsEnabled = false;
                
                Enabledisablebuttons(false, false, true);
            }
            else
            {

                // Menu case: the date defaults to now and only Refresh is enabled. Excel becomes
                // available once a fetch returns rows.
                dtpTransactiondate.IsEnabled = true;
                cboExchBooktype.IsEnabled = true;
                dtpTransactiondate.DateTime = DateTime.Now;
                Enabledisablebuttons(true, false, false);
            }
        }
        /// <summary>
        /// Has no effect in the Institutional Summary case. Otherwise it clears the grid and
        /// fetches only when at least one settlement row is marked selected.
        /// </summary>
        private void btnRefresh_click()
        {
            try
            {
                if (!tcOption.Contains("Institutional Summary"))
                {
                    grConOmgeo.ItemsSource = null;
                    this.IsLoading = true;
                    tcUseraction = "R";
                    List<getSettlementMaster> _SelectedStholidays = _Settle.Where(p => p.NSelect.Equals(true)).ToList();
                    if (_SelectedStholidays.Count > 0)
                    {
                        Createfilter();
                    }
                    else
                    {
                        // Nothing is selected, so no call is made and the loading state is cleared
                        // here instead of in a callback.
                        this.IsLoading = false;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }
        private void btnOk_Click()
        {

            // Both a date and a combo selection must be present; if either is blank the click does
            // nothing and shows no message.
            if (!string.IsNullOrWhiteSpace(dtpTransactiondate.DisplayText) && !string.IsNullOrWhiteSpace(cboExchBooktype.Text))
            {
                this.IsLoading = true;
                Createfilter();
            }
        }
        private void btnExcel_click()
        {
            try
            {
                // The column name and colour name are passed straight through to ExportDataGrid.
                string GridCellName = "icClientname";
                string Gridcell = "Cyan";

                StartLoadingPanel("Exporting Excel");
                // ItemsSource is null until a fetch has filled the grid and after Refresh clears
                // it.
                if (grConOmgeo.ItemsSource != null)
                {
                    string msg = "Omgeo Client Details for the Financial Year : " + CurrentCompany.FinancialYear;
                    string errMsg = ExportToExcel.ExportDataGrid(grConOmgeo, "Omgeo Export Client", "OmgeoExport", msg, CurrentCompany.Telnofen, GridCellName, Gridcell, AppResources.XLVersion);

                    // ExportDataGrid reports a problem by returning a non-blank message rather
                    // than by throwing.
                    if (!String.IsNullOrWhiteSpace(errMsg))
                    {
                        MessageHelper.Show(errMsg, "Excel");
                    }
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }

                this.IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }

        private void chkSelectiveClient_EditValuechanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // The client code and status fields are editable only while selective-client is
            // checked.
            if ((bool)e.NewValue)
            {
                ctxtClientcode.IsReadOnly = false;
                cboClstatus.IsReadOnly = false;
            }
            else
            {
                ctxtClientcode.IsReadOnly = true;
                cboClstatus.IsReadOnly = true;
            }
        }

      
        private void cboOmgeocriteria_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the popup of any combo wired to this handler, unless that combo is
            // read-only.
            if ((e.Key == System.Windows.Input.Key.Space) && (!((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsReadOnly))
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
        }
        private void cboExchBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Updates the combo display after the user changes which settlements are checked.
            SetExchbooktype();
        }
      
        private void dtpTransactiondate_keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Tabbing out of the date loads the settlement list for that date. The
                // Institutional Summary case skips this because its list came from the caller.
                if (e.Key == System.Windows.Input.Key.Tab)
                {
                    if (!tcOption.Contains("Institutional Summary"))
                        FillDetails();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ChangeThemeColor()
        {
            // Chooses resource brushes by theme name. For an unlisted theme only borclSel is set,
            // and lytclsel keeps whatever brush it had before.
            if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "Office2010Black")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["Thm2010Black"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["Thm2010Bor"];
            }
            else if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "DeepBlue")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmDeepBlue"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["ThmFrGrndNrml"];
            }
            else if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "Seven")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmSeven"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["ThmSeven"];
            }
            else if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "MetropolisDark")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmMetroPolis"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["ThmMetroOrange"];
            }
            else if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "DXStyle")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmDevExStyle"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["ThmFrGrndNrml"];
            }
            else if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "Office2007Black" || DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "Office2007Blue" || DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "Office2007Silver")
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmBkGrndNrml"];
                lytclsel.BorderBrush = (SolidColorBrush)Resources["ThmOffice2007Black"];
            }
            else
            {
                borclSel.BorderBrush = (SolidColorBrush)Resources["ThmBkGrndNrml"];
            }
        }
        private DevExpress.Xpf.Core.Theme GetTheme(string name)
        {
            // Returns the registered theme with this name, or registers a new standard theme under
            // the name and returns that.
            DevExpress.Xpf.Core.Theme theme = DevExpress.Xpf.Core.Theme.FindTheme(name);
            if (theme == null)
            {
                theme = new DevExpress.Xpf.Core.Theme(name);
                theme.IsStandard = true;
                DevExpress.Xpf.Core.Theme.RegisterTheme(theme);
            }
            return theme;
        }
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, DevExpress.Xpf.Core.ThemeChangedRoutedEventArgs e)
        {
            ChangeThemeColor();
        }
        private void Fillcombo()
        {
            cboOmgeocriteria.SelectedIndex = 0;
            // ImportClick compares the file-creation value with "Allocation Level" to choose the
            // mark flag sent to the service.
            cboFileCreation.SelectedIndex = tbOmgeobreak == true ? 1 : 0;
            cboClstatus.SelectedIndex = 0;
        }
        /// <summary>
        /// function for getting settlement details
        /// </summary>
        private void FillDetails()
        {
            try
            {
                // A new client is created for each call; its completion handler unsubscribes
                // itself.
                objService = ServiceFactory.CreateQuanevoDataClient();
                objService.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                // Requests settlements for the picked date; the result replaces _Settle in the
                // callback.
                objService.getSettlementDetailsAsync(0, 9, "", "", 0, dtpTransactiondate.DateTime,"",null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// function for checking combination of exchange book and settlement before getting data for grid
        /// </summary>
        private void Createfilter()
        {
            try
            {
                // The display text goes through Helper.year4Dig and is then parsed as dd/MM/yyyy.
                // Text that does not parse throws, and the handler below logs it and clears the
                // loading state.
                tdTransandate = DateTime.ParseExact(Helper.year4Dig(dtpTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                tcExchangecode = string.Empty;
                tcBooktype = string.Empty;
                tnSettlement = 0;
                var selectedList = cboExchBooktype.Text;
                // Example: text "X-AB-12" splits on ';' into one segment, and that segment splits
                // on '-' into "X", "AB" and "12". This gives exchange "X", book type "AB" and
                // settlement 12. With several segments each pass overwrites the fields, so the
                // last matching segment wins.
                var selectList = selectedList.Split(';');
                // Split always returns at least one element, so ImportClick runs even when no
                // segment contained a '-', and the fields then stay empty and 0.
                if (selectList.Length > 0)
                {
                    foreach (var singleList in selectList)
                    {
                        string[] lcmasks = singleList.Split('-');
                        if (lcmasks.Length > 1)
                        {
                            tcExchangecode = lcmasks[0];
                            tcBooktype = lcmasks[1].Trim();
                            tnSettlement = Convert.ToInt32(lcmasks[2].Trim());
                        }
                    }
                    ImportClick();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }
        /// <summary>
        /// function for importing
        /// </summary>
        private void ImportClick()
        {
            try
            {
                this.IsLoading = true;
                // Exchange code is compared after trimming and settlement by value. If no row
                // matches, indexing [0] throws and the handler logs the error.
                var _getSettle = _Settle.Where(p => p.EXCHCODE.Equals(tcExchangecode.Trim()) && p.GROUPCODE.Equals(tcBooktype) && p.VALLAN.Equals(tnSettlement)).ToList();
                string lcOperation = _getSettle[0].OPERATION;
                int llMarkflagupdated = 0;
                // "Allocation Level" sends 0; any other file-creation value sends 1.
                if (cboFileCreation.EditValue.Equals("Allocation Level"))
                    llMarkflagupdated = 0;
                else
                    llMarkflagupdated = 1;

                string whereClause = string.Empty;

                string AndClause = String.Empty;
                
                // Each client row becomes a parenthesised group of ANDed equalities, groups are
                // joined with "or", and the whole is wrapped as " and ( ... )". Two rows give "
                // and ( ( ... ) or ( ... ) )". With no client rows the clause stays empty.
                if (_Institutionalsumm != null)
                {
                    for (int item = 0; item < _Institutionalsumm.Count; item++)
                    {
                        AndClause = item != (_Institutionalsumm.Count - 1) ? "or" : string.Empty;

                        // Text values are quoted and passed through EscapeSqlValue; the numeric
                        // fields are added without quotes.
                        whereClause += " ( sauda.exchcode='" + EscapeSqlValue(_Institutionalsumm[item].icExchCode) + "' ";
                        whereClause += " and sauda.Vallan=" + _Institutionalsumm[item].inVallan + " ";
                        whereClause += " and sauda.oOwncode ='" + EscapeSqlValue(_Institutionalsumm[item].icClientcode) + "' ";
                        whereClause += " and sauda.Compcode='" + EscapeSqlValue(_Institutionalsumm[item].icScripcode) + "' ";
                        whereClause += " and sauda.ninstitutionalmarker=" + _Institutionalsumm[item].inInstMark + " ";
                        whereClause += " and sauda.egroup='" + EscapeSqlValue(_Institutionalsumm[item].icBooktypecode) + "') " + AndClause + "";
                    }
                    whereClause =" and (" + whereClause + ")";
                }
                // A fresh client for this call; its completion handler unsubscribes itself.
                loOmgeo = ServiceFactory.CreateDayToDayClient();
                loOmgeo.GetBlockOmgeoCompleted += new EventHandler<GetBlockOmgeoCompletedEventArgs>(loOmgeo_GetBlockOmgeoCompleted);
                loOmgeo.GetBlockOmgeoAsync(tcExchangecode, tcBooktype, tnSettlement, tdTransandate, lcOperation, llMarkflagupdated, _MenuUniqueID, whereClause, tcBlockOmgeo);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }
        /// <summary>
        /// function for doubling single quotes in a value placed inside a quoted sql literal
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            // Doubles each single quote, so "a'b" becomes "a''b". A null input returns null, which
            // string concatenation in ImportClick treats as empty.
            return value == null ? null : value.Replace("'", "''");
        }
        /// <summary>
        /// function for modifying combodescription
        /// </summary>
        private void SetExchbooktype()
        {
            string exchbook;
            string Booktype;
           int Settlement;
           // Called for its effect on cboExchBooktype; the three out values are discarded.
           Helper.ExchBookSettle(cboExchBooktype, out exchbook, out  Booktype, out Settlement,"");
        }
        /// <summary>
        /// function for generating columns to grid
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // The six lists are parallel and pipe-separated, with 20 entries each, one
                // position per grid column. Adding or removing a column means changing the same
                // position in every list.
                SearchBox GridSearch = new SearchBox();
                string Captlst, ValueLst, ColwithLst, ReadonlyLst, alignlst, columnsum;
                Captlst = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|B/S|Inst. Mark|Inst. Lot|Block Deal|Quantity|Average Market Rate|Brokerage|Contract No.|Include Stamp|Include S.Tax|Include T.Tax|Include STT.|Export Status";
                ColwithLst = "40|50|70|60|100|60|80|30|40|40|40|60|60|80|80|70|70|70|70|100";
                alignlst = "C|C|N|C|C|C|C|C|N|N|N|NF|N4|N4|C|N2|N2|N2|N2|C";
                ValueLst = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|icBuysell|inInstMark|ininstlot|inBlockdeal|inQuantity|inMarketrat|nTotalBrkg|icContract|inInclStamp|inInclServTax|inInclTurnTax|inInclSTT|icBSE6a7aexpstatus";

                columnsum = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ReadonlyLst = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                GridSearch.Generate(Captlst, ValueLst, columnsum, ColwithLst, alignlst, ReadonlyLst, grConOmgeo, "", false,"","");

            }
            catch (Exception ex)
            {
                // Errors here are shown to the user instead of being written to the error log.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// function for enable or disable buttons
        /// </summary>
        /// <param name="lbRefresh"></param>
        /// <param name="lbExcel"></param>
        /// <param name="lbOk"></param>
        private void Enabledisablebuttons(bool lbRefresh, bool lbExcel, bool lbOk)
        {
            // The parameters are ordered refresh, excel, ok, and every caller passes them in that
            // order.
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
            btnBasic.EnableButton(ButtonType.Excel, lbExcel);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
        }
        /// <summary>
        /// webservice callback methods
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        #region webservicecb
        void objService_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                objService.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                List<getSettlementMaster> temp = new List<getSettlementMaster>();
                // On success Execute writes the result directly into _Settle. On a service or
                // decode failure the combo is emptied.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _Settle))
                {
                    if (_Settle.Count > 0)
                        _Settle = _Settle.Where(p => p.SEGMENTPERMITTED.Equals("C") || p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS")).ToList();

                    for (int item = 0; item <= _Settle.Count - 1; item++)
                    {
                        // Rows with these group codes are checked by default and collected in
                        // temp. If none match, the first combo item is selected instead.
                        if (_Settle[item].GROUPCODE == "NN" || _Settle[item].GROUPCODE == "RM" || _Settle[item].GROUPCODE == "NW" || _Settle[item].GROUPCODE == "NM" || _Settle[item].GROUPCODE == "C" || _Settle[item].GROUPCODE == "TN" || _Settle[item].GROUPCODE == "TW" || _Settle[item].GROUPCODE == "TM" || _Settle[item].GROUPCODE == "O")
                        {
                            _Settle[item].NSelect = true;
                            temp.Add(_Settle[item]);
                        }
                    }
                   
                    cboExchBooktype.ItemsSource = _Settle;
                    if (temp.Count == 0)
                    {
                        cboExchBooktype.SelectedIndex = 0;
                    }
                    SetExchbooktype();
                }
                else
                {
                    cboExchBooktype.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the fetched rows, then offers to save the returned file and, once it is saved,
        /// reports the export through UpdateOmgeoBlAsync.
        /// </summary>
        void loOmgeo_GetBlockOmgeoCompleted(object sender, GetBlockOmgeoCompletedEventArgs e)
        {
            try
            {
                loOmgeo.GetBlockOmgeoCompleted -= new EventHandler<GetBlockOmgeoCompletedEventArgs>(loOmgeo_GetBlockOmgeoCompleted);
                // Loading is cleared before decoding, so it is also off if decoding fails.
                this.IsLoading = false;
                List<ListContainer> _Clientlist = null;
                _Institutionalsumm = new List<Institutionalsumm>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _Clientlist))
                {
                    // The rows come from the first container in the decoded result.
                    _Institutionalsumm = DeCompressor.Execute<List<Institutionalsumm>>(_Clientlist[0].ListItem);
                    if (_Institutionalsumm.Count > 0)
                    {
                        grConOmgeo.ItemsSource = _Institutionalsumm;
                        Enabledisablebuttons(false, true, false);
                    }
                    else
                    {
                        MessageHelper.Show("No Data found for criteria selected by you.");
                    }
                    // The file step depends only on tcBlockOmgeo in the result, so it can run even
                    // after the "No Data found" message.
                    if (!string.IsNullOrWhiteSpace(e.tcBlockOmgeo.ToString()))
                    {
                        // The zipped file detail is unpacked into memory and read as text, which
                        // is then written out unchanged.
                        MemoryStream filestream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".txt", "", false));

                        StreamReader _FileStream = new StreamReader(filestream);
                        string filename = e.tcBlockOmgeo.ToString();
                        ErrorWindow.Result eres = MessageHelper.Show("Would you like to download the file ? ", "Save File", AppControls.MsgBoxBtnType.YesNo);
                        if (eres == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog sfDialog = new SaveFileDialog();

                            sfDialog.DefaultExt = "*.txt";
                            sfDialog.Filter = "All files (*.txt)|*.txt";
                            // The default file name is the zip name with backslashes removed.
                            sfDialog.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");

                            // A relative name like this one resolves against the process's current
                            // directory, so any existing file of that name there is deleted.
                            if (File.Exists(sfDialog.DefaultFileName))
                            {
                                File.Delete(sfDialog.DefaultFileName);
                            }

                            StreamWriter _Stream;
                            // The update call runs only after the user saves. Declining or
                            // cancelling leaves the export flags unchanged on the server.
                            if (sfDialog.ShowDialog() == true)
                            {
                                _Stream = new StreamWriter(sfDialog.OpenFile());
                                _Stream.Write(_FileStream.ReadToEnd());
                                _Stream.Close();
                                loOmgeo = ServiceFactory.CreateDayToDayClient();
                                loOmgeo.UpdateOmgeoBlCompleted += new EventHandler<UpdateOmgeoBlCompletedEventArgs>(loOmgeo_UpdateOmgeoBlCompleted);
                                // Sends the rows just fetched together with the date they were
                                // fetched for.
                                loOmgeo.UpdateOmgeoBlAsync(_Institutionalsumm, tdTransandate, _MenuUniqueID,null);
                            }
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }
        void loOmgeo_UpdateOmgeoBlCompleted(object sender, UpdateOmgeoBlCompletedEventArgs e)
        {
            try
            {
                // Unsubscribes from the client created for this update before handling the result.
                loOmgeo.UpdateOmgeoBlCompleted -= new EventHandler<UpdateOmgeoBlCompletedEventArgs>(loOmgeo_UpdateOmgeoBlCompleted);

                if (e.Error == null)
                {

                    ErrorWindow.Result eres = MessageHelper.Show("Omgeo Export Flag updated and File Downloaded Successfully");
                    // The zoom window is closed only in the Institutional Summary case and only
                    // when the message returns OK. dxZoom is set only by the zoom constructor.
                    if (eres == ErrorWindow.Result.OK)
                        if (tcOption.Contains("Institutional Summary"))
                        {
                            this.dxZoom.Close();   
                        }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region interfaceMember
        public string GetTitle()
        {
            return "Omgeo File Export";
        }
        public Control DefaultFocusableControl
        {
            // Focus starts on the date, where a Tab loads the settlement list.
            get { return dtpTransactiondate; }
        }
        /// <summary>
        /// function to free up object created
        /// </summary>
        public void Dispose()
        {

            // Pending service calls are aborted after their handlers are removed, so no callback
            // reaches a control that has been nulled below.
            if (objService != null)
            {
                objService.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                objService.Abort();
                objService = null;
            }
            if (loOmgeo != null)
            {
                loOmgeo.GetBlockOmgeoCompleted -= new System.EventHandler<GetBlockOmgeoCompletedEventArgs>(loOmgeo_GetBlockOmgeoCompleted);
                loOmgeo.UpdateOmgeoBlCompleted -= new System.EventHandler<UpdateOmgeoBlCompletedEventArgs>(loOmgeo_UpdateOmgeoBlCompleted);
                loOmgeo.Abort();
                loOmgeo = null;
            }
            // Detaches the handlers wired to the controls before those control references are
            // cleared.
            chkSelectiveClient.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkSelectiveClient_EditValuechanged);
            cboOmgeocriteria.KeyDown -= new KeyEventHandler(cboOmgeocriteria_KeyDown);
            cboExchBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchBooktype_PopupClosed);
            dtpTransactiondate.KeyDown -= new KeyEventHandler(dtpTransactiondate_keydown);
            // Chained assignment sets every one of these string fields to null.
            lcVarFile = tcExchangecode = tcUseraction=tcOption = tcBooktype = tcBlockOmgeo = tcFilepath = null;
            _Settle.Clear();
            _Settle = null ;
            dtpTransactiondate = null;
           chkSelectiveClient = null;

            if (cboFileCreation != null)
            {
                cboFileCreation.DataContext = null;
                cboFileCreation.ItemsSource = null;
                cboFileCreation.DisplayMember = null;
                cboFileCreation.ValueMember = null;
                cboFileCreation = null;
            }
            if (cboOmgeocriteria != null)
            {
                cboOmgeocriteria.DataContext = null;
                cboOmgeocriteria.ItemsSource = null;
                cboOmgeocriteria.DisplayMember = null;
                cboOmgeocriteria.ValueMember = null;
                cboOmgeocriteria = null;
            }
            
            if (cboClstatus != null)
            {
                cboClstatus.DataContext = null;
                cboClstatus.ItemsSource = null;
                cboClstatus.DisplayMember = null;
                cboClstatus.ValueMember = null;
                cboClstatus = null;
            }
            if (cboExchBooktype != null)
            {
                // cboExchBooktype is cleared and nulled only when its grid control exists;
                // otherwise the reference is kept.
                if (cboExchBooktype.GetGridControl() != null)
                {
                    cboExchBooktype.ItemsSource = null;
                    cboExchBooktype.GetGridControl().Columns.Clear();
                    cboExchBooktype = null;
                }
            }
            ctxtClientcode.Text = null;
            ctxtClientcode.Mask = null;
            ctxtClientcode = null;
            ctxtClientname.Text = null;
            ctxtClientname.Mask = null;
            ctxtClientname = null;
            // The grid's summaries, rows and columns are cleared before both grid references are
            // dropped.
            if (grConOmgeo != null)
            {
                grConOmgeo.DataContext = null;
                grConOmgeo.TotalSummary.Clear();
                grConOmgeo.ItemsSource = null;
                grConOmgeo.Columns.Clear();
                grConOmgeo = null;
                grVwOmgeo = null;
            }
            lblexchandbooktype.Label = null;
            lblexchandbooktype = null;
            lblTransactiondt.Label = null;
            lblTransactiondt = null;

            _CurrActionControl = null;
        }
        #endregion
    }
}
