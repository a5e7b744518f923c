/*
 * Turns one reply to the cross-month request into the rows shown in grConCrossMonth. Every reply
 * first clears shared state: the busy flags, the grid source, lo, loSum and loFamilyList. Only a
 * reply that unpacks without error and carries the Screen token goes on, and OptionType then picks
 * one path that reads fixed positions of lo. Seven paths join two decompressed sets on RowId,
 * taking April to December from the first set and January to March plus year totals from the
 * second. The client path instead patches lo[2] rows in place from lo[17] by CCLIENTCODE. Seven
 * groupings also refill loSum, a field that outlives the handler, and any exception ends in a
 * message and a queued focus change.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using System.Windows.Threading;
using System.Windows.Markup;
using System.Reflection;
using AppControls;

using FenraTo.MISReportProxy;
using Model;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.Parameters;

using Microsoft.Win32;
using DevExpress.Xpf.Editors.Helpers;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl
    {

        /// <summary>
        /// Completion handler for the getCrossmonth call. It first resets the busy state, the grid
        /// and the cached lists on every completion. When the result unpacks and the request was a
        /// "Screen" one, it picks the one or two lists that belong to OptionType, merges them into
        /// one row per entity, sorts them by name and binds them to grcConCrossMonth. It then
        /// collapses lyoutgrp. Controls are touched directly, so the call must have been started
        /// from the UI thread, where the event-based proxy raises this event. Any exception ends in
        /// the catch block with a message and focus moved to cbcExchange.
        /// </summary>
        private void loWebSrv_getCrossmonthCompleted(object sender, getCrossmonthCompletedEventArgs e)
        {
            // The try also covers the reset steps, so an exception at any point ends in the
            // message and the focus change below.
            try
            {
                // This runs first and on every completion, so it stops before the result is
                // checked, whether the call succeeded, failed or came back empty.
                myFlipper.StopTimer();
                // The loading flag is cleared before the result is checked, so it ends on the
                // error path too.
                IsLoading = false;
                // The busy indicator is switched off in the same early step as IsLoading, before
                // the reply is examined. When a later step throws, the indicator is therefore
                // already hidden by the time the catch block shows its message, and the user never
                // sees a spinner sitting behind the error box. If this line were moved below the
                // result check, a failed or non-Screen reply would leave the indicator running
                // with nothing left to stop it.
                bsyIndctr.IsBusy = false;
                // The inputs are enabled again on every completion, before the result is checked,
                // so the user can change them and retry after an error.
                TextEnableDisable(true);
                ((DataControlBase)grConCrossMonth).ItemsSource = null;
                // This runs with ItemsSource already null while loFamilyList, lo and loSum still
                // hold the previous report. Moving it below the next lines changes the state it
                // sees.
                CheckEditClick();
                // Reset to empty rather than null, so it never carries the previous report's
                // families when the family grouping is not bound.
                loFamilyList = new List<getFamilyCrossMonth>();
                // lo is the out parameter of Execute. It is cleared so that a failed call cannot
                // leave the previous result's lists behind.
                lo = null;
                // mContainer is set to null on every completion, and nothing later in this handler
                // assigns it again. After any reply, successful or not, it therefore stays null
                // until some other code fills it. Code that reads mContainer after a report has
                // loaded has to handle the null case.
                mContainer = null;
                // loSum is reset to empty here, and only the family, client, introducer, team,
                // dealer, region and zone blocks fill it again. For every other option it stays
                // empty.
                loSum = new List<getFamilyCrossMonth>();

                // The && means Execute is called only when ErrorHandle returns true. lo is filled
                // only through Execute's out parameter, so when either call returns false lo stays
                // null and nothing below reads it. The screen then keeps the reset state from the
                // lines above: empty grid, inputs enabled, busy indicator off.
                if (DeCompressor.ErrorHandle(e.Error, "Message Box", cbcReportLevel, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
                {
                    // UserState is the token passed when the call was started. Only the exact,
                    // case-sensitive string "Screen" binds the grid; any other completion stops
                    // after the reset above. The result lists are read by position, and each
                    // OptionType uses fixed indexes: 0 and 10 family, 1 and 16 branch, 2 and 17
                    // client, 3 and 14 introducer, 4 and 15 team, 5 and 13 dealer, 6 and 11
                    // region, 7 and 12 zone, 8 instrument, 9 daily cumulative. Changing the order
                    // on the server shifts every grouping, and a short list ends in the catch
                    // block.
                    if (e.UserState.ToString() == "Screen")
                    {
                        // loInstSum is reset to an empty list on every Screen load, and nothing in
                        // this handler fills it again.
                        loInstSum = new List<getInstrumentTurn>();

                        // The OptionType codes are compared exactly, and the blocks are separate
                        // ifs. A value matching no block leaves the grid empty, but lyoutgrp still
                        // collapses. Two blocks with the same code would both bind, and the later
                        // one would win. This block binds the instrument set at lo[8] as
                        // getInstrumentTurn, unmerged and in server order.
                        if (OptionType == "ClientBrok1706")
                        {
                            ((DataControlBase)grConCrossMonth).ItemsSource = DeCompressor.Execute<List<getInstrumentTurn>>(lo[8].ListItem, "");
                        }
                        // Branch grouping. lo[1] is the first side of the join and supplies the
                        // identity fields and April to December. lo[16] supplies January to March
                        // and the year totals. Rows are sorted by CBRANCHNAME. loSum is not
                        // refilled here, so it stays as the empty list set at the start.
                        if (OptionType == "BranchHOBr1122")
                        {
                            // Despite its name, loBranchList2 is the first side of the join, taken
                            // from lo[1].
                            var loBranchList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[1].ListItem, "");
                            // loBranchList1 is the second side, taken from lo[16], and only its
                            // January to March and total columns are used.
                            var loBranchList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[16].ListItem, "");
                            // Unlike loFamilyList and loSum, loBranchList is not reset at the top
                            // of the handler. For any other OptionType, and for a failed reply, it
                            // keeps the rows of the last branch report. Here it is emptied before
                            // the query runs. The next statement replaces it with the query
                            // result, so the empty list is only left behind if the query throws on
                            // its way to the catch block.
                            loBranchList = new List<getFamilyCrossMonth>();
                            // The two from clauses with a where clause form a cross product
                            // filtered on RowId, so every row of the first set is compared with
                            // every row of the second. For 800 branches that is 640,000
                            // comparisons. Only pairs with equal RowId give a row. With first-set
                            // RowIds {1, 2, 3} and second-set RowIds {1, 3}, the grid gets two
                            // rows and RowId 2 is dropped. A RowId that appears twice in the
                            // second set gives two grid rows for one branch. The new objects are
                            // built from both sides, and neither decompressed list is changed.
                            loBranchList = (from a in loBranchList2
                                            from b in loBranchList1
                                            where a.RowId == b.RowId
                                            select new getFamilyCrossMonth
                                            {
                                                // Names, codes, the region and zone hierarchy, the
                                                // client count, CEXCHLEVEL and CPREVIOUSYEAR come
                                                // from the first set only, and the second set's
                                                // copies are ignored. A getFamilyCrossMonth property
                                                // that is not named in this initializer keeps its
                                                // default in the new row. A column added to the row
                                                // type therefore shows empty for branches until it
                                                // is listed here.
                                                CBRANCHCODE = a.CBRANCHCODE,
                                                CBRANCHNAME = a.CBRANCHNAME,
                                                CROCODE = a.CROCODE,
                                                CRONAME = a.CRONAME,
                                                CZOCODE = a.CZOCODE,
                                                CZONAME = a.CZONAME,
                                                NBRANCHCLIENTS = a.NBRANCHCLIENTS,
                                                CEXCHLEVEL = a.CEXCHLEVEL,
                                                CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                                NAPRNORMALBROK = a.NAPRNORMALBROK,
                                                NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                                NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                                NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                                NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                                NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                                NAPRDELREFUND = a.NAPRDELREFUND,
                                                NAPRFUTBROK = a.NAPRFUTBROK,
                                                NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                                NAPRFUTREFUND = a.NAPRFUTREFUND,
                                                NAPROPTBROK = a.NAPROPTBROK,
                                                NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                                NAPROPTREFUND = a.NAPROPTREFUND,
                                                NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                                NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                                NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                                NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                                NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                                NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                                NAPRGROSSBROK = a.NAPRGROSSBROK,
                                                NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                                NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                                NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                                NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                                NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                                NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                                NMAYNORMALBROK = a.NMAYNORMALBROK,
                                                NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                                NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                                NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                                NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                                NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                                NMAYDELREFUND = a.NMAYDELREFUND,
                                                NMAYFUTBROK = a.NMAYFUTBROK,
                                                NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                                NMAYFUTREFUND = a.NMAYFUTREFUND,
                                                NMAYOPTBROK = a.NMAYOPTBROK,
                                                NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                                NMAYOPTREFUND = a.NMAYOPTREFUND,
                                                NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                                NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                                NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                                NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                                NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                                NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                                NMAYGROSSBROK = a.NMAYGROSSBROK,
                                                NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                                NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                                NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                                NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                                NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                                NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                                NJUNNORMALBROK = a.NJUNNORMALBROK,
                                                NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                                NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                                NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                                NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                                NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                                NJUNDELREFUND = a.NJUNDELREFUND,
                                                NJUNFUTBROK = a.NJUNFUTBROK,
                                                NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                                NJUNFUTREFUND = a.NJUNFUTREFUND,
                                                NJUNOPTBROK = a.NJUNOPTBROK,
                                                NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                                NJUNOPTREFUND = a.NJUNOPTREFUND,
                                                NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                                NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                                NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                                NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                                NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                                NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                                NJUNGROSSBROK = a.NJUNGROSSBROK,
                                                NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                                NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                                NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                                NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                                NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                                NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                                NJULNORMALBROK = a.NJULNORMALBROK,
                                                NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                                NJULNORMALREFUND = a.NJULNORMALREFUND,
                                                NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                                NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                                NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                                NJULDELREFUND = a.NJULDELREFUND,
                                                NJULFUTBROK = a.NJULFUTBROK,
                                                NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                                NJULFUTREFUND = a.NJULFUTREFUND,
                                                NJULOPTBROK = a.NJULOPTBROK,
                                                NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                                NJULOPTREFUND = a.NJULOPTREFUND,
                                                NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                                NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                                NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                                NJULCURROPTBROK = a.NJULCURROPTBROK,
                                                NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                                NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                                NJULGROSSBROK = a.NJULGROSSBROK,
                                                NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                                NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                                NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                                NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                                NJULPERCENTAGE = a.NJULPERCENTAGE,
                                                NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                                NAUGNORMALBROK = a.NAUGNORMALBROK,
                                                NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                                NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                                NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                                NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                                NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                                NAUGDELREFUND = a.NAUGDELREFUND,
                                                NAUGFUTBROK = a.NAUGFUTBROK,
                                                NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                                NAUGFUTREFUND = a.NAUGFUTREFUND,
                                                NAUGOPTBROK = a.NAUGOPTBROK,
                                                NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                                NAUGOPTREFUND = a.NAUGOPTREFUND,
                                                NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                                NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                                NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                                NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                                NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                                NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                                NAUGGROSSBROK = a.NAUGGROSSBROK,
                                                NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                                NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                                NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                                NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                                NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                                NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                                NSEPNORMALBROK = a.NSEPNORMALBROK,
                                                NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                                NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                                NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                                NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                                NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                                NSEPDELREFUND = a.NSEPDELREFUND,
                                                NSEPFUTBROK = a.NSEPFUTBROK,
                                                NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                                NSEPFUTREFUND = a.NSEPFUTREFUND,
                                                NSEPOPTBROK = a.NSEPOPTBROK,
                                                NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                                NSEPOPTREFUND = a.NSEPOPTREFUND,
                                                NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                                NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                                NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                                NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                                NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                                NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                                NSEPGROSSBROK = a.NSEPGROSSBROK,
                                                NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                                NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                                NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                                NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                                NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                                NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                                NOCTNORMALBROK = a.NOCTNORMALBROK,
                                                NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                                NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                                NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                                NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                                NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                                NOCTDELREFUND = a.NOCTDELREFUND,
                                                NOCTFUTBROK = a.NOCTFUTBROK,
                                                NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                                NOCTFUTREFUND = a.NOCTFUTREFUND,
                                                NOCTOPTBROK = a.NOCTOPTBROK,
                                                NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                                NOCTOPTREFUND = a.NOCTOPTREFUND,
                                                NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                                NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                                NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                                NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                                NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                                NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                                NOCTGROSSBROK = a.NOCTGROSSBROK,
                                                NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                                NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                                NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                                NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                                NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                                NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                                NNOVNORMALBROK = a.NNOVNORMALBROK,
                                                NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                                NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                                NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                                NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                                NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                                NNOVDELREFUND = a.NNOVDELREFUND,
                                                NNOVFUTBROK = a.NNOVFUTBROK,
                                                NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                                NNOVFUTREFUND = a.NNOVFUTREFUND,
                                                NNOVOPTBROK = a.NNOVOPTBROK,
                                                NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                                NNOVOPTREFUND = a.NNOVOPTREFUND,
                                                NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                                NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                                NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                                NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                                NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                                NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                                NNOVGROSSBROK = a.NNOVGROSSBROK,
                                                NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                                NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                                NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                                NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                                NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                                NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                                NDECNORMALBROK = a.NDECNORMALBROK,
                                                NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                                NDECNORMALREFUND = a.NDECNORMALREFUND,
                                                NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                                NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                                NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                                NDECDELREFUND = a.NDECDELREFUND,
                                                NDECFUTBROK = a.NDECFUTBROK,
                                                NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                                NDECFUTREFUND = a.NDECFUTREFUND,
                                                NDECOPTBROK = a.NDECOPTBROK,
                                                NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                                NDECOPTREFUND = a.NDECOPTREFUND,
                                                NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                                NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                                NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                                NDECCURROPTBROK = a.NDECCURROPTBROK,
                                                NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                                NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                                NDECGROSSBROK = a.NDECGROSSBROK,
                                                NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                                NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                                NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                                NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                                NDECPERCENTAGE = a.NDECPERCENTAGE,
                                                NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                                NJANNORMALBROK = b.NJANNORMALBROK,
                                                NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                                NJANNORMALREFUND = b.NJANNORMALREFUND,
                                                NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                                NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                                NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                                NJANDELREFUND = b.NJANDELREFUND,
                                                NJANFUTBROK = b.NJANFUTBROK,
                                                NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                                NJANFUTREFUND = b.NJANFUTREFUND,
                                                NJANOPTBROK = b.NJANOPTBROK,
                                                NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                                NJANOPTREFUND = b.NJANOPTREFUND,
                                                NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                                NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                                NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                                NJANCURROPTBROK = b.NJANCURROPTBROK,
                                                NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                                NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                                NJANGROSSBROK = b.NJANGROSSBROK,
                                                NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                                NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                                NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                                NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                                NJANPERCENTAGE = b.NJANPERCENTAGE,
                                                NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                                NFEBNORMALBROK = b.NFEBNORMALBROK,
                                                NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                                NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                                NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                                NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                                NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                                NFEBDELREFUND = b.NFEBDELREFUND,
                                                NFEBFUTBROK = b.NFEBFUTBROK,
                                                NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                                NFEBFUTREFUND = b.NFEBFUTREFUND,
                                                NFEBOPTBROK = b.NFEBOPTBROK,
                                                NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                                NFEBOPTREFUND = b.NFEBOPTREFUND,
                                                NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                                NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                                NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                                NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                                NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                                NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                                NFEBGROSSBROK = b.NFEBGROSSBROK,
                                                NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                                NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                                NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                                NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                                NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                                NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                                NMARNORMALBROK = b.NMARNORMALBROK,
                                                NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                                NMARNORMALREFUND = b.NMARNORMALREFUND,
                                                NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                                NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                                NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                                NMARDELREFUND = b.NMARDELREFUND,
                                                NMARFUTBROK = b.NMARFUTBROK,
                                                NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                                NMARFUTREFUND = b.NMARFUTREFUND,
                                                NMAROPTBROK = b.NMAROPTBROK,
                                                NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                                NMAROPTREFUND = b.NMAROPTREFUND,
                                                NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                                NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                                NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                                NMARCURROPTBROK = b.NMARCURROPTBROK,
                                                NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                                NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                                NMARGROSSBROK = b.NMARGROSSBROK,
                                                NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                                NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                                NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                                NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                                NMARPERCENTAGE = b.NMARPERCENTAGE,
                                                NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                                NGROSSTURNOVER = b.NGROSSTURNOVER,
                                                NGROSSBROK = b.NGROSSBROK,
                                                NSUBBROKERAGE = b.NSUBBROKERAGE,
                                                NINCLAMOUNT = b.NINCLAMOUNT,
                                                NNETBROKERAGE = b.NNETBROKERAGE,
                                                NPERCENTAGE = b.NPERCENTAGE,
                                                NNETPERCENTAGE = b.NNETPERCENTAGE
                                            }).ToList();
                            ((DataControlBase)grConCrossMonth).ItemsSource = loBranchList.OrderBy(i => i.CBRANCHNAME).ToList();
                            
                        }
                        // Family grouping. lo[0] supplies identity and April to December, lo[10]
                        // supplies January to March and the year totals. The merged rows are
                        // sorted by CFAMILYNAME, and loSum is filled from lo[0] alone.
                        if (OptionType == "famcomp1378")
                        {
                            // The first side of the join and the source of loSum below.
                            var loFamilyList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[0].ListItem, "");
                            // The second side. Only its January to March and total columns reach
                            // the grid.
                            var loFamilyList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[10].ListItem, "");
                            // loFamilyList was already replaced with an empty list at the top of
                            // the handler, so at this point it is empty a second time. The query
                            // result assigned on the next statement replaces it. If that query
                            // throws, for example on a short lo, loFamilyList stays empty rather
                            // than holding a partial join.
                            loFamilyList = new List<getFamilyCrossMonth>();
                            // This is the same RowId join as the branch grouping. A family is
                            // shown only if its RowId is present in both sets, and it is shown
                            // once for each matching pair. With 1,000 families on each side, the
                            // filter makes 1,000,000 comparisons.
                            loFamilyList = (from a in loFamilyList1
                                            from b in loFamilyList2
                                            where a.RowId == b.RowId
                                            select new getFamilyCrossMonth
                                            {
                                                // The family row carries family, branch, region and
                                                // zone identity and NFAMILYCLIENTS from the first
                                                // set. Any property of getFamilyCrossMonth not
                                                // listed here, such as CCLIENTCODE, keeps its
                                                // default in the merged row. A new column must be
                                                // added here to reach the family grid.
                                                CFAMILYCODE = a.CFAMILYCODE,
                                                CFAMILYNAME = a.CFAMILYNAME,
                                                CBRANCHCODE = a.CBRANCHCODE,
                                                CBRANCHNAME = a.CBRANCHNAME,
                                                CROCODE = a.CROCODE,
                                                CRONAME = a.CRONAME,
                                                CZOCODE = a.CZOCODE,
                                                CZONAME = a.CZONAME,
                                                NFAMILYCLIENTS=a.NFAMILYCLIENTS,
                                                CEXCHLEVEL = a.CEXCHLEVEL,
                                                CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                                NAPRNORMALBROK = a.NAPRNORMALBROK,
                                                NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                                NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                                NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                                NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                                NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                                NAPRDELREFUND = a.NAPRDELREFUND,
                                                NAPRFUTBROK = a.NAPRFUTBROK,
                                                NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                                NAPRFUTREFUND = a.NAPRFUTREFUND,
                                                NAPROPTBROK = a.NAPROPTBROK,
                                                NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                                NAPROPTREFUND = a.NAPROPTREFUND,
                                                NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                                NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                                NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                                NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                                NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                                NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                                NAPRGROSSBROK = a.NAPRGROSSBROK,
                                                NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                                NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                                NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                                NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                                NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                                NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                                NMAYNORMALBROK = a.NMAYNORMALBROK,
                                                NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                                NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                                NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                                NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                                NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                                NMAYDELREFUND = a.NMAYDELREFUND,
                                                NMAYFUTBROK = a.NMAYFUTBROK,
                                                NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                                NMAYFUTREFUND = a.NMAYFUTREFUND,
                                                NMAYOPTBROK = a.NMAYOPTBROK,
                                                NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                                NMAYOPTREFUND = a.NMAYOPTREFUND,
                                                NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                                NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                                NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                                NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                                NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                                NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                                NMAYGROSSBROK = a.NMAYGROSSBROK,
                                                NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                                NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                                NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                                NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                                NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                                NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                                NJUNNORMALBROK = a.NJUNNORMALBROK,
                                                NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                                NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                                NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                                NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                                NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                                NJUNDELREFUND = a.NJUNDELREFUND,
                                                NJUNFUTBROK = a.NJUNFUTBROK,
                                                NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                                NJUNFUTREFUND = a.NJUNFUTREFUND,
                                                NJUNOPTBROK = a.NJUNOPTBROK,
                                                NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                                NJUNOPTREFUND = a.NJUNOPTREFUND,
                                                NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                                NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                                NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                                NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                                NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                                NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                                NJUNGROSSBROK = a.NJUNGROSSBROK,
                                                NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                                NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                                NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                                NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                                NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                                NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                                NJULNORMALBROK = a.NJULNORMALBROK,
                                                NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                                NJULNORMALREFUND = a.NJULNORMALREFUND,
                                                NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                                NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                                NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                                NJULDELREFUND = a.NJULDELREFUND,
                                                NJULFUTBROK = a.NJULFUTBROK,
                                                NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                                NJULFUTREFUND = a.NJULFUTREFUND,
                                                NJULOPTBROK = a.NJULOPTBROK,
                                                NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                                NJULOPTREFUND = a.NJULOPTREFUND,
                                                NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                                NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                                NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                                NJULCURROPTBROK = a.NJULCURROPTBROK,
                                                NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                                NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                                NJULGROSSBROK = a.NJULGROSSBROK,
                                                NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                                NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                                NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                                NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                                NJULPERCENTAGE = a.NJULPERCENTAGE,
                                                NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                                NAUGNORMALBROK = a.NAUGNORMALBROK,
                                                NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                                NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                                NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                                NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                                NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                                NAUGDELREFUND = a.NAUGDELREFUND,
                                                NAUGFUTBROK = a.NAUGFUTBROK,
                                                NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                                NAUGFUTREFUND = a.NAUGFUTREFUND,
                                                NAUGOPTBROK = a.NAUGOPTBROK,
                                                NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                                NAUGOPTREFUND = a.NAUGOPTREFUND,
                                                NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                                NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                                NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                                NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                                NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                                NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                                NAUGGROSSBROK = a.NAUGGROSSBROK,
                                                NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                                NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                                NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                                NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                                NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                                NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                                NSEPNORMALBROK = a.NSEPNORMALBROK,
                                                NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                                NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                                NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                                NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                                NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                                NSEPDELREFUND = a.NSEPDELREFUND,
                                                NSEPFUTBROK = a.NSEPFUTBROK,
                                                NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                                NSEPFUTREFUND = a.NSEPFUTREFUND,
                                                NSEPOPTBROK = a.NSEPOPTBROK,
                                                NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                                NSEPOPTREFUND = a.NSEPOPTREFUND,
                                                NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                                NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                                NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                                NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                                NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                                NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                                NSEPGROSSBROK = a.NSEPGROSSBROK,
                                                NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                                NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                                NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                                NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                                NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                                NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                                NOCTNORMALBROK = a.NOCTNORMALBROK,
                                                NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                                NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                                NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                                NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                                NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                                NOCTDELREFUND = a.NOCTDELREFUND,
                                                NOCTFUTBROK = a.NOCTFUTBROK,
                                                NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                                NOCTFUTREFUND = a.NOCTFUTREFUND,
                                                NOCTOPTBROK = a.NOCTOPTBROK,
                                                NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                                NOCTOPTREFUND = a.NOCTOPTREFUND,
                                                NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                                NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                                NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                                NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                                NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                                NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                                NOCTGROSSBROK = a.NOCTGROSSBROK,
                                                NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                                NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                                NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                                NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                                NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                                NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                                NNOVNORMALBROK = a.NNOVNORMALBROK,
                                                NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                                NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                                NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                                NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                                NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                                NNOVDELREFUND = a.NNOVDELREFUND,
                                                NNOVFUTBROK = a.NNOVFUTBROK,
                                                NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                                NNOVFUTREFUND = a.NNOVFUTREFUND,
                                                NNOVOPTBROK = a.NNOVOPTBROK,
                                                NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                                NNOVOPTREFUND = a.NNOVOPTREFUND,
                                                NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                                NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                                NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                                NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                                NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                                NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                                NNOVGROSSBROK = a.NNOVGROSSBROK,
                                                NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                                NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                                NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                                NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                                NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                                NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                                NDECNORMALBROK = a.NDECNORMALBROK,
                                                NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                                NDECNORMALREFUND = a.NDECNORMALREFUND,
                                                NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                                NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                                NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                                NDECDELREFUND = a.NDECDELREFUND,
                                                NDECFUTBROK = a.NDECFUTBROK,
                                                NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                                NDECFUTREFUND = a.NDECFUTREFUND,
                                                NDECOPTBROK = a.NDECOPTBROK,
                                                NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                                NDECOPTREFUND = a.NDECOPTREFUND,
                                                NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                                NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                                NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                                NDECCURROPTBROK = a.NDECCURROPTBROK,
                                                NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                                NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                                NDECGROSSBROK = a.NDECGROSSBROK,
                                                NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                                NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                                NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                                NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                                NDECPERCENTAGE = a.NDECPERCENTAGE,
                                                NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                                NJANNORMALBROK = b.NJANNORMALBROK,
                                                NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                                NJANNORMALREFUND = b.NJANNORMALREFUND,
                                                NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                                NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                                NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                                NJANDELREFUND = b.NJANDELREFUND,
                                                NJANFUTBROK = b.NJANFUTBROK,
                                                NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                                NJANFUTREFUND = b.NJANFUTREFUND,
                                                NJANOPTBROK = b.NJANOPTBROK,
                                                NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                                NJANOPTREFUND = b.NJANOPTREFUND,
                                                NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                                NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                                NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                                NJANCURROPTBROK = b.NJANCURROPTBROK,
                                                NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                                NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                                NJANGROSSBROK = b.NJANGROSSBROK,
                                                NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                                NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                                NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                                NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                                NJANPERCENTAGE = b.NJANPERCENTAGE,
                                                NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                                NFEBNORMALBROK = b.NFEBNORMALBROK,
                                                NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                                NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                                NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                                NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                                NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                                NFEBDELREFUND = b.NFEBDELREFUND,
                                                NFEBFUTBROK = b.NFEBFUTBROK,
                                                NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                                NFEBFUTREFUND = b.NFEBFUTREFUND,
                                                NFEBOPTBROK = b.NFEBOPTBROK,
                                                NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                                NFEBOPTREFUND = b.NFEBOPTREFUND,
                                                NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                                NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                                NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                                NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                                NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                                NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                                NFEBGROSSBROK = b.NFEBGROSSBROK,
                                                NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                                NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                                NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                                NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                                NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                                NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                                NMARNORMALBROK = b.NMARNORMALBROK,
                                                NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                                NMARNORMALREFUND = b.NMARNORMALREFUND,
                                                NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                                NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                                NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                                NMARDELREFUND = b.NMARDELREFUND,
                                                NMARFUTBROK = b.NMARFUTBROK,
                                                NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                                NMARFUTREFUND = b.NMARFUTREFUND,
                                                NMAROPTBROK = b.NMAROPTBROK,
                                                NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                                NMAROPTREFUND = b.NMAROPTREFUND,
                                                NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                                NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                                NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                                NMARCURROPTBROK = b.NMARCURROPTBROK,
                                                NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                                NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                                NMARGROSSBROK = b.NMARGROSSBROK,
                                                NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                                NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                                NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                                NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                                NMARPERCENTAGE = b.NMARPERCENTAGE,
                                                NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                                NGROSSTURNOVER = b.NGROSSTURNOVER,
                                                NGROSSBROK = b.NGROSSBROK,
                                                NSUBBROKERAGE = b.NSUBBROKERAGE,
                                                NINCLAMOUNT = b.NINCLAMOUNT,
                                                NNETBROKERAGE = b.NNETBROKERAGE,
                                                NPERCENTAGE = b.NPERCENTAGE,
                                                NNETPERCENTAGE = b.NNETPERCENTAGE
                                            }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loFamilyList.OrderBy(i => i.CFAMILYNAME).ToList();
                            // loSum is decompressed again from lo[0] rather than copied from
                            // loFamilyList. It therefore holds every row of the first set in
                            // server order, including rows the RowId join dropped. Its January to
                            // March and total columns are the first set's own values, not the
                            // lo[10] values shown in the grid.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[0].ListItem, "");
                        }
                        // Client grouping. Unlike the other groupings, rows are matched on
                        // CCLIENTCODE rather than RowId, and no client of lo[2] is dropped. Each
                        // one takes its later months from its match in lo[17], when there is one.
                        // The rows are sorted by CCLIENTNAME.
                        if (OptionType == "ClientBrok1120")
                        {
                            // The base list. Its row order is the order in which loClientList is
                            // built before sorting.
                            var loClientList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[2].ListItem, "");
                            // This set supplies December to March and the year totals for each
                            // client, looked up by client code.
                            var loDecList = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[17].ListItem, "");
                            // loClientList is not cleared at the top of the handler, so other
                            // options and failed replies leave the previous client rows in it.
                            // Here it starts empty and is filled one Add at a time. If an
                            // exception stops the loop part way, the field keeps the clients
                            // handled so far, and the last of them may have only some of its
                            // later-month fields copied from lo[17].
                            loClientList = new List<getFamilyCrossMonth>();
                            // The loop walks lo[2] only, once per row and in server order. An
                            // empty lo[2] gives an empty grid whatever lo[17] holds. A client that
                            // appears only in lo[17] never reaches the grid, because nothing
                            // iterates over lo[17]. With 3 rows in lo[2] and 5 in lo[17], the grid
                            // gets exactly 3 rows.
                            for (int i = 0; i < loClientList1.Count; i++)
                            {
                                // item is the lo[2] row object itself, and the same reference is
                                // added to loClientList. Every write below through loClientList[i]
                                // therefore also changes the row held in loClientList1. A null
                                // entry in lo[2] is still added, but reading its fields in the
                                // lookup lambda or in the CCLIENTNAME sort throws, and the handler
                                // ends in the catch block.
                                var item = loClientList1[i];
                                // Exactly one entry is added per pass, so loClientList[i] in the
                                // assignments below always refers to this item. Skipping the Add
                                // for any client would shift every later index onto the wrong row.
                                loClientList.Add(item);

                                // Each client in lo[2] is looked up in lo[17] by CCLIENTCODE. The
                                // first match wins, and any later duplicates in lo[17] are
                                // ignored. If there is no match, the client keeps its lo[2] values
                                // for every month and the totals. The search is a linear
                                // scan for every client, so 3,000 clients against 3,000 rows can
                                // take up to 9,000,000 comparisons.
                                var loSinClient = loDecList.Where(l => l.CCLIENTCODE == item.CCLIENTCODE).FirstOrDefault();
                                // A null result means no lo[17] row had an equal CCLIENTCODE, or
                                // lo[17] was empty. The continue skips only the copying: the Add
                                // above has already run, so the client is still shown with all its
                                // lo[2] values. For string codes, == is an exact, case-sensitive
                                // match, so "c01" does not match "C01". A client whose code is
                                // null matches the first lo[17] row whose code is also null.
                                if (loSinClient == null)
                                    continue;

                                // From December onward, the client's columns are overwritten with
                                // the lo[17] values. April to November keep the values from lo[2].
                                // This differs from the other groupings, which take December from
                                // their first set and only January to March from the second.
                                loClientList[i].NDECNORMALBROK = loSinClient.NDECNORMALBROK;
                                // The copy does not look at the value it copies. A zero or default
                                // in lo[17] overwrites a nonzero lo[2] value. With 1,200 in lo[2]
                                // and 0 in lo[17] for this client, the grid shows 0 for this
                                // December column.
                                loClientList[i].NDECNORMALTURNOVER = loSinClient.NDECNORMALTURNOVER;
                                loClientList[i].NDECNORMALREFUND = loSinClient.NDECNORMALREFUND;
                                // Whether a row's December trade count comes from lo[17] or from
                                // lo[2] depends on whether that client matched. One grid column
                                // can therefore mix sources row by row. With clients A matched and
                                // B unmatched, A shows lo[17]'s December and B shows lo[2]'s.
                                loClientList[i].NDECCLIENTTRADES = loSinClient.NDECCLIENTTRADES;
                                loClientList[i].NDECDELIVERYBROK = loSinClient.NDECDELIVERYBROK;
                                loClientList[i].NDECDELIVERYTURNOVER = loSinClient.NDECDELIVERYTURNOVER;
                                loClientList[i].NDECDELREFUND = loSinClient.NDECDELREFUND;
                                // The fields are copied one by one, not through the object
                                // initializer the joins use. A December property of the row type
                                // that is not named in this block keeps the lo[2] value for
                                // matched clients, rather than a default. A new December field
                                // shows the wrong month source until a line for it is added here.
                                loClientList[i].NDECFUTBROK = loSinClient.NDECFUTBROK;
                                loClientList[i].NDECFUTTURNOVER = loSinClient.NDECFUTTURNOVER;
                                loClientList[i].NDECFUTREFUND = loSinClient.NDECFUTREFUND;
                                // The grid source is still null at this point: it was cleared at
                                // the top and receives loClientList only after the loop ends. No
                                // row is on screen while its fields are part way through being
                                // overwritten, and the grid first sees each client after all of
                                // its copies have run.
                                loClientList[i].NDECOPTBROK = loSinClient.NDECOPTBROK;
                                loClientList[i].NDECOPTTURNOVER = loSinClient.NDECOPTTURNOVER;
                                loClientList[i].NDECOPTREFUND = loSinClient.NDECOPTREFUND;
                                // Each right-hand side reads loSinClient, and none of these lines
                                // assign to it. The order of the writes in this block therefore
                                // has no effect on the final row, and lines can be regrouped
                                // without changing the result.
                                loClientList[i].NDECCURRFUTBROK = loSinClient.NDECCURRFUTBROK;
                                loClientList[i].NDECCURRFUTTURNOVER = loSinClient.NDECCURRFUTTURNOVER;
                                loClientList[i].NDECCURRFUTREFUND = loSinClient.NDECCURRFUTREFUND;
                                loClientList[i].NDECCURROPTBROK = loSinClient.NDECCURROPTBROK;
                                loClientList[i].NDECCURROPTTURNOVER = loSinClient.NDECCURROPTTURNOVER;
                                loClientList[i].NDECCURROPTREFUND = loSinClient.NDECCURROPTREFUND;
                                // The gross value is copied as lo[17] sent it. It is not rebuilt
                                // from the normal, delivery, futures, options and currency fields
                                // above. After the copy, the gross figure and its parts agree only
                                // as far as lo[17]'s own row agrees with itself.
                                loClientList[i].NDECGROSSBROK = loSinClient.NDECGROSSBROK;
                                loClientList[i].NDECGROSSTURNOVER = loSinClient.NDECGROSSTURNOVER;
                                loClientList[i].NDECSUBBROKERAGE = loSinClient.NDECSUBBROKERAGE;
                                loClientList[i].NDECINCLAMOUNT = loSinClient.NDECINCLAMOUNT;
                                loClientList[i].NDECNETBROKERAGE = loSinClient.NDECNETBROKERAGE;
                                // Percentages are copied as stored values, with no division here.
                                // A matched client's December percentage is therefore lo[17]'s
                                // figure even where the brokerage and turnover copied above would
                                // give another ratio. A zero turnover cannot cause a divide error
                                // in this code.
                                loClientList[i].NDECPERCENTAGE = loSinClient.NDECPERCENTAGE;

                                // This closes the December block. Each month block copies the same
                                // 26 fields in the same order, so one client gets 4 × 26 + 7 = 111
                                // writes, and 2,000 clients give 222,000.
                                loClientList[i].NDECNETPERCENTAGE = loSinClient.NDECNETPERCENTAGE;
 
                                // January is copied from lo[17] with the same 26 fields as
                                // December.
                                loClientList[i].NJANNORMALBROK = loSinClient.NJANNORMALBROK;
                                // For January the client path agrees with the other groupings,
                                // which also take January to March from their second set. December
                                // is where clients differ from the others.
                                loClientList[i].NJANNORMALTURNOVER = loSinClient.NJANNORMALTURNOVER;
                                loClientList[i].NJANNORMALREFUND = loSinClient.NJANNORMALREFUND;
                                loClientList[i].NJANCLIENTTRADES = loSinClient.NJANCLIENTTRADES;
                                loClientList[i].NJANDELIVERYBROK = loSinClient.NJANDELIVERYBROK;
                                loClientList[i].NJANDELIVERYTURNOVER = loSinClient.NJANDELIVERYTURNOVER;
                                loClientList[i].NJANDELREFUND = loSinClient.NJANDELREFUND;
                                // Only CCLIENTCODE links the two rows. The sort key CCLIENTNAME,
                                // and every other identity field, is never copied from lo[17]. A
                                // client is therefore listed under its lo[2] name even when lo[17]
                                // carries a different spelling for the same code.
                                loClientList[i].NJANFUTBROK = loSinClient.NJANFUTBROK;
                                loClientList[i].NJANFUTTURNOVER = loSinClient.NJANFUTTURNOVER;
                                loClientList[i].NJANFUTREFUND = loSinClient.NJANFUTREFUND;
                                loClientList[i].NJANOPTBROK = loSinClient.NJANOPTBROK;
                                loClientList[i].NJANOPTTURNOVER = loSinClient.NJANOPTTURNOVER;
                                loClientList[i].NJANOPTREFUND = loSinClient.NJANOPTREFUND;
                                loClientList[i].NJANCURRFUTBROK = loSinClient.NJANCURRFUTBROK;
                                loClientList[i].NJANCURRFUTTURNOVER = loSinClient.NJANCURRFUTTURNOVER;
                                loClientList[i].NJANCURRFUTREFUND = loSinClient.NJANCURRFUTREFUND;
                                loClientList[i].NJANCURROPTBROK = loSinClient.NJANCURROPTBROK;
                                loClientList[i].NJANCURROPTTURNOVER = loSinClient.NJANCURROPTTURNOVER;
                                loClientList[i].NJANCURROPTREFUND = loSinClient.NJANCURROPTREFUND;
                                // Both sides of each assignment name the same property of the same
                                // type. Renaming a property in the row type stops this block from
                                // compiling until the line is updated, so a rename cannot silently
                                // drop a month field here.
                                loClientList[i].NJANGROSSBROK = loSinClient.NJANGROSSBROK;
                                loClientList[i].NJANGROSSTURNOVER = loSinClient.NJANGROSSTURNOVER;
                                loClientList[i].NJANSUBBROKERAGE = loSinClient.NJANSUBBROKERAGE;
                                loClientList[i].NJANINCLAMOUNT = loSinClient.NJANINCLAMOUNT;
                                loClientList[i].NJANNETBROKERAGE = loSinClient.NJANNETBROKERAGE;
                                loClientList[i].NJANPERCENTAGE = loSinClient.NJANPERCENTAGE;
                                loClientList[i].NJANNETPERCENTAGE = loSinClient.NJANNETPERCENTAGE;

                                // February is copied from lo[17].
                                loClientList[i].NFEBNORMALBROK = loSinClient.NFEBNORMALBROK;
                                // If the same CCLIENTCODE appears twice in lo[2], both rows find
                                // the same first lo[17] row and receive the same February values.
                                // The grid then shows two rows whose December to March columns are
                                // identical, while their April to November columns may still
                                // differ.
                                loClientList[i].NFEBNORMALTURNOVER = loSinClient.NFEBNORMALTURNOVER;
                                loClientList[i].NFEBNORMALREFUND = loSinClient.NFEBNORMALREFUND;
                                loClientList[i].NFEBCLIENTTRADES = loSinClient.NFEBCLIENTTRADES;
                                loClientList[i].NFEBDELIVERYBROK = loSinClient.NFEBDELIVERYBROK;
                                loClientList[i].NFEBDELIVERYTURNOVER = loSinClient.NFEBDELIVERYTURNOVER;
                                loClientList[i].NFEBDELREFUND = loSinClient.NFEBDELREFUND;
                                loClientList[i].NFEBFUTBROK = loSinClient.NFEBFUTBROK;
                                loClientList[i].NFEBFUTTURNOVER = loSinClient.NFEBFUTTURNOVER;
                                loClientList[i].NFEBFUTREFUND = loSinClient.NFEBFUTREFUND;
                                loClientList[i].NFEBOPTBROK = loSinClient.NFEBOPTBROK;
                                loClientList[i].NFEBOPTTURNOVER = loSinClient.NFEBOPTTURNOVER;
                                loClientList[i].NFEBOPTREFUND = loSinClient.NFEBOPTREFUND;
                                loClientList[i].NFEBCURRFUTBROK = loSinClient.NFEBCURRFUTBROK;
                                loClientList[i].NFEBCURRFUTTURNOVER = loSinClient.NFEBCURRFUTTURNOVER;
                                loClientList[i].NFEBCURRFUTREFUND = loSinClient.NFEBCURRFUTREFUND;
                                loClientList[i].NFEBCURROPTBROK = loSinClient.NFEBCURROPTBROK;
                                loClientList[i].NFEBCURROPTTURNOVER = loSinClient.NFEBCURROPTTURNOVER;
                                loClientList[i].NFEBCURROPTREFUND = loSinClient.NFEBCURROPTREFUND;
                                loClientList[i].NFEBGROSSBROK = loSinClient.NFEBGROSSBROK;
                                loClientList[i].NFEBGROSSTURNOVER = loSinClient.NFEBGROSSTURNOVER;
                                loClientList[i].NFEBSUBBROKERAGE = loSinClient.NFEBSUBBROKERAGE;
                                loClientList[i].NFEBINCLAMOUNT = loSinClient.NFEBINCLAMOUNT;
                                loClientList[i].NFEBNETBROKERAGE = loSinClient.NFEBNETBROKERAGE;
                                loClientList[i].NFEBPERCENTAGE = loSinClient.NFEBPERCENTAGE;
                                loClientList[i].NFEBNETPERCENTAGE = loSinClient.NFEBNETPERCENTAGE;

                                // March is copied from lo[17]. Together with December to February,
                                // this makes lo[17] the source for the last four months for
                                // clients.
                                loClientList[i].NMARNORMALBROK = loSinClient.NMARNORMALBROK;
                                // This is the last month block. For a matched client, December to
                                // March are now lo[17]'s values and April to November are lo[2]'s.
                                // If a client has 100 in each lo[2] month and 200 in each lo[17]
                                // month, the row shows 100 for eight months and 200 for four.
                                loClientList[i].NMARNORMALTURNOVER = loSinClient.NMARNORMALTURNOVER;
                                loClientList[i].NMARNORMALREFUND = loSinClient.NMARNORMALREFUND;
                                loClientList[i].NMARCLIENTTRADES = loSinClient.NMARCLIENTTRADES;
                                loClientList[i].NMARDELIVERYBROK = loSinClient.NMARDELIVERYBROK;
                                loClientList[i].NMARDELIVERYTURNOVER = loSinClient.NMARDELIVERYTURNOVER;
                                loClientList[i].NMARDELREFUND = loSinClient.NMARDELREFUND;
                                loClientList[i].NMARFUTBROK = loSinClient.NMARFUTBROK;
                                loClientList[i].NMARFUTTURNOVER = loSinClient.NMARFUTTURNOVER;
                                loClientList[i].NMARFUTREFUND = loSinClient.NMARFUTREFUND;
                                loClientList[i].NMAROPTBROK = loSinClient.NMAROPTBROK;
                                loClientList[i].NMAROPTTURNOVER = loSinClient.NMAROPTTURNOVER;
                                loClientList[i].NMAROPTREFUND = loSinClient.NMAROPTREFUND;
                                loClientList[i].NMARCURRFUTBROK = loSinClient.NMARCURRFUTBROK;
                                loClientList[i].NMARCURRFUTTURNOVER = loSinClient.NMARCURRFUTTURNOVER;
                                loClientList[i].NMARCURRFUTREFUND = loSinClient.NMARCURRFUTREFUND;
                                loClientList[i].NMARCURROPTBROK = loSinClient.NMARCURROPTBROK;
                                loClientList[i].NMARCURROPTTURNOVER = loSinClient.NMARCURROPTTURNOVER;
                                loClientList[i].NMARCURROPTREFUND = loSinClient.NMARCURROPTREFUND;
                                loClientList[i].NMARGROSSBROK = loSinClient.NMARGROSSBROK;
                                loClientList[i].NMARGROSSTURNOVER = loSinClient.NMARGROSSTURNOVER;
                                loClientList[i].NMARSUBBROKERAGE = loSinClient.NMARSUBBROKERAGE;
                                loClientList[i].NMARINCLAMOUNT = loSinClient.NMARINCLAMOUNT;
                                loClientList[i].NMARNETBROKERAGE = loSinClient.NMARNETBROKERAGE;
                                loClientList[i].NMARPERCENTAGE = loSinClient.NMARPERCENTAGE;
                                loClientList[i].NMARNETPERCENTAGE = loSinClient.NMARNETPERCENTAGE;

                                // The year totals come from lo[17] as sent. They are not added up
                                // from the twelve monthly columns, so if the server's totals
                                // differ from the month sum, the grid shows the server's totals.
                                loClientList[i].NGROSSTURNOVER = loSinClient.NGROSSTURNOVER;
                                // The total shown is lo[17]'s own value, while eight of the twelve
                                // monthly columns come from lo[2]. Adding the visible months can
                                // therefore give a different figure. Eight months of 100 from
                                // lo[2] and four of 200 from lo[17] sum to 1,600 on screen. If
                                // lo[17]'s total was built from its own twelve months of 200, the
                                // grid still shows 2,400.
                                loClientList[i].NGROSSBROK = loSinClient.NGROSSBROK;
                                loClientList[i].NSUBBROKERAGE = loSinClient.NSUBBROKERAGE;
                                loClientList[i].NINCLAMOUNT = loSinClient.NINCLAMOUNT;
                                // The net figure is copied like the other totals and is not
                                // computed from the gross, sub-brokerage and included-amount
                                // values written just above. Whatever relation lo[17] keeps among
                                // them is carried over unchanged.
                                loClientList[i].NNETBROKERAGE = loSinClient.NNETBROKERAGE;
                                loClientList[i].NPERCENTAGE = loSinClient.NPERCENTAGE;
                                // This is the last write for a matched client. An unmatched client
                                // keeps the totals from lo[2]. The joined groupings never show
                                // totals from their first set, so unmatched clients are the only
                                // rows in this handler whose totals come from a first set.
                                loClientList[i].NNETPERCENTAGE = loSinClient.NNETPERCENTAGE;
                            }
                     
                            ((DataControlBase)grConCrossMonth).ItemsSource = loClientList.OrderBy(i => i.CCLIENTNAME).ToList();
                            // loSum is read again from lo[2].ListItem instead of taken from
                            // loClientList. It holds every client of the first set in server order
                            // and does not come from the merged rows bound to the grid.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[2].ListItem, "");
                        }
                        // Introducer grouping. lo[3] supplies identity and April to December,
                        // lo[14] supplies January to March and the year totals. Rows are sorted by
                        // CINTRODUCERNAME, and loSum is filled from lo[3].
                        if (OptionType == "Introducer1988")
                        {
                            // Despite its name, loIntroList2 is the first side of the join, taken
                            // from lo[3].
                            var loIntroList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[3].ListItem, "");
                            // loIntroList1 is the second side, taken from lo[14].
                            var loIntroList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[14].ListItem, "");
                            // loIntroList is not reset at the top of the handler, so other options
                            // and failed replies leave the previous introducer rows in it. Here it
                            // is emptied before the join. If the query throws, the field stays
                            // empty while the handler ends in the catch block. Otherwise the next
                            // statement replaces it.
                            loIntroList = new List<getFamilyCrossMonth>();

                            // This is the same RowId filter over the cross product. An introducer
                            // is shown only when both sets hold its RowId.
                            loIntroList = (from a in loIntroList2
                                            from b in loIntroList1
                                            where a.RowId == b.RowId
                                            select new getFamilyCrossMonth
                                            {
                                                // The introducer row carries introducer, branch,
                                                // region and zone identity and NINTROCLIENTS from
                                                // the first set. Properties not named in this
                                                // initializer stay at their defaults in the merged
                                                // row.
                                                CINTRODUCERNAME = a.CINTRODUCERNAME,
                                                CINTRODUCERCODE = a.CINTRODUCERCODE,
                                                CBRANCHCODE = a.CBRANCHCODE,
                                                CBRANCHNAME = a.CBRANCHNAME,
                                                CROCODE = a.CROCODE,
                                                CRONAME = a.CRONAME,
                                                CZOCODE = a.CZOCODE,
                                                CZONAME = a.CZONAME,
                                                NINTROCLIENTS = a.NINTROCLIENTS,
                                                CEXCHLEVEL = a.CEXCHLEVEL,
                                                CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                                NAPRNORMALBROK = a.NAPRNORMALBROK,
                                                NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                                NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                                NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                                NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                                NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                                NAPRDELREFUND = a.NAPRDELREFUND,
                                                NAPRFUTBROK = a.NAPRFUTBROK,
                                                NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                                NAPRFUTREFUND = a.NAPRFUTREFUND,
                                                NAPROPTBROK = a.NAPROPTBROK,
                                                NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                                NAPROPTREFUND = a.NAPROPTREFUND,
                                                NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                                NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                                NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                                NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                                NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                                NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                                NAPRGROSSBROK = a.NAPRGROSSBROK,
                                                NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                                NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                                NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                                NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                                NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                                NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                                NMAYNORMALBROK = a.NMAYNORMALBROK,
                                                NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                                NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                                NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                                NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                                NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                                NMAYDELREFUND = a.NMAYDELREFUND,
                                                NMAYFUTBROK = a.NMAYFUTBROK,
                                                NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                                NMAYFUTREFUND = a.NMAYFUTREFUND,
                                                NMAYOPTBROK = a.NMAYOPTBROK,
                                                NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                                NMAYOPTREFUND = a.NMAYOPTREFUND,
                                                NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                                NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                                NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                                NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                                NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                                NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                                NMAYGROSSBROK = a.NMAYGROSSBROK,
                                                NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                                NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                                NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                                NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                                NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                                NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                                NJUNNORMALBROK = a.NJUNNORMALBROK,
                                                NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                                NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                                NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                                NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                                NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                                NJUNDELREFUND = a.NJUNDELREFUND,
                                                NJUNFUTBROK = a.NJUNFUTBROK,
                                                NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                                NJUNFUTREFUND = a.NJUNFUTREFUND,
                                                NJUNOPTBROK = a.NJUNOPTBROK,
                                                NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                                NJUNOPTREFUND = a.NJUNOPTREFUND,
                                                NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                                NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                                NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                                NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                                NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                                NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                                NJUNGROSSBROK = a.NJUNGROSSBROK,
                                                NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                                NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                                NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                                NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                                NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                                NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                                NJULNORMALBROK = a.NJULNORMALBROK,
                                                NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                                NJULNORMALREFUND = a.NJULNORMALREFUND,
                                                NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                                NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                                NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                                NJULDELREFUND = a.NJULDELREFUND,
                                                NJULFUTBROK = a.NJULFUTBROK,
                                                NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                                NJULFUTREFUND = a.NJULFUTREFUND,
                                                NJULOPTBROK = a.NJULOPTBROK,
                                                NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                                NJULOPTREFUND = a.NJULOPTREFUND,
                                                NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                                NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                                NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                                NJULCURROPTBROK = a.NJULCURROPTBROK,
                                                NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                                NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                                NJULGROSSBROK = a.NJULGROSSBROK,
                                                NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                                NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                                NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                                NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                                NJULPERCENTAGE = a.NJULPERCENTAGE,
                                                NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                                NAUGNORMALBROK = a.NAUGNORMALBROK,
                                                NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                                NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                                NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                                NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                                NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                                NAUGDELREFUND = a.NAUGDELREFUND,
                                                NAUGFUTBROK = a.NAUGFUTBROK,
                                                NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                                NAUGFUTREFUND = a.NAUGFUTREFUND,
                                                NAUGOPTBROK = a.NAUGOPTBROK,
                                                NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                                NAUGOPTREFUND = a.NAUGOPTREFUND,
                                                NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                                NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                                NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                                NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                                NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                                NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                                NAUGGROSSBROK = a.NAUGGROSSBROK,
                                                NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                                NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                                NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                                NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                                NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                                NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                                NSEPNORMALBROK = a.NSEPNORMALBROK,
                                                NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                                NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                                NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                                NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                                NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                                NSEPDELREFUND = a.NSEPDELREFUND,
                                                NSEPFUTBROK = a.NSEPFUTBROK,
                                                NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                                NSEPFUTREFUND = a.NSEPFUTREFUND,
                                                NSEPOPTBROK = a.NSEPOPTBROK,
                                                NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                                NSEPOPTREFUND = a.NSEPOPTREFUND,
                                                NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                                NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                                NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                                NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                                NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                                NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                                NSEPGROSSBROK = a.NSEPGROSSBROK,
                                                NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                                NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                                NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                                NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                                NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                                NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                                NOCTNORMALBROK = a.NOCTNORMALBROK,
                                                NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                                NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                                NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                                NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                                NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                                NOCTDELREFUND = a.NOCTDELREFUND,
                                                NOCTFUTBROK = a.NOCTFUTBROK,
                                                NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                                NOCTFUTREFUND = a.NOCTFUTREFUND,
                                                NOCTOPTBROK = a.NOCTOPTBROK,
                                                NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                                NOCTOPTREFUND = a.NOCTOPTREFUND,
                                                NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                                NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                                NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                                NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                                NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                                NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                                NOCTGROSSBROK = a.NOCTGROSSBROK,
                                                NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                                NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                                NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                                NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                                NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                                NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                                NNOVNORMALBROK = a.NNOVNORMALBROK,
                                                NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                                NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                                NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                                NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                                NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                                NNOVDELREFUND = a.NNOVDELREFUND,
                                                NNOVFUTBROK = a.NNOVFUTBROK,
                                                NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                                NNOVFUTREFUND = a.NNOVFUTREFUND,
                                                NNOVOPTBROK = a.NNOVOPTBROK,
                                                NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                                NNOVOPTREFUND = a.NNOVOPTREFUND,
                                                NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                                NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                                NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                                NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                                NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                                NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                                NNOVGROSSBROK = a.NNOVGROSSBROK,
                                                NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                                NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                                NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                                NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                                NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                                NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                                NDECNORMALBROK = a.NDECNORMALBROK,
                                                NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                                NDECNORMALREFUND = a.NDECNORMALREFUND,
                                                NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                                NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                                NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                                NDECDELREFUND = a.NDECDELREFUND,
                                                NDECFUTBROK = a.NDECFUTBROK,
                                                NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                                NDECFUTREFUND = a.NDECFUTREFUND,
                                                NDECOPTBROK = a.NDECOPTBROK,
                                                NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                                NDECOPTREFUND = a.NDECOPTREFUND,
                                                NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                                NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                                NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                                NDECCURROPTBROK = a.NDECCURROPTBROK,
                                                NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                                NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                                NDECGROSSBROK = a.NDECGROSSBROK,
                                                NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                                NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                                NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                                NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                                NDECPERCENTAGE = a.NDECPERCENTAGE,
                                                NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                                NJANNORMALBROK = b.NJANNORMALBROK,
                                                NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                                NJANNORMALREFUND = b.NJANNORMALREFUND,
                                                NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                                NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                                NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                                NJANDELREFUND = b.NJANDELREFUND,
                                                NJANFUTBROK = b.NJANFUTBROK,
                                                NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                                NJANFUTREFUND = b.NJANFUTREFUND,
                                                NJANOPTBROK = b.NJANOPTBROK,
                                                NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                                NJANOPTREFUND = b.NJANOPTREFUND,
                                                NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                                NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                                NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                                NJANCURROPTBROK = b.NJANCURROPTBROK,
                                                NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                                NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                                NJANGROSSBROK = b.NJANGROSSBROK,
                                                NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                                NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                                NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                                NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                                NJANPERCENTAGE = b.NJANPERCENTAGE,
                                                NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                                NFEBNORMALBROK = b.NFEBNORMALBROK,
                                                NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                                NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                                NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                                NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                                NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                                NFEBDELREFUND = b.NFEBDELREFUND,
                                                NFEBFUTBROK = b.NFEBFUTBROK,
                                                NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                                NFEBFUTREFUND = b.NFEBFUTREFUND,
                                                NFEBOPTBROK = b.NFEBOPTBROK,
                                                NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                                NFEBOPTREFUND = b.NFEBOPTREFUND,
                                                NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                                NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                                NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                                NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                                NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                                NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                                NFEBGROSSBROK = b.NFEBGROSSBROK,
                                                NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                                NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                                NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                                NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                                NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                                NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                                NMARNORMALBROK = b.NMARNORMALBROK,
                                                NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                                NMARNORMALREFUND = b.NMARNORMALREFUND,
                                                NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                                NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                                NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                                NMARDELREFUND = b.NMARDELREFUND,
                                                NMARFUTBROK = b.NMARFUTBROK,
                                                NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                                NMARFUTREFUND = b.NMARFUTREFUND,
                                                NMAROPTBROK = b.NMAROPTBROK,
                                                NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                                NMAROPTREFUND = b.NMAROPTREFUND,
                                                NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                                NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                                NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                                NMARCURROPTBROK = b.NMARCURROPTBROK,
                                                NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                                NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                                NMARGROSSBROK = b.NMARGROSSBROK,
                                                NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                                NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                                NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                                NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                                NMARPERCENTAGE = b.NMARPERCENTAGE,
                                                NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                                NGROSSTURNOVER = b.NGROSSTURNOVER,
                                                NGROSSBROK = b.NGROSSBROK,
                                                NSUBBROKERAGE = b.NSUBBROKERAGE,
                                                NINCLAMOUNT = b.NINCLAMOUNT,
                                                NNETBROKERAGE = b.NNETBROKERAGE,
                                                NPERCENTAGE = b.NPERCENTAGE,
                                                NNETPERCENTAGE = b.NNETPERCENTAGE
                                            }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loIntroList.OrderBy(i => i.CINTRODUCERNAME).ToList();
                            // loSum is decompressed again from lo[3], so it keeps every introducer
                            // of the first set, including those the join dropped, with the first
                            // set's own January to March values.
                            loSum=DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[3].ListItem, "");
                        }
                        // Team-leader grouping. lo[4] supplies identity and April to December,
                        // lo[15] supplies January to March and the year totals. Rows are sorted by
                        // CTEAMLEADERNAME, and loSum is filled from lo[4].
                        if (OptionType == "Teambrok1992")
                        {
                            
                            // The first side of the join and the source of loSum.
                            var loTeamList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[4].ListItem, "");
                            // The second side. Only its January to March and total columns are
                            // used.
                            var  loTeamList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[15].ListItem, "");
                            // loTeamList keeps the last team-leader rows through any reply that
                            // does not reach this block, because it is not cleared at the top.
                            // Here it is emptied, then replaced on the next statement. With RowIds
                            // {5, 5} in lo[4] and {5} in lo[15], the join gives two rows. OrderBy
                            // is stable, so two rows with the same CTEAMLEADERNAME stay next to
                            // each other in join order.
                            loTeamList = new List<getFamilyCrossMonth>();

                            // A team leader appears only when both sets share its RowId. Duplicate
                            // RowIds in lo[15] give duplicate grid rows.
                            loTeamList = (from a in loTeamList1
                                           from b in loTeamList2
                                           where a.RowId == b.RowId
                                           select new getFamilyCrossMonth
                                           {
                                               // The team-leader row carries team leader, branch,
                                               // region and zone identity and NTEAMCLIENTS from the
                                               // first set. Properties not named here stay at their
                                               // defaults, so a new column must be listed here as
                                               // well as in the other groupings.
                                               CTEAMLEADERCODE = a.CTEAMLEADERCODE,
                                               CTEAMLEADERNAME = a.CTEAMLEADERNAME,
                                               CBRANCHCODE = a.CBRANCHCODE,
                                               CBRANCHNAME = a.CBRANCHNAME,
                                               CROCODE = a.CROCODE,
                                               CRONAME = a.CRONAME,
                                               CZOCODE = a.CZOCODE,
                                               CZONAME = a.CZONAME,
                                               NTEAMCLIENTS = a.NTEAMCLIENTS,
                                               CEXCHLEVEL = a.CEXCHLEVEL,
                                               CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                               NAPRNORMALBROK = a.NAPRNORMALBROK,
                                               NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                               NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                               NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                               NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                               NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                               NAPRDELREFUND = a.NAPRDELREFUND,
                                               NAPRFUTBROK = a.NAPRFUTBROK,
                                               NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                               NAPRFUTREFUND = a.NAPRFUTREFUND,
                                               NAPROPTBROK = a.NAPROPTBROK,
                                               NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                               NAPROPTREFUND = a.NAPROPTREFUND,
                                               NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                               NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                               NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                               NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                               NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                               NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                               NAPRGROSSBROK = a.NAPRGROSSBROK,
                                               NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                               NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                               NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                               NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                               NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                               NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                               NMAYNORMALBROK = a.NMAYNORMALBROK,
                                               NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                               NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                               NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                               NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                               NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                               NMAYDELREFUND = a.NMAYDELREFUND,
                                               NMAYFUTBROK = a.NMAYFUTBROK,
                                               NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                               NMAYFUTREFUND = a.NMAYFUTREFUND,
                                               NMAYOPTBROK = a.NMAYOPTBROK,
                                               NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                               NMAYOPTREFUND = a.NMAYOPTREFUND,
                                               NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                               NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                               NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                               NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                               NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                               NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                               NMAYGROSSBROK = a.NMAYGROSSBROK,
                                               NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                               NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                               NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                               NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                               NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                               NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                               NJUNNORMALBROK = a.NJUNNORMALBROK,
                                               NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                               NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                               NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                               NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                               NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                               NJUNDELREFUND = a.NJUNDELREFUND,
                                               NJUNFUTBROK = a.NJUNFUTBROK,
                                               NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                               NJUNFUTREFUND = a.NJUNFUTREFUND,
                                               NJUNOPTBROK = a.NJUNOPTBROK,
                                               NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                               NJUNOPTREFUND = a.NJUNOPTREFUND,
                                               NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                               NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                               NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                               NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                               NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                               NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                               NJUNGROSSBROK = a.NJUNGROSSBROK,
                                               NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                               NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                               NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                               NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                               NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                               NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                               NJULNORMALBROK = a.NJULNORMALBROK,
                                               NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                               NJULNORMALREFUND = a.NJULNORMALREFUND,
                                               NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                               NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                               NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                               NJULDELREFUND = a.NJULDELREFUND,
                                               NJULFUTBROK = a.NJULFUTBROK,
                                               NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                               NJULFUTREFUND = a.NJULFUTREFUND,
                                               NJULOPTBROK = a.NJULOPTBROK,
                                               NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                               NJULOPTREFUND = a.NJULOPTREFUND,
                                               NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                               NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                               NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                               NJULCURROPTBROK = a.NJULCURROPTBROK,
                                               NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                               NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                               NJULGROSSBROK = a.NJULGROSSBROK,
                                               NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                               NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                               NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                               NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                               NJULPERCENTAGE = a.NJULPERCENTAGE,
                                               NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                               NAUGNORMALBROK = a.NAUGNORMALBROK,
                                               NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                               NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                               NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                               NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                               NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                               NAUGDELREFUND = a.NAUGDELREFUND,
                                               NAUGFUTBROK = a.NAUGFUTBROK,
                                               NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                               NAUGFUTREFUND = a.NAUGFUTREFUND,
                                               NAUGOPTBROK = a.NAUGOPTBROK,
                                               NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                               NAUGOPTREFUND = a.NAUGOPTREFUND,
                                               NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                               NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                               NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                               NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                               NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                               NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                               NAUGGROSSBROK = a.NAUGGROSSBROK,
                                               NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                               NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                               NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                               NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                               NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                               NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                               NSEPNORMALBROK = a.NSEPNORMALBROK,
                                               NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                               NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                               NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                               NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                               NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                               NSEPDELREFUND = a.NSEPDELREFUND,
                                               NSEPFUTBROK = a.NSEPFUTBROK,
                                               NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                               NSEPFUTREFUND = a.NSEPFUTREFUND,
                                               NSEPOPTBROK = a.NSEPOPTBROK,
                                               NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                               NSEPOPTREFUND = a.NSEPOPTREFUND,
                                               NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                               NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                               NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                               NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                               NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                               NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                               NSEPGROSSBROK = a.NSEPGROSSBROK,
                                               NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                               NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                               NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                               NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                               NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                               NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                               NOCTNORMALBROK = a.NOCTNORMALBROK,
                                               NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                               NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                               NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                               NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                               NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                               NOCTDELREFUND = a.NOCTDELREFUND,
                                               NOCTFUTBROK = a.NOCTFUTBROK,
                                               NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                               NOCTFUTREFUND = a.NOCTFUTREFUND,
                                               NOCTOPTBROK = a.NOCTOPTBROK,
                                               NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                               NOCTOPTREFUND = a.NOCTOPTREFUND,
                                               NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                               NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                               NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                               NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                               NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                               NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                               NOCTGROSSBROK = a.NOCTGROSSBROK,
                                               NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                               NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                               NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                               NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                               NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                               NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                               NNOVNORMALBROK = a.NNOVNORMALBROK,
                                               NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                               NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                               NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                               NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                               NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                               NNOVDELREFUND = a.NNOVDELREFUND,
                                               NNOVFUTBROK = a.NNOVFUTBROK,
                                               NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                               NNOVFUTREFUND = a.NNOVFUTREFUND,
                                               NNOVOPTBROK = a.NNOVOPTBROK,
                                               NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                               NNOVOPTREFUND = a.NNOVOPTREFUND,
                                               NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                               NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                               NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                               NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                               NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                               NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                               NNOVGROSSBROK = a.NNOVGROSSBROK,
                                               NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                               NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                               NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                               NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                               NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                               NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                               NDECNORMALBROK = a.NDECNORMALBROK,
                                               NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                               NDECNORMALREFUND = a.NDECNORMALREFUND,
                                               NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                               NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                               NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                               NDECDELREFUND = a.NDECDELREFUND,
                                               NDECFUTBROK = a.NDECFUTBROK,
                                               NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                               NDECFUTREFUND = a.NDECFUTREFUND,
                                               NDECOPTBROK = a.NDECOPTBROK,
                                               NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                               NDECOPTREFUND = a.NDECOPTREFUND,
                                               NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                               NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                               NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                               NDECCURROPTBROK = a.NDECCURROPTBROK,
                                               NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                               NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                               NDECGROSSBROK = a.NDECGROSSBROK,
                                               NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                               NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                               NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                               NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                               NDECPERCENTAGE = a.NDECPERCENTAGE,
                                               NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                               NJANNORMALBROK = b.NJANNORMALBROK,
                                               NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                               NJANNORMALREFUND = b.NJANNORMALREFUND,
                                               NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                               NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                               NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                               NJANDELREFUND = b.NJANDELREFUND,
                                               NJANFUTBROK = b.NJANFUTBROK,
                                               NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                               NJANFUTREFUND = b.NJANFUTREFUND,
                                               NJANOPTBROK = b.NJANOPTBROK,
                                               NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                               NJANOPTREFUND = b.NJANOPTREFUND,
                                               NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                               NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                               NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                               NJANCURROPTBROK = b.NJANCURROPTBROK,
                                               NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                               NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                               NJANGROSSBROK = b.NJANGROSSBROK,
                                               NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                               NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                               NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                               NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                               NJANPERCENTAGE = b.NJANPERCENTAGE,
                                               NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                               NFEBNORMALBROK = b.NFEBNORMALBROK,
                                               NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                               NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                               NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                               NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                               NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                               NFEBDELREFUND = b.NFEBDELREFUND,
                                               NFEBFUTBROK = b.NFEBFUTBROK,
                                               NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                               NFEBFUTREFUND = b.NFEBFUTREFUND,
                                               NFEBOPTBROK = b.NFEBOPTBROK,
                                               NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                               NFEBOPTREFUND = b.NFEBOPTREFUND,
                                               NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                               NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                               NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                               NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                               NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                               NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                               NFEBGROSSBROK = b.NFEBGROSSBROK,
                                               NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                               NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                               NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                               NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                               NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                               NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                               NMARNORMALBROK = b.NMARNORMALBROK,
                                               NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                               NMARNORMALREFUND = b.NMARNORMALREFUND,
                                               NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                               NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                               NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                               NMARDELREFUND = b.NMARDELREFUND,
                                               NMARFUTBROK = b.NMARFUTBROK,
                                               NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                               NMARFUTREFUND = b.NMARFUTREFUND,
                                               NMAROPTBROK = b.NMAROPTBROK,
                                               NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                               NMAROPTREFUND = b.NMAROPTREFUND,
                                               NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                               NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                               NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                               NMARCURROPTBROK = b.NMARCURROPTBROK,
                                               NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                               NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                               NMARGROSSBROK = b.NMARGROSSBROK,
                                               NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                               NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                               NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                               NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                               NMARPERCENTAGE = b.NMARPERCENTAGE,
                                               NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                               NGROSSTURNOVER = b.NGROSSTURNOVER,
                                               NGROSSBROK = b.NGROSSBROK,
                                               NSUBBROKERAGE = b.NSUBBROKERAGE,
                                               NINCLAMOUNT = b.NINCLAMOUNT,
                                               NNETBROKERAGE = b.NNETBROKERAGE,
                                               NPERCENTAGE = b.NPERCENTAGE,
                                               NNETPERCENTAGE = b.NNETPERCENTAGE
                                           }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loTeamList.OrderBy(i => i.CTEAMLEADERNAME).ToList();
                            // loSum comes from lo[4] alone, so it is not the same row set as the
                            // grid when the join dropped or duplicated rows.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[4].ListItem, "");
                        }
                        // Dealer grouping. lo[5] supplies identity and April to December, lo[13]
                        // supplies January to March and the year totals. Rows are sorted by
                        // CDEALERNAME, and loSum is filled from lo[5].
                        if (OptionType == "DealerBrok1371")
                        {
                            // The first side of the join and the source of loSum.
                            var loDealerList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[5].ListItem, "");
                            // The second side. Only its January to March and total columns reach
                            // the grid.
                            var loDealerList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[13].ListItem, "");
                            // loDealerList keeps the previous dealer rows through other options
                            // and failed replies, because it is not cleared at the top. Here it is
                            // emptied before the join. The dealer rows use the same client-count
                            // property, NTEAMCLIENTS, as the team-leader rows. A grid or summary
                            // that reads NTEAMCLIENTS therefore gets the dealer count for this
                            // option and the team count for the team option.
                            loDealerList = new List<getFamilyCrossMonth>();

                            // A dealer appears only when both sets hold its RowId. With 400
                            // dealers on each side, the filter makes 160,000 comparisons.
                            loDealerList = (from a in loDealerList1
                                          from b in loDealerList2
                                          where a.RowId == b.RowId
                                          select new getFamilyCrossMonth
                                          {
                                              // The dealer row carries dealer, branch, region and
                                              // zone identity from the first set. Its client count
                                              // is copied through NTEAMCLIENTS, so a grid column
                                              // for the dealer client count has to read that
                                              // property. Properties not named here stay at their
                                              // defaults.
                                              CDEALERCODE = a.CDEALERCODE,
                                              CDEALERNAME = a.CDEALERNAME,
                                              CBRANCHCODE = a.CBRANCHCODE,
                                              CBRANCHNAME = a.CBRANCHNAME,
                                              CROCODE = a.CROCODE,
                                              CRONAME = a.CRONAME,
                                              CZOCODE = a.CZOCODE,
                                              CZONAME = a.CZONAME,
                                              NTEAMCLIENTS = a.NTEAMCLIENTS,
                                              CEXCHLEVEL = a.CEXCHLEVEL,
                                              CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                              NAPRNORMALBROK = a.NAPRNORMALBROK,
                                              NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                              NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                              NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                              NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                              NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                              NAPRDELREFUND = a.NAPRDELREFUND,
                                              NAPRFUTBROK = a.NAPRFUTBROK,
                                              NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                              NAPRFUTREFUND = a.NAPRFUTREFUND,
                                              NAPROPTBROK = a.NAPROPTBROK,
                                              NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                              NAPROPTREFUND = a.NAPROPTREFUND,
                                              NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                              NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                              NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                              NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                              NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                              NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                              NAPRGROSSBROK = a.NAPRGROSSBROK,
                                              NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                              NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                              NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                              NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                              NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                              NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                              NMAYNORMALBROK = a.NMAYNORMALBROK,
                                              NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                              NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                              NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                              NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                              NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                              NMAYDELREFUND = a.NMAYDELREFUND,
                                              NMAYFUTBROK = a.NMAYFUTBROK,
                                              NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                              NMAYFUTREFUND = a.NMAYFUTREFUND,
                                              NMAYOPTBROK = a.NMAYOPTBROK,
                                              NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                              NMAYOPTREFUND = a.NMAYOPTREFUND,
                                              NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                              NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                              NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                              NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                              NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                              NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                              NMAYGROSSBROK = a.NMAYGROSSBROK,
                                              NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                              NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                              NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                              NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                              NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                              NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                              NJUNNORMALBROK = a.NJUNNORMALBROK,
                                              NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                              NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                              NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                              NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                              NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                              NJUNDELREFUND = a.NJUNDELREFUND,
                                              NJUNFUTBROK = a.NJUNFUTBROK,
                                              NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                              NJUNFUTREFUND = a.NJUNFUTREFUND,
                                              NJUNOPTBROK = a.NJUNOPTBROK,
                                              NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                              NJUNOPTREFUND = a.NJUNOPTREFUND,
                                              NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                              NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                              NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                              NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                              NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                              NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                              NJUNGROSSBROK = a.NJUNGROSSBROK,
                                              NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                              NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                              NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                              NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                              NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                              NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                              NJULNORMALBROK = a.NJULNORMALBROK,
                                              NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                              NJULNORMALREFUND = a.NJULNORMALREFUND,
                                              NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                              NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                              NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                              NJULDELREFUND = a.NJULDELREFUND,
                                              NJULFUTBROK = a.NJULFUTBROK,
                                              NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                              NJULFUTREFUND = a.NJULFUTREFUND,
                                              NJULOPTBROK = a.NJULOPTBROK,
                                              NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                              NJULOPTREFUND = a.NJULOPTREFUND,
                                              NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                              NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                              NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                              NJULCURROPTBROK = a.NJULCURROPTBROK,
                                              NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                              NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                              NJULGROSSBROK = a.NJULGROSSBROK,
                                              NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                              NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                              NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                              NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                              NJULPERCENTAGE = a.NJULPERCENTAGE,
                                              NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                              NAUGNORMALBROK = a.NAUGNORMALBROK,
                                              NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                              NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                              NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                              NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                              NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                              NAUGDELREFUND = a.NAUGDELREFUND,
                                              NAUGFUTBROK = a.NAUGFUTBROK,
                                              NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                              NAUGFUTREFUND = a.NAUGFUTREFUND,
                                              NAUGOPTBROK = a.NAUGOPTBROK,
                                              NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                              NAUGOPTREFUND = a.NAUGOPTREFUND,
                                              NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                              NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                              NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                              NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                              NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                              NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                              NAUGGROSSBROK = a.NAUGGROSSBROK,
                                              NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                              NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                              NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                              NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                              NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                              NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                              NSEPNORMALBROK = a.NSEPNORMALBROK,
                                              NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                              NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                              NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                              NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                              NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                              NSEPDELREFUND = a.NSEPDELREFUND,
                                              NSEPFUTBROK = a.NSEPFUTBROK,
                                              NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                              NSEPFUTREFUND = a.NSEPFUTREFUND,
                                              NSEPOPTBROK = a.NSEPOPTBROK,
                                              NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                              NSEPOPTREFUND = a.NSEPOPTREFUND,
                                              NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                              NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                              NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                              NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                              NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                              NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                              NSEPGROSSBROK = a.NSEPGROSSBROK,
                                              NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                              NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                              NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                              NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                              NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                              NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                              NOCTNORMALBROK = a.NOCTNORMALBROK,
                                              NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                              NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                              NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                              NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                              NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                              NOCTDELREFUND = a.NOCTDELREFUND,
                                              NOCTFUTBROK = a.NOCTFUTBROK,
                                              NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                              NOCTFUTREFUND = a.NOCTFUTREFUND,
                                              NOCTOPTBROK = a.NOCTOPTBROK,
                                              NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                              NOCTOPTREFUND = a.NOCTOPTREFUND,
                                              NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                              NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                              NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                              NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                              NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                              NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                              NOCTGROSSBROK = a.NOCTGROSSBROK,
                                              NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                              NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                              NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                              NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                              NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                              NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                              NNOVNORMALBROK = a.NNOVNORMALBROK,
                                              NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                              NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                              NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                              NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                              NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                              NNOVDELREFUND = a.NNOVDELREFUND,
                                              NNOVFUTBROK = a.NNOVFUTBROK,
                                              NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                              NNOVFUTREFUND = a.NNOVFUTREFUND,
                                              NNOVOPTBROK = a.NNOVOPTBROK,
                                              NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                              NNOVOPTREFUND = a.NNOVOPTREFUND,
                                              NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                              NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                              NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                              NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                              NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                              NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                              NNOVGROSSBROK = a.NNOVGROSSBROK,
                                              NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                              NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                              NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                              NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                              NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                              NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                              NDECNORMALBROK = a.NDECNORMALBROK,
                                              NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                              NDECNORMALREFUND = a.NDECNORMALREFUND,
                                              NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                              NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                              NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                              NDECDELREFUND = a.NDECDELREFUND,
                                              NDECFUTBROK = a.NDECFUTBROK,
                                              NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                              NDECFUTREFUND = a.NDECFUTREFUND,
                                              NDECOPTBROK = a.NDECOPTBROK,
                                              NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                              NDECOPTREFUND = a.NDECOPTREFUND,
                                              NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                              NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                              NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                              NDECCURROPTBROK = a.NDECCURROPTBROK,
                                              NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                              NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                              NDECGROSSBROK = a.NDECGROSSBROK,
                                              NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                              NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                              NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                              NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                              NDECPERCENTAGE = a.NDECPERCENTAGE,
                                              NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                              NJANNORMALBROK = b.NJANNORMALBROK,
                                              NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                              NJANNORMALREFUND = b.NJANNORMALREFUND,
                                              NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                              NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                              NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                              NJANDELREFUND = b.NJANDELREFUND,
                                              NJANFUTBROK = b.NJANFUTBROK,
                                              NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                              NJANFUTREFUND = b.NJANFUTREFUND,
                                              NJANOPTBROK = b.NJANOPTBROK,
                                              NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                              NJANOPTREFUND = b.NJANOPTREFUND,
                                              NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                              NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                              NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                              NJANCURROPTBROK = b.NJANCURROPTBROK,
                                              NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                              NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                              NJANGROSSBROK = b.NJANGROSSBROK,
                                              NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                              NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                              NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                              NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                              NJANPERCENTAGE = b.NJANPERCENTAGE,
                                              NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                              NFEBNORMALBROK = b.NFEBNORMALBROK,
                                              NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                              NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                              NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                              NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                              NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                              NFEBDELREFUND = b.NFEBDELREFUND,
                                              NFEBFUTBROK = b.NFEBFUTBROK,
                                              NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                              NFEBFUTREFUND = b.NFEBFUTREFUND,
                                              NFEBOPTBROK = b.NFEBOPTBROK,
                                              NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                              NFEBOPTREFUND = b.NFEBOPTREFUND,
                                              NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                              NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                              NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                              NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                              NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                              NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                              NFEBGROSSBROK = b.NFEBGROSSBROK,
                                              NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                              NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                              NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                              NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                              NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                              NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                              NMARNORMALBROK = b.NMARNORMALBROK,
                                              NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                              NMARNORMALREFUND = b.NMARNORMALREFUND,
                                              NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                              NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                              NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                              NMARDELREFUND = b.NMARDELREFUND,
                                              NMARFUTBROK = b.NMARFUTBROK,
                                              NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                              NMARFUTREFUND = b.NMARFUTREFUND,
                                              NMAROPTBROK = b.NMAROPTBROK,
                                              NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                              NMAROPTREFUND = b.NMAROPTREFUND,
                                              NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                              NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                              NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                              NMARCURROPTBROK = b.NMARCURROPTBROK,
                                              NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                              NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                              NMARGROSSBROK = b.NMARGROSSBROK,
                                              NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                              NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                              NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                              NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                              NMARPERCENTAGE = b.NMARPERCENTAGE,
                                              NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                              NGROSSTURNOVER = b.NGROSSTURNOVER,
                                              NGROSSBROK = b.NGROSSBROK,
                                              NSUBBROKERAGE = b.NSUBBROKERAGE,
                                              NINCLAMOUNT = b.NINCLAMOUNT,
                                              NNETBROKERAGE = b.NNETBROKERAGE,
                                              NPERCENTAGE = b.NPERCENTAGE,
                                              NNETPERCENTAGE = b.NNETPERCENTAGE
                                          }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loDealerList.OrderBy(i => i.CDEALERNAME).ToList();
                            // loSum comes from lo[5] alone, in server order, with the first set's
                            // own January to March values.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[5].ListItem, "");
                        }
                        // Regional grouping. lo[6] supplies identity and April to December, lo[11]
                        // supplies January to March and the year totals. Rows are sorted by
                        // CRONAME, and loSum is filled from lo[6].
                        if (OptionType == "RegionalBr1326")
                        {
                            // The first side of the join and the source of loSum.
                            var loRegionList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[6].ListItem, "");
                            // The second side. Only its January to March and total columns are
                            // used.
                            var loRegionList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[11].ListItem, "");
                            // loFamilyList is emptied here as well as at the top of the handler,
                            // and the region block never fills it. After a regional report it is
                            // therefore an empty list, never null, and never holds the rows of an
                            // earlier family report.
                            loFamilyList = new List<getFamilyCrossMonth>();
                            // loRegionList is not cleared at the top, so it keeps the previous
                            // region rows through other options and failed replies. It is emptied
                            // here and replaced by the query result on the next statement. The
                            // later sort uses the default comparer on CRONAME. For strings this is
                            // culture-sensitive and puts a null name first, so a region without a
                            // name sorts to the top.
                            loRegionList = new List<getFamilyCrossMonth>();
                            // A region appears only when both sets hold its RowId. Unmatched
                            // regions are left out of the grid but stay in loSum.
                            loRegionList = (from a in loRegionList1
                                            from b in loRegionList2
                                            where a.RowId == b.RowId
                                            select new getFamilyCrossMonth
                                            {
                                                // A region row has no branch fields. Only region and
                                                // zone identity and NREGIONCLIENTS come from the
                                                // first set, so branch columns show their defaults
                                                // for this grouping.
                                                CROCODE = a.CROCODE,
                                                CRONAME = a.CRONAME,
                                                CZOCODE = a.CZOCODE,
                                                CZONAME = a.CZONAME,
                                                NREGIONCLIENTS=a.NREGIONCLIENTS,
                                                CEXCHLEVEL = a.CEXCHLEVEL,
                                                CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                                NAPRNORMALBROK = a.NAPRNORMALBROK,
                                                NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                                NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                                NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                                NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                                NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                                NAPRDELREFUND = a.NAPRDELREFUND,
                                                NAPRFUTBROK = a.NAPRFUTBROK,
                                                NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                                NAPRFUTREFUND = a.NAPRFUTREFUND,
                                                NAPROPTBROK = a.NAPROPTBROK,
                                                NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                                NAPROPTREFUND = a.NAPROPTREFUND,
                                                NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                                NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                                NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                                NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                                NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                                NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                                NAPRGROSSBROK = a.NAPRGROSSBROK,
                                                NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                                NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                                NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                                NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                                NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                                NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                                NMAYNORMALBROK = a.NMAYNORMALBROK,
                                                NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                                NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                                NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                                NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                                NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                                NMAYDELREFUND = a.NMAYDELREFUND,
                                                NMAYFUTBROK = a.NMAYFUTBROK,
                                                NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                                NMAYFUTREFUND = a.NMAYFUTREFUND,
                                                NMAYOPTBROK = a.NMAYOPTBROK,
                                                NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                                NMAYOPTREFUND = a.NMAYOPTREFUND,
                                                NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                                NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                                NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                                NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                                NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                                NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                                NMAYGROSSBROK = a.NMAYGROSSBROK,
                                                NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                                NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                                NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                                NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                                NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                                NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                                NJUNNORMALBROK = a.NJUNNORMALBROK,
                                                NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                                NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                                NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                                NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                                NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                                NJUNDELREFUND = a.NJUNDELREFUND,
                                                NJUNFUTBROK = a.NJUNFUTBROK,
                                                NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                                NJUNFUTREFUND = a.NJUNFUTREFUND,
                                                NJUNOPTBROK = a.NJUNOPTBROK,
                                                NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                                NJUNOPTREFUND = a.NJUNOPTREFUND,
                                                NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                                NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                                NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                                NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                                NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                                NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                                NJUNGROSSBROK = a.NJUNGROSSBROK,
                                                NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                                NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                                NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                                NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                                NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                                NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                                NJULNORMALBROK = a.NJULNORMALBROK,
                                                NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                                NJULNORMALREFUND = a.NJULNORMALREFUND,
                                                NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                                NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                                NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                                NJULDELREFUND = a.NJULDELREFUND,
                                                NJULFUTBROK = a.NJULFUTBROK,
                                                NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                                NJULFUTREFUND = a.NJULFUTREFUND,
                                                NJULOPTBROK = a.NJULOPTBROK,
                                                NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                                NJULOPTREFUND = a.NJULOPTREFUND,
                                                NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                                NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                                NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                                NJULCURROPTBROK = a.NJULCURROPTBROK,
                                                NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                                NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                                NJULGROSSBROK = a.NJULGROSSBROK,
                                                NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                                NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                                NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                                NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                                NJULPERCENTAGE = a.NJULPERCENTAGE,
                                                NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                                NAUGNORMALBROK = a.NAUGNORMALBROK,
                                                NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                                NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                                NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                                NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                                NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                                NAUGDELREFUND = a.NAUGDELREFUND,
                                                NAUGFUTBROK = a.NAUGFUTBROK,
                                                NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                                NAUGFUTREFUND = a.NAUGFUTREFUND,
                                                NAUGOPTBROK = a.NAUGOPTBROK,
                                                NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                                NAUGOPTREFUND = a.NAUGOPTREFUND,
                                                NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                                NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                                NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                                NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                                NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                                NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                                NAUGGROSSBROK = a.NAUGGROSSBROK,
                                                NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                                NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                                NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                                NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                                NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                                NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                                NSEPNORMALBROK = a.NSEPNORMALBROK,
                                                NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                                NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                                NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                                NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                                NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                                NSEPDELREFUND = a.NSEPDELREFUND,
                                                NSEPFUTBROK = a.NSEPFUTBROK,
                                                NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                                NSEPFUTREFUND = a.NSEPFUTREFUND,
                                                NSEPOPTBROK = a.NSEPOPTBROK,
                                                NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                                NSEPOPTREFUND = a.NSEPOPTREFUND,
                                                NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                                NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                                NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                                NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                                NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                                NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                                NSEPGROSSBROK = a.NSEPGROSSBROK,
                                                NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                                NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                                NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                                NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                                NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                                NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                                NOCTNORMALBROK = a.NOCTNORMALBROK,
                                                NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                                NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                                NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                                NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                                NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                                NOCTDELREFUND = a.NOCTDELREFUND,
                                                NOCTFUTBROK = a.NOCTFUTBROK,
                                                NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                                NOCTFUTREFUND = a.NOCTFUTREFUND,
                                                NOCTOPTBROK = a.NOCTOPTBROK,
                                                NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                                NOCTOPTREFUND = a.NOCTOPTREFUND,
                                                NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                                NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                                NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                                NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                                NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                                NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                                NOCTGROSSBROK = a.NOCTGROSSBROK,
                                                NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                                NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                                NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                                NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                                NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                                NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                                NNOVNORMALBROK = a.NNOVNORMALBROK,
                                                NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                                NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                                NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                                NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                                NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                                NNOVDELREFUND = a.NNOVDELREFUND,
                                                NNOVFUTBROK = a.NNOVFUTBROK,
                                                NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                                NNOVFUTREFUND = a.NNOVFUTREFUND,
                                                NNOVOPTBROK = a.NNOVOPTBROK,
                                                NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                                NNOVOPTREFUND = a.NNOVOPTREFUND,
                                                NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                                NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                                NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                                NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                                NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                                NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                                NNOVGROSSBROK = a.NNOVGROSSBROK,
                                                NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                                NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                                NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                                NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                                NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                                NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                                NDECNORMALBROK = a.NDECNORMALBROK,
                                                NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                                NDECNORMALREFUND = a.NDECNORMALREFUND,
                                                NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                                NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                                NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                                NDECDELREFUND = a.NDECDELREFUND,
                                                NDECFUTBROK = a.NDECFUTBROK,
                                                NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                                NDECFUTREFUND = a.NDECFUTREFUND,
                                                NDECOPTBROK = a.NDECOPTBROK,
                                                NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                                NDECOPTREFUND = a.NDECOPTREFUND,
                                                NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                                NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                                NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                                NDECCURROPTBROK = a.NDECCURROPTBROK,
                                                NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                                NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                                NDECGROSSBROK = a.NDECGROSSBROK,
                                                NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                                NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                                NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                                NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                                NDECPERCENTAGE = a.NDECPERCENTAGE,
                                                NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                                NJANNORMALBROK = b.NJANNORMALBROK,
                                                NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                                NJANNORMALREFUND = b.NJANNORMALREFUND,
                                                NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                                NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                                NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                                NJANDELREFUND = b.NJANDELREFUND,
                                                NJANFUTBROK = b.NJANFUTBROK,
                                                NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                                NJANFUTREFUND = b.NJANFUTREFUND,
                                                NJANOPTBROK = b.NJANOPTBROK,
                                                NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                                NJANOPTREFUND = b.NJANOPTREFUND,
                                                NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                                NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                                NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                                NJANCURROPTBROK = b.NJANCURROPTBROK,
                                                NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                                NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                                NJANGROSSBROK = b.NJANGROSSBROK,
                                                NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                                NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                                NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                                NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                                NJANPERCENTAGE = b.NJANPERCENTAGE,
                                                NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                                NFEBNORMALBROK = b.NFEBNORMALBROK,
                                                NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                                NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                                NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                                NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                                NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                                NFEBDELREFUND = b.NFEBDELREFUND,
                                                NFEBFUTBROK = b.NFEBFUTBROK,
                                                NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                                NFEBFUTREFUND = b.NFEBFUTREFUND,
                                                NFEBOPTBROK = b.NFEBOPTBROK,
                                                NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                                NFEBOPTREFUND = b.NFEBOPTREFUND,
                                                NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                                NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                                NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                                NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                                NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                                NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                                NFEBGROSSBROK = b.NFEBGROSSBROK,
                                                NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                                NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                                NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                                NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                                NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                                NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                                NMARNORMALBROK = b.NMARNORMALBROK,
                                                NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                                NMARNORMALREFUND = b.NMARNORMALREFUND,
                                                NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                                NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                                NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                                NMARDELREFUND = b.NMARDELREFUND,
                                                NMARFUTBROK = b.NMARFUTBROK,
                                                NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                                NMARFUTREFUND = b.NMARFUTREFUND,
                                                NMAROPTBROK = b.NMAROPTBROK,
                                                NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                                NMAROPTREFUND = b.NMAROPTREFUND,
                                                NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                                NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                                NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                                NMARCURROPTBROK = b.NMARCURROPTBROK,
                                                NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                                NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                                NMARGROSSBROK = b.NMARGROSSBROK,
                                                NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                                NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                                NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                                NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                                NMARPERCENTAGE = b.NMARPERCENTAGE,
                                                NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                                NGROSSTURNOVER = b.NGROSSTURNOVER,
                                                NGROSSBROK = b.NGROSSBROK,
                                                NSUBBROKERAGE = b.NSUBBROKERAGE,
                                                NINCLAMOUNT = b.NINCLAMOUNT,
                                                NNETBROKERAGE = b.NNETBROKERAGE,
                                                NPERCENTAGE = b.NPERCENTAGE,
                                                NNETPERCENTAGE = b.NNETPERCENTAGE
                                            }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loRegionList.OrderBy(i => i.CRONAME).ToList();
                            // loSum comes from lo[6] alone, not from the merged loRegionList.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[6].ListItem, "");
                        }
                        // Zonal grouping. lo[7] supplies identity and April to December, lo[12]
                        // supplies January to March and the year totals. Rows are sorted by
                        // CZONAME, and loSum is filled from lo[7].
                        if (OptionType == "zonebrok1346")
                        {
                            // The first side of the join and the source of loSum.
                            var loZonalList1 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[7].ListItem, "");
                            // The second side. Only its January to March and total columns reach
                            // the grid.
                            var loZonalList2 = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[12].ListItem, "");
                            // loZonalList keeps earlier zone rows through other options, because
                            // it is not cleared at the top. It is emptied here, then replaced by
                            // the join. With RowIds {1, 2} in lo[7] and {2, 2} in lo[12], zone 1
                            // is dropped and zone 2 appears twice. The stable sort on CZONAME
                            // keeps the two copies of zone 2 adjacent.
                            loZonalList = new List<getFamilyCrossMonth>();
                            // A zone appears only when both sets share its RowId, once for each
                            // matching pair.
                            loZonalList = (from a in loZonalList1
                                         from b in loZonalList2
                                         where a.RowId == b.RowId
                                         select new getFamilyCrossMonth
                                         {
                                             // A zone row carries only zone identity and
                                             // NZONALCLIENTS from the first set. Branch and region
                                             // columns keep their defaults for this grouping.
                                             CZOCODE = a.CZOCODE,
                                             CZONAME = a.CZONAME,
                                             NZONALCLIENTS = a.NZONALCLIENTS,
                                             CEXCHLEVEL = a.CEXCHLEVEL,
                                             CPREVIOUSYEAR = a.CPREVIOUSYEAR,
                                             NAPRNORMALBROK = a.NAPRNORMALBROK,
                                             NAPRNORMALTURNOVER = a.NAPRNORMALTURNOVER,
                                             NAPRNORMALREFUND = a.NAPRNORMALREFUND,
                                             NAPRCLIENTTRADES = a.NAPRCLIENTTRADES,
                                             NAPRDELIVERYBROK = a.NAPRDELIVERYBROK,
                                             NAPRDELIVERYTURNOVER = a.NAPRDELIVERYTURNOVER,
                                             NAPRDELREFUND = a.NAPRDELREFUND,
                                             NAPRFUTBROK = a.NAPRFUTBROK,
                                             NAPRFUTTURNOVER = a.NAPRFUTTURNOVER,
                                             NAPRFUTREFUND = a.NAPRFUTREFUND,
                                             NAPROPTBROK = a.NAPROPTBROK,
                                             NAPROPTTURNOVER = a.NAPROPTTURNOVER,
                                             NAPROPTREFUND = a.NAPROPTREFUND,
                                             NAPRCURRFUTBROK = a.NAPRCURRFUTBROK,
                                             NAPRCURRFUTTURNOVER = a.NAPRCURRFUTTURNOVER,
                                             NAPRCURRFUTREFUND = a.NAPRCURRFUTREFUND,
                                             NAPRCURROPTBROK = a.NAPRCURROPTBROK,
                                             NAPRCURROPTTURNOVER = a.NAPRCURROPTTURNOVER,
                                             NAPRCURROPTREFUND = a.NAPRCURROPTREFUND,
                                             NAPRGROSSBROK = a.NAPRGROSSBROK,
                                             NAPRGROSSTURNOVER = a.NAPRGROSSTURNOVER,
                                             NAPRSUBBROKERAGE = a.NAPRSUBBROKERAGE,
                                             NAPRINCLAMOUNT = a.NAPRINCLAMOUNT,
                                             NAPRNETBROKERAGE = a.NAPRNETBROKERAGE,
                                             NAPRPERCENTAGE = a.NAPRPERCENTAGE,
                                             NAPRNETPERCENTAGE = a.NAPRNETPERCENTAGE,

                                             NMAYNORMALBROK = a.NMAYNORMALBROK,
                                             NMAYNORMALTURNOVER = a.NMAYNORMALTURNOVER,
                                             NMAYNORMALREFUND = a.NMAYNORMALREFUND,
                                             NMAYCLIENTTRADES = a.NMAYCLIENTTRADES,
                                             NMAYDELIVERYBROK = a.NMAYDELIVERYBROK,
                                             NMAYDELIVERYTURNOVER = a.NMAYDELIVERYTURNOVER,
                                             NMAYDELREFUND = a.NMAYDELREFUND,
                                             NMAYFUTBROK = a.NMAYFUTBROK,
                                             NMAYFUTTURNOVER = a.NMAYFUTTURNOVER,
                                             NMAYFUTREFUND = a.NMAYFUTREFUND,
                                             NMAYOPTBROK = a.NMAYOPTBROK,
                                             NMAYOPTTURNOVER = a.NMAYOPTTURNOVER,
                                             NMAYOPTREFUND = a.NMAYOPTREFUND,
                                             NMAYCURRFUTBROK = a.NMAYCURRFUTBROK,
                                             NMAYCURRFUTTURNOVER = a.NMAYCURRFUTTURNOVER,
                                             NMAYCURRFUTREFUND = a.NMAYCURRFUTREFUND,
                                             NMAYCURROPTBROK = a.NMAYCURROPTBROK,
                                             NMAYCURROPTTURNOVER = a.NMAYCURROPTTURNOVER,
                                             NMAYCURROPTREFUND = a.NMAYCURROPTREFUND,
                                             NMAYGROSSBROK = a.NMAYGROSSBROK,
                                             NMAYGROSSTURNOVER = a.NMAYGROSSTURNOVER,
                                             NMAYSUBBROKERAGE = a.NMAYSUBBROKERAGE,
                                             NMAYINCLAMOUNT = a.NMAYINCLAMOUNT,
                                             NMAYNETBROKERAGE = a.NMAYNETBROKERAGE,
                                             NMAYPERCENTAGE = a.NMAYPERCENTAGE,
                                             NMAYNETPERCENTAGE = a.NMAYNETPERCENTAGE,

                                             NJUNNORMALBROK = a.NJUNNORMALBROK,
                                             NJUNNORMALTURNOVER = a.NJUNNORMALTURNOVER,
                                             NJUNNORMALREFUND = a.NJUNNORMALREFUND,
                                             NJUNCLIENTTRADES = a.NJUNCLIENTTRADES,
                                             NJUNDELIVERYBROK = a.NJUNDELIVERYBROK,
                                             NJUNDELIVERYTURNOVER = a.NJUNDELIVERYTURNOVER,
                                             NJUNDELREFUND = a.NJUNDELREFUND,
                                             NJUNFUTBROK = a.NJUNFUTBROK,
                                             NJUNFUTTURNOVER = a.NJUNFUTTURNOVER,
                                             NJUNFUTREFUND = a.NJUNFUTREFUND,
                                             NJUNOPTBROK = a.NJUNOPTBROK,
                                             NJUNOPTTURNOVER = a.NJUNOPTTURNOVER,
                                             NJUNOPTREFUND = a.NJUNOPTREFUND,
                                             NJUNCURRFUTBROK = a.NJUNCURRFUTBROK,
                                             NJUNCURRFUTTURNOVER = a.NJUNCURRFUTTURNOVER,
                                             NJUNCURRFUTREFUND = a.NJUNCURRFUTREFUND,
                                             NJUNCURROPTBROK = a.NJUNCURROPTBROK,
                                             NJUNCURROPTTURNOVER = a.NJUNCURROPTTURNOVER,
                                             NJUNCURROPTREFUND = a.NJUNCURROPTREFUND,
                                             NJUNGROSSBROK = a.NJUNGROSSBROK,
                                             NJUNGROSSTURNOVER = a.NJUNGROSSTURNOVER,
                                             NJUNSUBBROKERAGE = a.NJUNSUBBROKERAGE,
                                             NJUNINCLAMOUNT = a.NJUNINCLAMOUNT,
                                             NJUNNETBROKERAGE = a.NJUNNETBROKERAGE,
                                             NJUNPERCENTAGE = a.NJUNPERCENTAGE,
                                             NJUNNETPERCENTAGE = a.NJUNNETPERCENTAGE,

                                             NJULNORMALBROK = a.NJULNORMALBROK,
                                             NJULNORMALTURNOVER = a.NJULNORMALTURNOVER,
                                             NJULNORMALREFUND = a.NJULNORMALREFUND,
                                             NJULCLIENTTRADES = a.NJULCLIENTTRADES,
                                             NJULDELIVERYBROK = a.NJULDELIVERYBROK,
                                             NJULDELIVERYTURNOVER = a.NJULDELIVERYTURNOVER,
                                             NJULDELREFUND = a.NJULDELREFUND,
                                             NJULFUTBROK = a.NJULFUTBROK,
                                             NJULFUTTURNOVER = a.NJULFUTTURNOVER,
                                             NJULFUTREFUND = a.NJULFUTREFUND,
                                             NJULOPTBROK = a.NJULOPTBROK,
                                             NJULOPTTURNOVER = a.NJULOPTTURNOVER,
                                             NJULOPTREFUND = a.NJULOPTREFUND,
                                             NJULCURRFUTBROK = a.NJULCURRFUTBROK,
                                             NJULCURRFUTTURNOVER = a.NJULCURRFUTTURNOVER,
                                             NJULCURRFUTREFUND = a.NJULCURRFUTREFUND,
                                             NJULCURROPTBROK = a.NJULCURROPTBROK,
                                             NJULCURROPTTURNOVER = a.NJULCURROPTTURNOVER,
                                             NJULCURROPTREFUND = a.NJULCURROPTREFUND,
                                             NJULGROSSBROK = a.NJULGROSSBROK,
                                             NJULGROSSTURNOVER = a.NJULGROSSTURNOVER,
                                             NJULSUBBROKERAGE = a.NJULSUBBROKERAGE,
                                             NJULINCLAMOUNT = a.NJULINCLAMOUNT,
                                             NJULNETBROKERAGE = a.NJULNETBROKERAGE,
                                             NJULPERCENTAGE = a.NJULPERCENTAGE,
                                             NJULNETPERCENTAGE = a.NJULNETPERCENTAGE,

                                             NAUGNORMALBROK = a.NAUGNORMALBROK,
                                             NAUGNORMALTURNOVER = a.NAUGNORMALTURNOVER,
                                             NAUGNORMALREFUND = a.NAUGNORMALREFUND,
                                             NAUGCLIENTTRADES = a.NAUGCLIENTTRADES,
                                             NAUGDELIVERYBROK = a.NAUGDELIVERYBROK,
                                             NAUGDELIVERYTURNOVER = a.NAUGDELIVERYTURNOVER,
                                             NAUGDELREFUND = a.NAUGDELREFUND,
                                             NAUGFUTBROK = a.NAUGFUTBROK,
                                             NAUGFUTTURNOVER = a.NAUGFUTTURNOVER,
                                             NAUGFUTREFUND = a.NAUGFUTREFUND,
                                             NAUGOPTBROK = a.NAUGOPTBROK,
                                             NAUGOPTTURNOVER = a.NAUGOPTTURNOVER,
                                             NAUGOPTREFUND = a.NAUGOPTREFUND,
                                             NAUGCURRFUTBROK = a.NAUGCURRFUTBROK,
                                             NAUGCURRFUTTURNOVER = a.NAUGCURRFUTTURNOVER,
                                             NAUGCURRFUTREFUND = a.NAUGCURRFUTREFUND,
                                             NAUGCURROPTBROK = a.NAUGCURROPTBROK,
                                             NAUGCURROPTTURNOVER = a.NAUGCURROPTTURNOVER,
                                             NAUGCURROPTREFUND = a.NAUGCURROPTREFUND,
                                             NAUGGROSSBROK = a.NAUGGROSSBROK,
                                             NAUGGROSSTURNOVER = a.NAUGGROSSTURNOVER,
                                             NAUGSUBBROKERAGE = a.NAUGSUBBROKERAGE,
                                             NAUGINCLAMOUNT = a.NAUGINCLAMOUNT,
                                             NAUGNETBROKERAGE = a.NAUGNETBROKERAGE,
                                             NAUGPERCENTAGE = a.NAUGPERCENTAGE,
                                             NAUGNETPERCENTAGE = a.NAUGNETPERCENTAGE,

                                             NSEPNORMALBROK = a.NSEPNORMALBROK,
                                             NSEPNORMALTURNOVER = a.NSEPNORMALTURNOVER,
                                             NSEPNORMALREFUND = a.NSEPNORMALREFUND,
                                             NSEPCLIENTTRADES = a.NSEPCLIENTTRADES,
                                             NSEPDELIVERYBROK = a.NSEPDELIVERYBROK,
                                             NSEPDELIVERYTURNOVER = a.NSEPDELIVERYTURNOVER,
                                             NSEPDELREFUND = a.NSEPDELREFUND,
                                             NSEPFUTBROK = a.NSEPFUTBROK,
                                             NSEPFUTTURNOVER = a.NSEPFUTTURNOVER,
                                             NSEPFUTREFUND = a.NSEPFUTREFUND,
                                             NSEPOPTBROK = a.NSEPOPTBROK,
                                             NSEPOPTTURNOVER = a.NSEPOPTTURNOVER,
                                             NSEPOPTREFUND = a.NSEPOPTREFUND,
                                             NSEPCURRFUTBROK = a.NSEPCURRFUTBROK,
                                             NSEPCURRFUTTURNOVER = a.NSEPCURRFUTTURNOVER,
                                             NSEPCURRFUTREFUND = a.NSEPCURRFUTREFUND,
                                             NSEPCURROPTBROK = a.NSEPCURROPTBROK,
                                             NSEPCURROPTTURNOVER = a.NSEPCURROPTTURNOVER,
                                             NSEPCURROPTREFUND = a.NSEPCURROPTREFUND,
                                             NSEPGROSSBROK = a.NSEPGROSSBROK,
                                             NSEPGROSSTURNOVER = a.NSEPGROSSTURNOVER,
                                             NSEPSUBBROKERAGE = a.NSEPSUBBROKERAGE,
                                             NSEPINCLAMOUNT = a.NSEPINCLAMOUNT,
                                             NSEPNETBROKERAGE = a.NSEPNETBROKERAGE,
                                             NSEPPERCENTAGE = a.NSEPPERCENTAGE,
                                             NSEPNETPERCENTAGE = a.NSEPNETPERCENTAGE,

                                             NOCTNORMALBROK = a.NOCTNORMALBROK,
                                             NOCTNORMALTURNOVER = a.NOCTNORMALTURNOVER,
                                             NOCTNORMALREFUND = a.NOCTNORMALREFUND,
                                             NOCTCLIENTTRADES = a.NOCTCLIENTTRADES,
                                             NOCTDELIVERYBROK = a.NOCTDELIVERYBROK,
                                             NOCTDELIVERYTURNOVER = a.NOCTDELIVERYTURNOVER,
                                             NOCTDELREFUND = a.NOCTDELREFUND,
                                             NOCTFUTBROK = a.NOCTFUTBROK,
                                             NOCTFUTTURNOVER = a.NOCTFUTTURNOVER,
                                             NOCTFUTREFUND = a.NOCTFUTREFUND,
                                             NOCTOPTBROK = a.NOCTOPTBROK,
                                             NOCTOPTTURNOVER = a.NOCTOPTTURNOVER,
                                             NOCTOPTREFUND = a.NOCTOPTREFUND,
                                             NOCTCURRFUTBROK = a.NOCTCURRFUTBROK,
                                             NOCTCURRFUTTURNOVER = a.NOCTCURRFUTTURNOVER,
                                             NOCTCURRFUTREFUND = a.NOCTCURRFUTREFUND,
                                             NOCTCURROPTBROK = a.NOCTCURROPTBROK,
                                             NOCTCURROPTTURNOVER = a.NOCTCURROPTTURNOVER,
                                             NOCTCURROPTREFUND = a.NOCTCURROPTREFUND,
                                             NOCTGROSSBROK = a.NOCTGROSSBROK,
                                             NOCTGROSSTURNOVER = a.NOCTGROSSTURNOVER,
                                             NOCTSUBBROKERAGE = a.NOCTSUBBROKERAGE,
                                             NOCTINCLAMOUNT = a.NOCTINCLAMOUNT,
                                             NOCTNETBROKERAGE = a.NOCTNETBROKERAGE,
                                             NOCTPERCENTAGE = a.NOCTPERCENTAGE,
                                             NOCTNETPERCENTAGE = a.NOCTNETPERCENTAGE,

                                             NNOVNORMALBROK = a.NNOVNORMALBROK,
                                             NNOVNORMALTURNOVER = a.NNOVNORMALTURNOVER,
                                             NNOVNORMALREFUND = a.NNOVNORMALREFUND,
                                             NNOVCLIENTTRADES = a.NNOVCLIENTTRADES,
                                             NNOVDELIVERYBROK = a.NNOVDELIVERYBROK,
                                             NNOVDELIVERYTURNOVER = a.NNOVDELIVERYTURNOVER,
                                             NNOVDELREFUND = a.NNOVDELREFUND,
                                             NNOVFUTBROK = a.NNOVFUTBROK,
                                             NNOVFUTTURNOVER = a.NNOVFUTTURNOVER,
                                             NNOVFUTREFUND = a.NNOVFUTREFUND,
                                             NNOVOPTBROK = a.NNOVOPTBROK,
                                             NNOVOPTTURNOVER = a.NNOVOPTTURNOVER,
                                             NNOVOPTREFUND = a.NNOVOPTREFUND,
                                             NNOVCURRFUTBROK = a.NNOVCURRFUTBROK,
                                             NNOVCURRFUTTURNOVER = a.NNOVCURRFUTTURNOVER,
                                             NNOVCURRFUTREFUND = a.NNOVCURRFUTREFUND,
                                             NNOVCURROPTBROK = a.NNOVCURROPTBROK,
                                             NNOVCURROPTTURNOVER = a.NNOVCURROPTTURNOVER,
                                             NNOVCURROPTREFUND = a.NNOVCURROPTREFUND,
                                             NNOVGROSSBROK = a.NNOVGROSSBROK,
                                             NNOVGROSSTURNOVER = a.NNOVGROSSTURNOVER,
                                             NNOVSUBBROKERAGE = a.NNOVSUBBROKERAGE,
                                             NNOVINCLAMOUNT = a.NNOVINCLAMOUNT,
                                             NNOVNETBROKERAGE = a.NNOVNETBROKERAGE,
                                             NNOVPERCENTAGE = a.NNOVPERCENTAGE,
                                             NNOVNETPERCENTAGE = a.NNOVNETPERCENTAGE,

                                             NDECNORMALBROK = a.NDECNORMALBROK,
                                             NDECNORMALTURNOVER = a.NDECNORMALTURNOVER,
                                             NDECNORMALREFUND = a.NDECNORMALREFUND,
                                             NDECCLIENTTRADES = a.NDECCLIENTTRADES,
                                             NDECDELIVERYBROK = a.NDECDELIVERYBROK,
                                             NDECDELIVERYTURNOVER = a.NDECDELIVERYTURNOVER,
                                             NDECDELREFUND = a.NDECDELREFUND,
                                             NDECFUTBROK = a.NDECFUTBROK,
                                             NDECFUTTURNOVER = a.NDECFUTTURNOVER,
                                             NDECFUTREFUND = a.NDECFUTREFUND,
                                             NDECOPTBROK = a.NDECOPTBROK,
                                             NDECOPTTURNOVER = a.NDECOPTTURNOVER,
                                             NDECOPTREFUND = a.NDECOPTREFUND,
                                             NDECCURRFUTBROK = a.NDECCURRFUTBROK,
                                             NDECCURRFUTTURNOVER = a.NDECCURRFUTTURNOVER,
                                             NDECCURRFUTREFUND = a.NDECCURRFUTREFUND,
                                             NDECCURROPTBROK = a.NDECCURROPTBROK,
                                             NDECCURROPTTURNOVER = a.NDECCURROPTTURNOVER,
                                             NDECCURROPTREFUND = a.NDECCURROPTREFUND,
                                             NDECGROSSBROK = a.NDECGROSSBROK,
                                             NDECGROSSTURNOVER = a.NDECGROSSTURNOVER,
                                             NDECSUBBROKERAGE = a.NDECSUBBROKERAGE,
                                             NDECINCLAMOUNT = a.NDECINCLAMOUNT,
                                             NDECNETBROKERAGE = a.NDECNETBROKERAGE,
                                             NDECPERCENTAGE = a.NDECPERCENTAGE,
                                             NDECNETPERCENTAGE = a.NDECNETPERCENTAGE,

                                             NJANNORMALBROK = b.NJANNORMALBROK,
                                             NJANNORMALTURNOVER = b.NJANNORMALTURNOVER,
                                             NJANNORMALREFUND = b.NJANNORMALREFUND,
                                             NJANCLIENTTRADES = b.NJANCLIENTTRADES,
                                             NJANDELIVERYBROK = b.NJANDELIVERYBROK,
                                             NJANDELIVERYTURNOVER = b.NJANDELIVERYTURNOVER,
                                             NJANDELREFUND = b.NJANDELREFUND,
                                             NJANFUTBROK = b.NJANFUTBROK,
                                             NJANFUTTURNOVER = b.NJANFUTTURNOVER,
                                             NJANFUTREFUND = b.NJANFUTREFUND,
                                             NJANOPTBROK = b.NJANOPTBROK,
                                             NJANOPTTURNOVER = b.NJANOPTTURNOVER,
                                             NJANOPTREFUND = b.NJANOPTREFUND,
                                             NJANCURRFUTBROK = b.NJANCURRFUTBROK,
                                             NJANCURRFUTTURNOVER = b.NJANCURRFUTTURNOVER,
                                             NJANCURRFUTREFUND = b.NJANCURRFUTREFUND,
                                             NJANCURROPTBROK = b.NJANCURROPTBROK,
                                             NJANCURROPTTURNOVER = b.NJANCURROPTTURNOVER,
                                             NJANCURROPTREFUND = b.NJANCURROPTREFUND,
                                             NJANGROSSBROK = b.NJANGROSSBROK,
                                             NJANGROSSTURNOVER = b.NJANGROSSTURNOVER,
                                             NJANSUBBROKERAGE = b.NJANSUBBROKERAGE,
                                             NJANINCLAMOUNT = b.NJANINCLAMOUNT,
                                             NJANNETBROKERAGE = b.NJANNETBROKERAGE,
                                             NJANPERCENTAGE = b.NJANPERCENTAGE,
                                             NJANNETPERCENTAGE = b.NJANNETPERCENTAGE,

                                             NFEBNORMALBROK = b.NFEBNORMALBROK,
                                             NFEBNORMALTURNOVER = b.NFEBNORMALTURNOVER,
                                             NFEBNORMALREFUND = b.NFEBNORMALREFUND,
                                             NFEBCLIENTTRADES = b.NFEBCLIENTTRADES,
                                             NFEBDELIVERYBROK = b.NFEBDELIVERYBROK,
                                             NFEBDELIVERYTURNOVER = b.NFEBDELIVERYTURNOVER,
                                             NFEBDELREFUND = b.NFEBDELREFUND,
                                             NFEBFUTBROK = b.NFEBFUTBROK,
                                             NFEBFUTTURNOVER = b.NFEBFUTTURNOVER,
                                             NFEBFUTREFUND = b.NFEBFUTREFUND,
                                             NFEBOPTBROK = b.NFEBOPTBROK,
                                             NFEBOPTTURNOVER = b.NFEBOPTTURNOVER,
                                             NFEBOPTREFUND = b.NFEBOPTREFUND,
                                             NFEBCURRFUTBROK = b.NFEBCURRFUTBROK,
                                             NFEBCURRFUTTURNOVER = b.NFEBCURRFUTTURNOVER,
                                             NFEBCURRFUTREFUND = b.NFEBCURRFUTREFUND,
                                             NFEBCURROPTBROK = b.NFEBCURROPTBROK,
                                             NFEBCURROPTTURNOVER = b.NFEBCURROPTTURNOVER,
                                             NFEBCURROPTREFUND = b.NFEBCURROPTREFUND,
                                             NFEBGROSSBROK = b.NFEBGROSSBROK,
                                             NFEBGROSSTURNOVER = b.NFEBGROSSTURNOVER,
                                             NFEBSUBBROKERAGE = b.NFEBSUBBROKERAGE,
                                             NFEBINCLAMOUNT = b.NFEBINCLAMOUNT,
                                             NFEBNETBROKERAGE = b.NFEBNETBROKERAGE,
                                             NFEBPERCENTAGE = b.NFEBPERCENTAGE,
                                             NFEBNETPERCENTAGE = b.NFEBNETPERCENTAGE,

                                             NMARNORMALBROK = b.NMARNORMALBROK,
                                             NMARNORMALTURNOVER = b.NMARNORMALTURNOVER,
                                             NMARNORMALREFUND = b.NMARNORMALREFUND,
                                             NMARCLIENTTRADES = b.NMARCLIENTTRADES,
                                             NMARDELIVERYBROK = b.NMARDELIVERYBROK,
                                             NMARDELIVERYTURNOVER = b.NMARDELIVERYTURNOVER,
                                             NMARDELREFUND = b.NMARDELREFUND,
                                             NMARFUTBROK = b.NMARFUTBROK,
                                             NMARFUTTURNOVER = b.NMARFUTTURNOVER,
                                             NMARFUTREFUND = b.NMARFUTREFUND,
                                             NMAROPTBROK = b.NMAROPTBROK,
                                             NMAROPTTURNOVER = b.NMAROPTTURNOVER,
                                             NMAROPTREFUND = b.NMAROPTREFUND,
                                             NMARCURRFUTBROK = b.NMARCURRFUTBROK,
                                             NMARCURRFUTTURNOVER = b.NMARCURRFUTTURNOVER,
                                             NMARCURRFUTREFUND = b.NMARCURRFUTREFUND,
                                             NMARCURROPTBROK = b.NMARCURROPTBROK,
                                             NMARCURROPTTURNOVER = b.NMARCURROPTTURNOVER,
                                             NMARCURROPTREFUND = b.NMARCURROPTREFUND,
                                             NMARGROSSBROK = b.NMARGROSSBROK,
                                             NMARGROSSTURNOVER = b.NMARGROSSTURNOVER,
                                             NMARSUBBROKERAGE = b.NMARSUBBROKERAGE,
                                             NMARINCLAMOUNT = b.NMARINCLAMOUNT,
                                             NMARNETBROKERAGE = b.NMARNETBROKERAGE,
                                             NMARPERCENTAGE = b.NMARPERCENTAGE,
                                             NMARNETPERCENTAGE = b.NMARNETPERCENTAGE,

                                             NGROSSTURNOVER = b.NGROSSTURNOVER,
                                             NGROSSBROK = b.NGROSSBROK,
                                             NSUBBROKERAGE = b.NSUBBROKERAGE,
                                             NINCLAMOUNT = b.NINCLAMOUNT,
                                             NNETBROKERAGE = b.NNETBROKERAGE,
                                             NPERCENTAGE = b.NPERCENTAGE,
                                             NNETPERCENTAGE = b.NNETPERCENTAGE
                                         }).ToList();

                            ((DataControlBase)grConCrossMonth).ItemsSource = loZonalList.OrderBy(i => i.CZONAME).ToList();
                            // loSum comes from lo[7] alone, so it keeps zones the join dropped and
                            // the first set's own January to March values.
                            loSum = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[7].ListItem, "");
                        }

                        // Three option codes share the daily cumulative set at lo[9]. It has its
                        // own row type, ModDailyCumulativeCompSC, is bound in server order without
                        // merging or sorting, and leaves loSum empty.
                        if (OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344")
                        {
                            // The list is kept in _DailyCumulative, and ToList hands the grid a
                            // separate List. Adding or removing items in _DailyCumulative later
                            // does not change which rows the grid holds.
                            _DailyCumulative = DeCompressor.Execute<List<ModDailyCumulativeCompSC>>(lo[9].ListItem, "");

                            ((DataControlBase)grConCrossMonth).ItemsSource = _DailyCumulative.ToList();
                            
                        }
                        // This option binds the set at index 7 unmerged and in server order. Index
                        // 7 is also the first half of the zonal grouping. loSum stays empty.
                        if (OptionType == "ClientBrok2688")
                            ((DataControlBase)grConCrossMonth).ItemsSource = DeCompressor.Execute<List<getFamilyCrossMonth>>(lo[7].ListItem, "");
                        // This is reached only for a Screen completion whose result unpacked. An
                        // error or another UserState leaves lyoutgrp as it was, so the inputs stay
                        // open for another try.
                        lyoutgrp.IsCollapsed = true;
                    }
                }
            }
            catch (Exception _err)
            {
                // The error text and the method name are joined without a separator. For example,
                // "Index was out of range." gives "01~Error Description : Index was out of
                // range.Method : loWebSrv_getCrossmonthCompleted". GetCurrentMethod returns this
                // handler, so the name is always the same.
                MessageHelper.Show("01~Error Description : " + _err.Message
                                   + "Method : " + MethodBase.GetCurrentMethod().Name);
                // The focus change is queued on the dispatcher instead of run inline. It takes
                // effect after this handler and the message call have returned, and puts the
                // keyboard on cbcExchange so the user can change the inputs and run the report
                // again.
                Dispatcher.BeginInvoke(() =>
                {
                    ((UIElement)cbcExchange).Focus();
                });
            }
        }
    }
}
