/*
 * Shows a client's general trading options and bank details in a WPF control. On construction it
 * defines the bank grid's columns. If the application holds a client code and no user mode is set,
 * it then asks the master service for that client's options. The asynchronous reply is
 * decompressed into a list of containers. The first container fills the combo boxes, text box and
 * check boxes, and the second supplies the bank grid rows. Exceptions caught in each method are
 * written to the error log.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{

    public partial class LDGeneralOptionV : BaseControl, IBaseControl
    {
        #region constructors

        /// <summary>
        /// This cast runs as a field initializer, before the constructor body, so a failure here is
        /// outside the constructor's try block.
        /// </summary>
        App app = (App)System.Windows.Application.Current;
        public string lc_Mode = string.Empty;

        public LDGeneralOptionV()
        {
            try
            {
                this.AllowMultipleInstance = false;
                InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Columns are defined before any data is requested, so rows bound later have
                // columns keyed to their property names.
                GridColumnGenerator();
                // Data loads only when a client code exists and lc_Mode is null, empty or
                // whitespace; otherwise the controls stay at their defaults.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && (string.IsNullOrWhiteSpace(lc_Mode)))
                {
                    FillDetails(app.ClientCode);
                }

            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }
        #endregion
        #region methods
        public void FillDetails(string tcClientCode)
        {
            try
            {
                MasterServiceClient MasterProxy = ServiceFactory.CreateMasterClient();
                // The handler is attached to a freshly created proxy before the async call is
                // started, so each call gets exactly one handler.
                MasterProxy.getGenOptVCompleted += (src, e) =>
                {

                    List<ListContainer> lc_lstContainer;
                    // Because && short-circuits, e.Result is decompressed only after ErrorHandle
                    // has returned true for e.Error.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && (DeCompressor.Execute(e.Result, out lc_lstContainer, false, "", "")))
                    {
                        if (lc_lstContainer[0] != null)
                        {
                            List<GenOptionVSC> objlstGenOption = DeCompressor.Execute<List<GenOptionVSC>>(lc_lstContainer[0].ListItem, "");
                            if (objlstGenOption.Count > 0)
                            {
                                // Only the first record fills the single-value controls; any
                                // further records are ignored.
                                cboCashSegment.Text = objlstGenOption.FirstOrDefault().CCASHSEGMENT;
                                cboFutureTrade.Text = objlstGenOption.FirstOrDefault().CFUTURETRADES;
                                cboOptionTrade.Text = objlstGenOption.FirstOrDefault().COPTIONTRADES;
                                txtBankCode.Text = objlstGenOption.FirstOrDefault().CBANKMICRCODE;
                                // Only the exact value "N" clears the box; "Y", null or any other
                                // value checks it.
                                chkBranchContract.IsChecked = objlstGenOption.FirstOrDefault().CPRINTCONTRACTATHO == "N" ? false : true;
                                chkBranchBill.IsChecked = objlstGenOption.FirstOrDefault().CPRINTBILLATHO == "N" ? false : true;
                                chkPortFolio.IsChecked = objlstGenOption.FirstOrDefault().CMAINTAINPORTFOLIO == "N" ? false : true;
                                chkPageBreak.IsChecked = objlstGenOption.FirstOrDefault().CCONTPAGEBREAK == "N" ? false : true;
                                cboOneSideOn.Text = objlstGenOption.FirstOrDefault().CONESIDEBROKON;
                                // Bank rows come from the second container and are read as the
                                // same record type, set only when the first container held at
                                // least one record.
                                grdBankDetails.ItemsSource = DeCompressor.Execute<List<GenOptionVSC>>(lc_lstContainer[1].ListItem, "");
                            }

                        }

                    }
                };
                MasterProxy.getGenOptVAsync(tcClientCode);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox objype = new SearchBox();
                string lc_strHeader = string.Empty;
                string lc_strDefinition = string.Empty;
                string lc_StrVisible = string.Empty;
                string lc_strWidhts = string.Empty;
                string lc_strCaseSenctive = string.Empty;
                string lc_strCBOProperty = string.Empty;

                // Each string holds ten pipe-separated entries, one per column, matched by
                // position. For example, the third header "A/C Type" pairs with NBANKACTTYPE,
                // width 80, visible "Y" and case flag "N".
                lc_strHeader = "Name|A/C No.|A/C Type|Br.Code|MICR Code|POA|RTGS Name|IFSC Code|Product Name|Default Mode";
                lc_strWidhts = "80|80|80|80|80|80|80|80|80|80";
                lc_strCBOProperty = "C|C|C|C|C|C|C|C|C|C";
                lc_strDefinition = "CBANKNAME|CBANACTNO|NBANKACTTYPE|CBRANCHCODE|CBANKMICRCODE|CPOAGIVEN|CRTGSNAME|CIFSCCODE|CPRODDESC|CDEFAULTMODE";
                lc_StrVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lc_strCaseSenctive = "N|N|N|N|N|N|N|N|N|N";
                objype.Generate(lc_strHeader, lc_strDefinition, lc_StrVisible, lc_strWidhts, lc_strCBOProperty, lc_strCaseSenctive,
                   grdBankDetails, "", false, "", "");


            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region iBaseControl
        /// <summary>
        /// The IBaseControl members give an empty title and no default focus control, and Dispose
        /// releases nothing.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {

        }
        #endregion

    }
}
