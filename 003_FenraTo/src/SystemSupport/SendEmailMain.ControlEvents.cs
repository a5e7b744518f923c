/*
 * Event handlers for the SendEmailMain control. Checkbox handlers mark or unmark every report or
 * client and recompute the marked totals in param, storing null where a count is zero. Other
 * handlers enable or disable filter editors, or copy checkbox states into 1/0 flags on param and
 * objFinStFilterCriteria. Service calls set IsLoading, subscribe a completion handler and start an
 * async request. The completion handler clears IsLoading, checks e.Error through
 * DeCompressor.ErrorHandle and unpacks the result into the control's lists. The report-body
 * completion also reads UserState to decide whether to load more details or to run one of the Mail
 * methods.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using TalteTra;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupportProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain : BaseControl
    {
        /// <summary>
        /// Checking the box sets every report to cStatus "Y" with RowState "A". Unchecking sets "N"
        /// with RowState "G". The totals below are then rebuilt from those flags.
        /// </summary>
        private void chkmrkallrpts_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                listreports.ForEach(y => y.cStatus = "Y");
                listreports.ForEach(y => y.RowState = "A");
            }
            else
            {

                listreports.ForEach(y => y.cStatus = "N");
                listreports.ForEach(y => y.RowState = "G");
            }
            // The report total is marked clients times marked reports. For example, 3 marked
            // clients and 4 marked reports give 12.
            param.nMaintotalclnts = listClients.Where(x => x.cStatus == "Y").ToList().Count;
            param.nMaintotalrpts = param.nMaintotalclnts * listreports.Where(x => x.cStatus == "Y").ToList().Count;
            // A zero count is stored as null, so the field holds no number instead of 0.
            if (param.nMaintotalclnts == 0) param.nMaintotalclnts = null;
            if (param.nMaintotalrpts == 0) param.nMaintotalrpts = null;
            param.nmarkedrpts = listreports.Where(x => x.cStatus == "Y").ToList().Count;
            param.nunmarkedrpts = listreports.Where(x => x.cStatus == "N").ToList().Count;
            if (param.nmarkedrpts == 0) param.nmarkedrpts = null;
            if (param.nunmarkedrpts == 0) param.nunmarkedrpts = null;
        }

        /// <summary>
        /// SelectedIndex -1 means nothing is selected. Otherwise the item at the same index in
        /// listcomboreport becomes current, so the combo's order must match that list.
        /// </summary>
        private void cmbrptcd_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cmbrptcd.SelectedIndex != -1)
            {
                currentItem = listcomboreport[cmbrptcd.SelectedIndex];
                lytEmailsectn.DataContext = currentItem;
            }
        }

        #region Events
        /// <summary>
        /// Loading ends first, so the busy state clears even when the result is rejected or an
        /// exception is logged.
        /// </summary>
        private void _proxysystem_getReportwiseBodyCompleted(object sender, getReportwiseBodyCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // The result is unpacked only after ErrorHandle accepts e.Error.
                // mContainer[0].ListItem holds the report body list.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    listRptBody = DeCompressor.Execute<List<RptMailBody>>(mContainer[0].ListItem);
                    // UserState holds the tag given by the caller. Start-up tags chain into
                    // getreportdetails, and each report tag runs its Mail method. The body passed
                    // is the first fetched report body, or the first combo report's body when
                    // nothing came back.
                    switch (e.UserState.ToString())
                    {
                        case "StartUpCall":
                            getreportdetails("ReportCall");
                            break;
                        case "StartFtpCall":
                            getreportdetails("FTPReportCall");
                            break;
                        case "FinRptCall":
                            MailFinMethod( listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "ContractRptCall":
                            MailContractMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "BillRptCall":
                            MailBillMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "DematHlgsRptCall":
                            MailDematHlgsMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "InitMrgnRptCall":
                            MailInitialMagrnMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "DematFinRptCall":
                            MailDematFinMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "FormDbRptCall":
                            MailFormDbMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "NotionalPLRptCall":
                            MailNotionalPLMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        case "TransacRptCall":
                            MailTransacMethod(listRptBody.Count > 0 ? listRptBody[0].cReportBody : listcomboreport[0].cReportBody);
                            break;
                        // An unrecognised tag still leaves listRptBody replaced by the new result.
                        default:
                            break;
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
        /// Marked share as a percentage of ntotalrpts. For example, 5 marked of 20 gives (100/20)*5
        /// = 25. Both values are read with .Value, so they must be set when this runs.
        /// </summary>
        private void txtRptMrked_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (e.NewValue != null) param.nPerSelcted = (100f / param.ntotalrpts.Value) * param.nmarkedrpts.Value;
            // A 0% share is stored as null, like the counts.
            if (param.nPerSelcted == 0) param.nPerSelcted = null;
        }

        /// <summary>
        /// Same calculation for unmarked reports. For example, 15 unmarked of 20 gives 75.
        /// </summary>
        private void txtRptUnmrked_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (e.NewValue != null) param.nPerUnselcted = (100f / param.ntotalrpts.Value) * param.nunmarkedrpts.Value;
            if (param.nPerUnselcted == 0) param.nPerUnselcted = null;
        }

        /// <summary>
        /// The send-date option can only be set while client status is ignored. Unchecking also
        /// clears it, so the option cannot stay set while its editor is disabled.
        /// </summary>
        private void chkIgnrClntstus_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                chkIgnrRptSndDt.IsEnabled = true;
            else
            {
                chkIgnrRptSndDt.IsEnabled = false;
                chkIgnrRptSndDt.IsChecked = false;

            }
        }

        /// <summary>
        /// Manual selection gates the branch, family and client checkboxes. Turning it off disables
        /// and unchecks all three together.
        /// </summary>
        private void chkManualSelctn_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                chkBrnchHO.IsEnabled = chkFamilyslctn.IsEnabled = chkClietnSelctn.IsEnabled = true;
            else
            {
                chkBrnchHO.IsEnabled = chkFamilyslctn.IsEnabled = chkClietnSelctn.IsEnabled = false;
                chkBrnchHO.IsChecked = chkFamilyslctn.IsChecked = chkClietnSelctn.IsChecked = false;

            }
        }

        /// <summary>
        /// One Loaded handler serves three checkboxes, and their Tag tells them apart. Any tag
        /// other than "chkBranch" or "chkFamily" is treated as the client checkbox. Each one is
        /// stored in its field, starts disabled and gets the shared change handler.
        /// </summary>
        private void chkCommon_Loaded(object sender, RoutedEventArgs e)
        {
            chkcommon = (CheckEdit)sender;

            if (((CheckEdit)sender).Tag.ToString() == "chkBranch")
            {
                chkBrnchHO = chkcommon;
                chkBrnchHO.IsEnabled = false;
                chkBrnchHO.EditValueChanged += chkCommon_EditValueChanged;
            }
            else if (((CheckEdit)sender).Tag.ToString() == "chkFamily")
            {
                chkFamilyslctn = chkcommon;
                chkFamilyslctn.IsEnabled = false;
                chkFamilyslctn.EditValueChanged += chkCommon_EditValueChanged;
            }
            else
            {
                chkClietnSelctn = chkcommon;
                chkClietnSelctn.IsEnabled = false;
                chkClietnSelctn.EditValueChanged += chkCommon_EditValueChanged;
            }
            // Loaded can fire again when the element re-enters the visual tree. Detaching here
            // keeps the EditValueChanged subscription from being added twice.
            chkcommon.Loaded -= chkCommon_Loaded;
        }

        /// <summary>
        /// The sender's Tag picks which editors to toggle, with the same fallback to client
        /// selection as in the Loaded handler.
        /// </summary>
        private void chkCommon_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            chkcommon = (CheckEdit)sender;

            if (((CheckEdit)sender).Tag.ToString() == "chkBranch")
            {
                if ((bool)e.NewValue)
                {
                    cmbBrnchCd.IsEnabled = true;
                    // The branch list is requested only while it is empty, so it is fetched once
                    // and then reused.
                    if (listBranchMaster.Count == 0)
                        getreportdetails("BranchCall");

                }
                else
                    cmbBrnchCd.IsEnabled = false;

            }
            else if (((CheckEdit)sender).Tag.ToString() == "chkFamily")
            {
                if ((bool)e.NewValue)
                    txtStrtFamCd.IsEnabled = txtEndFamCd.IsEnabled = true;
                else
                    txtStrtFamCd.IsEnabled = txtEndFamCd.IsEnabled = false;

            }
            else
            {
                if ((bool)e.NewValue)
                    txtStrtClCd.IsEnabled = txtEndClCd.IsEnabled = true;
                else
                    txtStrtClCd.IsEnabled = txtEndClCd.IsEnabled = false;
            }
        }

        /// <summary>
        /// The sender's Tag decides the action, not the new value: "SelectAll" marks every client
        /// and any other tag clears them all. RowState follows the same "A"/"G" pairing used for
        /// reports.
        /// </summary>
        private void chkAllClnts_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            chlAllClients = (CheckEdit)sender;
            if(((CheckEdit)sender).Tag.ToString() == "SelectAll")
            {
                listClients.ForEach(y => y.cStatus = "Y");
                listClients.ForEach(y => y.RowState = "A");
            }
            else
            {
                listClients.ForEach(y => y.cStatus = "N");
                listClients.ForEach(y => y.RowState = "G");
            }
            // Only the client and overall totals are rebuilt here. The marked and unmarked report
            // counts are left as they were.
            param.nMaintotalclnts = listClients.Where(x => x.cStatus == "Y").ToList().Count;
            param.nMaintotalrpts = param.nMaintotalclnts * listreports.Where(x => x.cStatus == "Y").ToList().Count;
            if (param.nMaintotalclnts == 0) param.nMaintotalclnts = null;
            if (param.nMaintotalrpts == 0) param.nMaintotalrpts = null;
        }

        /// <summary>
        /// The handler unsubscribes at once, so a later request must subscribe again. On success,
        /// listClients is replaced by the filtered result.
        /// </summary>
        private void _proxysystem_getClientFiltereddetailsCompleted(object sender, getClientFiltereddetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _proxysystem.getClientFiltereddetailsCompleted -= _proxysystem_getClientFiltereddetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                listClients = DeCompressor.Execute<List<SendEmailClientDetails>>(mContainer[0].ListItem);

            }
        }
        /// <summary>
        /// A new client proxy is created for each save. The whole listcomboreport is sent, carrying
        /// every report's edited body.
        /// </summary>
        private void btnSave_Click(object sender, RoutedEventArgs e)
        {
            IsLoading = true;
            _proxysystem = ServiceFactory.CreateSystemSupportClient();
            _proxysystem.SaveMailBodyCompleted += _proxysystem_SaveMailBodyCompleted;
            _proxysystem.SaveMailBodyAsync(listcomboreport);
        }

        private void _proxysystem_SaveMailBodyCompleted(object sender, SaveMailBodyCompletedEventArgs e)
        {
            IsLoading = false;
            _proxysystem.SaveMailBodyCompleted -= _proxysystem_SaveMailBodyCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // The first two characters of the result string are dropped before the message
                    // is shown.
                    MessageHelper.Show(e.Result.Substring(2));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The date editor is usable only while its checkbox is checked.
        /// </summary>
        private void chkIgnIlliqddate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                dtIllidate.IsEnabled = true;
            else
                dtIllidate.IsEnabled = false;
        }

        /// <summary>
        /// The editor's enabled state and ProductSelection (1 or 0) both follow the checkbox.
        /// </summary>
        private void chkProdSlcn_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                cmbProdCd.IsEnabled = true;
                objFinStFilterCriteria.ProductSelection = 1;
            }
            else
            {
                cmbProdCd.IsEnabled = false;
                objFinStFilterCriteria.ProductSelection = 0;
            }
        }

        /// <summary>
        /// Codes of the selected branches are joined with semicolons. For example, branches 01 and
        /// 05 give "01;05", and no selection gives an empty string.
        /// </summary>
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            param.cBrHOCd = String.Join(";", listBranchMaster.Where(x => x.NSelect).Select(y => y.BRANCHCODE));
        }

        /// <summary>
        /// Space toggles the lookup popup open or closed. The sender must be a MyLookUp.
        /// </summary>
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                MyLookUp lookupedit = (MyLookUp)sender;

                if (lookupedit.IsPopupOpen)
                    lookupedit.ClosePopup();
                else
                    lookupedit.ShowPopup();
            }
        }

        /// <summary>
        /// The cached settlement master is searched for rows on the chosen date in group NM, NN or
        /// RN. Only when none are found is the list fetched again.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            int res;

            try
            {
                DateTime programDatefilter = param.dttransdate;
                _ListFilled = lstStlemntMstr;
                res = _ListFilled.Where(p => p.OP_DATE.Equals(dttrasdate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                if (res == 0)
                    CallSettlement();

            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requests the settlement master for param.dttransdate, with IsLoading kept on until the
        /// completion handler runs.
        /// </summary>
        private void CallSettlement()
        {
            base.IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += loMainWebSrv_getSettlementmasterCompleted;
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, param.dttransdate);
        }
        void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                // Unsubscribing first means each CallSettlement adds exactly one live
                // subscription.
                loMainWebSrv.getSettlementmasterCompleted -= loMainWebSrv_getSettlementmasterCompleted;

                base.IsLoading = false;

                // This ErrorHandle overload also receives a message and the date editor.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate))
                {
                    if (DeCompressor.Execute(e.Result, out lstStlemntMstr, true))
                    {
                        if(lstStlemntMstr.Count>0)
                        { 
                        // Rows in the listed group codes get NSelect set, and lstStlemntMstrpass
                        // keeps only those rows. The list is left untouched when it is empty.
                        lstStlemntMstr.ForEach(x => { if (x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE=="O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN") x.NSelect = true; });
                        lstStlemntMstrpass = lstStlemntMstr.Where(p => p.NSelect).ToList();
                        // For the "RPT-000014" tag, the passed list is narrowed further to
                        // selected rows in group FU.
                        if (Convert.ToString(e.UserState) == "RPT-000014")
                        {
                            lstStlemntMstrpass = lstStlemntMstr.Where(p => p.NSelect && p.GROUPCODE == "FU").ToList();
                        }
                        }
                    }

                }



            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        #endregion

        /// <summary>
        /// The checkbox state is stored as a 1/0 flag on param.
        /// </summary>
        private void chkDmtFinConf_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                param.DematFinConfirmation = 1;
            else
                param.DematFinConfirmation = 0;
        }

        /// <summary>
        /// On the first load while Formloding is set, the tab control returns to its first tab.
        /// Clearing Formloding and detaching the handler stop this from repeating.
        /// </summary>
        private void chkProdSlcn_Loaded(object sender, RoutedEventArgs e)
        {
            chkProdSlcn = (CheckEdit)sender;
            if (Formloding)
            {
                dxInspTabControl.SelectedIndex = 0;
                Formloding = false;
            }
            chkProdSlcn.Loaded -= chkProdSlcn_Loaded;

        }

        /// <summary>
        /// EntireSegment is stored as 1 or 0 to follow the checkbox.
        /// </summary>
        private void chkFinStat_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                objFinStFilterCriteria.EntireSegment = 1;
            else
                objFinStFilterCriteria.EntireSegment = 0;
        }
    }
}
