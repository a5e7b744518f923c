/*
 * Shows the reference entries of one client in a three-column grid. The constructor blocks
 * multiple instances, builds the columns, and loads rows for the application's current client code
 * only when that code is set and no user mode is set. FillDetails creates a new master client for
 * each call and binds the grid inside its completion lambda. It binds only when the reply decodes
 * to a non-empty list, so an empty reply leaves any earlier rows in place. Failures while starting
 * a load are logged.
 */
using System;
using System.Collections.Generic;

using System.Windows.Documents;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Interactivity;
using System.Windows.Media.Animation;

using AppControls;
using DevExpress.Xpf.Grid;

using Model;

using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using DevExpress.XtraReports.UI;


namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDAddReferenceMaster : BaseControl, IBaseControl
    {
        public LDAddReferenceMaster()
        {
            try
            {
                // Set before InitializeComponent, as the first step of construction.
                AllowMultipleInstance = false;
                InitializeComponent();

                // For example, a blank mode with client code set loads rows; any non-blank mode
                // skips the load.
                lc_Mode = app.Current_UserMode;
                GridColumnGenerator();
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        #region Local Variable

        public String lc_Mode = string.Empty;
        /// <summary>
        /// Field initializers run before the constructor body, so app is already set when the
        /// constructor reads it.
        /// </summary>
        private App app = (App)Application.Current;

        #endregion

        /// <summary>
        /// Loads reference rows for the given client code into the grid when the reply arrives.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                MasterServiceClient loData = ServiceFactory.CreateMasterClient();
                loData.getReferenceDetailsCompleted += (src, e) =>
                {
                    List<AddReferenceDetailsSC> lstrefdetails = null;

                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<AddReferenceDetailsSC>>(e.Result, out lstrefdetails, false))
                    {
                        if (lstrefdetails != null)
                        {
                            // An empty list leaves the grid as it was.
                            if (lstrefdetails.Count > 0)
                            {
                                grdReferenceMaster.ItemsSource = lstrefdetails;
                            }
                        }
                    }
                };
                loData.getReferenceDetailsAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The pipe-delimited strings are matched by position, one entry per column in each string.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {

                SearchBox grd = new AppControls.SearchBox();
                string lc_FieldHeader = string.Empty,
                    fnCoulmnWidth = string.Empty, lc_DataType = string.Empty, lc_ColumnName = string.Empty,
                    lc_ColumnVisible = string.Empty, lc_ColumnSummary = string.Empty;

                //Field Setting
                lc_FieldHeader = "Reference Code No.|Reference Code|Reference Name";
                fnCoulmnWidth = "150|130|200";
                lc_DataType = "C|C|C";
                lc_ColumnName = "CREFCDNO|CREFCD|CREFNAME";
                lc_ColumnVisible = "Y|Y|Y";
                lc_ColumnSummary = "N|N|N";

                grd.Generate(lc_FieldHeader, lc_ColumnName, lc_ColumnVisible, fnCoulmnWidth, lc_DataType, lc_ColumnSummary, grdReferenceMaster);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl
        public string GetTitle()
        {
            // Returns an empty title, and the focus property below returns null.
            return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
        }
        #endregion
    }
}
