/*
 * Loads a physical share register for a chosen date range from the main reports service and shows
 * it in a grid, with an Excel export. The constructor registers shortcuts and toolbar actions,
 * builds the grid columns and fills both date pickers from the company's financial-year start and
 * end strings. Refresh clears the grid, attaches the completion handler and starts the
 * asynchronous call. The handler detaches itself, decodes the rows into lstDetails and binds a
 * copy in which rows that repeat the previous row's scrip and party fields show those fields
 * blank. Dispose aborts both service clients and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using Model;
using TalteTra;
using System.Globalization;
using DevExpress.Xpf.Grid;

namespace FenraTo.MainReport
{
    public partial class ShareRegPhy : BaseControl, IBaseControl
    {
        /// <summary>
        /// Raw rows decoded from the latest service response; the grid binds a separate copy, so
        /// this list keeps every field filled in.
        /// </summary>
        List<ShareRegPhySC> lstDetails = null;
        /// <summary>
        /// Replaced by a new client on each refresh, so Dispose can abort and detach only the most
        /// recent one.
        /// </summary>
        FenraTo.MainReportProxy.MainReportsServiceClient mClient = null;
        /// <summary>
        /// Created anew on each export; used only to send the history entry.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        public ShareRegPhy()
        {
            InitializeComponent();            
            _CurrActionControl = ActionControl;           
            ShortCutBind();
            ActionFunction();
            GridColumnGenerator();            

            // Only the first ten characters are parsed, as day/month/year with four-digit year;
            // any time part after them is ignored, and ParseExact throws if the prefix is shorter
            // or in another form.
            deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate.Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        #region ActionControl /Click Events
        private void ActionFunction()
        {
            // Every handler returns true after it acts.
            ActionControl.ExportToExcelFunc = Excel_Click;
            ActionControl.RefreshFunc = Refresh_Click;
            ActionControl.InfoFunc = Info_Click;
        }

        private void ShortCutBind()
        {
            List<tbllds> lstrights = new List<tbllds>();
            // Each entry is one row of the shortcut list shown through Info: the action, its key
            // and a description.
            lstrights.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstrights.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstrights, true);
            lstrights = null;
        }

        private bool Info_Click()
        {
            // Only raises the base-class flag; the shortcut grid was filled once in the
            // constructor.
            ShowShortcutKeyInfo = true;
            return true;
        }

        private bool Refresh_Click()
        {
            // Nulling the source first removes old rows during the load and makes Excel_Click do
            // nothing until the new result is bound.
            grConShareReg.ItemsSource = null;
            // The picker value is turned into a string by the current culture and re-read as en-GB
            // day/month/year, which drops the time of day; this succeeds only when that string
            // begins in dd/MM/yyyy form.
            DateTime startdt = DateTime.ParseExact((Convert.ToString(deStartDate.DateTime)).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime enddt = DateTime.ParseExact((Convert.ToString(deEndDate.DateTime)).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            
            IsLoading = true;
            mClient = ServiceFactory.CreateMainReportsClient();
            // The handler is attached before the call starts, so the completion is received by
            // this control.
            mClient.getPhysicalregisterCompleted += new EventHandler<MainReportProxy.getPhysicalregisterCompletedEventArgs>(mClient_getPhysicalregisterCompleted);
            // Returns at once; the rows arrive in mClient_getPhysicalregisterCompleted.
            mClient.getPhysicalregisterAsync(startdt, enddt);
            return true;
        }
        private bool Excel_Click()
        {
            // ItemsSource is set only by a successful load, so an export needs data from a refresh
            // first.
            if (grConShareReg.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Share Register (Physical) - Excel Click - From Date : " + deStartDate.DisplayText + " To  " + deEndDate.DisplayText, 523);

                // Same culture-dependent round trip as in Refresh_Click, used here only to print
                // the range in the title.
                DateTime startdt = DateTime.ParseExact((Convert.ToString(deStartDate.DateTime)).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime enddt = DateTime.ParseExact((Convert.ToString(deEndDate.DateTime)).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // The date part is year, then day, then month, not the usual year-month-day order.
                string filename = "ShareReg" + System.DateTime.Today.ToString("yyyyddMM");
                // The pipe separates the financial-year part of the title from the date range.
                string Title = "Share Register(Physical) Details For F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + startdt.ToString("dd/MM/yyyy") + " To " + enddt.ToString("dd/MM/yyyy");
                string Result = ExportToExcel.ExportDataGrid(grConShareReg, filename, "ShareReg", Title, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                filename = null;
                Title = null;
                // The success message appears only when the exporter returns a non-empty string;
                // an empty result shows nothing.
                if (!string.IsNullOrEmpty(Result))
                    MessageHelper.Show("Export Done", "Success", deStartDate);
                Result = null;
            }
            return true;
        }

        #endregion End Actioncontrol /Click Events 

        #region Genaral Function
       
        /// <summary>
        /// The six strings are parallel lists of 23 entries each, split on the pipe; position k in
        /// every string describes the same column, so adding or moving a column means editing all
        /// six at that position.
        /// </summary>
        public void GridColumnGenerator()
        {
            AppControls.SearchBox sb = new AppControls.SearchBox();
            string cols = "Scrip Code|Securities Name|R. Code|Received From|G. Code|Given To|Quantity|Transaction No.|Tran. Date|Exchange|Book Type Code|Book Type|Settlement|Date|Break Qty.|Introducer Code|Start Dist No.|End Dist No.|Certificate No.|Folio No|Folio Name 1|Folio Name 2|Folio Name 3";
            // These names match the ShareRegPhySC properties that the completion handler fills.
            string colname = "CSCRIPCODE|CSCRIPNAME|CRECFROM|CRECNAME|CGIVENTO|CGIVENNAME|NTOTALQTY|NTRANNUMBER|DTRANSACTIONDATE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTDDATE|NBREAKQTY|CINTRODUCER|NSTARTDISTNO|NENDDISTNO|CCERTIFICATENO|CFOLIONO|CFOLIONAME1|CFOLIONAME2|CFOLIONAME3";
            string colsize = "80|180|80|150|80|150|100|80|80|70|70|90|80|80|100|80|80|80|80|80|100|100|100";
            string colformat = "C|C|C|C|C|C|N2|NI|C|C|C|C|C|C|N2|C|NI|NI|C|C|C|C|C";
            // Four columns are hidden: transaction number, book type code, the second date and
            // introducer code.
            string colVisibility = "Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y";
            string colfreeze = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            sb.Generate(cols, colname, colVisibility, colsize, colformat, colfreeze, grConShareReg);
        }
        #endregion Genaral Function

        #region Events


       
        void mClient_getPhysicalregisterCompleted(object sender, FenraTo.MainReportProxy.getPhysicalregisterCompletedEventArgs e)
        {
            IsLoading = false;
            // A new delegate for the same method and target is equal to the one added, so this
            // removal detaches the handler added in Refresh_Click.
            mClient.getPhysicalregisterCompleted -= new EventHandler<MainReportProxy.getPhysicalregisterCompletedEventArgs>(mClient_getPhysicalregisterCompleted);
            // Either helper returning false ends the handler, leaving the grid empty as
            // Refresh_Click left it.
            if (!DeCompressor.ErrorHandle(e.Error, "", null, "")) return;
            // On success the out parameter replaces lstDetails with the decoded rows.
            if (!DeCompressor.Execute(e.Result, out lstDetails, true, "", "")) return;
            // A null list and an empty list both end in the same no-data message.
            if (lstDetails != null)
            {
                if (lstDetails.Count > 0)
                {
                    // A fresh list is built so the grid copy can blank fields without changing
                    // lstDetails.
                    List<ShareRegPhySC> lstDetails1 = new List<ShareRegPhySC>();
                    for (int i = 0; i < lstDetails.Count; i++)
                    {
                        if (i > 0)
                        {
                            // Each row is compared with the previous raw row, not with the copy,
                            // so blanked fields never break a run: for three rows with the same
                            // scrip and parties, rows two and three are both blanked.
                            if (lstDetails[i].CSCRIPCODE == lstDetails[i - 1].CSCRIPCODE && lstDetails[i].CSCRIPNAME == lstDetails[i - 1].CSCRIPNAME && lstDetails[i].CRECFROM == lstDetails[i - 1].CRECFROM
                                && lstDetails[i].CRECNAME == lstDetails[i - 1].CRECNAME && lstDetails[i].CGIVENNAME == lstDetails[i - 1].CGIVENNAME && lstDetails[i].CGIVENTO == lstDetails[i - 1].CGIVENTO)
                            {
                                // A repeating row keeps its quantity, dates, book and folio data
                                // but shows the six scrip and party fields and the transaction
                                // number as empty strings.
                                lstDetails1.Add(new ShareRegPhySC
                                {
                                    CSCRIPCODE = "",
                                    CSCRIPNAME = "",
                                    CRECFROM = "",
                                    CRECNAME = "",
                                    CGIVENNAME = "",
                                    CGIVENTO = "",
                                    CEXCHCODE = lstDetails[i].CEXCHCODE,
                                    CBOOKTYPE = lstDetails[i].CBOOKTYPE,
                                    CBOOKTYPECODE = lstDetails[i].CBOOKTYPECODE,
                                    NSETTLEMENT = lstDetails[i].NSETTLEMENT,
                                    NTRANNUMBER = "",
                                    NTOTALQTY = lstDetails[i].NTOTALQTY,
                                    DTRANSACTIONDATE = lstDetails[i].DTRANSACTIONDATE,
                                    DTDDATE = lstDetails[i].DTDDATE,
                                    NBREAKQTY = lstDetails[i].NBREAKQTY,
                                    CINTRODUCER = lstDetails[i].CINTRODUCER,
                                    NSTARTDISTNO = lstDetails[i].NSTARTDISTNO,
                                    NENDDISTNO = lstDetails[i].NENDDISTNO,
                                    CCERTIFICATENO = lstDetails[i].CCERTIFICATENO,
                                    CFOLIONO = lstDetails[i].CFOLIONO,
                                    CFOLIONAME1 = lstDetails[i].CFOLIONAME1,
                                    CFOLIONAME2 = lstDetails[i].CFOLIONAME2,
                                    CFOLIONAME3 = lstDetails[i].CFOLIONAME3
                                });
                            }
                            else
                            {
                                // Any difference in those six fields starts a new group, so the
                                // row is copied in full.
                                lstDetails1.Add(new ShareRegPhySC
                                {
                                    CSCRIPCODE = lstDetails[i].CSCRIPCODE,
                                    CSCRIPNAME = lstDetails[i].CSCRIPNAME,
                                    CRECFROM = lstDetails[i].CRECFROM,
                                    CRECNAME = lstDetails[i].CRECNAME,
                                    CGIVENNAME = lstDetails[i].CGIVENNAME,
                                    CGIVENTO = lstDetails[i].CGIVENTO,
                                    CEXCHCODE = lstDetails[i].CEXCHCODE,
                                    CBOOKTYPE = lstDetails[i].CBOOKTYPE,
                                    CBOOKTYPECODE = lstDetails[i].CBOOKTYPECODE,
                                    NSETTLEMENT = lstDetails[i].NSETTLEMENT,
                                    NTRANNUMBER = lstDetails[i].NTRANNUMBER,
                                    NTOTALQTY = lstDetails[i].NTOTALQTY,
                                    DTRANSACTIONDATE = lstDetails[i].DTRANSACTIONDATE,
                                    DTDDATE = lstDetails[i].DTDDATE,
                                    NBREAKQTY = lstDetails[i].NBREAKQTY,
                                    CINTRODUCER = lstDetails[i].CINTRODUCER,
                                    NSTARTDISTNO = lstDetails[i].NSTARTDISTNO,
                                    NENDDISTNO = lstDetails[i].NENDDISTNO,
                                    CCERTIFICATENO = lstDetails[i].CCERTIFICATENO,
                                    CFOLIONO = lstDetails[i].CFOLIONO,
                                    CFOLIONAME1 = lstDetails[i].CFOLIONAME1,
                                    CFOLIONAME2 = lstDetails[i].CFOLIONAME2,
                                    CFOLIONAME3 = lstDetails[i].CFOLIONAME3
                                });
                            }
                        }
                        else
                        {
                            // The first row has nothing before it and is always copied in full.
                            lstDetails1.Add(new ShareRegPhySC
                            {
                                CSCRIPCODE = lstDetails[i].CSCRIPCODE,
                                CSCRIPNAME = lstDetails[i].CSCRIPNAME,
                                CRECFROM = lstDetails[i].CRECFROM,
                                CRECNAME = lstDetails[i].CRECNAME,
                                CGIVENNAME = lstDetails[i].CGIVENNAME,
                                CGIVENTO = lstDetails[i].CGIVENTO,
                                CEXCHCODE = lstDetails[i].CEXCHCODE,
                                CBOOKTYPE = lstDetails[i].CBOOKTYPE,
                                CBOOKTYPECODE = lstDetails[i].CBOOKTYPECODE,
                                NSETTLEMENT = lstDetails[i].NSETTLEMENT,
                                NTRANNUMBER = lstDetails[i].NTRANNUMBER,
                                NTOTALQTY = lstDetails[i].NTOTALQTY,
                                DTRANSACTIONDATE = lstDetails[i].DTRANSACTIONDATE,
                                DTDDATE = lstDetails[i].DTDDATE,
                                NBREAKQTY = lstDetails[i].NBREAKQTY,
                                CINTRODUCER = lstDetails[i].CINTRODUCER,
                                NSTARTDISTNO = lstDetails[i].NSTARTDISTNO,
                                NENDDISTNO = lstDetails[i].NENDDISTNO,
                                CCERTIFICATENO = lstDetails[i].CCERTIFICATENO,
                                CFOLIONO = lstDetails[i].CFOLIONO,
                                CFOLIONAME1 = lstDetails[i].CFOLIONAME1,
                                CFOLIONAME2 = lstDetails[i].CFOLIONAME2,
                                CFOLIONAME3 = lstDetails[i].CFOLIONAME3
                            });
                        }
                    }
                    // Only the processed copy is bound, so the grid and the Excel export both show
                    // the blanked fields.
                    grConShareReg.ItemsSource = lstDetails1;
                }
                else
                    MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deStartDate);
            }
            else
                MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deStartDate);
        }
        #endregion Events

        #region Common
        public string GetTitle()
        {
            return "Share Inword/Outword Book(Physical Shares)";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // Focus opens on the start date, the first criterion for a refresh.
                return deStartDate;
            }
        }
        public void Dispose()
        {
            // The client is aborted and its handler detached before the controls are nulled, so a
            // late completion is not delivered to this disposed control.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getPhysicalregisterCompleted -= new EventHandler<MainReportProxy.getPhysicalregisterCompletedEventArgs>(mClient_getPhysicalregisterCompleted);
                mClient = null;
            }
            ActionControl = null;
            deEndDate = null;
            deStartDate = null;
            if (grConShareReg != null)
            {
                // Columns are cleared before the source is dropped, so nothing is left bound to
                // this grid.
                grConShareReg.Columns.Clear();
                grConShareReg.ItemsSource = null;
                grConShareReg = null;
            }
            if (grVwShareReg != null)
            {
                grVwShareReg.DataContext = null;
                grVwShareReg = null;
            }
            if (mOptionHistory != null)
            {
                // Aborts any history call that is still pending from the last export.
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (lstDetails != null)
                lstDetails.Clear();
            lstDetails = null;

            // The layout is emptied and the control's own content and data context are cleared
            // last, after all named children have been released.
            Mainlayout.DataContext = null;
            Mainlayout.Children.Clear();
            Mainlayout = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion Common
    }
}
