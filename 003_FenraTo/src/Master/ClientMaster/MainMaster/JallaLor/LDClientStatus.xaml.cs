/*
 * Shows one client's status in a single grid: the exchange, followed by up to four sub-brokers
 * with rates for job, delivery, futures and options trades. The constructor first defines the
 * columns from pipe-delimited strings. When a client code is set and the user mode is blank, it
 * then calls FillDetails with app.ClientCode. FillDetails starts an asynchronous service call, and
 * its completion handler puts the decompressed rows straight into the grid. Exceptions are logged,
 * not rethrown.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;

using AppControls;

using FenraTo;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;

using Model;

using TalteTra;
using DevExpress.Xpf.Grid;

using DevExpress.Xpf.ConditionalFormatting;

using System.Reflection;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;

using System.Windows.Threading;

#endregion

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDClientStatus.xaml
    /// </summary>
    public partial class LDClientStatus : BaseControl, IBaseControl
    {
        /// <summary>
        /// Cast during field initialization, before the constructor's try block, so a wrong
        /// application type is not caught there.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Any non-blank user mode stops the automatic load in the constructor.
        /// </summary>
        public string lc_Mode = string.Empty;

        public LDClientStatus()
        {
            try
            {
                base.AllowMultipleInstance = false;

                // Creates grdClient, which GridColumnGenerator needs, so this call must come
                // first.
                this.InitializeComponent();

                this.lc_Mode = app.Current_UserMode;

                this.GridColumnGenerator();


                // When this test fails, the grid has columns but no rows until FillDetails is
                // called from outside.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns right after the request is sent; grdClient is filled when
        /// getClientStatusCompleted fires.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            MasterServiceClient factoryMastClient;
            try
            {
                // A new client per call keeps each completion handler on its own instance.
                factoryMastClient = ServiceFactory.CreateMasterClient();

                // Attached before getClientStatusAsync, so the completion is not missed.
                factoryMastClient.getClientStatusCompleted += (src, e) =>
                {
                    List<ClientStatusSC> loResult;
                    // Both the error check and the decompression must succeed; otherwise the grid
                    // keeps its earlier rows.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ClientStatusSC>>(e.Result, out loResult))
                    {
                        // A non-null but empty list still replaces the rows, which leaves the grid
                        // empty.
                        if (loResult != null)
                        {
                            grdClient.ItemsSource = loResult;                            
                        }
                    }
                };

                factoryMastClient.getClientStatusAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// All six strings must have the same number of entries in the same order, because Generate
        /// matches them by position.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                SearchBox sb = new SearchBox();
                string lsCaptions = string.Empty;
                string lsWidths = string.Empty;
                string lsAlignment = string.Empty;
                string lsBands = string.Empty;
                string lsColumns = string.Empty;
                string lsParam = string.Empty;

                #region grdClient
                //Set the Column Attributes
                lsCaptions = "Exch|Sub-Brok(1)|Job.|Rs.%|Del.|Rs.%|Fut.|Rs.%|Opt.|Rs.%" +
                             "|Sub-Brok(2)|Job.|Rs.%|Del.|Rs.%|Fut.|Rs.%|Opt.|Rs.%" +
                             "|Sub-Brok(3)|Job.|Rs.%|Del.|Rs.%|Fut.|Rs.%|Opt.|Rs.%" +
                             "|Sub-Brok(4)|Job.|Rs.%|Del.|Rs.%|Fut.|Rs.%|Opt.|Rs.%";

                // There are 37 entries: one exchange column, then four groups of nine. Each group
                // is a sub-broker code followed by a rate and type pair for job, delivery, futures
                // and options. For example, entries 3 and 4 are NJOBRATE1 (caption "Job.", width
                // 70) and CJOBTYPE1 (caption "Rs.%", width 80).
                lsWidths = "80|110|70|80|70|80|70|80|70|80" +
                            "|110|70|80|70|80|70|80|70|80" +
                            "|110|70|80|70|80|70|80|70|80" +
                            "|110|70|80|70|80|70|80|70|80";

                lsAlignment = "C|C|C|C|C|C|C|C|C|C" +
                               "|C|C|C|C|C|C|C|C|C" +
                               "|C|C|C|C|C|C|C|C|C" +
                               "|C|C|C|C|C|C|C|C|C";

                // Each continuation starts with "|" so the concatenation keeps its delimiters;
                // dropping one would merge two names and shift every later column.
                lsColumns = "CEXCH|CSUBCD1|NJOBRATE1|CJOBTYPE1|NDELRATE1|CDELTYPE1|NFUTRATE1|CFUTTYPE1|NOPTRATE1|COPTTYPE1" +
                             "|CSUBCD2|NJOBRATE2|CJOBTYPE2|NDELRATE2|CDELTYPE2|NFUTRATE2|CFUTTYPE2|NOPTRATE2|COPTTYPE2" +
                             "|CSUBCD3|NJOBRATE3|CJOBTYPE3|NDELRATE3|CDELTYPE3|NFUTRATE3|CFUTTYPE3|NOPTRATE3|COPTTYPE3" +
                             "|CSUBCD4|NJOBRATE4|CJOBTYPE4|NDELRATE4|CDELTYPE4|NFUTRATE4|CFUTTYPE4|NOPTRATE4|COPTTYPE4";

                lsBands = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y" +
                           "|Y|Y|Y|Y|Y|Y|Y|Y|Y" +
                           "|Y|Y|Y|Y|Y|Y|Y|Y|Y" +
                           "|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                lsParam = "N|N|N|N|N|N|N|N|N|N" +
                           "|N|N|N|N|N|N|N|N|N" +
                           "|N|N|N|N|N|N|N|N|N" +
                           "|N|N|N|N|N|N|N|N|N";

                // Builds all 37 columns on grdClient from the strings above.
                sb.Generate(lsCaptions, lsColumns, lsBands, lsWidths, lsAlignment, lsParam, grdClient, "", false, "");
                #endregion
            }
            catch (Exception ex)
            {
                // If the build throws, the grid may be left with some columns or none.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Returns an empty title.
        /// </summary>
        public string GetTitle()
        {
            return string.Empty;
        }

        /// <summary>
        /// Supplies no default focus target.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases nothing; each service client lives only inside FillDetails.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion
    }
}
