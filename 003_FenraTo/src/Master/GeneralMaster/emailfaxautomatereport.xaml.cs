/*
 * Collects the options for a client e-mail/fax report and hands them to a subscriber through
 * OkClickEvent. The constructor requests grid rows from the master service with the user state
 * "SearchWindow". The completion handler decompresses them and keeps one row per CCLIENTCODE in
 * _EmailAutomateUniq, which the search window then filters by the first character of FIBSACCT. The
 * user picks either a name range (two picks) or a comma list of codes through that window. OK
 * validates the fields, sets DosReport and raises the event; DosReport also decides which branch
 * each completion handler takes. nchkentAc mirrors the entire-account checkbox and gates most
 * validations and search actions.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Threading;
using System.Windows.Media;
using System.Windows.Input;
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Mvvm;
using TalteTra;
using Model;
namespace FenraTo.Master.GeneralMaster
{
    public partial class EmailFaxAutomateReport : BaseControl, IBaseControl
    {
        /// <summary>
        /// One search window instance is reused for every open; its handlers are attached and
        /// detached around each ShowDialog rather than recreated.
        /// </summary>
        AppControls.LDSearchWindow UdsSearch = new AppControls.LDSearchWindow();
        /// <summary>
        /// Mirrors the entire-account checkbox: 1 when checked, 0 when unchecked. It starts at 1,
        /// so range, code and Uds validation in OK is skipped until the box is cleared.
        /// </summary>
        private int nchkentAc = 1;
        /// <summary>
        /// Assigned in chkEntAcc_Loaded, so it is null until that control has loaded;
        /// BasicButtons_OkClick reads it when building the options.
        /// </summary>
        private CheckEdit chkentireAc;
        /// <summary>
        /// Rows as decompressed from the service, which may contain several rows per client code.
        /// </summary>
        List<EmailFaxAutomateSC> _EmailAutomate = new List<EmailFaxAutomateSC>();
        /// <summary>
        /// Rows from _EmailAutomate with duplicate CCLIENTCODE removed; this is the only source the
        /// search window filters.
        /// </summary>
        List<EmailFaxAutomateSC> _EmailAutomateUniq = new List<EmailFaxAutomateSC>();
        MasterServiceClient mClient = null;
        /// <summary>
        /// Raised from BasicButtons_OkClick with the PrintOptionsSC passed as the sender argument,
        /// so subscribers must cast sender to read the options.
        /// </summary>
        public event EventHandler OkClickEvent;
        /// <summary>
        /// The order of adds in the constructor fixes the combo indices used everywhere: 0 Print, 1
        /// File, 2 Window Preview, 3 Dos Preview.
        /// </summary>
        List<Outputype> OutTypes = new List<Outputype>();
        /// <summary>
        /// str holds the quoted, comma-joined code list sent as UdsSelTxt. DosReport is false for
        /// the initial grid load and set to true once OK passes validation, and the completion
        /// handlers branch on it.
        /// </summary>
        string str;bool DosReport;
        /// <summary>
        /// Wraps one output-device caption so the combo can show it through DisplayMember "oTypes".
        /// </summary>
        public class Outputype
        {
            string _oTypes;
            public string oTypes
            {
                get { return _oTypes; }
                set { _oTypes = value; }
            }
        }
        /// <summary>
        /// Treats two rows as equal when their CCLIENTCODE values match, ignoring every other
        /// field; the hash comes from the same field so Distinct groups them consistently.
        /// </summary>
        public class ListComparer : IEqualityComparer<EmailFaxAutomateSC>
        {
            public bool Equals(EmailFaxAutomateSC obj1, EmailFaxAutomateSC obj2)
            {
                if (obj1.CCLIENTCODE == obj2.CCLIENTCODE)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            /// <summary>
            /// Distinct uses this hash first and then Equals, so the two must stay based on the
            /// same field; for example rows with codes A1, A1, B2 reduce to the first A1 and B2.
            /// </summary>
            public int GetHashCode(EmailFaxAutomateSC obj1)
            {
                return obj1.CCLIENTCODE.GetHashCode();
            }
        }
        /// <summary>
        /// Order matters here: BaicBtn becomes the current action control before CrudBtn wires its
        /// OK and Search callbacks, and the completion handler is attached before the asynchronous
        /// call so its result is not missed.
        /// </summary>
        public EmailFaxAutomateReport()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = BaicBtn;
            CrudBtn();
            string likestring = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getEmailFaxAutomateGridCompleted += mClient_getEmailFaxAutomateGridCompleted;
            DosReport = false;
            // Empty filter strings and zeros request the full grid; DosReport is false and the
            // user state "SearchWindow" makes the completion handler build the unique list.
            mClient.getEmailFaxAutomateGridAsync(likestring, DosReport,string.Empty,string.Empty,string.Empty,string.Empty,string.Empty,string.Empty,0, 0,0,0,0,0,0, string.Empty, "SearchWindow");
            OutTypes.Add(new Outputype {oTypes="Print" });
            OutTypes.Add(new Outputype {oTypes="File" });
            
            OutTypes.Add(new Outputype {oTypes="Window Preview" });
            OutTypes.Add(new Outputype {oTypes="Dos Preview" });
            ccboOutputdevice.ItemsSource = OutTypes;
            ccboOutputdevice.DisplayMember = "oTypes";
            // Starts on Print, index 0, which matches the default enabled state set in
            // ccboOutputdevice_SelectedIndexChanged.
            ccboOutputdevice.SelectedIndex = 0;
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            // Detaching a handler that was never attached has no effect; the radio handler is
            // attached only just before each ShowDialog.
            UdsSearch.RadioButtonChecked -= (UdsSearch_RadioButtonChecked);
        }
        /// <summary>
        /// Handles the master-service reply. With DosReport false it loads and de-duplicates the
        /// client rows; with DosReport true it prints the returned zip according to the selected
        /// output device.
        /// </summary>
        void mClient_getEmailFaxAutomateGridCompleted(object sender, getEmailFaxAutomateGridCompletedEventArgs e)
        {
            try
            {
               // The handler removes itself first, so it runs for a single completion per
               // subscription.
               mClient.getEmailFaxAutomateGridCompleted -= (mClient_getEmailFaxAutomateGridCompleted);
                IsLoading = false;
                if (!DosReport)
                {
                    List<ListContainer> TValue = null;
                    // Processing continues only when ErrorHandle accepts e.Error and Execute
                    // decompresses the result into containers; the first container's ListItem
                    // holds the client rows.
                    if (FenraTo.DeCompressor.ErrorHandle(e.Error, "") && FenraTo.DeCompressor.Execute(e.Result, out TValue))
                    {
                        _EmailAutomate = FenraTo.DeCompressor.Execute<List<EmailFaxAutomateSC>>(TValue[0].ListItem, "");

                        // Only the load tagged "SearchWindow" rebuilds _EmailAutomateUniq; an
                        // empty or null row list leaves the previous unique list in place.
                        if (Convert.ToString(e.UserState) == "SearchWindow")
                        {
                            if (_EmailAutomate != null)
                            {
                                if (_EmailAutomate.Count > 0)
                                {
                                    IEqualityComparer<EmailFaxAutomateSC> comparer = new ListComparer();
                                    _EmailAutomateUniq = _EmailAutomate.Distinct(comparer).ToList();
                                    // Focus is queued on the dispatcher so it runs after the
                                    // current UI work rather than inside the completion callback.
                                    Dispatcher.BeginInvoke(() =>
                                    {
                                        ccboOutputdevice.Focus();
                                    });
                                }
                            }
                        }
                    }
                }
                else if (DosReport)
                {
                    if (e.Result != null)
                    {
                        if (FenraTo.DeCompressor.ErrorHandle(e.Error, ""))
                        {
                            // Combo index maps to the PrintData mode: Print 0 gives 1, File 1
                            // gives 2 and Dos Preview 3 gives 4. Window Preview, index 2, gets no
                            // branch here.
                            if (ccboOutputdevice.SelectedIndex == 0)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                            }
                            else if (ccboOutputdevice.SelectedIndex == 1)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                            }
                            else if (ccboOutputdevice.SelectedIndex == 3)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                            }
                        }
                    }
                    else
                    {
                        IsLoading = false;
                        AppControls.MessageHelper.Show("No Data Exit", "No Data", (Control)ccboOutputdevice);
                        return;
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the report-data reply and, when DosReport is set, opens a report preview window
        /// instead of printing. The XML file name arrives in e.p_OutputType.
        /// </summary>
        void mWindow_getEmailFaxAutomateGridCompleted(object sender, FenraTo.ReportDataProxy.getEmailFaxAutomateGridCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DosReport)
                {
                    if (e.Result != null)
                    {
                        if (FenraTo.DeCompressor.ErrorHandle(e.Error, ""))
                        {
                            string cxmlfil = e.p_OutputType;
                            // Every parameter is filled and then hidden, so the preview window
                            // shows no parameter prompts.
                            var fMain = new ReportPreviewModel
                            {
                                ReportName = "FenraTo.Web.Reports.EmailFaxReport"
                            };
                            fMain.ServiceClientFactory = ReportServiceFactory.Instance;
                            fMain.Parameters["EmailFaxXMLFile"].Value = cxmlfil;
                            fMain.Parameters["EmailFaxXMLFile"].Visible = false;
                            fMain.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            fMain.Parameters["pcTelnoFen"].Visible = false;
                            fMain.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            fMain.Parameters["lcFinancialYear"].Visible = false;
                            // The address parameter joins the two company address lines with a
                            // single space.
                            fMain.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                            fMain.Parameters["pcAddress"].Visible = false;
                            // "A" is sent when redAlpha is checked and "C" otherwise, so the
                            // codewise option or no choice both give "C".
                            fMain.Parameters["AlfaCodeVise"].Value = redAlpha.IsChecked == true? "A" : "C";
                            fMain.Parameters["AlfaCodeVise"].Visible = false;
                            PrintFactory.ShowReportWindow(fMain);
                        }
                    }
                    else
                    {
                        IsLoading = false;
                        AppControls.MessageHelper.Show("No Data Exit", "No Data", (Control)ccboOutputdevice);
                        return;
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The lambdas return true after running the handlers; BaicBtn calls them for its OK and
        /// Search buttons.
        /// </summary>
        void CrudBtn()
        {
            BaicBtn.OkFunc = () => { BasicButtons_OkClick(); return true; };
            BaicBtn.SearchFunc = () => { BasicButtons_SearchClick(); return true; };
        }
        /// <summary>
        /// Rebuilds the search grid columns for the current mode. Each spec string has one
        /// pipe-separated entry per column, in the same column order, so all six must have the same
        /// count.
        /// </summary>
        void UdsSearchGridColumnGenerator()
        {
            UdsSearch.Columns.Clear();
            UdsSearch.GridControl.FilterString = string.Empty;

            AppControls.SearchBox searchBox = new AppControls.SearchBox();
            string cap = string.Empty, mapl = string.Empty, rdgV = string.Empty, w = string.Empty, al = string.Empty, iListP = string.Empty;
            // Uds mode adds the NSelect column first so rows can be ticked; SearchDone later keeps
            // only ticked rows. If both radios are checked or neither is, no columns are
            // generated.
            if (redUds.IsChecked==true && redRange.IsChecked == false)
            {
                UdsSearch.Title = "Uds Search Window";
                cap = "Select|Client Code|Client Name";
                mapl = "NSelect|CCLIENTCODE|FIBSACCT";
                rdgV = "Y|Y|Y";
                w = "50|110|290";
                al = "K|C|C";
                iListP = "N|N|N";
                searchBox.Generate(cap, mapl, rdgV, w, al, iListP, UdsSearch.GridControl, "", false, "", "");
            }
            if (redRange.IsChecked == true && redUds.IsChecked == false)
            {
                UdsSearch.Title = "Range Search Window";
                cap = "Client Code|Client Name";
                mapl = "CCLIENTCODE|FIBSACCT";
                rdgV = "Y|Y";
                w = "110|290";
                al = "C|C";
                iListP = "N|N";
                searchBox.Generate(cap, mapl, rdgV, w, al, iListP, UdsSearch.GridControl, "", false, "", "");
            }
        }
        /// <summary>
        /// Opens the search window for picking a name range. It acts only when the entire-account
        /// box is cleared, alphabetical selection is on and Range rather than Uds is chosen.
        /// </summary>
        void BasicButtons_SearchClick()
        {
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == true && redUds.IsChecked == false)
            {
                if (redRange.IsChecked == true)
                {
                    // SearchDone fills From when it is empty and To otherwise, so a complete old
                    // range is cleared here to let the next picks start a fresh range.
                    if (ctxtCompNamFrom.Text != string.Empty && ctxtCompNamTo.Text != string.Empty)
                    {
                        ctxtCompNamFrom.Text = string.Empty;
                        ctxtCompNamTo.Text = string.Empty;
                    }
                    UdsSearch.ItemsSource = null;
                    UdsSearchGridColumnGenerator();
                    // Attached just before the modal dialog; SearchDone and Closed detach it again
                    // so repeated opens do not stack handlers.
                    UdsSearch.RadioButtonChecked += (UdsSearch_RadioButtonChecked);
                    UdsSearch.ShowDialog();
                }
            }
        }
        /// <summary>
        /// Checks the fields in a fixed order and stops at the first failure with a message focused
        /// on the offending control. When all checks pass it sets DosReport, builds PrintOptionsSC
        /// and raises OkClickEvent.
        /// </summary>
        void BasicButtons_OkClick()
        {
            // Index 1 (File) requires a file name. A name made only of "." is
            // rejected in the next branch.
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                AppControls.MessageHelper.Show("File Name cannot be left empty", "Empty File Name", (Control)ctxtFilename);
                return;
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                AppControls.MessageHelper.Show(". and extension should not be given", "File Name Problem", (Control)ctxtFilename);
                return;
            }
            else
            {
                // When the entire-account box is cleared and alphabetical selection is off, both
                // code bounds are required.
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == false && (string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ctxtAlphaSelTo.Text)))
                {
                    AppControls.MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", (Control)ctxtAlphaSelFrom);
                    return;
                }
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == false && (!string.IsNullOrEmpty(ctxtAlphaSelFrom.Text)))
                {
                    // string.Compare here is culture-sensitive and character by character, not
                    // numeric. For example From "B9" and To "B10" is rejected, because '9' sorts
                    // after '1'.
                    if (string.Compare(ctxtAlphaSelFrom.Text, ctxtAlphaSelTo.Text) > 0)
                    {
                        AppControls.MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", (Control)ctxtAlphaSelTo);
                        return;
                    }
                }
                // Range mode needs both account names, which SearchDone fills from the search
                // window.
                if (nchkentAc == 0 && (chkAlphaSel.IsChecked == true) && (redRange.IsChecked == true) && (string.IsNullOrEmpty(ctxtCompNamFrom.Text) || string.IsNullOrEmpty(ctxtCompNamTo.Text)))
                {
                    AppControls.MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", (Control)ctxtCompNamFrom);
                    return;
                }
                // Uds mode needs at least one code in ctxtUdsSel.
                if (nchkentAc == 0 &&(redUds.IsChecked == true) && (chkAlphaSel.IsChecked == true) && (string.IsNullOrEmpty(ctxtUdsSel.Text)))
                {
                    AppControls.MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", (Control)ctxtUdsSel);
                    return;
                }
                {
                    DosReport = true;                   
                    // Splits on commas and quotes each part without trimming. For example "C1, C2"
                    // becomes "'C1',' C2'", and an empty box becomes "''".
                    List<string> lstudsr = ctxtUdsSel.Text.Split(',').ToList();
                    var result = lstudsr.Select(x => string.Format("'{0}'", x)).ToList();
                    str = string.Join(",", result);
                    // Copies apply only to Print and File; the other outputs always send 1,
                    // matching the disabled copies spinner for indices 2 and 3.
                    var WPerAcc = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
                    // Each flag reads a checked state directly. chkentireAc must already be set by
                    // chkEntAcc_Loaded for IsClientEntire to be read.
                    PrintOptionsSC WPrint = new PrintOptionsSC
                    {
                        PrintOption = " ",
                        OutputIndex = ccboOutputdevice.SelectedIndex,
                        cFileName = ctxtFilename.Text,
                        NoofCopies = WPerAcc,
                        IsCompanyEntire = redUds.IsChecked == true ? true : false,
                        IsReportOrderAlpha = redAlpha.IsChecked == true ? true : false,
                        IsClientEntire = chkentireAc.IsChecked == true ? true : false,
                        IsRangeSelected = redRange.IsChecked == true ? true : false,
                        IsAlphabeticalSelected = chkAlphaSel.IsChecked == true ? true : false,
                        AlphaSelFrom = ctxtAlphaSelFrom.Text,
                        AlphaSelTo = ctxtAlphaSelTo.Text,
                        CompNameFrom = ctxtCompNamFrom.Text,
                        CompNameTo = ctxtCompNamTo.Text,
                        UdsSelTxt = str
                    };
                    OkClickEvent(WPrint, new EventArgs());
                }
            }
        }
        /// <summary>
        /// Applies the search window result. In Range mode the first pick fills the start name and
        /// the next pick fills the end name. In Uds mode ticked codes are appended to ctxtUdsSel.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (redRange.IsChecked == true)
                    {
                        var selectedRow = ((UdsSearch.TableView).DataControl.SelectedItem as EmailFaxAutomateSC);
                        if (selectedRow != null)
                        {
                            if (redRange.IsChecked == true)
                            {
                                // Example: empty From and a pick of "Beta" gives From "Beta". A
                                // later pick of "Alpha" is refused with a message and clears To,
                                // while a pick of "Gamma" sets To.
                                if (ctxtCompNamFrom.Text == string.Empty)
                                {
                                    ctxtCompNamFrom.Text = selectedRow.FIBSACCT;
                                }
                                else if (ctxtCompNamFrom.Text != string.Empty)
                                {
                                    if (string.Compare(ctxtCompNamFrom.Text, selectedRow.FIBSACCT) > 0)
                                    {
                                        AppControls.MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        ctxtCompNamTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        ctxtCompNamTo.Text = selectedRow.FIBSACCT;
                                    }
                                }
                            }
                        }
                    }
                    if (redUds.IsChecked == true)
                    {
                        string tempval = string.Empty;
                        List<EmailFaxAutomateSC> temp = new List<EmailFaxAutomateSC>();
                        // molSelectedItems holds groups of selected rows; every group's rows are
                        // gathered before filtering on NSelect.
                        for (Int16 i = 0; i < UdsSearch.molSelectedItems.Count; i++)
                        {
                            var notly = UdsSearch.molSelectedItems.ElementAt(i);
                            foreach (var item in notly.Value as IList<object>)
                            {
                                temp.Add(item as EmailFaxAutomateSC);
                            }
                        }
                        foreach (EmailFaxAutomateSC e in temp)
                        {
                            if (e.NSelect == true)
                            {
                                tempval = tempval + e.CCLIENTCODE + ",";
                            }
                        }
                        // The trailing comma is dropped before appending. For example existing
                        // "C1" with ticked C2 and C3 gives tempval "C2,C3," and the text
                        // "C1,C2,C3". A separator is added only when the text does not already end
                        // with one.
                        if (tempval.Length > 0)
                        {
                            if (ctxtUdsSel.Text == string.Empty)
                                ctxtUdsSel.Text = tempval.Substring(0, tempval.Length - 1);
                            else
                            {
                                if (ctxtUdsSel.Text.EndsWith(","))
                                {
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + tempval.Substring(0, tempval.Length - 1);
                                }
                                else
                                {
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + "," + tempval.Substring(0, tempval.Length - 1);
                                }
                            }
                        }
                    }
                }
                // On completion or cancel the window is hidden, its data cleared and the radio
                // handler detached, so the next open starts clean.
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                UdsSearch.RadioButtonChecked -= (UdsSearch_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }

        }
        /// <summary>
        /// Removing and then re-adding SearchDone leaves exactly one subscription however many
        /// times the window closes.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= (UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.ItemsSource = string.Empty;
        }
        /// <summary>
        /// Fills the search grid from _EmailAutomateUniq according to the caption of the radio
        /// button pressed. The data context and grid source are cleared first, so an unmatched
        /// caption or "Confirm" leaves the grid empty.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                UdsSearch.DataContext = null;
                UdsSearch.ItemsSource = null;
                string tcMainstring = "";
                var radiobutton = (sender as RadioButton).Content.ToString();

                // "Refresh" reloads the whole unique list sorted by FIBSACCT; "Confirm" only
                // clears the grid.
                if (radiobutton == "Refresh" || radiobutton == "Confirm")
                {
                    if (radiobutton == "Refresh")
                    {
                        UdsSearch.GridControl.ShowLoadingPanel = true;
                        if (_EmailAutomateUniq.Count > 0)
                        {
                            UdsSearch.ItemsSource = (_EmailAutomateUniq.OrderBy(x => x.FIBSACCT).ToList());
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            UdsSearch.ItemsSource = _EmailAutomateUniq.ToList();
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                            AppControls.MessageHelper.Show("No data found","Data");
                            return;
                        }
                    }
                }

                else if (radiobutton == "All")
                {
                    tcMainstring = "";
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                    if (_EmailAutomateUniq.Count > 0)
                    {
                        UdsSearch.ItemsSource = (_EmailAutomateUniq.OrderBy(x => x.FIBSACCT).ToList());
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        UdsSearch.ItemsSource = _EmailAutomateUniq.ToList();
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                        AppControls.MessageHelper.Show("No data found","Data");
                        return;
                    }
                }
                else if (radiobutton == "0-9")
                {
                    // Keeps names whose first character is a digit 0 to 9, sorted by FIBSACCT.
                    var lst = _EmailAutomateUniq.Where(x => x.FIBSACCT.StartsWith("0") || x.FIBSACCT.StartsWith("1") || x.FIBSACCT.StartsWith("2") || x.FIBSACCT.StartsWith("3") || x.FIBSACCT.StartsWith("4") || x.FIBSACCT.StartsWith("5") || x.FIBSACCT.StartsWith("6") || x.FIBSACCT.StartsWith("7") || x.FIBSACCT.StartsWith("8") || x.FIBSACCT.StartsWith("9")).OrderBy(x => x.FIBSACCT).ToList();
                    if (lst.Count > 0)
                    {
                        UdsSearch.ItemsSource = lst;
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        UdsSearch.ItemsSource = lst;
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                        AppControls.MessageHelper.Show("No data found","Data");
                        return;
                    }
                }
                else
                {
                    // Any other caption is used as a name prefix. tcMainstring is local and starts
                    // empty on every call, so the caption is the whole prefix. StartsWith is
                    // case-sensitive, so "A" matches "Alpha Traders" but not "alpha traders".
                    tcMainstring += radiobutton;
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                    var lstSearch = from s in _EmailAutomateUniq
                                    where s.FIBSACCT.StartsWith(tcMainstring)
                                    select s;

                    // The query is materialised more than once because the count and the sorted
                    // binding each call ToList.
                    var querySingleOrDefault = lstSearch.ToList().Count;
                    if (querySingleOrDefault > 0)
                    {
                        UdsSearch.ItemsSource = (lstSearch.ToList().OrderBy(x => x.FIBSACCT).ToList());
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        UdsSearch.ItemsSource = lstSearch.ToList();
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                        AppControls.MessageHelper.Show("No data found","Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                // On any failure the loading panel is hidden so the grid is not left showing it,
                // and the error text is shown.
                this.UdsSearch.GridControl.ShowLoadingPanel = false;
                AppControls.MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Enables the file name only for File (1) and the copies spinner only for Print (0) and
        /// File (1). Sort-order radios stay enabled for every output device.
        /// </summary>
        void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboOutputdevice.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
        }
        void chkEntAcc_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 0;
        }
        void chkEntAcc_Checked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 1;
        }
        /// <summary>
        /// Switches to code-range selection: enables the code boxes, disables the Range and Uds
        /// radios and clears any names or codes picked earlier.
        /// </summary>
        void chkAlphaSel_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtAlphaSelFrom.IsEnabled = true;
            ctxtAlphaSelTo.IsEnabled = true;
            redRange.IsEnabled = false;
            redUds.IsEnabled = false;
            if (!string.IsNullOrEmpty(ctxtCompNamFrom.Text) || !string.IsNullOrEmpty(ctxtCompNamTo.Text) || !string.IsNullOrEmpty(ctxtUdsSel.Text))
            {
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
            }
            ctxtUdsSel.IsEnabled = false;
        }
        /// <summary>
        /// Switches to name selection: clears both code bounds and names, and enables the code list
        /// only when Uds is the chosen mode.
        /// </summary>
        void chkAlphaSel_Checked(object sender, RoutedEventArgs e)
        {
            redRange.IsEnabled = true;
            redUds.IsEnabled = true;
            ctxtAlphaSelFrom.IsEnabled = false;
            ctxtAlphaSelTo.IsEnabled = false;
            ctxtAlphaSelFrom.Text = string.Empty;
            ctxtAlphaSelTo.Text = string.Empty;
            ctxtCompNamFrom.Text = string.Empty;
            ctxtCompNamTo.Text = string.Empty;
            if (redRange.IsChecked == true)
            {
                ctxtUdsSel.IsEnabled = false;
            }
            if (redUds.IsChecked == true)
            {
                ctxtUdsSel.IsEnabled = true;
            }
        }
        /// <summary>
        /// Opens the search window for ticking client codes. The earlier selection is cleared and
        /// rows are keyed by CCLIENTCODE, so ticks are tracked per code.
        /// </summary>
        void udsSelect_click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == true)
            {
                if (redUds.IsChecked == true)
                {
                    UdsSearch.ItemsSource = null;
                    UdsSearch.Title = "Uds Search Window";
                    UdsSearch.molSelectedItems.Clear();
                    UdsSearch.msUniqueColumn = "CCLIENTCODE";
                    UdsSearchGridColumnGenerator();
                    UdsSearch.RadioButtonChecked += (UdsSearch_RadioButtonChecked);
                    UdsSearch.ShowDialog();
                }
            }
        }
        /// <summary>
        /// Choosing Range drops any typed or picked codes and locks the code box; this happens only
        /// when the entire-account box is cleared.
        /// </summary>
        void redRange_Click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0)
            {
                if (redRange.IsChecked == true)
                {
                    ctxtUdsSel.Text = string.Empty;
                    ctxtUdsSel.IsEnabled = false;
                }
            }

        }
        /// <summary>
        /// Choosing Uds drops the picked name range and moves focus to the code box.
        /// </summary>
        void redUds_Click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0)
            {
                if (redUds.IsChecked == true)
                {
                    ctxtCompNamFrom.Text = string.Empty;
                    ctxtCompNamTo.Text = string.Empty;
                    ctxtUdsSel.IsEnabled = true;
                    ctxtUdsSel.Focus();
                }
            }

        }
        /// <summary>
        /// Captures the checkbox for later reads in OK. The Loaded handler then removes itself, so
        /// a later reload does not attach a second EditValueChanged handler.
        /// </summary>
        void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireAc = sender as CheckEdit;
            chkentireAc.EditValueChanged += new EditValueChangedEventHandler(chkentireAc_EditValueChanged);
            (sender as CheckEdit).Loaded -= new RoutedEventHandler(chkEntAcc_Loaded);
        }
        /// <summary>
        /// NewValue is unboxed as bool. True locks alphabetical selection on, disables the mode
        /// radios and clears every range and code field; false unlocks them and re-enables the code
        /// box when Uds is chosen.
        /// </summary>
        void chkentireAc_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                chkAlphaSel.IsReadOnly = false;
                redRange.IsEnabled = true;
                redUds.IsEnabled = true;
                if (redUds.IsChecked == true)
                {
                    ctxtUdsSel.IsEnabled = true;
                }

            }
            else
            {
                chkAlphaSel.IsReadOnly = true;
                chkAlphaSel.IsChecked = true;
                redRange.IsEnabled = false;
                redUds.IsEnabled = false;
                ctxtAlphaSelFrom.Text = string.Empty;
                ctxtAlphaSelTo.Text = string.Empty;
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
                ctxtUdsSel.IsEnabled = false;
            }
        }
        /// <summary>
        /// Clears every selection field each time the control loads and queues focus onto the
        /// output combo after loading finishes.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            
                ctxtAlphaSelFrom.Text = string.Empty;
                ctxtAlphaSelTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                Dispatcher.BeginInvoke(() =>
                {
                    ccboOutputdevice.Focus();
                });
        }
        /// <summary>
        /// The focused radio of each pair gets a purple border and its partner a transparent one,
        /// marking keyboard focus.
        /// </summary>
        void redRange_GotFocus(object sender, RoutedEventArgs e)
        {
            redRange.BorderBrush = new SolidColorBrush(Colors.Purple);
            redUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }
        void redUds_GotFocus(object sender, RoutedEventArgs e)
        {
            redRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
            redUds.BorderBrush = new SolidColorBrush(Colors.Purple);
        }
        void redAlpha_GotFocus(object sender, RoutedEventArgs e)
        {
            redAlpha.BorderBrush = new SolidColorBrush(Colors.Purple);
            redCodewise.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }
        void redCodewise_GotFocus(object sender, RoutedEventArgs e)
        {
            redAlpha.BorderBrush = new SolidColorBrush(Colors.Transparent);
            redCodewise.BorderBrush = new SolidColorBrush(Colors.Purple);
        }
        /// <summary>
        /// Space toggles the output combo's dropdown, opening it when closed and closing it when
        /// open.
        /// </summary>
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboOutputdevice.IsPopupOpen)
                {
                    ccboOutputdevice.ClosePopup();
                }
                else
                {
                    ccboOutputdevice.ShowPopup();
                }
            }
        }
        #region extended methods

        public string GetTitle()
        {
            return "Client Automated E-mail/ Fax Details";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboOutputdevice; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches the handlers attached to the radios, the search window and the combo, then
        /// drops the lists and the search window; after this UdsSearch, OutTypes and both row lists
        /// are null.
        /// </summary>
        public void Dispose()
        {
            redAlpha.GotFocus -= (redAlpha_GotFocus);
            redCodewise.GotFocus -= (redCodewise_GotFocus);
            redRange.GotFocus -= (redRange_GotFocus);
            redRange.Click -= (redRange_Click);
            redUds.GotFocus -= (redUds_GotFocus);
            redUds.Click -= (redUds_Click);
            UdsSearch.Closed -= new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= (UdsSearch_RadioButtonChecked);
            ccboOutputdevice.SelectedIndexChanged -= (ccboOutputdevice_SelectedIndexChanged);
            _EmailAutomate = null;
            _EmailAutomateUniq = null;
            UdsSearch = null;
            OutTypes = null;
        }

        #endregion
    }
}
