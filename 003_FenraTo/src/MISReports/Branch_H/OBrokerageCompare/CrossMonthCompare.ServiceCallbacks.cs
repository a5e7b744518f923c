/*
 * Handles the completion events of the asynchronous web service calls behind the cross-month
 * comparison screen. Most handlers first stop the flipper timer, clear the busy or loading flags
 * and re-enable inputs, and only then check the result. Each result is checked with
 * DeCompressor.ErrorHandle and decoded into a list of ListContainer held in the shared fields
 * mList or lo; individual containers are then picked by fixed index. The details callback fills
 * every filter control. The turnover, extra-levies and dealer-rank callbacks bind rows to
 * grConCrossMonth. The two DOS-file callbacks hand a zip result to PrintFactory with an output
 * index taken from cboOutPut.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Forms;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Model;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : IBaseControl
    {
        /// <summary>
        /// Binds dealer-rank rows to the grid, then detaches itself from getdealerrankCompleted, so
        /// it runs for one completion only until it is attached again.
        /// </summary>
        private void mOptionHistory_getdealerrankCompleted(object sender, getdealerrankCompletedEventArgs e)
        {
            try
            {
                // The UI is reset before any decoding, so inputs come back even when the service
                // returned an error. The catch repeats the IsLoading reset in case one of these
                // calls throws.
                IsLoading = false;
                myFlipper.StopTimer();
                TextEnableDisable(true);
                mOptionHistory.getdealerrankCompleted -= mOptionHistory_getdealerrankCompleted;

                List<physicalflag> DeseriaziedPhysicalRecord = null;
                // The result is decoded only if ErrorHandle accepts e.Error, and only then into
                // the shared mList field. Only the first container is used here.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList))
                {
                    DeseriaziedPhysicalRecord = DeCompressor.Execute<List<physicalflag>>(mList[0].ListItem);
                    // The grid and the layout group change only when at least one row came back. A
                    // null or empty result leaves the previous rows showing and the group open.
                    if (DeseriaziedPhysicalRecord != null && DeseriaziedPhysicalRecord.Count > 0)
                    {
                        grConCrossMonth.ItemsSource = DeseriaziedPhysicalRecord;
                        lyoutgrp.IsCollapsed = true;
                    }
                }
                // Runs on both the success and the no-data paths, so the loading panel never stays
                // visible after a completed call.
                grConCrossMonth.ShowLoadingPanel = false;
            }
            catch (Exception exp)
            {
                IsLoading = false;
                // Failures here are written to the error log rather than shown to the user. The
                // loading panel is still hidden so the grid does not appear stuck.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                grConCrossMonth.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Fills the filter controls from fixed container positions: 0 exchanges, 1 book types, 2
        /// products, 3 firms, 4 branches, 5 regions and 6 zones. Any exception, such as an empty
        /// region or branch list hitting First(), ends in a message box, and the controls after
        /// that point stay unfilled.
        /// </summary>
        private void loWebSrv_getCrossMonthDetailsCompleted(object sender, getCrossMonthDetailsCompletedEventArgs e)
        {
            try
            {
                // mList is cleared first, so a failed decode cannot leave data from an earlier
                // call in it.
                mList = null;
                IsLoading = false;
                // This return also skips the focus request queued at the end of the try block.
                if (loWebSrv == null) return;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
                {

                    // The income checkbox is only ever enabled here, never disabled, so it keeps
                    // whatever state it had when the flag is not 1.
                    if (e.lnAllowOtherIncome == 1)
                        chkInclIncome.IsEnabled = true;

                    cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    cbcExchange.DisplayMember = "CODE";
                    cbcExchange.ValueMember = "CODE";
                    // Selecting index 0 makes the first exchange the single selection that the
                    // loop below walks. An empty exchange list gives no selected items, so the
                    // loop body never runs and the book type combo and _BookType stay unset.
                    cbcExchange.SelectedIndex = 0;

                    for (int a = 0; a <= cbcExchange.SelectedItems.Count - 1; a++)
                    {
                        var cbcExchSelectedItem = (getExchangemaster)(cbcExchange.SelectedItems[a]);
                        
                        // lstBookType is rebuilt on every pass, so the combo ends up holding only
                        // the book types of the last exchange visited. Each row is kept when its
                        // CEXCHANGE equals the exchange's CEXCHANGECODE.
                        lstBookType = new List<Booktype>();

                        lstBookType.AddRange
                            (                            
                            DeCompressor.Execute<List<Booktype>>(mList[1].ListItem)
                            .Where(x => x.CEXCHANGE == cbcExchSelectedItem.CEXCHANGECODE).ToList()
                            );
                    
                    cbcBookType.ItemsSource = lstBookType;
                    cbcBookType.DisplayMember = "BookType";
                    cbcBookType.ValueMember = "BookType";
                    cbcBookType.SelectedIndex = 0;

                    // _BookType receives the full, unfiltered book type list from container 1.
                    _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);
                    }
                    cbcProdCat.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                    cbcProdCat.DisplayMember = "CPRODUCTDESCRIPTION";
                    cbcProdCat.ValueMember = "CPRODUCTDESCRIPTION";
                    cbcProdCat.SelectedIndex = 0;

                    if (OptionType != "PersonalAd2565")
                    {
                        // Every option except one gets the checked-combo style on the product
                        // combo. That one option keeps the default style.
                        cbcProdCat.StyleSettings = new CheckedComboBoxStyleSettings();
                    }

                    cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[3].ListItem);
                    cbcFirm.DisplayMember = "CUSERFIRMCODE";
                    // Firms are shown by user firm code, but the value member is the firm name.
                    cbcFirm.ValueMember = "CFIRMNAME";
                    var lstCmp = (List<GetFirmMaster>)cbcFirm.ItemsSource;
                    int lncnt = cbcFirm.Items.Count;
                    // The loop has no break, so when several firms match the current company's
                    // number the last match is selected. With no match the selection is left as
                    // the data binding set it.
                    for (int ln = 0; ln <= lstCmp.Count - 1; ln++)
                    {
                        if (lstCmp[ln].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        {
                            cbcFirm.SelectedIndex = ln;
                        }
                    }

                    // Regions come from container 5 and are sorted by CRONAME. The first sorted
                    // entry is flagged NSelect and its code is shown as the initial text. For
                    // example, regions named East and North leave East selected.
                    _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(mList[5].ListItem)
                                .OrderBy(i => i.CRONAME).ToList();
                    leRegion.ItemsSource = _Regioncode;
                    _Regioncode.First().NSelect = true;
                    leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;

                    // Branches come from container 4, listed after regions in the list but placed
                    // before them. They get the same sort-by-name, flag-first and show-code
                    // treatment.
                    _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mList[4].ListItem)
                                .OrderBy(i => i.BRANCHNAME).ToList();
                    leBranch.ItemsSource = _Branchcode;
                    _Branchcode.First().NSelect = true;
                    leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;

                    _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(mList[6].ListItem);
                    cbcZone.ItemsSource = _ZonalMaster;
                    cbcZone.DisplayMember = "CZOCODE";
                    cbcZone.ValueMember = "CZOCODE";
                    // All zones are selected before the SelectedIndexChanged handler is attached,
                    // so this initial selection does not reach cbcZone_SelectedIndexChanged.
                    cbcZone.SelectAllItems();

                    cbcZone.SelectedIndexChanged += cbcZone_SelectedIndexChanged;

                    // The report level always offers Consolidated and Exchange Level. The
                    // ClientBrok1274 option adds four scripwise variants, giving six entries in
                    // total.
                    Ecode = new List<tblld>();
                    Ecode.Add(new tblld { Str1 = "Consolidated" });
                    Ecode.Add(new tblld { Str1 = "Exchange Level" });
                    if (OptionType == "ClientBrok1274")
                    {
                        Ecode.Add(new tblld { Str1 = "Consolidated Scripwise" });
                        Ecode.Add(new tblld { Str1 = "Exchange Level Scripwise" });
                        Ecode.Add(new tblld { Str1 = "Consolidated Scripwise Datewise" });
                        Ecode.Add(new tblld { Str1 = "Exchange Level Scripwise Datewise" });
                    }

                    cbcReportLevel.ValueMember = "Str1";
                    cbcReportLevel.DisplayMember = "Str1";
                    cbcReportLevel.SelectedIndex = 0;
                    cbcReportLevel.ItemsSource = Ecode;




                    // These three options put initial focus on the entire-exchange checkbox, and
                    // all others on the report level. Focus goes through Dispatcher.BeginInvoke so
                    // it runs after the current binding work finishes.
                    if (OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344")
                        Dispatcher.BeginInvoke(() => { chkEntireExch.Focus(); });
                    else
                        Dispatcher.BeginInvoke(() => { cbcReportLevel.Focus(); });
                }
                // This focus request is queued even when the error check or the decode failed.
                Dispatcher.BeginInvoke(() =>
                {
                    cbcReportLevel.Focus();
                });

            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }

        }

        /// <summary>
        /// Delivers a DOS-format cross-month file. Print and Export are re-enabled before the error
        /// check, so they come back even when the call failed.
        /// </summary>
        private void loWebSrv_getDosFileCompleted(object sender, getCrossMonthDosFileCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                TextEnableDisable(true);
                bsyIndctr.IsBusy = false;
                CheckEditClick();
                BtnBasic.EnableButton(ButtonType.Print, true);
                BtnBasic.EnableButton(ButtonType.Export, true);

                if (DeCompressor.ErrorHandle(e.Error, "Message Box"))
                {
                    // Maps the output text to the index PrintFactory expects: Printer 1, File 2,
                    // Dos Preview 4. Any other text, including empty, stays at 0. For example,
                    // choosing File sends index 2.
                    int lnOutPutIndex = 0;
                    if (cboOutPut.Text == "Printer")
                    {
                        lnOutPutIndex = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        lnOutPutIndex = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                    {
                        lnOutPutIndex = 4;
                    }

                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnOutPutIndex, cboOutPut, true);
                }
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }
        /// <summary>
        /// Shows turnover data on screen. ErrorHandle here also receives cbcZone. After a
        /// successful decode, nothing further happens unless UserState is the text "Screen"; a null
        /// UserState throws and is reported by the catch.
        /// </summary>
        private void loWebSrv_GetTurnoverCompleted(object sender, GetTurnoverCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                IsLoading = false;
                bsyIndctr.IsBusy = false;

                TextEnableDisable(true);

                CheckEditClick();
                // lo is cleared so a failed decode cannot leave the previous result in the shared
                // field.
                lo = null;
                if (DeCompressor.ErrorHandle(e.Error, "Message Box", cbcZone) && DeCompressor.Execute(e.Result, e.Error, out lo))
                {


                    if (e.UserState.ToString() == "Screen")
                    {
                        // lstSum starts empty on every screen request. It is filled only by
                        // options that read getTurnOver rows and also assign it. Options showing
                        // ClientBiFurcationSC or getDealerTurn rows, and FirmBroker557 and
                        // FirmBroker922, leave it empty.
                        lstSum = new List<getTurnOver>();
                        if (OptionType == "ClientBrok913")
                        {
                            // Each option reads one fixed container index. For example,
                            // RegionalBr1320 reads lo[5] and FirmBroker922 reads lo[25]. The list
                            // is decoded a second time for lstSum rather than reusing the grid's
                            // list.
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[0].ListItem);

                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[0].ListItem);
                        }

                        if (OptionType == "ClientBrok2924")
                        {
                            // This option alone reads the highest index, lo[26], and binds
                            // getDealerTurn rows.
                            var lstTurn = DeCompressor.Execute<List<getDealerTurn>>(lo[26].ListItem);
                         grConCrossMonth.ItemsSource = lstTurn;  
                        }
                        if (OptionType == "BranchHOBr927")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[1].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[1].ListItem);
                        }

                        if (OptionType == "famcomp991")         
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[2].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[2].ListItem);
                        }
                        if (OptionType == "MISReports547")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[3].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[3].ListItem);
                        }

                        if (OptionType == "ClientBrok915")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[4].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[4].ListItem);
                        }
                        
                        if (OptionType == "RegionalBr1320")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[5].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[5].ListItem);
                        }

                        if (OptionType == "zonebrok1332")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[6].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[6].ListItem);
                        }
                        if (OptionType == "DealerBrok1369")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[7].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[7].ListItem);
                        }
                        if (OptionType == "Introducer1407")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[8].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[8].ListItem);
                        }
                        if (OptionType == "Teambrok1412")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[9].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[9].ListItem);
                        }



                        if (OptionType == "ClientBrok1646")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[10].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[10].ListItem);
                        }

                        if (OptionType == "BranchHOBr929")
                        {
                            grConCrossMonth.ItemsSource = DeCompressor.Execute<List<getTurnOver>>(lo[11].ListItem);
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[11].ListItem);
                        }

                        if (OptionType == "ClientTurn580")
                        {
                            // The ClientTurn and SubGroupWi options bind ClientBiFurcationSC rows
                            // instead of getTurnOver, so their results have a different column
                            // shape in the grid.
                            var lstTurn = DeCompressor.Execute<List<ClientBiFurcationSC>>(lo[12].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                        }
                        if (OptionType == "MISReports1002")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[13].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[13].ListItem);
                        }
                        if (OptionType == "ClientTurn582")
                        {
                            var lstTurn = DeCompressor.Execute<List<ClientBiFurcationSC>>(lo[14].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                        }
                        if (OptionType == "FamilyWise377")
                        {
                            var lstTurn = DeCompressor.Execute<List<ClientBiFurcationSC>>(lo[15].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                        }
                        if (OptionType == "SubGroupWi930")
                        {
                            var lstTurn = DeCompressor.Execute<List<ClientBiFurcationSC>>(lo[16].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                        }
                        if (OptionType == "Teambrok1990")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[17].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[17].ListItem);
                        }
                        if (OptionType == "Introducer1986")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[18].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[18].ListItem);
                        }
                        if (OptionType == "zonebrok1342")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[19].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[19].ListItem);
                        }
                        if (OptionType == "RegionalBr1322")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[20].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[20].ListItem);
                        }
                        if (OptionType == "FirmBroker555")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[21].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[21].ListItem);

                        }
                        if (OptionType == "ClientTurn1654")
                        {
                            var lstTurn = DeCompressor.Execute<List<ClientBiFurcationSC>>(lo[22].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                        }
                        if (OptionType == "famcomp993")
                        {
                            var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[23].ListItem);
                            grConCrossMonth.ItemsSource = lstTurn;
                            lstSum = DeCompressor.Execute<List<getTurnOver>>(lo[23].ListItem);
                        }

                        if (OptionType == "FirmBroker557")
                        {
                          var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[24].ListItem);
                          grConCrossMonth.ItemsSource = lstTurn;
                         
                        }
                        if (OptionType == "FirmBroker922")
                        {
                          var lstTurn = DeCompressor.Execute<List<getTurnOver>>(lo[25].ListItem);
                          grConCrossMonth.ItemsSource = lstTurn;
                        }
                        // The layout group collapses for every screen result, even when OptionType
                        // matched no branch and the grid kept its old rows.
                        lyoutgrp.IsCollapsed = true;
                    }
                }
            }
            catch (Exception exp)
            {
                // Unlike the detail callbacks, the message here is prefixed with 01~ and carries
                // the handler's name.
                MessageHelper.Show("01~Error Description : " + exp.Message + "Method : " + MethodBase.GetCurrentMethod().Name, "Error Message", cbcReportLevel);
            }
        }

        /// <summary>
        /// Delivers the DOS-format turnover file. It follows the same output-index mapping as the
        /// cross-month file handler: Printer 1, File 2, Dos Preview 4, otherwise 0.
        /// </summary>
        private void loWebSrv_getTurnOverDosFileCompleted(object sender, getTurnOverDosFileCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                bsyIndctr.IsBusy = false;
                TextEnableDisable(true);
                CheckEditClick();
                BtnBasic.EnableButton(ButtonType.Print, true);
                BtnBasic.EnableButton(ButtonType.Export, true);

                if (DeCompressor.ErrorHandle(e.Error, "Message Box"))
                {
                    int lnOutPutIndex = 0;
                    if (cboOutPut.Text == "Printer")
                    {
                        lnOutPutIndex = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        lnOutPutIndex = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                    {
                        lnOutPutIndex = 4;
                    }
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnOutPutIndex, cboOutPut, true);
                }
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }

        /// <summary>
        /// Shows extra-levies data on screen. Container 0 is decoded as a list of clsZipFile, and
        /// DeSerializeLarge turns that list into the getExtraLevies rows bound to the grid.
        /// Requests whose UserState is not the text "Screen" change nothing beyond the UI reset.
        /// </summary>
        private void loWebSrv_getExtraLeviesCompleted(object sender, getExtraLeviesCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                IsLoading = false;
                bsyIndctr.IsBusy = false;

                TextEnableDisable(true);

                CheckEditClick();
                lo = null;
                // Unlike the turnover handler, no control is passed to ErrorHandle here.
                if (DeCompressor.ErrorHandle(e.Error, "Message Box") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    if (e.UserState.ToString() == "Screen")
                    {
                        List<clsZipFile> clsZip = DeCompressor.Execute<List<clsZipFile>>(lo[0].ListItem);
                        grConCrossMonth.ItemsSource = DeCompressor.DeSerializeLarge<getExtraLevies>(clsZip,
                            true);

                    }
                }
            }
            catch (Exception exp)
            {
                // Uses the same 01~ prefixed message as the turnover handler, but without a title
                // or a target control.
                MessageHelper.Show("01~Error Description : " + exp.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
