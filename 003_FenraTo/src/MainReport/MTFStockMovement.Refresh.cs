/*
 * Builds request parameters for the stock-movement report screen and routes a refresh or save to
 * one of several async services, chosen by the value of tcoptionname. BtnBasic_RefreshClick and
 * CommandSave both fill the shared vparam or objrmslookup objects (or rmschild for saves) from the
 * screen's controls, attach a completion handler and start the async call. The completion handlers
 * then decompress the reply into the grids, or offer a download. Because vparam and objrmslookup
 * are reused across clicks, any field a branch does not assign keeps its value from an earlier
 * request.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit.API.Native;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Markup;
using WPF = System.Windows.Controls;
using ICSharpCode.SharpZipLib.Zip;
namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for MTFStockMovement.xaml
    /// </summary>
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {
        #region COMMAND_TYPE
        /// <summary>
        /// Only brperadd22984 saves through the master service, and only after the user confirms.
        /// Every other option sends "Save" both as tcoutputselc and as the user state, which
        /// loaddonpro_getdealerrankCompleted checks for brperadd22948. The method returns true as
        /// soon as the request is started, before any reply arrives.
        /// </summary>
        bool CommandSave()
        {
            if(tcoptionname =="brperadd22984"){

            List<rmscatlookup> _lminfoable = new List<rmscatlookup>();
              ErrorWindow.Result res = MessageHelper.Show("Do you want to Save record ?", "Save Record ", MsgBoxBtnType.YesNo);
              if (res == ErrorWindow.Result.Yes)
              {
                  // An import saves the imported rows under the "POAToNonpoa" description and
                  // takes CSEGMENT from the first imported row, so _listPoanonpoaclient must hold
                  // at least one item or indexing [0] throws. Without an import, the current
                  // tcpoaflag is saved under "POAFlag".
                  if (lbFileImport)
                  {
                      rmschild.tcoptname = tcoptionname;
                      rmschild.CPRODUCTDESCRIPTION = "POAToNonpoa";
                      rmschild.CSEGMENT = _listPoanonpoaclient[0].cPOA;
                      
                      IsLoading = true;
                      rmschild.dTransactionDate = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                      // A new master client is created for each save, so the completion handler is
                      // attached only once to the client that makes this call.
                      _master = ServiceFactory.CreateMasterClient();
                      _master.setrmschildcatCompleted += new EventHandler<setrmschildcatCompletedEventArgs>(_master_setrmschildcatCompleted);
                      _master.setrmschildcatAsync(rmschild, "");
                  }
                  else
                  {
                      rmschild.tcoptname = tcoptionname;
                      rmschild.CPRODUCTDESCRIPTION="POAFlag";
                      rmschild.CSEGMENT = tcpoaflag;
                      IsLoading = true;
                      rmschild.dTransactionDate = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                      _master = ServiceFactory.CreateMasterClient();
                      _master.setrmschildcatCompleted += new EventHandler<setrmschildcatCompletedEventArgs>(_master_setrmschildcatCompleted);
                      _master.setrmschildcatAsync(rmschild, "");
                  }
              }

            }
            else
            {
                vparam.tcoutputselc = "Save";
            loaddonpro = ServiceFactory.CreateAddonServiceClient();
            loaddonpro.getdealerrankCompleted += new EventHandler<getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);
            loaddonpro.getdealerrankAsync(vparam, vparam.tcoutputselc);
            }
            return true;
        }
        #endregion
        /// <summary>
        /// Checking "all products" disables the product combo and selects every item. The
        /// brInspection2760 refresh then sends product flag 1 with an empty code list instead of
        /// reading the selection.
        /// </summary>
        private void chkProduct_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            ((System.Windows.Controls.Control)cbcProduct).IsEnabled = false;

            chkProdFlag = false;
            cbcProduct.SelectAllItems();
        }

        private void chkProduct_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            ((System.Windows.Controls.Control)cbcProduct).IsEnabled = true;
            chkProdFlag = true;
        }

        /// <summary>
        /// Dispatches on tcoptionname. Each branch validates its dates, fills the request object
        /// its service expects, clears or marks the grids it will refill, and starts one or more
        /// async calls whose completion handlers fill the grids. The date controls' display text is
        /// passed through Helper.year4Dig and must then match dd/MM/yyyy exactly, or ParseExact
        /// throws FormatException.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {

            if (tcoptionname == "brMISReports2780")
            {
                // The parsed display text is written back into DateTime so that the dates sent
                // below match what the user sees.
                dtStart.DateTime = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The five grids are emptied and show loading panels only when spintimer is 0.
                // Otherwise their current rows stay visible while the new results arrive.
                if (spintimer.Value == 0)
                {
                    ((DataControlBase)gridCanaraclient).ItemsSource = null;
                    ((DataControlBase)gridCanaradp).ItemsSource = null;
                    ((DataControlBase)gridProductDet).ItemsSource = null;
                    ((DataControlBase)gridCanaraclientbnk).ItemsSource = null;
                    ((DataControlBase)gridIntro).ItemsSource = null;
                    ((DataControlBase)gridCanaraclient).ShowLoadingPanel = true;
                    ((DataControlBase)gridCanaradp).ShowLoadingPanel = true;
                    ((DataControlBase)gridProductDet).ShowLoadingPanel = true;
                    ((DataControlBase)gridCanaraclientbnk).ShowLoadingPanel = true;
                    ((DataControlBase)gridIntro).ShowLoadingPanel = true;
                }
                // This branch uses the existing loqwry client as it stands, so that client must
                // already exist. Each call passes the same number as both report type and user
                // state (1 to 5), which lets the completion handler tell the five replies apart.
                loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 1, ccboFirm.Text, tcoptionname, 0, "", 1);
                loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 2, ccboFirm.Text, tcoptionname, 0, "", 2);
                loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 3, ccboFirm.Text, tcoptionname, 0, "", 3);
                loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 4, ccboFirm.Text, tcoptionname, 0, "", 4);
                loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, "", "", "", 5, ccboFirm.Text, tcoptionname, 0, "", 5);
            }
            else if (tcoptionname == "brPersonalAd2923" || tcoptionname == "brperadd22948")
            {
                vparam.tcoptname = tcoptionname;
                vparam.tdStartdt = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // brperadd22948 sends a date range and a file name and clears the grid.
                // brPersonalAd2923 sends client, exchange, group and VALLAN filters from
                // selectstring and leaves the grid's rows in place. Fields that one option does
                // not set keep whatever vparam last held.
                if (tcoptionname == "brperadd22948")
                {
                    ((DataControlBase)grdmtfstock).ItemsSource = null;
                    ((DataControlBase)grdmtfstock).ShowLoadingPanel = true;
                    vparam.passCSVFile = bllBase.getFileName();
                    vparam.tcoutputselc = "";
                    vparam.tdEnddt = System.DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    vparam.tcBranchfilter = ctxtClientCode.Text;
                    vparam.tcExchangefilter = selectstring.EXCHCODE;
                    vparam.tcBooktypefilter = selectstring.GROUPCODE;
                    vparam.tnVallan = selectstring.VALLAN;
                }
                loaddonpro = ServiceFactory.CreateAddonServiceClient();
                loaddonpro.getdealerrankCompleted += new EventHandler<getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);
                // The null user state means the completion handler does not take its "Save" path
                // for this request.
                loaddonpro.getdealerrankAsync(vparam, null);

            }
            else if (tcoptionname == "brclistats2918")
            {
                // This option has no date range: it sends the current time for both dates, report
                // type 0 and empty filters, using the overload without a user state.
                loqwry = ServiceFactory.CreateQuanevoDataClient();
                loqwry.getregofsecCompleted += new EventHandler<getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                loqwry.getregofsecAsync(System.DateTime.Now, System.DateTime.Now, "", "", "", 0, "", tcoptionname, 0, "");
            }
            else if (tcoptionname == "brInspection2962" || tcoptionname == "brInspection2963" || tcoptionname == "brInspection2964"
                || tcoptionname == "brInspection2969" || tcoptionname == "brperadd22972" || tcoptionname == "brexpindfl2982" || tcoptionname == "brperadd22984"
                )
            {
                if (tcoptionname == "brexpindfl2982")
                {
                    // TimeSpan.Days truncates toward zero, so only an end date at least one whole
                    // day before the start is rejected. For example, end minus start of -1 day
                    // gives -1 and returns early, while -12 hours gives 0 and passes.
                    if ((dtAPEnd.DateTime - dtAPStart.DateTime).Days < 0)
                    {
                        MessageHelper.Show("Start Date can not be greater than End Date");
                        return;
                    }
                    if (cboExchange.SelectedItem != null)
                        objrmslookup.cOperation = (cboExchange.SelectedItem as getExchangeMast).OPERATION;
                    objrmslookup.tdStartDate = System.DateTime.ParseExact(Helper.year4Dig(dtAPStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    objrmslookup.tdEndDate = System.DateTime.ParseExact(Helper.year4Dig(dtAPEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    objrmslookup.tnIgnoreInst = tnchkdate;
                    // tnConsiderSet becomes 1 when the version control text contains "Branch", and
                    // 2 for any other text.
                    objrmslookup.tnConsiderSet = ((LookUpEditBase)ccboVersionControl).Text.Contains("Branch") ? 1 : 2;
                }
                // brperadd22984 without an import filters by the text boxes and a single start
                // date. brexpindfl2982 skips the next block because it already set its own range
                // from the AP date controls. All other options in this group, including
                // brperadd22984 with an import, check and send the main start and end dates.
                if (tcoptionname == "brperadd22984" && lbFileImport == false)
                {
                    objrmslookup.CACTIVE = tcpoaflag;
                    objrmslookup.cClientcode = ctxtClientCode.Text;
                    objrmslookup.cBranchcode = lePledgeedpid.Text;
                    objrmslookup.CBUYSELL = txtdpcode.Text;
                    objrmslookup.tdStartDate = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                      if(tcoptionname!="brexpindfl2982")
                {
                    if ((dtEnd.DateTime - dtStart.DateTime).Days < 0)
                    {
                        MessageHelper.Show("Start Date can not be greater than End Date");
                        return;
                    }
                    objrmslookup.tdStartDate = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    objrmslookup.tdEndDate = System.DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                if (tcoptionname == "brInspection2963")
                {
                    if ((dtEndCreationDate.DateTime - dtStartCreationDate.DateTime).Days < 0)
                    {
                        MessageHelper.Show("Client Opening Start Date can not be greater than Client Opening End Date");
                        return;
                    }
                    objrmslookup.dtStartCreationDate = System.DateTime.ParseExact(Helper.year4Dig(dtStartCreationDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    objrmslookup.dtEndCreationDate = System.DateTime.ParseExact(Helper.year4Dig(dtEndCreationDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else if (tcoptionname == "brInspection2964" || tcoptionname == "brperadd22972")
                {
                    // Only non-blank text boxes are copied. A blank box therefore leaves the value
                    // that an earlier refresh stored in objrmslookup.
                    if (tcoptionname == "brperadd22972")
                    {
                        if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                            objrmslookup.tcreceiptno = ctxtClientCode.Text.Trim();
                        if (!string.IsNullOrWhiteSpace(ctxtSGST.Text))
                            objrmslookup.cPangir = ctxtSGST.Text;
                        if (!string.IsNullOrWhiteSpace(ctxtGCST.Text))
                            objrmslookup.CPRODUCTDESCRIPTION = ctxtGCST.Text;
                        if (!string.IsNullOrWhiteSpace(ctxtIGST.Text))
                            objrmslookup.cTermcode = ctxtIGST.Text;
                    }
                    else
                    {
                        // Each flag is set from a substring test on the criteria combo's text, so
                        // several flags can be 1 at once when several criteria appear in that
                        // text.
                        objrmslookup.tnConsiderSet = ((LookUpEditBase)ccboCriteria).Text.Contains("Consider as Settle") ? 1 : 0;
                        objrmslookup.tnIgnoreInst = ((LookUpEditBase)ccboCriteria).Text.Contains("Ignore Institution") ? 1 : 0;
                        objrmslookup.tnIgnoreSubBrok = ((LookUpEditBase)ccboCriteria).Text.Contains("Ignore Sub-Broker") ? 1 : 0;
                    }
                }
                else
                {
                    // Reached by brInspection2962, brInspection2969, brexpindfl2982 and
                    // brperadd22984. Text containing "Cash Segment" sends 1; anything else sends
                    // 2.
                    objrmslookup.Naccountopencross = ((LookUpEditBase)CboSegment).Text.Contains("Cash Segment") ? 1 : 2;
                }
                objrmslookup.tcoptname = tcoptionname;
                ((DataControlBase)grdmtfstock).ShowLoadingPanel = true;
                ((DataControlBase)grdmtfstock).ItemsSource = null;
                ((DataControlBase)this.gridScanDocumentDetail).ShowLoadingPanel = true;
                ((DataControlBase)this.gridScanDocumentDetail).ItemsSource = null;

                // With an import active, the imported client list and start date go to
                // getPoatoNonPoa. lnPoaNonpoaclinetcount is updated only when that list is
                // non-empty.
                if (tcoptionname == "brperadd22984" && lbFileImport)
                {
                    if (_listPoanonpoaclient.Count != 0)
                        lnPoaNonpoaclinetcount = _listPoanonpoaclient.Count();
                    DateTime tdstartin = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    _master = ServiceFactory.CreateMasterClient();
                    _master.getPoatoNonPoaCompleted += new EventHandler<getPoatoNonPoaCompletedEventArgs>(_master_getPoatoNonPoaCompleted);
                    _master.getPoatoNonPoaAsync(_listPoanonpoaclient, tdstartin);
                }
                // The rms lookup request is sent only when no import is active. While lbFileImport
                // is true, brperadd22984 is the only option in this group that sends a request.
                if (lbFileImport == false)
                {
                    _master = ServiceFactory.CreateMasterClient();
                    _master.getrmscatlookupCompleted += new EventHandler<getrmscatlookupCompletedEventArgs>(_master_getrmscatlookupCompleted);
                    _master.getrmscatlookupAsync(objrmslookup, null);
                }
            }

            else if (tcoptionname == "brDpPoolDeta2910")
            {
                vparam.tdStartdt = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                vparam.tdEnddt = System.DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                string ltxtBranchCode = string.Empty;
                string ltxtCdpid = string.Empty;
                // When nothing is selected, the null-conditional access and the ?? below both turn
                // the values into empty strings. Doubling each single quote lets the value sit
                // inside the quoted literals of the filter fragment, so O'Neil becomes O''Neil.
                ltxtBranchCode = (lePledgeedpid.SelectedItem as PledgeeDetails)?.CDPID;
                ltxtCdpid = (lePledgeedpid.SelectedItem as PledgeeDetails)?.CDPCODE;
                ltxtBranchCode = (ltxtBranchCode ?? string.Empty).Replace("'", "''");
                ltxtCdpid = (ltxtCdpid ?? string.Empty).Replace("'", "''");
                // A version-control text of exactly "Pledge" targets tblclimarpledge with angle
                // selection 1. Any other text targets tblclimarrepledge with angle selection 2.
                // cbopledge separately sets tnpledgeselction to 1 or 2 in the same way.
                if (((LookUpEditBase)ccboVersionControl).Text == "Pledge")
                {
                    vparam.tcPledgeId = " and tblclimarpledge.cPledgeedpid='" + ltxtBranchCode + "' and tblclimarpledge.cPledgeedpcode='" + ltxtCdpid + "'";
                    vparam.tnangleselection = 1;
                }
                else
                {

                    vparam.tcPledgeId = " and tblclimarrepledge.cPledgeedpid='" + ltxtBranchCode + "' and tblclimarrepledge.cPledgeedpcode='" + ltxtCdpid + "' ";
                    vparam.tnangleselection = 2;
                }
                if(((LookUpEditBase)cbopledge).Text=="Pledge")
                    vparam.tnpledgeselction=1;
                else
                    vparam.tnpledgeselction=2;

                vparam.tcoptname = tcoptionname;
                loaddonpro = ServiceFactory.CreateAddonServiceClient();
                loaddonpro.getdealerrankCompleted += new EventHandler<getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);
                loaddonpro.getdealerrankAsync(vparam, null);

            }

            else
            {

                // Range and UDS filters apply only when the entire-clients box exists and is
                // unchecked. tcStartclientcode, tcEndclientcode and tcClientfilter are fields, so
                // when their boxes are unchecked they keep values from earlier refreshes. Choosing
                // all clients sends 1 and clears the three text boxes.
                if (chkEntireClients != null && chkEntireClients.IsChecked == false)
                {
                    tnEntireClient = 0;

                    if (chkRange.IsChecked == true)
                    {
                        tcStartclientcode = butNameFrom.Text;
                        tcEndclientcode = butNameTo.Text;
                    }
                    if (chkUDS.IsChecked == true)
                        tcClientfilter = ctxtUdsSel.Text;
                }
                else
                {
                    tnEntireClient = 1;
                    butNameFrom.Text = string.Empty;
                    butNameTo.Text = string.Empty;
                    ctxtUdsSel.Text = string.Empty;
                }

                refclick = true;
                if (tcoptionname == "brPersonalAd2761")
                {
                    // Columns are generated for all four grids before any reply can arrive.
                    GridColumnGeneratorSelvetoBank("Client", gridCanaraclient);
                    GridColumnGeneratorSelvetoBank("ClientBank", gridCanaraclientbnk);
                    GridColumnGeneratorSelvetoBank("DP", gridCanaradp);
                    GridColumnGeneratorSelvetoBank("ProductDetails", gridProductDet);
                    loaddonpro = ServiceFactory.CreateAddonServiceClient();
                    FileExt = bllBase.getFileName();
                    loaddonpro.getCanclibankCompleted += new EventHandler<getCanclibankCompletedEventArgs>(loaddonpro_getCanclibankCompleted);
                    // One client and one handler serve four requests. Each request's user state
                    // equals its query name, so the shared handler can route every reply to its
                    // grid. All four share the same FileExt.
                    for (int i = 0; i <= 3; i++)
                    {
                        if (i == 0)
                            loaddonpro.getCanclibankAsync("SelvetoClient", tnEntireClient, tcStartclientcode, tcEndclientcode, ctxtUdsSel.Text, FileExt, "SelvetoClient");
                        else if (i == 1)
                            loaddonpro.getCanclibankAsync("SelvetoClientBank", tnEntireClient, tcStartclientcode, tcEndclientcode, ctxtUdsSel.Text, FileExt, "SelvetoClientBank");
                        else if (i == 2)
                            loaddonpro.getCanclibankAsync("SelvetoDP", tnEntireClient, tcStartclientcode, tcEndclientcode, ctxtUdsSel.Text, FileExt, "SelvetoDP");
                        else
                            loaddonpro.getCanclibankAsync("ProductDet", tnEntireClient, tcStartclientcode, tcEndclientcode, ctxtUdsSel.Text, FileExt, "ProductDet");
                      

                    }

                }
                else if (tcoptionname == "brInspection2760")
                {
                    GenerateReportHeader();
                    ((DataControlBase)grdmtfstock).ShowLoadingPanel = true;
                    dtStart.DateTime = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtEnd.DateTime = System.DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ((DataControlBase)grdmtfstock).ItemsSource = null;
                    int _lprocustdet = 0;
                    string _listprodcut = string.Empty;
                    // When products are picked individually, their codes are joined with a comma
                    // after each one. Codes 4 and 7 give "4,7,", and an empty selection gives "".
                    if (chkProduct.IsChecked == true)
                    {
                        _lprocustdet = 1;
                    }
                    else
                    {
                        for (int i = 0; i <= cbcProduct.SelectedItems.Count- 1; i++)
                        {
                            int getproductcode = (cbcProduct.SelectedItems[i] as GetProductMaster).NPRODUCTCODE;
                            _listprodcut = _listprodcut +getproductcode+",";
                                
                        }

                    }
                
                    loqwry = ServiceFactory.CreateQuanevoDataClient();
                    loqwry.getregofsecCompleted += new EventHandler<getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                    loqwry.getregofsecAsync(dtStart.DateTime, dtEnd.DateTime, tcStartclientcode, tcEndclientcode, ctxtUdsSel.Text, 0, "", tcoptionname,_lprocustdet,_listprodcut,null);

                }
                else
                {
                    // Every remaining option asks the day-to-day service for stock movement with
                    // flag 1, and sends "ClientLost" both as a parameter and as the user state.
                    dtStart.DateTime = System.DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtEnd.DateTime = System.DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if ((dtEnd.DateTime - dtStart.DateTime).Days < 0)
                    {
                        MessageHelper.Show("Start Date can not be greater than End Date");
                        return;
                    }


                      mClient = ServiceFactory.CreateDayToDayClient();
                      base.IsLoading = true;
                      mClient.mtfstockmovementCompleted += new System.EventHandler<FenraTo.DayToDayProxy.mtfstockmovementCompletedEventArgs>(mClient_mtfstockmovementCompleted);
                    mClient.mtfstockmovementAsync(dtStart.DateTime, dtEnd.DateTime, 1, ctxtClientCode.Text, "ClientLost", "ClientLost");
                }
            }
        }

        /// <summary>
        /// Handles the reply for an imported client list. The loading state is cleared first, so it
        /// stays off even when decompression fails.
        /// </summary>
        private void _master_getPoatoNonPoaCompleted(object sender, getPoatoNonPoaCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                ((DataControlBase)grdmtfstock).ShowLoadingPanel = false;
                listpoa = new List<poanonpoaflag>();
                // && short-circuits, so decompression runs only after ErrorHandle accepts e.Error.
                // Grid columns are built from the first imported row's cPOA, and Export is enabled
                // only when the reply decodes.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<poanonpoaflag>>(e.Result, e.Error, out listpoa))
                {
                    GridColumnGenerator(_listPoanonpoaclient[0].cPOA);
                    ((DataControlBase)grdmtfstock).ItemsSource = listpoa;
                    btnBasic.EnableButton(ButtonType.Export, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Exceptions are written to the error log instead of being shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shared by every getdealerrank request. It stops the flipper timer, detaches itself from
        /// loaddonpro, decompresses the reply into mlist, and then branches on tcoptionname and the
        /// user state.
        /// </summary>
        private void loaddonpro_getdealerrankCompleted(object sender, getdealerrankCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                myFlipper.StopTimer();
                // The removed delegate equals the one attached before the call, so the handler is
                // detached and does not run twice if loaddonpro is reused.
                loaddonpro.getdealerrankCompleted -= new EventHandler<getdealerrankCompletedEventArgs>(loaddonpro_getdealerrankCompleted);

                List<physicalflag> _list = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mlist, true, "", ""))
                {
                    if (tcoptionname == "brperadd22948")
                    {
                        // A "Save" reply only confirms the save and clears passCSVFile. The early
                        // return skips the final line that hides the loading panel.
                        if (Convert.ToString(e.UserState) == "Save")
                        {
                            MessageHelper.Show("Data saved successfully");
                            vparam.passCSVFile = "";
                            return;
                        }
                        List<regofsec> _listregofsec = null;
                        if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mlist, true, "", ""))
                        {
                            // For brperadd22948 the grid rows come from the fourth decompressed
                            // list (index 3), and the returned file name is kept in FileExt for
                            // later export.
                            _listregofsec = DeCompressor.Execute<List<regofsec>>(mlist[3].ListItem, "");
                            ((DataControlBase)grdmtfstock).ItemsSource = _listregofsec;
                            ((DataControlBase)grdmtfstock).ShowLoadingPanel = false;
                            FileExt = e.lcFilename;
                        }
                    }
                    else if (tcoptionname == "brexpindfl2982")
                    {
                        // A non-blank file name means the export succeeded. The user picks a
                        // destination, and DownloadEngine writes the zip named by e.tcdealerfile
                        // into the opened stream. Cancelling the dialog skips the download.
                        if (!string.IsNullOrWhiteSpace(e.lcFilename))
                        {
                            ErrorWindow.Result res = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", new MsgBoxBtnType());
                            try
                            {
                                DownloadEngine = new DownloadEngine();
                                DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                                string fileDownloadName = e.tcdealerfile.ZipName;
                                SaveFileDialog saveFile = new SaveFileDialog();
                                saveFile.FileName = fileDownloadName;
                                bool? dialogResult = saveFile.ShowDialog();
                                if (dialogResult == true)
                                {
                                    DownloadEngine.fileStream = saveFile.OpenFile();
                                    DownloadEngine.fileDialog = saveFile;
                                    DownloadEngine.DownloadFile(fileDownloadName, saveFile.FileName);
                                    StartLoadingPanel("Downloading Files..");
                                }

                            }
                            catch (Exception ex)
                            {
                                // Errors from the dialog or download setup are shown here and do
                                // not reach the outer handler.
                                MessageHelper.Show(ex.Message, "Error");
                            }
                            
                        }
                        else
                            MessageHelper.Show("Details does not exist");

                    }
                    else
                    {
                        // brPersonalAd2923 reads the third list (index 2); the other options read
                        // the second (index 1).
                        if (tcoptionname == "brPersonalAd2923")
                            _list = DeCompressor.Execute<List<physicalflag>>(mlist[2].ListItem, "");
                        else
                            _list = DeCompressor.Execute<List<physicalflag>>(mlist[1].ListItem, "");
                        // A null or empty list leaves the grid's current ItemsSource as it was,
                        // and only brPersonalAd2923 records the returned CSV file name.
                        if (_list != null && _list.Count > 0)
                        {
                            ((DataControlBase)grdmtfstock).ItemsSource = _list;
                            if (tcoptionname == "brPersonalAd2923")
                                CsvFileName = e.lcFilename;
                        }
                    }
                }
                else
                {
                    ((DataControlBase)grdmtfstock).ItemsSource = null;
                }
                ((DataControlBase)grdmtfstock).ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                ((DataControlBase)grdmtfstock).ShowLoadingPanel = false;
            }
            
        }
        #region Private_Methods
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Appends to _OldString each non-blank value in _NewString that is not already present,
        /// comparing trimmed values. For example, old "A, B" and new "B,C, " give "A, B,C".
        /// Appended values keep their own spacing, and values repeated within _NewString are each
        /// appended because laOldValues is not updated.
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string lcFormatted = _OldString;
            string[] laNewValues = _NewString.Split(',');
            string[] laOldValues = _OldString.Split(',').Select(s => s.Trim()).ToArray();
            foreach (string lcValue in laNewValues)
            {
                if (lcValue.Trim() != string.Empty)
                    if (!laOldValues.Contains(lcValue.Trim()))
                        lcFormatted += string.Format(",{0}", lcValue);
            }
            // When _OldString is empty, the first append leaves a leading comma, so "" plus ",C"
            // becomes "C".
            if (lcFormatted.Length > 0)
                if (lcFormatted.Substring(0, 1).Contains(","))
                    lcFormatted = lcFormatted.Substring(1, lcFormatted.Length - 1);
            return lcFormatted;
        }

        /// <summary>
        /// Detaches itself, shows any service error, and otherwise treats the first result item as
        /// the rights flag.
        /// </summary>
        private void loaddonpro_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            loaddonpro.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loaddonpro_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The flag drives both loptionselect and the Save button. A null or empty result
                // changes neither of them.
                loptionselect = Convert.ToBoolean(e.Result[0]);
                btnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                    MessageHelper.Show("You do not have rights to access this option");
            }
        }
        #endregion

    }
}
