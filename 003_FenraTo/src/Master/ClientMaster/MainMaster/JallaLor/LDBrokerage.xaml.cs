/*
 * Shows one client's brokerage settings in four grids: job, delivery, extra and turnover. The
 * constructor builds the grid columns first. Then, when a client code is set and the user mode is
 * blank, it calls FillDetails. FillDetails starts an asynchronous service call, and its completion
 * handler unpacks a list of containers and hands them to the grids by position. Every method logs
 * exceptions through LDErrorWriter instead of rethrowing, so a failure leaves the view partly
 * built rather than closing it.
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
using System.ComponentModel;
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
    /// Interaction logic for LDBrokerage.xaml
    /// </summary>
    public partial class LDBrokerage : BaseControl, IBaseControl
    {
        /// <summary>
        /// The field initializer runs before the constructor's try block, so if the running
        /// application is not an App the cast throws outside the logging.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the user mode read at construction; any non-blank value stops the automatic load
        /// in the constructor.
        /// </summary>
        public string lc_Mode = string.Empty;

        public LDBrokerage()
        {
            try
            {
                base.AllowMultipleInstance = false;

                // Must run before GridColumnGenerator, because grdJob, grdDeliver, grdExtra and
                // grdTurnOver are created by the XAML.
                this.InitializeComponent();

                this.lc_Mode = app.Current_UserMode;

                this.GridColumnGenerator();


                // When this test fails, the grids keep their columns but show no rows until a
                // caller invokes the public FillDetails.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    // The test is on app.ClientCode, but the value sent to the service is
                    // app.InternalCode.
                    FillDetails(app.InternalCode);
                }

            }
            catch (Exception ex)
            {
                // Inside a constructor, GetCurrentMethod().Name yields ".ctor", so that is the
                // name written to the log.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns at once; the grids are filled later, when the service raises
        /// getBrokerageCompleted.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            MasterServiceClient factoryMastClient;
            try
            {
                // A fresh client per call means each handler is attached to its own instance, so
                // repeated calls do not stack handlers on a shared client.
                factoryMastClient = ServiceFactory.CreateMasterClient();

                // The handler is attached before the async call starts, so the completion cannot
                // arrive with no listener.
                factoryMastClient.getBrokerageCompleted += (src, e) =>
                {
                    List<ListContainer> loResult;
                    // Rows are shown only if ErrorHandle accepts e.Error and the payload
                    // decompresses into loResult; otherwise the grids keep their earlier contents.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loResult))
                    {
                        // Only the first container is null-checked, yet indexes 1 to 3 are also
                        // read, so the result must hold at least four entries: 0 job, 1 delivery,
                        // 2 extra, 3 turnover.
                        if (loResult[0] != null)
                        {
                            grdJob.ItemsSource = DeCompressor.Execute<List<BrokerageSC>>(loResult[0].ListItem);
                            grdDeliver.ItemsSource = DeCompressor.Execute<List<BrokerageSC>>(loResult[1].ListItem);
                            grdExtra.ItemsSource = DeCompressor.Execute<List<BrokerageSC>>(loResult[2].ListItem);
                            grdTurnOver.ItemsSource = DeCompressor.Execute<List<BrokerageSC>>(loResult[3].ListItem);
                           

                        }
                    }
                };

                factoryMastClient.getBrokerageAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Each grid is described by six pipe-delimited strings that are matched by position, one
        /// entry per column, and one SearchBox builds all four grids.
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
                

                #region grdJob
                // For example, the second entry of each string gives the column bound to
                // Jbookttype: caption "Book Type", width 120, alignment C. The four grids differ
                // only in the leading letter of their field names (J, D, E, T).
                lsCaptions = "Exchange|Book Type|Brokerage|Product Description";
                lsWidths = "120|120|100|170";
                lsAlignment = "C|C|C|C";
                lsColumns = "Jexchange|Jbookttype|Jbrokerage|Jproddesc";
                lsBands = "Y|Y|Y|Y";
                lsParam = "N|N|N|N";

                sb.Generate(lsCaptions, lsColumns, lsBands, lsWidths, lsAlignment, lsParam, grdJob, "", false, "");
                #endregion
                #region grdDeliver
                lsCaptions = "Exchange|Book Type|Brokerage|Product Description";
                lsWidths = "120|120|100|170";
                lsAlignment = "C|C|C|C";
                lsColumns = "Dexchange|Dbookttype|Dbrokerage|Dproddesc";
                lsBands = "Y|Y|Y|Y";
                lsParam = "N|N|N|N";

                sb.Generate(lsCaptions, lsColumns, lsBands, lsWidths, lsAlignment, lsParam, grdDeliver, "", false, "");
                #endregion
                #region grdExtra
                lsCaptions = "Exchange|Book Type|Brokerage|Product Description";
                lsWidths = "120|120|100|170";
                lsAlignment = "C|C|C|C";
                lsColumns = "Eexchange|Ebookttype|Ebrokerage|Eproddesc";
                lsBands = "Y|Y|Y|Y";
                lsParam = "N|N|N|N";

                sb.Generate(lsCaptions, lsColumns, lsBands, lsWidths, lsAlignment, lsParam, grdExtra, "", false, "");
                #endregion
                #region grdTurnOver
                lsCaptions = "Exchange|Book Type|Brokerage|Product Description";
                lsWidths = "120|120|100|170";
                lsAlignment = "C|C|C|C";
                lsColumns = "Texchange|Tbookttype|Tbrokerage|Tproddesc";
                lsBands = "Y|Y|Y|Y";
                lsParam = "N|N|N|N";

                sb.Generate(lsCaptions, lsColumns, lsBands, lsWidths, lsAlignment, lsParam, grdTurnOver, "", false, "");
                #endregion
                
            }
            catch (Exception ex)
            {
                // An exception in any Generate call skips the grids after it, leaving them without
                // columns.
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
        /// Releases nothing; the service clients are not kept after FillDetails.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion
    }
}
