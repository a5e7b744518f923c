/*
 * Shows IVR master details for one firm in a grid. The constructor starts an asynchronous
 * firm-list request that fills the firm combo and preselects the current company's firm. It also
 * binds the navigation bar's OK and Info actions, builds the grid columns and registers the
 * shortcut list. OK sends the firm combo's text to the main reports service. The completion
 * handler unpacks the result into the grid and, when the service reports an output file, offers to
 * save it and then open it. Dispose aborts both service clients and detaches their handlers before
 * clearing fields.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;

namespace FenraTo.PersonalAddonII
{
    public partial class IVRMasterDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Created by FillFirm for the firm lookup; Dispose aborts it and detaches its handler.
        /// </summary>
        MISReportsServiceClient mObjList = null;
        /// <summary>
        /// Replaced by a new client on every OK click; only the most recent one is held here for
        /// Dispose to abort.
        /// </summary>
        MainReportsServiceClient mobj = null;
        List<GetFirmMaster> mFirmdetails = null;
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> lo_IrvmastList = null;
        List<ModIVrMaster> _IvrMaster = null;
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Holds the combo's displayed text at the moment OK was pressed, not its selected value.
        /// </summary>
        string tcCommodityFirmFilter = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        /// <summary>
        /// Used only to generate the grid columns.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        SaveFileDialog objSFD = null;

        public IVRMasterDetails()
        {
            InitializeComponent();
            // Only starts the firm request; the combo is filled later on the service callback,
            // after the rest of the constructor has run.
            this.FillFirm();
            crudCall();
            GridColumnGenerator();
            ShortCutBind();
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Export File" });
            // Each entry pairs an action, its key chord and a description for the shortcut help
            // shown by InfoClick.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void FillFirm()
        {
            mObjList = ServiceFactory.CreateMISReportsClient();
            mObjList.GetFirmListCompleted += new EventHandler<FenraTo.MISReportProxy.GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
            mObjList.GetFirmListAsync();
        }

        private void GridColumnGenerator()
        {
            // The seven strings are parallel pipe-separated lists, so position i in each describes
            // the same column; all six lists given to Generate carry 27 entries. For example, the
            // 11th entry gives header "Date Of Birth", field DATEOFBIRTH, width 90 and type "Dt".
            // Adding or removing a column means editing every list at the same position.
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Client Code|Client Name|Term Code|Term Code1|Exchange|UCC Client Category|PANGIR|Address|PAddress|Email|Date Of Birth|Mobile|Telephone|Application Number|Acc.Opening Date|DPScheme|POA|DPCharges|LedBAL|Econfirmation|LastQS|Dealer Name|Dealer Contact No.|Closing Date|Active|Branch Type|Branch Code";
                lnColumnWidth = "80|150|80|80|40|100|80|150|150|150|90|90|100|100|80|80|80|80|80|80|80|100|80|80|70|80|80";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|Dt|N|N|N|Dt|C|C|C|N2|C|C|C|N|Dt|C|C|C";
                lcFieldName = "OOWNCODE|FIBSACCT|CTERMCODE|CTERMCODE1|CEXCHANGE|CUCCCLIENTCATEGORY|PANGIR|ADDRESS|PADDRESS|EMAIL|DATEOFBIRTH|MOBILE|TEL1|CAPPLICATIONNUMBER|ACOPENINGDATE|DPSCHEME|POA|DPCHARGES|LEDBAL|CECONFIRMATION|LASTQS|DEALERNAME|DEALERCONTACNO|CLOSINGDATE|ACTIVE|BRANCHTYPE|BRCODE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdIrvMaster, "", false, "", "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void crudCall()
        {
            // Both wrappers return true regardless of the outcome of the wrapped call.
            navCrud.OkFunc = new Func<bool>(() => { OKClick(); return true; });
            navCrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        bool OKClick()
        {
            IsLoading = true;
            tcCommodityFirmFilter = ccboFirmNumber.Text;
            // A fresh client and subscription per click; the completion handler unsubscribes from
            // its own sender, so a client does not deliver to this handler twice.
            mobj = ServiceFactory.CreateMainReportsClient();
            mobj.GetIvrMasterDetailsCompleted += new EventHandler<GetIvrMasterDetailsCompletedEventArgs>(mobj_GetIvrMasterDetailsCompleted);
            mobj.GetIvrMasterDetailsAsync(tcCommodityFirmFilter);
            return true;
        }

        private void mobj_GetIvrMasterDetailsCompleted(object sender, FenraTo.MainReportProxy.GetIvrMasterDetailsCompletedEventArgs e)
        {
            try
            {
                ((MainReportsServiceClient)sender).GetIvrMasterDetailsCompleted -= mobj_GetIvrMasterDetailsCompleted;
                // Cleared before anything that can throw, so the loading state ends even when the
                // catch block runs.
                IsLoading = false;
                lo_IrvmastList = new List<ListContainer>();
                // Continues only when both the error check and the unpacking return true; the list
                // is then read from the first container.
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out lo_IrvmastList))
                    {
                        _IvrMaster = new List<ModIVrMaster>();
                        _IvrMaster = DeCompressor.Execute<List<ModIVrMaster>>(lo_IrvmastList[0].ListItem);
                        // An empty result leaves the previous grid contents in place and only
                        // shows a message.
                        if (_IvrMaster.Count > 0)
                        {
                            //Fill the data in table
                            grdIrvMaster.ItemsSource = _IvrMaster;
                        }
                        else
                        {
                            MessageHelper.Show("No Data found for criteria selected by you.");
                        }
                        // The download offer does not depend on whether rows were found.
                        if (!string.IsNullOrWhiteSpace(e.tcOutputFile.ToString()))
                        {
                            var okCancelResult = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
                            if (okCancelResult == ErrorWindow.Result.Yes)
                            {
                                objSFD = new SaveFileDialog();
                                objSFD.DefaultExt = "*.txt";
                                objSFD.Filter = "All files (*.txt)|*.txt";
                                // Backslashes are removed so the suggested name carries no path
                                // separators.
                                objSFD.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");
                                if (objSFD.ShowDialog().GetValueOrDefault())
                                {
                                    // The third argument overwrites an existing file at the chosen
                                    // path.
                                    File.Copy(e.tcOutputFile, objSFD.FileName, true);
                                    var okResult = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                                    // The saved file is opened only when the confirmation returns
                                    // Ok.
                                    if (okResult == ErrorWindow.Result.Ok)
                                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                                }
                            }
                        }
                    }
            }
            catch (Exception ex)
            {
                // Failures are written to the error log, not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mObjList_GetFirmListCompleted(object sender, FenraTo.MISReportProxy.GetFirmListCompletedEventArgs e)
        {
            try
            {
                mFirmdetails = new List<GetFirmMaster>();
                // Detached on the first completion, so the handler runs at most once per
                // subscription.
                mObjList.GetFirmListCompleted -= mObjList_GetFirmListCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute(e.Result, out mContainer))
                    {
                        mFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[0].ListItem);
                        ccboFirmNumber.ItemsSource = mFirmdetails;
                        ccboFirmNumber.ValueMember = "CUSERFIRMCODE";
                        ccboFirmNumber.DisplayMember = "CUSERFIRMCODE";
                        string _SelectedFirmNo = CurrentCompany.Firmnumber;
                        // The loop does not stop at the first match, so if several codes match
                        // after trimming, the last one stays selected. Trimming both sides makes "
                        // 12 " match "12".
                        for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                        {
                            if (mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == _SelectedFirmNo.Trim())
                            {
                                ccboFirmNumber.SelectedIndex = i;
                            }
                        }
                        // BeginInvoke queues the focus call, so it runs after this handler
                        // finishes, including the fallback selection below.
                        this.Dispatcher.BeginInvoke(() =>
                            {
                            this.ccboFirmNumber.Focus();
                            });
                        // If no firm code matched the current company and the index is negative,
                        // the first firm is selected.
                        if (ccboFirmNumber.SelectedIndex < 0)
                            ccboFirmNumber.SelectedIndex = 0;
                    }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "IVRMaster Details";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboFirmNumber; }
        }

        public void Dispose()
        {
            // Aborting and detaching first stops a pending reply from reaching a control whose
            // fields have been cleared.
            if (mobj != null)
            {
                mobj.Abort();
                mobj.GetIvrMasterDetailsCompleted -= mobj_GetIvrMasterDetailsCompleted;
                mobj = null;
            }
            if (mObjList != null)
            {
                mObjList.Abort();
                mObjList.GetFirmListCompleted -= mObjList_GetFirmListCompleted;
                mObjList = null;
            }
            tcCommodityFirmFilter = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            grdIrvMaster.ItemsSource = null;
            ccboFirmNumber.ItemsSource = null;
            mFirmdetails = null;
            lstShortcutInfo = null;
            lo_IrvmastList = null;
            _IvrMaster = null;
            mContainer = null;
            ccboFirmNumber = null;
            _CurrActionControl = null;
            grdColumnGenerate = null;
            objSFD = null;
            mainlayout = null;
            lgmain = null;
            ccboFirmNumber = null;
            navCrud = null;
            _CurrActionControl = null;
            grdIrvMaster = null;
            grvIrvMaster = null;
        }
    }
}
