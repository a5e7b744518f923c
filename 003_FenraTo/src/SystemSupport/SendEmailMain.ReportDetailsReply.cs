/*
 * Handles the completion of the asynchronous report-details call on the system proxy. It
 * unsubscribes itself first. When DeCompressor reports no error and unpacks the result into
 * mContainer, it branches on the UserState passed with the call. The report states fill two report
 * lists, copy bodies from listRptBody into them by report code, set the counts on param and bind
 * the report combo; any other state binds the branch combo from the first container item.
 * Exceptions are written to the error log.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;
using FenraTo.LDErrorWriter;

namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain :AppControls.BaseControl, AppControls.IBaseControl
    {
         void _proxysystem_getreportdetailsCompleted(object sender, getreportdetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Because the handler detaches itself, each call must subscribe again beforehand, and
            // subscribing before every call cannot stack duplicate handlers.
            _proxysystem.getreportdetailsCompleted -= new EventHandler<getreportdetailsCompletedEventArgs>(_proxysystem_getreportdetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {

                    // "ReportCall" and "FTPReportCall" share one path: the container's first item
                    // holds the report list and the second holds the combo's list.
                    if (Convert.ToString(e.UserState) == "ReportCall" || Convert.ToString(e.UserState) == "FTPReportCall")
                    {
                        listreports = DeCompressor.Execute<List<ReportDetailsEmailSend>>(mContainer[0].ListItem);
                        listcomboreport = DeCompressor.Execute<List<ReportDetailsEmailSend>>(mContainer[1].ListItem);
                        int index;
                        for (int i = 0; i < listRptBody.Count; i++)
                        {
                            if (listreports.Any(x => x.cReportCode == listRptBody[i].cReportCode))
                            {
                                // Any has already found a match, so IndexOf gets a real position.
                                // Only the first entry with that code gets the body; later entries
                                // with a duplicate code keep their own.
                                index = listreports.IndexOf(listreports.FirstOrDefault(x => x.cReportCode == listRptBody[i].cReportCode));
                                listreports[index].cReportBody = listRptBody[i].cReportBody;
                            }
                        }
                        for (int i = 0; i < listRptBody.Count; i++)
                        {
                            if (listcomboreport.Any(x => x.cReportCode == listRptBody[i].cReportCode))
                            {
                                index = listcomboreport.IndexOf(listcomboreport.FirstOrDefault(x => x.cReportCode == listRptBody[i].cReportCode));
                                listcomboreport[index].cReportBody = listRptBody[i].cReportBody;
                            }
                        }

                        getProductCode();
                        param.ntotalrpts = listreports.Count;
                        param.nmarkedrpts = listreports.Where(x => x.cStatus == "Y").ToList().Count;
                        param.nunmarkedrpts = listreports.Where(x => x.cStatus == "N").ToList().Count;

                        // Zero counts become null. For example, three reports all marked "Y" give
                        // nmarkedrpts 3 and nunmarkedrpts null. Statuses other than "Y" or "N"
                        // count only in ntotalrpts.
                        if (param.nmarkedrpts == 0) { param.nmarkedrpts = null; }
                        if (param.nunmarkedrpts == 0) { param.nunmarkedrpts = null; }
                        cmbrptcd.ItemsSource = listcomboreport;
                        cmbrptcd.DisplayMember = "cReportCode";
                        cmbrptcd.SelectedIndex = 0;
                    }
                    else
                    {
                        listBranchMaster = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                        // The combo shows the branches sorted by BRANCHCODE, while
                        // listBranchMaster keeps the order it was received in.
                        cmbBrnchCd.ItemsSource = listBranchMaster.OrderBy(x => x.BRANCHCODE).ToList();
                   
                    }

                }
            }
            catch (Exception t_Exp)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(t_Exp.Message, t_Exp.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
