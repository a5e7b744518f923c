/*
 * Drives the selection filters and the link run on the beneficiary-accounts screen. Zone, region,
 * branch and exchange checkboxes reset and lock their lookups, or unlock them and load master data
 * from the service. Popup-closed handlers turn ticked rows into display text. CommandLink starts
 * either an asynchronous export call (BSE) or a duplex upload (any other exchange). The upload's
 * completion handler decompresses up to seven result lists into dated tabs and copies each row's
 * error code and message onto the grids. The upload path re-subscribes its completion and progress
 * handlers on every run, and the completion handler unsubscribes itself.
 */
using AppControls;
using DevExpress.XtraPrinting;
using Model;
using FenraTo.QueryDataProxy;
using Serialization;
using System;
using System.Collections.Generic;
using FenraTo;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.WPFCompatibility;
using DevExpress.Xpf.Grid;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Net;
using System.Net.Security;
using System.Security.Principal;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Input;
using DevExpress.Xpf.Core.Native;
using FenraTo.ReportProgressDuplexProxy;
using System.Xml.Xsl;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    public partial class BeneficiaryAccounts
    {
        #region Region 
        private void PART_GridControl_StartSorting(object sender, SLRoutedEventArgs e)
        {
            // SortInfo[0] is the first sort entry, so this handler expects at least one sort
            // column. Sorting on the NSelect column is used to tick or untick every beneficiary
            // row.
            GridControl grid = (GridControl)sender;
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                // The item source is cast to List<GetBenMaster>, so this throws if the lookup
                // holds a list of any other type. The exception is not caught here.
                _GetBranchMaster = (List<GetBenMaster>)leDpdetails.ItemsSource;
                if (_Benid != null && _GetBranchMaster.Count > 0)
                {
                    // Every row takes the current SortingFlag. The flag is flipped at the end, so
                    // successive sorts on NSelect alternate between selecting all rows and
                    // clearing them.
                    _Benid.ForEach(x => x.NSelect = SortingFlag);
                    leDpdetails.ItemsSource = _Benid;
                    if (SortingFlag)
                    {
                        // When all rows were just ticked, the lookup shows the same caption that
                        // leDpdetails_popupclosed uses when every row is selected.
                        leDpdetails.Text = "(All Selected)";
                    }
                    else
                    {
                        leDpdetails.Text = "";
                    }
                    SortingFlag = !SortingFlag;
                }
            }
        }
        #endregion

        #region DropDown Searching
        private void leBranch_Keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Space opens the popup of whichever lookup raised the event, so one handler can serve
            // several lookups.
            if (e.Key == System.Windows.Input.Key.Space)
                ((MyLookUp)sender).ShowPopup();
        }

        private void leExch_Keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Unlike leBranch_Keydown, this one always opens leExch, whatever the sender.
            if (e.Key == System.Windows.Input.Key.Space)
                leExch.ShowPopup();
        }
        #endregion

        #region GridColumnGenerator
        private void gridcolumngenerator(GridControl loGrid)
        {
            try
            {
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lcDataType = string.Empty;
                lcColumnWidth = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                grdColumnGenerate = new SearchBox();

                // The six pipe-delimited strings are read by position and must each have 19
                // entries. For example, entry 17 is Message / MESSAGE / C / width 200 / hidden /
                // no summary.
                lcFieldHeader = "Ben DP ID|Account Type|Terminal Code|Client Name|PAN Number|ISIN Code|Scrip Name|Security Type|Pledge Quantity|Free Qty|Total Qty|Scrip Pledge Total|Scrip Free Qty Total|DP Pledge Total|DP Free Qty Total|Different|Message|Error Code|Rec Id";
                lcFieldName = "CBENDPID|CACCOUNTTYPE|CTERMINALCODE|CCLIENTNAME|CPANNUMBER|CISINCODE|CSCRIPNAME|CSECURITYTYPE|NPLEDGEQUANTITY|NFREEQTY|NTOTALQTY|NTOTALPLEDGEQUANTITY|NTOTALFREEQTY|NDPPLEDGEQUANTITY|NDPFREEQTY|CDIFF|MESSAGE|ERRORCODE|recId";

                // Entries 9 to 15, the quantity and total columns, carry the "N3" type code. All
                // other entries are "C".
                lcDataType = "C|C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N3|N3|C|C|C|C";
                lcColumnWidth = "100|100|80|122|80|80|122|100|120|120|120|120|120|120|120|50|200|120|50";
                // The last eight columns start hidden. ColUpdate later makes the MESSAGE and
                // ERRORCODE columns visible once link results arrive.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                // A summary is requested for Terminal Code (entry 3) and for the four total
                // columns (entries 12 to 15).
                lcColumnSummary = "N|N|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N";


                // Columns are added to whichever grid is passed in, so the same layout can be
                // applied to each result grid.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region CheckEditor Events 

        private void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                DevExpress.Xpf.Editors.CheckEdit loChkEdit = sender as DevExpress.Xpf.Editors.CheckEdit;
                // A ticked "entire" box means no individual selection. The matching lookup is
                // cleared and disabled, and its items are rebuilt with every NSelect false.
                if (Convert.ToBoolean(e.NewValue))
                {
                    #region Empty the Dropdowns if any value checked
                    switch (loChkEdit.Name)
                    {
                        case "chkEntireZone":
                            if (_Zone.Count > 0)
                            {
                                _ZoneSelected = leZone.ItemsSource as List<modZonalMaster>;
                                // New modZonalMaster objects are built instead of editing the
                                // _Zone items, so the master list keeps its own NSelect values.
                                _ZoneSelected = _Zone.Select(zone => new modZonalMaster()
                                {
                                    CZOCODE = zone.CZOCODE,
                                    CZONAME = zone.CZONAME,
                                    NSelect = false,
                                }).ToList();
                                leZone.Text = string.Empty;
                                leZone.IsEnabled = false;
                                leZone.ItemsSource = _ZoneSelected;
                                // After the zone list is reset, checkForZoneFilter runs so that
                                // any dependent filtering sees the empty zone selection.
                                checkForZoneFilter();
                            }
                            break;
                        case "chkEntireRegion":
                            if (_Region.Count > 0)
                            {
                                _RegionSelected = leRegion.ItemsSource as List<GetRegionMaster>;
                                _RegionSelected = _Region.Select(region => new GetRegionMaster()
                                {
                                    CROCODE = region.CROCODE,
                                    CRONAME = region.CRONAME,
                                    CZOCODE = region.CZOCODE,
                                    CZONAME = region.CZONAME,
                                    NSelect = false
                                }).ToList();
                                leRegion.Text = string.Empty;
                                leRegion.IsEnabled = false;
                                leRegion.ItemsSource = _RegionSelected;
                                // Like the zone case, the region reset is followed by its filter
                                // check. The branch case below has no such call.
                                checkForRegionFilter();
                            }
                            break;
                        case "chkBranchSelection":
                            if (_Branch.Count > 0)
                            {
                                _BranchSelected = leBranch.ItemsSource as List<GetBranchMaster>;
                                leBranch.Text = string.Empty;
                                _BranchSelected = _Branch.Select(branch => new GetBranchMaster()
                                {
                                    NSelect = false,
                                    BRANCHCODE = branch.BRANCHCODE,
                                    BRANCHNAME = branch.BRANCHNAME,
                                    CROCODE = branch.CROCODE,
                                    CRONAME = branch.CRONAME,
                                    CZOCODE = branch.CZOCODE,
                                    CZONAME = branch.CZONAME
                                }).ToList();
                                leBranch.ItemsSource = _BranchSelected;
                                leBranch.IsEnabled = false;
                            }
                            break;
                        case "chkExch":
                            if (_Exchange.Count > 0)
                                leExch.IsEnabled = false;
                            break;
                    }
                    #endregion
                }
                else
                {
                    // On untick, selectionCriteria is set to "Exchange" only for chkExch. For the
                    // other three boxes it stays empty, which sends them to the branch-loading
                    // path below.
                    selectionCriteria = string.Empty;
                    // A new service client is created on each untick, and the completed handlers
                    // below are attached to that client.
                    loData = ServiceFactory.CreateQuanevoDataClient();

                    #region Filtering Data based on the value received in checkbox
                    if (loChkEdit == chkBranchSelection)
                    {
                        leBranch.Text = "(Not Selected)";
                        leBranch.IsEnabled = true;
                    }
                    else if (loChkEdit == chkEntireRegion)
                    {
                        leRegion.Text = "(Not Selected)";
                        leRegion.IsEnabled = true;
                    }
                    else if (loChkEdit == chkEntireZone)
                    {
                        leZone.Text = "(Not Selected)";
                        leZone.IsEnabled = true;
                    }
                    else if (loChkEdit == chkExch)
                    {
                        selectionCriteria = "Exchange";
                        leExch.Text = "(Not Selected)";
                        leExch.IsEnabled = true;
                    }
                    #endregion

                    #region Calling the same service for filling branchwise or subbranchwise list

                    // The else below pairs with this outer if, not with the inner option check. It
                    // runs only when selectionCriteria is "Exchange".
                    if (string.IsNullOrEmpty(selectionCriteria) && (_Branch == null || _Branch.Count == 0))
                        if (OptionName == "brMISReports1367" || OptionName == "brHoldingDet334" || OptionName == "brHoldingDet1625" || OptionName == "brHoldingDet2909")
                        {
                            loData.getCommonMasterDetailsCompleted += new EventHandler<getCommonMasterDetailsCompletedEventArgs>(loData_getCommonMasterDetailsCompleted);
                            loData.getCommonMasterDetailsAsync(selectionCriteria, OptionName, "Branch");
                        }
                        else
                        {
                            loData.getMasterDetCompleted += new EventHandler<getMasterDetCompletedEventArgs>(loData_getMasterDetCompleted);
                            loData.getMasterDetAsync(selectionCriteria, "Branch");
                        }
                    #endregion

                    #region Calling the Exchange service
                    else if (selectionCriteria == "Exchange")
                    {
                        // Exchanges are fetched once. Later unticks just reselect the first cached
                        // exchange instead of calling the service again.
                        if (_Exchange == null || _Exchange.Count == 0)
                        {
                            loData.getExchCompleted += new EventHandler<getExchCompletedEventArgs>(loData_getExchCompleted);
                            loData.getExchAsync(null);
                        }
                        else
                            leExch.SelectedItem = _Exchange.FirstOrDefault();
                    }
                    #endregion
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Exchange Text box events


        private void cboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space opens the exchange combo's popup, matching the other lookups' keyboard
                // behaviour.
                cboExchange.ShowPopup();
            }
        }

        #endregion

        #region PopupClosed - selectedValues

        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Nothing is done before the lookup has been given items.
                if (leRegion.ItemsSource == null)
                    return;

                checkForRegionFilter();
                List<GetRegionMaster> loListItems = leRegion.ItemsSource as List<GetRegionMaster>;
                // The ticked region codes are joined with commas. For example, ticking R1 and R3
                // gives "R1,R3", which becomes both the display text and selectedRegion.
                selectedRegion = string.Join(",", loListItems.Where(x => x.NSelect).Select(y => y.CROCODE));
                leRegion.Text = selectedRegion;
                // Closing the popup with nothing ticked switches back to the entire-region option.
                if (string.IsNullOrEmpty(selectedRegion))
                    chkEntireRegion.IsChecked = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void leZone_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leZone.ItemsSource == null)
                    return;

                checkForZoneFilter();
                List<modZonalMaster> loListItems = leZone.ItemsSource as List<modZonalMaster>;
                // Builds SelectedZone the same way as regions, from CZOCODE values joined with
                // commas, after the zone filter check.
                SelectedZone = string.Join(",", loListItems.Where(x => x.NSelect).Select(y => y.CZOCODE));
                leZone.Text = SelectedZone;
                if (string.IsNullOrEmpty(SelectedZone))
                    chkEntireZone.IsChecked = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leBranch.ItemsSource == null)
                    return;

                List<GetBranchMaster> loListItems = leBranch.ItemsSource as List<GetBranchMaster>;
                // Branch codes are joined with commas into selectedBranch. No filter check is run
                // for branches.
                selectedBranch = string.Join(",", loListItems.Where(x => x.NSelect).Select(y => y.BRANCHCODE));
                leBranch.Text = selectedBranch;
                if (string.IsNullOrEmpty(selectedBranch))
                    chkBranchSelection.IsChecked = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leDpdetails_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // _Benid must already be loaded; a null list makes Where throw, and the error is
                // logged.
                var loSelecteddata = _Benid.Where(p => p.NSelect.Equals(true)).ToList();
                if (loSelecteddata != null && loSelecteddata.Count > 0)
                {
                    // When the ticked count equals the full list count, the lookup shows "(All
                    // Selected)" instead of listing every row.
                    if (loSelecteddata.Count.Equals(_Benid.Count))
                    {
                        leDpdetails.Text = "(All Selected)";

                    }
                    else
                    {
                        SelectedBen = string.Empty;
                        foreach (var data in loSelecteddata)
                        {
                            // Each ticked row adds "code - id ; ". Two ticked rows give "C1 - 101
                            // ; C2 - 102 ; ", trailing separator included.
                            SelectedBen += data.CBENDPCODE + " - " + data.CBENDPID + " ; ";
                        }
                        // SelectedBen is shared with lePledDpdetails_PopupClosed, so it holds
                        // whichever of the two lookups was closed last.
                        leDpdetails.Text = SelectedBen;
                    }
                }
                else
                {
                    leDpdetails.Text = "(Not Selected)";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void lePledDpdetails_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Uses the same all / some / none display rules as leDpdetails_popupclosed, but
                // reads listPledgeDetails with the CDPCODE and CDPID fields.
                var loSelecteddata = listPledgeDetails.Where(p => p.NSelect.Equals(true)).ToList();
                if (loSelecteddata != null && loSelecteddata.Count > 0)
                {
                    if (loSelecteddata.Count.Equals(listPledgeDetails.Count))
                    {
                        lePledDpdetails.Text = "(All Selected)";
                    }
                    else
                    {
                        SelectedBen = string.Empty;
                        foreach (var data in loSelecteddata)
                        {
                            SelectedBen += data.CDPCODE + " - " + data.CDPID + " ; ";
                        }
                        lePledDpdetails.Text = SelectedBen;
                    }
                }
                else
                {
                    lePledDpdetails.Text = "(Not Selected)";
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        private void chkSelect_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                foreach (var data in listPledgeDetails)
                {
                    // Sets every pledge row's flag directly. The next popup close of
                    // lePledDpdetails will then show "(All Selected)".
                    data.NSelect = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkSelect_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                foreach (var data in listPledgeDetails)
                {
                    // Clears every pledge row, so the next popup close shows "(Not Selected)".
                    data.NSelect = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region Supporting Functionalities

        public bool AcceptAllCertifications(object sender, X509Certificate certification, X509Chain chain, SslPolicyErrors sslPolicyErrors)
        {
            // Despite the name, this returns true only when the certificate has no SSL policy
            // errors, which is the same outcome as default validation.
            return sslPolicyErrors == SslPolicyErrors.None;
        }

        private void CallHttpsResApi()
        {
            try
            {

                string ContentType = "application/json";
                string Accept = "text/json";

                const string url = "https://www.devconnect2nse.com/inspectionapi/login";
                string result = "";


                // The request is sent as a POST with a JSON content type, and the body is the raw
                // bytes of a file read from disk.
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.ContentType = ContentType;
                request.Accept = Accept;
                request.Method = "POST";
                // These ServicePointManager settings are static, so they apply to every later HTTP
                // request made in this process, not just this one.
                ServicePointManager.ServerCertificateValidationCallback = new RemoteCertificateValidationCallback(AcceptAllCertifications);
                ServicePointManager.Expect100Continue = true;
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                Stream requestStream = request.GetRequestStream();
                byte[] reqBytes = File.ReadAllBytes(@"D:\Dotnet\WPFLdKeystone\SolvoRa\SolvoRa\SolvoRa.Report\Download\5253491046562452715.gz");
                requestStream.Write(reqBytes, 0, reqBytes.Length);

                HttpWebResponse response = (HttpWebResponse)request.GetResponse();

                StreamReader My_Response_Stream = new StreamReader(response.GetResponseStream(), Encoding.UTF8);
                // The response body is decoded as UTF-8 into a local string.
                result = My_Response_Stream.ReadToEnd().ToString();

            }
            catch (Exception)
            {

            }



        }
        #endregion


        private bool CommandLink()
        {

            // Collapses the account-name group, shows the API status area, and marks the screen
            // busy before any service call starts.
            lygrpbenaccname.IsCollapsed = true;
            lytApiStatus.Visibility = System.Windows.Visibility.Visible;
            IsLoading = true;
            // The end date is re-parsed from the editor's display text as dd/MM/yyyy under en-GB,
            // after Helper.year4Dig. Text that does not fit that format throws, and this method
            // has no catch.
            tdEnddate.DateTime = DateTime.ParseExact(Helper.year4Dig(((DevExpress.Xpf.Editors.ButtonEdit)tdEnddate).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // An exchange must be selected. Otherwise loExch is null and reading CODE throws.
            getExchangemaster loExch = cboExchange.SelectedItem as getExchangemaster;
            if (loExch.CODE == "BSE")
            {
                int lnSno = 2;
                int lnStatus = 0;
                loData = ServiceFactory.CreateQuanevoDataClient();
                loData.getbenfilexportCompleted += loData_getbenfilexportCompleted;
                // The last argument joins the start date and a status of zero as "dd/MM/yyyy~0".
                // The file name is passed both as the first argument and again after the serial
                // number 2.
                loData.getbenfilexportAsync(lcFileName, tcxmlfilename, tdEnddate.DateTime, loExch.OPERATION, loExch.CODE, lnSno, lcFileName, tdStartdate.DateTime.ToString("dd/MM/yyyy") + "~" + lnStatus);
                return true;
            }
            else
            {
                // Any exchange other than BSE goes through the duplex report-progress service
                // instead of the plain data client.
                tcFilepath = bllBase.getDownloadPath();
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                // Removing each handler before adding it keeps a single subscription when
                // CommandLink runs more than once.
                _ReportProgressDuplexProxy.BEFS_LinkDataUploadCompleted -= _ReportProgressDuplexProxy_BEFS_LinkDataUploadCompleted;
                _ReportProgressDuplexProxy.BEFS_LinkDataUploadCompleted += _ReportProgressDuplexProxy_BEFS_LinkDataUploadCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= proxy_PdfGeneratedCountReceived;
                ServiceFactory.PdfGeneratedCountReceived += proxy_PdfGeneratedCountReceived;
                _ReportProgressDuplexProxy.BEFS_LinkDataUploadAsync(lcFileName, loExch.CODE);
                // Both progress bars restart at zero for the new upload, and
                // proxy_PdfGeneratedCountReceived then advances them.
                controlFailedContext.ProgressValue = 0;
                controlSuccessContext.ProgressValue = 0;
                // Both branches return true, and neither waits for the asynchronous call to
                // finish.
                return true;
            }
        }

        private void ColUpdate(GridControl loGrid, List<benaccount> loBenAcc)
        {
            // Results are matched to grid rows by position, so both lists must be in the same
            // order. For example, with 5 grid rows and 3 results, rows 0 to 2 get codes and rows 3
            // and 4 are left unchanged.
            var list = (List<benaccount>)loGrid.ItemsSource;
            for (int i = 0; i < list.Count(); i++)
            {
                if (i < loBenAcc.Count())
                {
                    list[i].ERRORCODE = loBenAcc[i].ERRORCODE;
                    list[i].MESSAGE = loBenAcc[i].MESSAGE;
                }
            }

            // These two columns are created hidden by gridcolumngenerator and are revealed once
            // results have been copied in.
            loGrid.Columns["MESSAGE"].Visible = true;
            loGrid.Columns["ERRORCODE"].Visible = true;
        }
        private void setContainer(List<ListContainer> mContainer)
        {
            if (mContainer != null && mContainer.Count > 0)
            {
                // Container index n fills benlist n+1. Only the first seven containers are read,
                // and any further ones are ignored.
                benlist = DeCompressor.Execute<List<benaccount>>(mContainer[0].ListItem, "");
                if (mContainer.Count > 1)
                    benlist2 = DeCompressor.Execute<List<benaccount>>(mContainer[1].ListItem, "");
                if (mContainer.Count > 2)
                    benlist3 = DeCompressor.Execute<List<benaccount>>(mContainer[2].ListItem, "");
                if (mContainer.Count > 3)
                    benlist4 = DeCompressor.Execute<List<benaccount>>(mContainer[3].ListItem, "");
                if (mContainer.Count > 4)
                    benlist5 = DeCompressor.Execute<List<benaccount>>(mContainer[4].ListItem, "");
                if (mContainer.Count > 5)
                    benlist6 = DeCompressor.Execute<List<benaccount>>(mContainer[5].ListItem, "");
                if (mContainer.Count > 6)
                    benlist7 = DeCompressor.Execute<List<benaccount>>(mContainer[6].ListItem, "");

                // A list is shown only if it has rows. Its tab is made visible and titled with the
                // first row's DateCol.
                if (benlist != null && benlist.Count > 0)
                {
                    tabDefault.Visibility = System.Windows.Visibility.Visible;
                    tabDefault.Header = benlist[0].DateCol;
                    // The grid names are offset by one from the list names: benlist goes to
                    // logridbenacc, benlist2 to logridbenacc1, and so on up to benlist7 and
                    // logridbenacc6.
                    ColUpdate(logridbenacc, benlist);
                }
                if (benlist2 != null && benlist2.Count > 0)
                {
                    tabDefault2.Visibility = System.Windows.Visibility.Visible;
                    tabDefault2.Header = benlist2[0].DateCol;
                    ColUpdate(logridbenacc1, benlist2);
                }
                if (benlist3 != null && benlist3.Count > 0)
                {
                    tabDefault3.Visibility = System.Windows.Visibility.Visible;
                    tabDefault3.Header = benlist3[0].DateCol;
                    ColUpdate(logridbenacc2, benlist3);
                }
                if (benlist4 != null && benlist4.Count > 0)
                {
                    tabDefault4.Visibility = System.Windows.Visibility.Visible;
                    tabDefault4.Header = benlist4[0].DateCol;
                    ColUpdate(logridbenacc3, benlist4);
                }
                if (benlist5 != null && benlist5.Count > 0)
                {
                    tabDefault5.Visibility = System.Windows.Visibility.Visible;
                    tabDefault5.Header = benlist5[0].DateCol;
                    ColUpdate(logridbenacc4, benlist5);
                }
                if (benlist6 != null && benlist6.Count > 0)
                {
                    tabDefault6.Visibility = System.Windows.Visibility.Visible;
                    tabDefault6.Header = benlist6[0].DateCol;
                    ColUpdate(logridbenacc5, benlist6);
                }
                if (benlist7 != null && benlist7.Count > 0)
                {
                    tabDefault7.Visibility = System.Windows.Visibility.Visible;
                    tabDefault7.Header = benlist7[0].DateCol;
                    ColUpdate(logridbenacc6, benlist7);
                }
                // Once the tabs are filled, the first tab is brought to the front.
                myTabControl.SelectedIndex = 0;
            }
        }

        private void _ReportProgressDuplexProxy_BEFS_LinkDataUploadCompleted(object sender, BEFS_LinkDataUploadCompletedEventArgs e)
        {
            // Unsubscribes at once, so a handler added again by the next CommandLink run fires
            // only for that run.
            _ReportProgressDuplexProxy.BEFS_LinkDataUploadCompleted -= _ReportProgressDuplexProxy_BEFS_LinkDataUploadCompleted;
            // The busy state is cleared before the result is checked, so it also ends when the
            // call failed.
            IsLoading = false;


            List<ListContainer> mContainer = new List<ListContainer>();
            // The message is shown and the tabs are filled only when the error check passes and
            // the result decompresses into containers.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                MessageHelper.Show(e.lcMessage);
                setContainer(mContainer);

            }
        }
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                ReportStatusByre progress = e.ReportStatusn;
                // Each push carries a serialized list of ReportStatus entries, and each entry is
                // applied in order.
                List<ReportStatus> loStatus = (List<ReportStatus>)Serialization.Server.Deserialize(progress.ClientDetails);

                foreach (var status in loStatus)
                {
                    // The numeric value comes from the CEMAILBCC field. A blank value becomes 0,
                    // and a non-numeric value throws, which stops the rest of the list.
                    StatusUpdate(status.Status, !String.IsNullOrWhiteSpace(status.CEMAILBCC) ? Convert.ToDouble(status.CEMAILBCC) : 0);
                }
            }
            catch (Exception)
            {

            }
        }


    }
}
