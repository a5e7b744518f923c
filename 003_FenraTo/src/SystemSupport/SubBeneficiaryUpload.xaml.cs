/*
 * Provides a grid for keying beneficiary upload rows, working in one of two ways chosen by the
 * menu option passed to the constructor. With "ISINCREATION" the scrip columns are shown and the
 * scrip list is fetched once from the system support service. Each scrip code entered is then
 * checked against that list to fill in the scrip name. For any other option the client columns are
 * shown and a client search dialog is wired up, filled from the query data service by radio-button
 * filter. With "DPIDCREATION" each client code entered is also sent to the service, and the
 * returned name is written into the row that triggered the check.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using FenraTo;
using System.Reflection;

using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.Xpf.Grid;

using System.ServiceModel;

#endregion


namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for SubBeneficiaryUpload.xaml
    /// </summary>
    /// 

    #region ShortCutKey
    /*
     * Alt + S    Save
     * 
     */
    #endregion

    public partial class SubBeneficiaryUpload : BaseControl, IBaseControl
    {
        /// <summary>
        /// Raised by SaveClick. The saving itself is done by whatever subscribes, and the sender
        /// passed is an empty string.
        /// </summary>
        public event EventHandler SaveClickEvent;
        /// <summary>
        /// Menu option from the constructor. The code branches on the values "ISINCREATION" and
        /// "DPIDCREATION", and Dispose sets this to null.
        /// </summary>
        public string lcMenuoption = string.Empty;
        
        #region Constructor

        #region CORE

        /// <summary>
        /// System support proxy. It is replaced by a fresh client for the scrip-list request and
        /// for each client-code check, so it always refers to the latest request.
        /// </summary>
        SystemSupportServiceClient objsrv = null;
        /// <summary>
        /// Client search dialog, created with the control and reused on every ButtonInfo_Click.
        /// </summary>
        private LDSearchWindow gcUds = new LDSearchWindow();
        
        /// <summary>
        /// Query data proxy, recreated each time a filter radio button is picked in the search
        /// dialog.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient loWebSrv = null;
        /// <summary>
        /// Scrip rows returned by GetCompDetails. This stays null until that reply arrives, and the
        /// scrip-code check treats null as an empty list, so every code is reported as not existing
        /// until then.
        /// </summary>
        List<Beneficiaryupload> mScripList = null;
        private System.Collections.Generic.List<Model.getClientlisttable> _listClient = null;
        
        #endregion

       
        /// <summary>
        /// Builds the search dialog's columns from the pipe-delimited strings set in
        /// GridColumnGenerator.
        /// </summary>
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Shows and hides grid columns to suit the option, then either starts the scrip-list
        /// request or wires up client search.
        /// </summary>
        public SubBeneficiaryUpload(string tcoptionname)
        {
            InitializeComponent();
            lcMenuoption = tcoptionname;
            CRUD();
            ShortCutBind();
            _CurrActionControl = crud;
            
            if (lcMenuoption == "ISINCREATION")
            {
                // ISIN mode hides every client, exchange, DP and flag column, leaving scrip code
                // and ISIN for entry.
                this.cClientCode.Visible = this.cClientName.Visible = this.CEXCHANGE.Visible = this.cDPCode.Visible = cDpid.Visible = CTempTable.Visible = CRestrict.Visible = CBookType.Visible  = false;
                cscripcode.Visible = cISIN.Visible = true;
                FillLookup();
            }
            else
            {
                cClientCode.Visible = cClientName.Visible = true;
                cISIN.Visible = cscripcode.Visible = cScripName.Visible =  CTempTable.Visible = false;
                CTempTable.ShowInColumnChooser = true;
                // Only this branch subscribes SearchDone, so client picks from the dialog are
                // applied only outside ISINCREATION mode.
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);

                // This is queued on the dispatcher so the editor opens after the constructor has
                // returned rather than during construction.
                this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor("cClientcode"); });
                
            }
           
        }
        #endregion
                    
        /// <summary>
        /// Wires the toolbar's save and info actions. Each delegate returns true once its call is
        /// made.
        /// </summary>
        private void CRUD()
        {
            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with the single Alt + S entry. Each further shortcut would
        /// need one more tbllds row here.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> objHelpList = new List<tbllds>();

            objHelpList.Add(new tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });


            ShortcutKeyInfo.FillGrid(objHelpList, true);
        }

        public void SaveClick()
        {
            
            SaveClickEvent(string.Empty, new EventArgs());

           
        }

       
        /// <summary>
        /// Only ISINCREATION needs the scrip list, so other modes send no request. The reply is
        /// handled in objsrv_GetCompDetailsCompleted.
        /// </summary>
        private void FillLookup()
        {
            if (lcMenuoption == "ISINCREATION")
            {
                objsrv = ServiceFactory.CreateSystemSupportClient ();
                objsrv.GetCompDetailsCompleted += new EventHandler<GetCompDetailsCompletedEventArgs>(objsrv_GetCompDetailsCompleted);
                objsrv.GetCompDetailsAsync(null);
            }
        }

       
        /// <summary>
        /// Each pipe-delimited string holds seven entries, and position i in every string describes
        /// column i. For example, the first column is headed "Client Code", bound to OOWNCODE,
        /// visible, 100 wide, of type C and without a summary. All six strings must keep the same
        /// count when a column is added.
        /// </summary>
        private void GridColumnGenerator(string tcType="Default")
        {
            try
            {
                #region Generator Code has been Changed
                // Clearing first keeps columns from piling up, because the same dialog is rebuilt
                // on every button click.
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";

                FieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family|Sub Code|Sub Family";

                FieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY";

                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";

                ColumnWidth = "100|250|100|80|80|80|80";

                DataType = "C|C|C|C|C|C|C";

                ColumnSummary = "N|N|N|N|N|N|N";

                generateCol.Generate(FieldHeader, FieldName,
                                              ColumnVisible, ColumnWidth,
                                              DataType, ColumnSummary,
                                              gcUds.GridControl, "", false, "", "");


                #endregion    
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }

        }

        private List<Beneficiaryupload> mlist = new List<Beneficiaryupload>();
        private List<Beneficiaryupload> listcScripname = new List<Beneficiaryupload>();
        private List<Model.getClientlisttable> listcclient = new List<getClientlisttable>();
        string lcFilter = string.Empty;
        private string lcScripCode = string.Empty;
        


        


        /// <summary>
        /// Called when the search dialog finishes. A completed pick copies the client into the
        /// focused row, and a cancel sends the user back to the client code cell.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {

                    // The pick is kept in obj1, and only a row of type getClientlisttable is
                    // applied.
                    obj1 = gcUds.GridControl.SelectedItem as Model.getClientlisttable;
                    
                    if (obj1 != null)
                    {
                        // Set Client Code Clientname
                        grdSubBenUpload.SetFocusedRowCellValue("cClientcode", obj1.OOWNCODE);
                        grdSubBenUpload.SetFocusedRowCellValue("cClientname", obj1.FIBSACCT);
                        // After a pick, editing moves on to the cRestrict column, since code and
                        // name are already filled.
                        grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cRestrict"];
                        this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor(); });
                        
                    }

                    gcUds.Hide();
                    completedWork = false;

                }
                else
                {
                    // With no pick, the client code editor is reopened so the code can be typed or
                    // searched again.
                    grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cClientcode"];
                    this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor(); });
                    
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }

        }

        

       

        


        
        /// <summary>
        /// Opens client search only while a data row is focused; a negative row handle skips it.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (grdSubBenUpload.View.FocusedRowHandle >= 0)
            {
                gcUds.ItemsSource = null;
                // Removing the handler before adding it keeps a single subscription, however many
                // times the button is clicked.
                gcUds.RadioButtonChecked -= gcUds_RadioButtonChecked;
                gcUds.RadioButtonChecked += gcUds_RadioButtonChecked;
                gcUds.Title = "Client Search";
                GridColumnGenerator("Search");
                gcUds.ShowDialog();
               
            }
        }

        /// <summary>
        /// Runs when a filter radio button is picked. The button's caption becomes the filter, with
        /// "All" sent as "Refresh", and 23 is passed as the search type. A new proxy is made on
        /// each call, and its Completed handler unsubscribes itself.
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            int SrchByType;
            try
            {
                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                lcFilter = ((ContentControl)sender).Content.ToString();
                SrchByType = 23;
                if (lcFilter == "All") { lcFilter = "Refresh"; }              
                // The loading panel stays up until loWebSrv_getClientlistableCompleted turns it
                // off.
                gcUds.GridControl.ShowLoadingPanel = true;
            
                loWebSrv.getClientlisttableCompleted += new EventHandler<QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlistableCompleted);
                loWebSrv.getClientlisttableAsync(SrchByType, lcFilter, null);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);

                // If starting the request fails, focus returns to the client code cell.
                grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cClientcode"];
                this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor(); });

            }
        }

        /// <summary>
        /// Checks the edited cell according to the mode. Only the scrip code column in ISINCREATION
        /// and the client code column in DPIDCREATION are handled, and edits in any other column or
        /// mode are ignored.
        /// </summary>
        private void grVwSubBenUpload_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (lcMenuoption == "ISINCREATION")
                {
                    if (e.Column.FieldName.Equals("cScripcode"))
                    {
                        if (e.Column.FieldName == "cScripcode")
                        {
                            lcScripCode = (string)grdSubBenUpload.GetCellValue(grVwSubBenUpload.FocusedRowHandle, "cScripcode");
                            // A null or whitespace-only code skips the lookup.
                            if (!(String.IsNullOrWhiteSpace(lcScripCode)))
                            {

                                var lccscripcode = string.Empty;
                                lccscripcode = (this.grdSubBenUpload.GetFocusedRowCellValue("cScripcode")).ToString();
                                // Matches use string Equals, which compares exactly and
                                // case-sensitively, so "abc" does not match a stored "ABC".
                                this.listcScripname = mScripList == null ? new List<Beneficiaryupload>() : mScripList.Where(x => x.cScripcode.Equals(lccscripcode)).ToList();

                                // When there is no match the message is shown and the method
                                // returns without touching the grid.
                                if (listcScripname.Count == 0 || lcScripCode != listcScripname[0].cScripcode)
                                {
                                    MessageHelper.Show("Scrip Code does not exist", "Error Message");
                                    if (listcScripname.Count == 0)
                                    {
                                        return;
                                    }
                                }

                                // ItemsSource is cast to List<Beneficiaryupload>. If the grid is
                                // bound to anything else, the cast throws and the catch below logs
                                // it.
                                mlist = (List<Beneficiaryupload>)grdSubBenUpload.ItemsSource;

                                // The name is written into the first row in list order whose scrip
                                // code matches, and the loop then stops.
                                foreach (var spm in mlist)
                                {
                                    if (spm.cScripcode.Equals(lccscripcode))
                                    {
                                        spm.cScripname = listcScripname[0].cScripname;
                                        break;
                                    }
                                }
                                // Setting the source to null and back makes the grid re-read the
                                // list, so the changed name shows.
                                grdSubBenUpload.ItemsSource = null;
                                grdSubBenUpload.ItemsSource = mlist;
                            }
                            else
                            {
                                // Only an exactly empty code gets the message and refocus; a
                                // whitespace-only or null code passes silently.
                                if (lcScripCode == string.Empty)
                                {
                                    MessageHelper.Show("Scrip Code can not be empty", "Error Message");
                                    grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cScripcode"];
                                    this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor("cScripcode"); });
                                }
                               
                            }
                        }
                    }
                }
                else
                {
                    if (lcMenuoption == "DPIDCREATION")
                    {
                        if (e.Column.FieldName.Equals("cClientcode"))
                        {
                            // The row handle is saved so the asynchronous reply writes the client
                            // name into the row that was edited, even if focus has moved by then.
                            rowhandle = grVwSubBenUpload.FocusedRowHandle;
                            if (e.Column.FieldName == "cClientcode")
                            {
                                lcClientCode = (string)grdSubBenUpload.GetCellValue(grVwSubBenUpload.FocusedRowHandle, "cClientcode");

                                if (lcClientCode.Trim() != string.Empty)
                                {
                                    // Each non-blank code gets its own client and handler, and
                                    // objsrv_CheckClientCodeCompleted applies the reply.
                                    objsrv = ServiceFactory.CreateSystemSupportClient();
                                    var cClientcode = string.Empty;
                                    cClientcode = ((this.grdSubBenUpload.GetFocusedRowCellValue("cClientcode"))).ToString();
                                    objsrv.CheckClientCodeCompleted += new EventHandler<CheckClientCodeCompletedEventArgs>(objsrv_CheckClientCodeCompleted);
                                    objsrv.CheckClientCodeAsync(cClientcode, null);
                       
                                }
                                else
                                {
                                    
                                    // A blank code clears the client name locally, without calling
                                    // the service.
                                    grdSubBenUpload.SetCellValue(grVwSubBenUpload.FocusedRowHandle, grdSubBenUpload.Columns["cClientname"], "");
                                   
                                }
                            }
                            else
                            {
                                MessageHelper.Show("Client Code can not be empty", "Error Message");
                                grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cClientcode"];
                                this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor("cClientcode"); });
                            }
                            
                        }
                       
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message.ToString(),
                ex.StackTrace,
                 MethodBase.GetCurrentMethod().Name);

            }
        }


        /// <summary>
        /// Column definition strings, filled by GridColumnGenerator and passed to
        /// generateCol.Generate.
        /// </summary>
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;


        /// <summary>
        /// Hides the dialog and detaches SearchDone. Since only the constructor subscribes it,
        /// later picks in the dialog no longer reach the grid.
        /// </summary>
        public void SrchData_Closed(object sender, EventArgs e)
        {
            try
            {


                gcUds.Hide();
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reply to CheckClientCodeAsync. It fills or clears the client name on the row saved in
        /// rowhandle.
        /// </summary>
        void objsrv_CheckClientCodeCompleted(object sender, CheckClientCodeCompletedEventArgs e)
        {
            try
            {
                System.Collections.Generic.List<Model.Beneficiaryupload> loObj;

                // Both the error check and decompression must succeed. Otherwise the code is
                // treated as not existing and focus returns to the client code cell.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<System.Collections.Generic.List<Model.Beneficiaryupload>>(e.Result, out loObj, false, "", ""))
                {
                    // The name is taken from the first returned row. An empty result shows the
                    // message with the client code column and clears the name.
                    if (loObj.Count() > 0)
                    {
                        grdSubBenUpload.SetCellValue(rowhandle, "cClientname", loObj[0].cClientname);
                    }
                    else
                    {
                        MessageHelper.Show("Client Code does not exist in Client master", "Error Message", true, grdSubBenUpload, grdSubBenUpload.Columns["cClientcode"]);
                        grdSubBenUpload.SetCellValue(rowhandle, "cClientname", "");


                    }

                    

                }
                else
                {
                    MessageHelper.Show("Client Code does not exist in Client master", "Error Message", grdSubBenUpload);
                    grdSubBenUpload.CurrentColumn = grdSubBenUpload.Columns["cClientcode"];
                    this.Dispatcher.BeginInvoke(() => { grVwSubBenUpload.ShowEditor("cClientcode"); });
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }
        }





        /// <summary>
        /// Reply to the scrip-list request. The rows are cached in mScripList for the scrip-code
        /// check and bound to the leScrip lookup.
        /// </summary>
        void objsrv_GetCompDetailsCompleted(object sender, GetCompDetailsCompletedEventArgs e)
        {
            // The handler detaches itself so it runs once for this request.
            objsrv.GetCompDetailsCompleted -= new EventHandler<GetCompDetailsCompletedEventArgs>(objsrv_GetCompDetailsCompleted);
            mScripList = new List<Beneficiaryupload>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mScripList, true, "", ""))
            {
                leScrip.ItemsSource = mScripList;
            }
        }

        
        /// <summary>
        /// Client last taken from the search dialog in gcUds_SearchDone.
        /// </summary>
        private Model.getClientlisttable obj1 = null;

        /// <summary>
        /// Fills the search dialog with the client rows for the chosen filter.
        /// </summary>
        void loWebSrv_getClientlistableCompleted(object sender, QueryDataProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                loWebSrv.getClientlisttableCompleted -= new EventHandler<QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlistableCompleted);
                gcUds.GridControl.ShowLoadingPanel = false;
                // The dialog is cleared before decompressing, so a failed reply leaves it empty
                // rather than showing the previous filter's rows.
                gcUds.ItemsSource = "";
                _listClient = new System.Collections.Generic.List<Model.getClientlisttable>();

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<System.Collections.Generic.List<Model.getClientlisttable>>(e.Result, e.Error, out _listClient))
                {
                    gcUds.ItemsSource = _listClient;
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message.ToString(),
                    Ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }

        }

       

       

        #region IBaseControl Members

        /// <summary>
        /// Title the hosting shell shows for this control.
        /// </summary>
        public string GetTitle()
        {
            return "Beneficiary Details Upload";
        }

        #endregion

        #region Local Variable Used

        string lcClientCode = string.Empty;


        /// <summary>
        /// Row handle of the last client code sent for checking, read by
        /// objsrv_CheckClientCodeCompleted.
        /// </summary>
        private int rowhandle;
        
        #endregion

        #region IBaseControl Members


        /// <summary>
        /// The grid is the control that receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return grdSubBenUpload; }
        }

        /// <summary>
        /// Aborts both proxies, detaches handlers and nulls every control and field reference. No
        /// member that touches these may run afterwards, so the control cannot be reused.
        /// </summary>
        public void Dispose()
        {
            if (objsrv != null)
            {
                objsrv.Abort();
                objsrv.CheckClientCodeCompleted -= new EventHandler<CheckClientCodeCompletedEventArgs>(objsrv_CheckClientCodeCompleted);
                objsrv.GetCompDetailsCompleted -= new EventHandler<GetCompDetailsCompletedEventArgs>(objsrv_GetCompDetailsCompleted);
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getClientlisttableCompleted -= new EventHandler<QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlistableCompleted);
            }
            _CurrActionControl = null;
            // The grid's CellValueChanged handler is detached before the grid references below are
            // cleared.
            grVwSubBenUpload.CellValueChanged -=new CellValueChangedEventHandler(grVwSubBenUpload_CellValueChanged);
            grdSubBenUpload.ItemsSource = null;
            lcMenuoption = null;
            gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
            mScripList = null;
            _listClient = null;
            gcUds = null;

            rowhandle = 0;

            mainlayout = null;
            crud = null;
            grdSubBenUpload = null;
            CEXCHANGE = null;
            CBookType = null;
            cscripcode = null;
            cScripName = null;
            cDPCode = null;
            cDpid = null;
            cISIN = null;
            cClientCode = null;
            ctxtClientCode = null;
            cClientName = null;
            CTempTable = null;
            chktemptbl = null;
            CRestrict = null;
            chkRestrict = null;
            cRemark = null;
            grVwSubBenUpload = null;
            this.Content = null;

            generateCol = null;
            FieldHeader = null ;
            FieldName = null ;
            ColumnVisible = null;
            ColumnWidth = null ;
            DataType = null;
            ColumnSummary = null;
            obj1 = null;
            lcFilter = string.Empty;
            lcScripCode = string.Empty;
        }


        #endregion
    }
}
