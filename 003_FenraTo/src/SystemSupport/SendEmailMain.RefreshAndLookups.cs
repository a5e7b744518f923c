/*
 * Builds the working data for the send-email and FTP screen. Lookups for product codes, report
 * lists, client lists and report bodies are each fetched from a service asynchronously: a fresh
 * client is created, IsLoading is set and a completion handler is attached. Clients and reports
 * are held in listClients and listreports, where a cStatus of "Y" or "N" marks selection, and the
 * space-bar handlers flip those marks and recompute the totals kept in param. Refresh logs the
 * action, lets the marked rows of grdreportdetails gather their data, then queues a Pending
 * SendReadStatus for every marked client and report pair. The product-code lookup chains into the
 * download-location request, so those two calls always run in that order.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.SystemSupport
{
    /// <summary>
    /// SendEmail
    /// </summary>
    public partial class SendEmailMain : BaseControl, IBaseControl
    {

        /// <summary>
        /// refresh click
        /// </summary>
        private void Refresh()
        {
            // A new client is created on each refresh and the history call is fire-and-forget: no
            // completion handler is attached, so nothing here waits for or checks its result.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The logged text and the numeric third argument depend on whether the screen runs in
            // FTP mode; both dates are written as two-digit day, two-digit month and four-digit
            // year separated by slashes.
            if (OptionType == "FTP")
            {
                mOptionHistory.OptionHistoryAsync("System Support", "System Support-FTP file Transfer -Trans.Date:" + dttrasdate.DateTime.ToString("dd/MM/yyyy") + " Email Date:" + dtemaildate.DateTime.ToString("dd/MM/yyyy") + " Refresh Click", 619);
            }
            else
            {
                mOptionHistory.OptionHistoryAsync("System Support", "System Support-Send Email-Trans.Date:" + dttrasdate.DateTime.ToString("dd/MM/yyyy") + " Email Date:" + dtemaildate.DateTime.ToString("dd/MM/yyyy") + " Refresh Click", 618);
            }

            // Nothing below runs, and SendStatus keeps its previous contents, unless myValidation
            // returns true.
            if (myValidation())
            {
                // SendStatus is replaced rather than appended to, so each successful refresh
                // starts the queue from empty.
                SendStatus = new List<SendReadStatus>();
                int i;

                // Row position picks the fetch routine: the first seven rows map in order to the
                // seven data gatherers, and any visible row beyond the seventh is passed over.
                // VisibleRowCount bounds the loop and the position is handed to GetCellValue as
                // the row handle, so the mapping holds only while the grid keeps this row order.
                for (i = 0; i < grdreportdetails.VisibleRowCount; i++)
                {
                    switch (i)
                    {
                        case 0:
                            // checkStatus is a shared field, so after the loop it holds the mark
                            // of the last row examined; only an exact "Y" triggers the fetch.
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(0, "cStatus"));
                            if (checkStatus == "Y") GetTxnDet();
                            break;
                        case 1:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(1, "cStatus"));
                            if (checkStatus == "Y") GetNotionalPL();
                            break;
                        case 2:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(2, "cStatus"));
                            if (checkStatus == "Y") getFinStatmnt();
                            break;
                        case 3:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(3, "cStatus"));
                            if (checkStatus == "Y") DailyContract();
                            break;
                        case 4:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(4, "cStatus"));
                            if (checkStatus == "Y") ClientBill();
                            break;
                        case 5:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(5, "cStatus"));
                            if (checkStatus == "Y") DematHodings();
                            break;
                        case 6:
                            checkStatus = Convert.ToString(this.grdreportdetails.GetCellValue(6, "cStatus"));
                            if (checkStatus == "Y") InitialMarginStatmnt();
                            break;

                    }
                }

                // The client codes and the report lists are flattened to comma-joined strings and
                // split again, so the arrays line up index by index only while no code or report
                // name contains a comma; client names are taken as they are. With nothing marked,
                // Split returns one empty string, so a single row with empty values is still
                // queued per pair.
                string result = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
                string[] clients = result.Split(',');

                // Names are not round-tripped through a string, so clnames has one entry per
                // marked client; with none marked, DefaultIfEmpty gives a single empty string,
                // matching the one empty entry in clients.
                string[] clnames = listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientName).DefaultIfEmpty(string.Empty).ToArray();

                result = string.Join(",", listreports.Where(x => x.cStatus == "Y").Select(y => y.cReportCode));
                string[] rptcode = result.Split(',');

                result = string.Join(",", listreports.Where(x => x.cStatus == "Y").Select(y => y.cReportName));
                string[] rptname = result.Split(',');


                // One Pending row is queued per client and report pair, client by client: 2 marked
                // clients and 3 marked reports give 6 rows, the first three for the first client.
                // Both dates come from param and the sender is the current user.
                for (i = 0; i < clients.Length; i++)
                {
                    for (int j = 0; j < rptcode.Length; j++)
                    {
                        SendStatus.Add(new SendReadStatus
                        {
                            Emaildt = param.dtemaildate,
                            Transdt = param.dttransdate,
                            ClCode = clients[i],
                            ClName = clnames[i],
                            RptCode = rptcode[j],
                            RptName = rptname[j],
                            Status = "Pending",
                            Sender = CurrentUser.Userid
                        });
                    }

                }
            }
        }

        private void InfoClick()
        {
            // Only sets ShowShortcutKeyInfo; the method does nothing else.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// key down
        /// </summary>
        private void viewClntSelcted_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the current client between marked and unmarked; other keys are
            // ignored, and a current item that is not a SendEmailClientDetails ends the handler
            // without change.
            if (e.Key == Key.Space)
            {
                SendEmailClientDetails selectedClient = grdClntSelcted.CurrentItem as SendEmailClientDetails;
                if (selectedClient == null)
                    return;
                // The grid row's RowState and the cStatus in listClients are kept in step, "A"
                // pairing with "Y" and "G" with "N". urowhandle is used as an index into
                // listClients, so it must equal the client's position in that list.
                if (selectedClient.RowState == "A")
                {
                    selectedClient.RowState = "G";
                    listClients[selectedClient.urowhandle].cStatus = "N";
                }
                else
                {
                    selectedClient.RowState = "A";
                    listClients[selectedClient.urowhandle].cStatus = "Y";
                }

                // Totals are recounted from the lists rather than adjusted by one, so they stay
                // consistent however many toggles happen: 4 marked clients and 3 marked reports
                // give 4 and 12.
                param.nMaintotalclnts = listClients.Where(x => x.cStatus == "Y").ToList().Count;
                param.nMaintotalrpts = param.nMaintotalclnts * listreports.Where(x1 => x1.cStatus == "Y").ToList().Count;

                // A zero total is replaced with null, so the field holds null rather than 0.
                if (param.nMaintotalclnts == 0)
                {
                    param.nMaintotalclnts = null;
                }

                if (param.nMaintotalrpts == 0)
                {
                    param.nMaintotalrpts = null;

                }
            }
        }

        private void viewreportdetails_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Works like the client toggle but on listreports, and additionally recounts the
                // marked and unmarked report totals.
                Model.ReportDetailsEmailSend selectedReport = grdreportdetails.CurrentItem as Model.ReportDetailsEmailSend;
                if (selectedReport == null)
                    return;
                if (selectedReport.RowState == "A")
                {
                    selectedReport.RowState = "G";
                    listreports[selectedReport.urowhandle].cStatus = "N";
                }
                else
                {
                    selectedReport.RowState = "A";
                    listreports[selectedReport.urowhandle].cStatus = "Y";
                }

                param.nMaintotalclnts = listClients.Where(x => x.cStatus == "Y").ToList().Count;
                param.nMaintotalrpts = param.nMaintotalclnts * listreports.Where(x1 => x1.cStatus == "Y").ToList().Count;

                if (param.nMaintotalclnts == 0)
                {
                    param.nMaintotalclnts = null;
                }

                if (param.nMaintotalrpts == 0)
                {
                    param.nMaintotalrpts = null;

                }

                // Only "Y" and "N" are counted, so a report whose cStatus is anything else falls
                // in neither count; with 5 reports of which 2 are marked, the values are 2 and 3,
                // and either becomes null at zero.
                param.nmarkedrpts = listreports.Where(x1 => x1.cStatus == "Y").ToList().Count;
                param.nunmarkedrpts = listreports.Where(x2 => x2.cStatus == "N").ToList().Count;

                if (param.nmarkedrpts == 0)
                {
                    param.nmarkedrpts = null;
                }

                if (param.nunmarkedrpts == 0)
                {
                    param.nunmarkedrpts = null;
                }

            }
        }

        /// <summary>
        /// Fill all combobox
        /// </summary>
        private void FillAllCombo()
        {

            // The first list is filled into the existing fillsegment instance; each later list
            // gets a new ComboBoxSource, so every combo keeps its own items instead of sharing one
            // collection.
            fillsegment.Add(new ComboBoxData { DisplayMember = "Cash Segment" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Derivatives Segment" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Both Segment" });
            cmbSegmentselctn.DisplayMember = "DisplayMember";
            cmbSegmentselctn.ItemsSource = fillsegment;

            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData { DisplayMember = "All Data" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "1 Week" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "1 Month" });
            cmbFinacialFiltr.DisplayMember = "DisplayMember";
            cmbFinacialFiltr.ItemsSource = fillsegment;


            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData { DisplayMember = "Inward" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Outward" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Both" });
            cmbDemtCriteria.DisplayMember = "DisplayMember";
            cmbDemtCriteria.ItemsSource = fillsegment;


            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData { DisplayMember = "LD" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Odyssey" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Ft-Terminal" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Ft-BO Code" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Nseit-Terminal" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "NseIt" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Animon" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "E-signer" });
            cmbContrctnamngConvntn.DisplayMember = "DisplayMember";
            cmbContrctnamngConvntn.ItemsSource = fillsegment;


            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData { DisplayMember = "Only Html" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Both Format" });
            cmbSndRpts.DisplayMember = "DisplayMember";
            cmbSndRpts.ItemsSource = fillsegment;

            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData { DisplayMember = "Alternate Colour" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Ignore Institution" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Merge Contract" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Mutual Fund" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Only E-Confirmation Clients" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "GST Implementation" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Commodity Merged Contract" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Include B/F" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Enable Clear Corp" });
            fillsegment.Add(new ComboBoxData { DisplayMember = "Single Page Header" });
            cmbContractctn.DisplayMember = "DisplayMember";
            cmbContractctn.ItemsSource = fillsegment;
            // Pre-selects the third and sixth options, Merge Contract and GST Implementation;
            // these indexes follow the add order above, so inserting an item earlier shifts what
            // is selected.
            cmbContractctn.SelectedItems.Add(fillsegment[2]);
            cmbContractctn.SelectedItems.Add(fillsegment[5]);

            // The chained assignment puts each single-choice combo on its first item;
            // cmbContractctn is left out because its defaults were set through SelectedItems.
            cmbSegmentselctn.SelectedIndex = cmbFinacialFiltr.SelectedIndex = cmbDemtCriteria.SelectedIndex = cmbContrctnamngConvntn.SelectedIndex = cmbSndRpts.SelectedIndex = 0;

        }

        /// <summary>
        /// Getting ProductCode
        /// </summary>
        private void getProductCode()
        {
            // Starts the lookup chain: the completion handler binds the product combo and only
            // then requests the download location, so IsLoading is raised again for the second
            // call when products are found.
            this.IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            // The handler is attached to the new client and detached in the completion handler, so
            // calling this again does not leave earlier handlers firing.
            _proxymaster.getpoductCodeCompleted += new EventHandler<getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
            _proxymaster.getpoductCodeAsync("");
        }

        /// <summary>
        /// Getting report list
        /// </summary>
        /// <param name="CalledFrom"></param>
        private void getreportdetails(string CalledFrom)
        {
            this.IsLoading = true;
            _proxysystem = ServiceFactory.CreateSystemSupportClient();
            _proxysystem.getreportdetailsCompleted += new EventHandler<SystemSupportProxy.getreportdetailsCompletedEventArgs>(_proxysystem_getreportdetailsCompleted);
            // CalledFrom is sent as both arguments of the service call.
            _proxysystem.getreportdetailsAsync(CalledFrom, CalledFrom);
        }

        /// <summary>
        /// Getting client det
        /// </summary>
        /// <param name="lcBranchfilter"></param>
        /// <param name="lcFamilyfilter"></param>
        /// <param name="lcClientfilter"></param>
        private void getClientdetails(string lcBranchfilter, string lcFamilyfilter, string lcClientfilter)
        {
            this.IsLoading = true;
            _proxysystem = ServiceFactory.CreateSystemSupportClient();
            _proxysystem.getClientdetailsCompleted += new EventHandler<getClientdetailsCompletedEventArgs>(_proxysystem_getClientdetailsCompleted);
            // OptionType is sent first, so the service receives the current mode along with the
            // three filter values.
            _proxysystem.getClientdetailsAsync(OptionType, lcBranchfilter, lcFamilyfilter, lcClientfilter);
        }

        /// <summary>
        /// Getting report body
        /// </summary>
        /// <param name="RptCode"></param>
        /// <param name="UserState"></param>
        private void getRptBody(string RptCode, string UserState)
        {
            this.IsLoading = true;
            _proxysystem = ServiceFactory.CreateSystemSupportClient();
            _proxysystem.getReportwiseBodyCompleted += new EventHandler<getReportwiseBodyCompletedEventArgs>(_proxysystem_getReportwiseBodyCompleted);
            // The report code and UserState are passed to the service unchanged.
            _proxysystem.getReportwiseBodyAsync(RptCode, UserState);
        }

        /// <summary>
        /// Getting client called completed
        /// </summary>
        private void _proxysystem_getClientdetailsCompleted(object sender, getClientdetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Detaching first means the handler runs once per request; the -= with a new delegate
            // works because delegates to the same method on the same target compare equal.
            _proxysystem.getClientdetailsCompleted -= new EventHandler<getClientdetailsCompletedEventArgs>(_proxysystem_getClientdetailsCompleted);
            try
            {
                // Processing continues only when ErrorHandle returns true for the call's error and
                // the payload decodes into containers; the client list is then taken from the
                // first container's ListItem.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                    {
                        listClients = DeCompressor.Execute<List<SendEmailClientDetails>>(mContainer[0].ListItem);
                        if (listClients.Count == 0)
                            MessageHelper.Show("No data found for selected criteria", "No Client Data");

                        // After a fresh load the totals use the full size of both lists rather
                        // than the marks: 10 clients and 4 reports give 10 and 40.
                        param.nMaintotalclnts = listClients.Count;
                        param.nMaintotalrpts = param.nMaintotalclnts * listreports.Count;
                        if (param.nMaintotalclnts == 0)
                        {
                            param.nMaintotalclnts = null;
                        }

                        if (param.nMaintotalrpts == 0)
                        {
                            param.nMaintotalrpts = null;
                        }
                        // The View button is enabled once the result decodes, even when the client
                        // list is empty.
                        btnRefrsh.EnableButton(ButtonType.View, true);
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions during decoding or binding are logged with the method name and not
                // rethrown; listClients keeps its old value if the failure came before its
                // assignment.
                this.IsLoading = false;

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void _proxymaster_getpoductCodeCompleted(object sender, getpoductCodeCompletedEventArgs e)
        {
            this.IsLoading = false;
            _proxymaster.getpoductCodeCompleted -= new EventHandler<getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // An empty product list leaves the combo unbound and skips the
                    // download-location request.
                    if (DeCompressor.Execute<List<Productdesc>>(e.Result, out listproduct))
                    {
                        if (listproduct.Count > 0)
                        {
                            cmbProdCd.DisplayMember = "CPRODUCTDESCRIPTION";
                            cmbProdCd.ValueMember = "NPRODUCTCODE";
                            cmbProdCd.ItemsSource = listproduct;
                            // Selecting index 0 makes the first product the default before the
                            // follow-up request goes out.
                            cmbProdCd.SelectedIndex = 0;

                            // IsLoading is set back to true because this handler cleared it on
                            // entry and another call is now pending.
                            this.IsLoading = true;
                            _proxymain = ServiceFactory.CreateMainReportsClient();
                            _proxymain.getUserProfDownldLoctnCompleted += new EventHandler<getUserProfDownldLoctnCompletedEventArgs>(_proxymain_getUserProfDownldLoctnCompleted);
                            // The download-location request is keyed on the transaction date held
                            // in param.
                            _proxymain.getUserProfDownldLoctnAsync(param.dttransdate);
                        }
                    }

                }

            }
            catch (Exception ex)
            { IsLoading = false; LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }

        }

    }
}
