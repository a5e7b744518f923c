/*
 * Loads the current operator's profile settings from the support service as soon as the control is
 * built, binds the first returned record to the layout, and sends that same record back when the
 * save function runs. A client code can be checked against the client master when its box loses
 * focus, or picked from a shared search window filtered by first letter. Both routes call
 * getProCliDtlsAsync and share one completion handler, which tells them apart by the user state
 * "LostF" or "SearchWindow". Each service call creates a new client and stores it in sobj, so
 * Dispose can only abort the most recent one.
 */
using System;

using System.Linq;
using System.Reflection;
using AppControls;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for OperatorWiseProfileSetting.xaml
    /// </summary>
    public partial class OperatorWiseProfileSetting : BaseControl, IBaseControl
    {
        /// <summary>
        /// Overwritten by every load, lookup and save, so it always refers to the client of the
        /// latest call only.
        /// </summary>
        SystemSupportServiceClient sobj = null;
        /// <summary>
        /// Stays null until the load handler runs. Save reads and writes only index 0, and that
        /// record is also the layout's DataContext, so edits on screen land in it.
        /// </summary>
        List<ModOperatorWiseProfileSetting> _OperList = null;
        /// <summary>
        /// One search window is reused for the life of the control. It is hidden and shown again,
        /// never recreated.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        private MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Used only to build the save success message, so the text reads "Record Save
        /// Successfully".
        /// </summary>
        private string CurrCRUDState = "Save";
        private Int32 chkchecked = 0;
        Boolean lFormLoad = false;

        /// <summary>
        /// Row type for the eight Y/N dropdowns. Its property name "Value" is what binddropdown
        /// passes as DisplayMember and ValueMember.
        /// </summary>
        public class YesNo
        {
            string msValue;
            public string Value { get { return msValue; } set { msValue = value; } }
        }

        /// <summary>
        /// Row type for the order dropdown, bound through the property name "oValue".
        /// </summary>
        public class Order
        {
            string msoValue;
            public string oValue { get { return msoValue; } set { msoValue = value; } }

        }

        /// <summary>
        /// Row type for the financial statement dropdown, bound through the property name "fvalue".
        /// </summary>
        public class Finance
        {
            string msoValue;
            public string fvalue { get { return msoValue; } set { msoValue = value; } }

        }


        /// <summary>
        /// Save and info actions are wired first, then the load request goes out, so the dropdown
        /// lists and search handlers are set up while the reply is still pending.
        /// </summary>
        public OperatorWiseProfileSetting()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = btnBasic;
            CurdNavigation();
            bind();
            binddropdown();
            search.Hide();
            search.Closed += search_Closed;
            search.SearchDone += search_SearchDone;
            ShortCutBind();
            // The result is today's date with no time part.
            dsysDte.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }
        
       
        /// <summary>
        /// Runs for every getProCliDtlsAsync reply, whether it came from the search window or from
        /// the client code lookup. This handler is never detached, but each call subscribes it on a
        /// new client.
        /// </summary>
        void sobj_getProCliDtlsCompleted(object sender, getProCliDtlsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                var result = new List<getClientlisttable>();
                // Both the error check and the decompression must succeed. Otherwise, on either
                // route, both the client code and the client name are cleared.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out result, true, "", ""))
                {
                    // The grid source is set even when the result is empty, so rows from an
                    // earlier filter do not stay visible.
                    if (Convert.ToString(e.UserState) == "SearchWindow")
                    {
                        search.GridControl.ShowLoadingPanel = false;
                        if (result != null && result.Count > 0)
                        {
                            search.ItemsSource = result;
                        }
                        else
                        {
                            search.ItemsSource = result;
                            MessageHelper.Show("No data found", "Data");
                        }
                    }

                    if (Convert.ToString(e.UserState) == "LostF")
                    {
                        if (result != null && result.Count > 0)
                        {
                            // Only the first matching row supplies the name. Focus is moved
                            // through BeginInvoke so it happens after the current focus change has
                            // finished.
                            txtClientName.Text = result.First().FIBSACCT;
                            Dispatcher.BeginInvoke(() => { txtClientName.Focus(); });
                        }
                        else
                        {
                            txtClientName.Text = string.Empty;
                            MessageHelper.Show("Client Code does not exist in Client Master", "Client Master Problem", ctxtClientcode);
                            return;
                        }
                    }
                }
                else
                {
                    txtClientName.Text = string.Empty;
                    ctxtClientcode.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The handler detaches itself first, so a later reply on the same client does not rebind
        /// the form.
        /// </summary>
        void sobj_GetOperatorWiseProfileSettingsCompleted(object sender, GetOperatorWiseProfileSettingsCompletedEventArgs e)
        {
            try
            {
                sobj.GetOperatorWiseProfileSettingsCompleted -= sobj_GetOperatorWiseProfileSettingsCompleted;
                IsLoading = false;
                List<ListContainer> listContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listContainer, true, "", ""))
                {
                    lFormLoad = true;
                    // The first container's ListItem holds the serialized settings list, which is
                    // unpacked here into _OperList.
                    _OperList = DeCompressor.Execute<List<ModOperatorWiseProfileSetting>>(listContainer[0].ListItem, "");

                    if (_OperList != null && _OperList.Count > 0)
                    {
                        // LostFocus is detached while the DataContext changes and attached again
                        // right after. The lookup for the loaded code is started explicitly below
                        // instead.
                        ctxtClientcode.LostFocus -= ctxtClientcode_LostFocus;
                        lyt.DataContext = _OperList.First();
                        ctxtClientcode.LostFocus += ctxtClientcode_LostFocus;
                    }
                }
                
                // This runs whatever the decompression result was. If nothing was loaded,
                // _OperList is still null and no lookup starts. Otherwise the name is filled
                // exactly as if the user had left the code box.
                if (_OperList != null && _OperList.Count > 0 && !string.IsNullOrEmpty(_OperList[0].ClientCode))
                {
                    // Single quotes are doubled before the code is placed in the SQL literal, so
                    // O'Neil becomes O''Neil.
                    string strWhere = " and Substr(Ldfibs.Code,1,2)='In' and oowncode='" + _OperList[0].ClientCode.Trim().Replace("'", "''") + "'";
                    sobj = ServiceFactory.CreateSystemSupportClient();
                    sobj.getProCliDtlsCompleted += sobj_getProCliDtlsCompleted;
                    sobj.getProCliDtlsAsync(strWhere, "LostF");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Success is judged only by the absence of an error. The result payload is not read.
        /// </summary>
        void sobj_SaveOperatorWiseProfileSettingCompleted(object sender, SaveOperatorWiseProfileSettingCompletedEventArgs e)
        {
            try
            {

                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully", "Profile Settings");
                    // Only "N" turns a setting off. Any other value, including null, gives true.
                    // The same flag is written to both MySettings and CurrentCompany, for the
                    // X-bar close and the Escape close settings alike.
                    int iconfClose = _OperList[0].cXbarclose == "N" ? 0 : 1;
                    MySettings.ConfClose = iconfClose == 0 ? false : true;
                    CurrentCompany.ConfClose = iconfClose == 0 ? false : true;
                    int iconfEscClose = _OperList[0].cEscclose == "N" ? 0 : 1;
                    MySettings.ConfEscapeClose = iconfEscClose == 0 ? false : true;
                    CurrentCompany.ConfEscapeClose = iconfEscClose == 0 ? false : true;
                }
            }         
            catch (Exception ex)
            {                
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return;
            }
            finally
            {
            }
        }

         private void chkdefault_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            chkchecked = 1;
        }

         private void chkdefault_Unchecked(object sender, System.Windows.RoutedEventArgs e)
         {
             lFormLoad = false;
             chkchecked = 0;

         }

         /// <summary>
         /// Removing and then adding SearchDone leaves exactly one subscription. RadioButtonChecked
         /// is removed because ClientBtn_Click adds it again on each opening.
         /// </summary>
         void search_Closed(object sender, EventArgs e)
         {
             search.SearchDone -= search_SearchDone;
             search.RadioButtonChecked -= search_RadioButtonChecked;
             search.SearchDone += search_SearchDone;
             search.ItemsSource = string.Empty;
         }

         /// <summary>
         /// A picked row fills the code and the name directly from the grid, without a server
         /// lookup.
         /// </summary>
         void search_SearchDone(bool completedWork)
         {
             try
             {
                 if (completedWork)
                 {
                     var fSchemeCode = (search.GridControl.SelectedItem as getClientlisttable);
                     if (fSchemeCode != null)
                     {
                         ctxtClientcode.Text = fSchemeCode.OOWNCODE;
                         txtClientName.Text = fSchemeCode.FIBSACCT;
                         search.Hide();
                         search.ItemsSource = null;
                                  search.DataContext = null;
                         completedWork = false;
                         // Detached here as well as in search_Closed, so the next opening does not
                         // fire two queries for each radio click.
                         search.RadioButtonChecked -= search_RadioButtonChecked;
                     }
                 }
             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
             }
         }

         /// <summary>
         /// An empty box only clears the name. Any text triggers a "LostF" lookup through the
         /// shared handler.
         /// </summary>
         void ctxtClientcode_LostFocus(object sender, System.Windows.RoutedEventArgs e)
         {
             if (!string.IsNullOrEmpty(ctxtClientcode.Text))
             {
                 string strWhere = " and Substr(Ldfibs.Code,1,2)='In' and oowncode='" + ctxtClientcode.Text.Trim().Replace("'", "''") + "'";

                 sobj = ServiceFactory.CreateSystemSupportClient();
                 sobj.getProCliDtlsCompleted += sobj_getProCliDtlsCompleted;
                 sobj.getProCliDtlsAsync(strWhere, "LostF");
                 IsLoading = true;
             }
             else
             {
                 txtClientName.Text = string.Empty;
             }
         }

         /// <summary>
         /// The handler is added on every opening and removed again on close or selection, so
         /// subscriptions do not pile up. Columns are rebuilt each time.
         /// </summary>
         private void ClientBtn_Click(object sender, System.Windows.RoutedEventArgs e)
         {
             search.RadioButtonChecked += search_RadioButtonChecked;
             SearchGridColumnGenerator();
             search.ShowDialog();
         }

         /// <summary>
         /// The clicked radio button's Content text chooses the filter. "Confirm" sends no query,
         /// and "Refresh" uses the same filter as "All".
         /// </summary>
         void search_RadioButtonChecked(object sender, EventArgs e)
         {
             try
             {
                 search.DataContext = null;
                 search.ItemsSource = null;
                 string strWhere = string.Empty;
                 string rdVal = ((System.Windows.Controls.ContentControl)sender).Content.ToString();

                 if (rdVal != "Refresh" && rdVal != "Confirm")
                 {
                     // "0-9" keeps names whose first character has an ASCII code outside 65 to 90,
                     // that is, anything other than an uppercase A to Z. Any other label is used
                     // as a name prefix, so "B" becomes fibsacct like 'B%'.
                     if (rdVal == "All")
                         strWhere = " and Substr(Ldfibs.Code,1,2)='In' ";
                     else if (rdVal == "0-9")
                         strWhere = " and Substr(Ldfibs.Code,1,2)='In' And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                     else
                         strWhere = strWhere + " and Substr(Ldfibs.Code,1,2)='In' And fibsacct like '" + rdVal.Replace("'", "''") + "%' ";
                     sobj = ServiceFactory.CreateSystemSupportClient();
                     sobj.getProCliDtlsCompleted += sobj_getProCliDtlsCompleted;
                     sobj.getProCliDtlsAsync(strWhere, "SearchWindow");
                     search.GridControl.ShowLoadingPanel = true;
                 }

                 if (rdVal == "Refresh")
                 {
                     strWhere = " and Substr(Ldfibs.Code,1,2)='In' ";
                     sobj = ServiceFactory.CreateSystemSupportClient();
                     sobj.getProCliDtlsCompleted += sobj_getProCliDtlsCompleted;
                     sobj.getProCliDtlsAsync(strWhere, "SearchWindow");
                     search.GridControl.ShowLoadingPanel = true;
                 }
             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
             }

         }

         /// <summary>
         /// The picked date is stored company-wide as a dd/MM/yyyy string, for example 05/03/2024,
         /// not as a DateTime.
         /// </summary>
         private void dtpSysDt_LostFocus(object sender, System.Windows.RoutedEventArgs e)
         {
             CurrentCompany.sysDate = dsysDte.DateTime.ToString("dd/MM/yyyy");
         }
         
 
         private void InfoClick()
         {
             ShowShortcutKeyInfo = true;
         }

         /// <summary>
         /// Registers a single shortcut row, which describes the save key.
         /// </summary>
         private void ShortCutBind()
         {
             List<tbllds> ParameterList = new List<tbllds>();
             ParameterList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "MENUUSERPROFILESETTINGS" });
             ShortcutKeyInfo.FillGrid(ParameterList, false);
         }

         /// <summary>
         /// One YesNo list instance is shared by all eight Y/N combos. The stored value and the
         /// displayed text are the same string.
         /// </summary>
         public void binddropdown()
         {
             List<YesNo> lsvalue = new List<YesNo>();
             lsvalue.Add(new YesNo { Value = "Y" });
             lsvalue.Add(new YesNo { Value = "N" });

             cPrint.DisplayMember = "Value";
             cPrint.ValueMember = "Value";
             cPrint.ItemsSource = lsvalue;

             cOutstandingPosition.DisplayMember = "Value";
             cOutstandingPosition.ValueMember = "Value";
             cOutstandingPosition.ItemsSource = lsvalue;

             cRunningBalance.DisplayMember = "Value";
             cRunningBalance.ValueMember = "Value";
             cRunningBalance.ItemsSource = lsvalue;

             cMarketRate.DisplayMember = "Value";
             cMarketRate.ValueMember = "Value";
             cMarketRate.ItemsSource = lsvalue;

             cAllowZoom.DisplayMember = "Value";
             cAllowZoom.ValueMember = "Value";
             cAllowZoom.ItemsSource = lsvalue;

             cDos.DisplayMember = "Value";
             cDos.ValueMember = "Value";
             cDos.ItemsSource = lsvalue;

             cDisGrap.DisplayMember = "Value";
             cDisGrap.ValueMember = "Value";
             cDisGrap.ItemsSource = lsvalue;

             cXpTheme.DisplayMember = "Value";
             cXpTheme.ValueMember = "Value";
             cXpTheme.ItemsSource = lsvalue;

             List<Order> lsvalue1 = new List<Order>();


             lsvalue1.Add(new Order() { oValue = "Alphabetical" });
             lsvalue1.Add(new Order() { oValue = "Codewise" });
             lsvalue1.Add(new Order() { oValue = "Branch-Alphabetical" });
             cOrder.DisplayMember = "oValue";
             cOrder.ValueMember = "oValue";
             cOrder.ItemsSource = lsvalue1;

             List<Finance> lsvalue2 = new List<Finance>();

             lsvalue2.Add(new Finance() { fvalue = "Credit:Debit"});
             lsvalue2.Add(new Finance() { fvalue = "Voucherwise" });
             lsvalue2.Add(new Finance() { fvalue = "Debit:Credit"});
             cFinancialStatement.DisplayMember = "fvalue";
             cFinancialStatement.ValueMember = "fvalue";
             cFinancialStatement.ItemsSource = lsvalue2;

         }

         /// <summary>
         /// Each pipe-separated string lists one entry per column in the same order, so position 1
         /// is Client Code, bound to OOWNCODE, 150 wide and centred. All six strings must keep
         /// three entries.
         /// </summary>
         private void SearchGridColumnGenerator()
         {
             try
             {
                 search.Columns.Clear();
                 SearchBox sBox = new AppControls.SearchBox();
                 search.GridControl.FilterString = string.Empty;
                 string visibleHeader = string.Empty;
                 string genCols = string.Empty;
                 string visibleCols = string.Empty;
                 string visibleColLength = string.Empty;
                 string visibleAlignment = string.Empty;
                 string genTotal = string.Empty;


                 search.Title = "Account Search";
                 visibleHeader = "Client Code|Client Name|Branch Code";
                 genCols = "OOWNCODE|FIBSACCT|BRCODE";
                 visibleCols = "Y|Y|Y";
                 visibleColLength = "150|300|100";
                 visibleAlignment = "C|C|C";
                 genTotal = "N|N|N";

                 sBox.Generate(visibleHeader, genCols, visibleCols, visibleColLength, visibleAlignment, genTotal, search.GridControl);

             }
             catch (Exception ex)
             {
                 IsLoading = false;
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
             }
         }

         /// <summary>
         /// Both delegates return true after running their action.
         /// </summary>
         public void CurdNavigation()
         {
             btnBasic.SaveFunc = () => { BasicSave_Click(); return true; };
             btnBasic.InfoFunc = () => { InfoClick();  return true; };
         }

         /// <summary>
         /// Does nothing until the load has produced a record. Only the first record is sent.
         /// </summary>
         private void BasicSave_Click()
         {
             if (_OperList == null || _OperList.Count == 0)
                 return;

             // Empty text fields are replaced by a single space, and an empty Settlement by "0".
             // The comparison is with "", so null values pass through unchanged. These changes are
             // made on the bound record itself.
             if (_OperList[0].Exchange == "")
             {
                 _OperList[0].Exchange = " ";
             }
             if (_OperList[0].BookType == "")
             {
                 _OperList[0].BookType = " ";
             }
             if (_OperList[0].Settlement == "")
             {
                 _OperList[0].Settlement = "0";
             }
             if (_OperList[0].ClientCode == "")
             {
                 _OperList[0].ClientCode = " ";
             }
             if (_OperList[0].cemailaddress == "")
             {
                 _OperList[0].cemailaddress = " ";
             }

             sobj = ServiceFactory.CreateSystemSupportClient();
             sobj.SaveOperatorWiseProfileSettingCompleted += sobj_SaveOperatorWiseProfileSettingCompleted;
             sobj.SaveOperatorWiseProfileSettingAsync(_OperList.First());
             IsLoading = true;          

         }
 
         /// <summary>
         /// Requests the settings with no user state. The reply goes to
         /// sobj_GetOperatorWiseProfileSettingsCompleted, which fills _OperList.
         /// </summary>
         public void bind()
         {
             sobj = ServiceFactory.CreateSystemSupportClient();
             sobj.GetOperatorWiseProfileSettingsCompleted += new EventHandler<GetOperatorWiseProfileSettingsCompletedEventArgs>(sobj_GetOperatorWiseProfileSettingsCompleted);
             sobj.GetOperatorWiseProfileSettingsAsync(null);
             IsLoading = true;
         }

         public string GetTitle()
         {
             return "Operator Wise Profiles Settings";
         }

         public System.Windows.Controls.Control DefaultFocusableControl
         {
             get
             {
                 return ctxtClientcode;
             }
         }

         /// <summary>
         /// Only the client held in sobj is aborted and unhooked. Clients created by earlier calls
         /// are no longer referenced here.
         /// </summary>
         public void Dispose()
         {
             if (sobj != null)
             {
                 sobj.Abort();
                 sobj.getProCliDtlsCompleted -= sobj_getProCliDtlsCompleted;
                 sobj.GetOperatorWiseProfileSettingsCompleted -= sobj_GetOperatorWiseProfileSettingsCompleted;
                 sobj.SaveOperatorWiseProfileSettingCompleted -= sobj_SaveOperatorWiseProfileSettingCompleted;
                 sobj = null;
             }
             // The search window's handlers are removed before the window reference is dropped.
             ctxtClientcode.LostFocus -= ctxtClientcode_LostFocus;
             search.RadioButtonChecked -= search_RadioButtonChecked;
             search.SearchDone -= search_SearchDone;
             search.Closed -= search_Closed;
             search = null;
             _OperList = null;
             btnBasic = null;
             cDownloadLoc = null;
             cAllowZoom = null;
             cDos = null;
             cDisGrap = null;
             ClientBtn = null;
             cFinancialStatement = null;
             ctxtClientcode = null;
             cMarketRate = null;
             cOrder = null;
             cOutstandingPosition = null;
             cPrint = null;
             cReplFrom = null;
             cRunningBalance = null;
             CurrCRUDState = null;
             cXpTheme = null;
             dsysDte = null;
             layoutClientCode = null;
             layoutClientName = null;
             layoutOperator = null;
             lyt = null;
             txtClientName = null;
             txtOperator = null;



         }
    }
}
