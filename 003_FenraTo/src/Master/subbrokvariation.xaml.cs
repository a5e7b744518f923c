/*
 * Drives a sub-brokerage variation screen. The user chooses a branch, exchanges, a client list or
 * client and family ranges, up to four sub broker slots with rates and slab types, and optional
 * base/floor values. The form sends these to the master service as one SubBrokerageDetailSC.
 * Lookups go through getSubBrokFillMasterAsync with a search type string; a completion handler
 * reads a fixed position of the returned list container to fill an LDSearchWindow grid or reject
 * the typed code. The shared field lcSearchType carries the open lookup from the starting handler
 * to SearchDone and the reply. Saving validates slabs, builds the record in Assign and clears the
 * form on success.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;

// Common
using AppControls;
using Model;
using FenraTo;
using FenraTo.MasterProxy;
using System.Data;
using FenraTo.ClientMaster.Helper;
using TalteTra;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Printing;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.LayoutControl;


namespace FenraTo.Master
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class SubBrokVariation : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Most requests replace this with a new client from ServiceFactory just before attaching
        /// their completion handler. Completion handlers detach themselves from whatever proxy this
        /// field holds when they run. CheckVolBrokCode reuses the current value without creating
        /// one, and Dispose aborts the value held at that moment.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Filled by the fourth fill-master completion handler from list position 0 of a reply, and
        /// cleared then dropped in Dispose.
        /// </summary>
        List<ClientDetailSC> _GetSubBrok1 = new List<ClientDetailSC>();
        /// <summary>
        /// Cleared and dropped in Dispose alongside _GetSubBrok1.
        /// </summary>
        List<ClientDetailSC> _GetSubBrok3 = new List<ClientDetailSC>();
        /// <summary>
        /// Disposed and set to null in Dispose if it holds an uploader.
        /// </summary>
        Uploader objUploader = null;

        /// <summary>
        /// Sent as the second argument of GetSubBrokVariationAsync when the user confirms a save,
        /// after conversion through Convert.ToString.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// One search window per lookup field. The SearchClicked handlers build a new window on
        /// each click, while the LostFocus handlers create one only when the field is still null,
        /// so that their completion handler has a grid to fill.
        /// </summary>
        LDSearchWindow gcSearchClientFrom = null;
        LDSearchWindow gcSearchClientTo = null;
        LDSearchWindow gcSearchFamilyFrom = null;
        LDSearchWindow gcSearchFamilyTo = null;
        /// <summary>
        /// Shared by the client list, branch, dummy code and four sub code lookups. lcSearchType
        /// decides which columns it shows, which reply list it loads and where a selection is
        /// written.
        /// </summary>
        LDSearchWindow gcSearchClientList = null;

        /// <summary>
        /// Names the active lookup: StartClient, EndClient, StartFamily, EndFamily, ClientList,
        /// BranchList, or a box name such as txtSubCode3. It is set when a lookup starts and read
        /// again when the reply or the selection arrives. Starting another lookup overwrites it,
        /// and a reply still pending is then read under the new value.
        /// </summary>
        string lcSearchType = string.Empty;
        /// <summary>
        /// Set to the branch code in effect when the fourth fill-master handler stores its sub
        /// broker list.
        /// </summary>
        string tcBranchCode = string.Empty;

        /// <summary>
        /// The fourth fill-master completion handler resets _EndClient to false whether or not its
        /// reply could be read.
        /// </summary>
        Boolean _EndClient = false;
        Boolean _StartClient = false;
        #endregion


        /// <summary>
        /// Typed view of LayoutRoot's data context. The getter casts, so it returns null while no
        /// context is set and throws if the context is of another type. The master-detail
        /// completion handler installs a fresh instance. The dummy code reply writes base/floor
        /// values into it, and SaveClick reads those values and BusinessRule from it.
        /// </summary>
        public SubBrokerageDetailSC SubBrokDetailContext
        {
            get { return (SubBrokerageDetailSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls.
        /// FillDetails starts the asynchronous load of exchanges and the data context, so the form
        /// exists before that reply arrives. The six base/floor boxes start read-only and open only
        /// while the business rule box is checked.
        /// </summary>
        public SubBrokVariation()
        {
            InitializeComponent();
            FillDetails();
            ShortCutBind();
            CrudNavigation();
            btnbasic.ShowImport = false;
            ctxtcashsegment.IsReadOnly = ctxtfuturetrades.IsReadOnly = ctxtoptiontrades.IsReadOnly = ctxtNifty.IsReadOnly = ctxtBank.IsReadOnly = ctxtStock.IsReadOnly = true;
        }

        // Search Start Client
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            // Turns the radio button caption into a search filter: "All" becomes "Refresh", "0-9"
            // is passed unchanged, and any other caption gets a trailing wildcard. A button
            // labelled B therefore sends "B%", and the start client handler fills
            // gcSearchClientFrom with the reply.
            try
            {
                String SchType = ((ContentControl)sender).Content.ToString();
                if (SchType == "All") SchType = "Refresh";
                else if (SchType == "0-9") SchType = "0-9";
                else SchType += "%";
                // The handler is attached before the asynchronous call starts, so the completion
                // event has a subscriber when it is raised.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                // Turned back off by the start client completion handler once rows arrive.
                gcSearchClientFrom.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, SchType, "StartClient");
            }
            catch (Exception ex)
            {
                // A failure is written to the error log and swallowed; the window stays open as it
                // was.
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                // Runs when the start client window reports a finished selection. It copies the
                // selected row's OOWNCODE into the start client box and hides the window. If no
                // row is selected, the cast yields null, the property read throws, and the catch
                // only logs it.
                if (completedWork == true)
                {
                    getClientlisttable t = gcSearchClientFrom.GridControl.SelectedItem as getClientlisttable;
                    leStartClient.Text = t.OOWNCODE;
                    gcSearchClientFrom.Hide();
                    // The flag is a by-value parameter, so this assignment stays inside this call.
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Hides rather than disposes, so the same window stays referenced until the next
                // search click replaces it or Dispose clears it.
                gcSearchClientFrom.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void leStartClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // A fresh window on every click, with its three events wired before use.
            // GridColumnGenerator writes into gcSearchClientFrom's grid, so the window must be
            // assigned before that call.
            gcSearchClientFrom = new LDSearchWindow();
            gcSearchClientFrom.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearchClientFrom.Closed += new EventHandler(gcSearch_Closed);
            gcSearchClientFrom.IsRefreshClick = false;
            gcSearchClientFrom.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            // StartClient selects the three-column client layout in GridColumnGenerator.
            lcSearchType = "StartClient";
            GridColumnGenerator(lcSearchType);
            // The grid starts empty; rows arrive only after a radio button raises
            // gc_RadioButtonChecked.
            gcSearchClientFrom.ShowDialog();
        }

        // Search Client List
        private void txtAccCode_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // The same window field and handlers serve the client list, branch, dummy and sub code
            // boxes; lcSearchType tells them apart later.
            gcSearchClientList = new LDSearchWindow();
            gcSearchClientList.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearchClientList_SearchDone);
            gcSearchClientList.Closed += new EventHandler(gcSearchClientList_Closed);
            gcSearchClientList.IsRefreshClick = false;
            gcSearchClientList.RadioButtonChecked += new EventHandler(gcSearchClientList_RadioButtonChecked);

            // One handler serves several search boxes, and the sender's name picks the lookup.
            // txtAccCode gives ClientList and txtBranchCode gives BranchList. A name containing
            // SubCode or Dummy becomes the search type itself, for example txtSubCode2. Any other
            // sender leaves lcSearchType at its previous value.
            if (((MySearchEdit)sender).Name == "txtAccCode") lcSearchType = "ClientList";
            else if (((MySearchEdit)sender).Name == "txtBranchCode") lcSearchType = "BranchList";
            else if (((MySearchEdit)sender).Name.Contains("SubCode") || ((MySearchEdit)sender).Name.Contains("Dummy")) lcSearchType = ((MySearchEdit)sender).Name;

            // Columns must exist before the dialog opens; rows are loaded later when a radio
            // button calls gcSearchClientList_RadioButtonChecked.
            GridColumnGenerator(lcSearchType);
            gcSearchClientList.ShowDialog();
        }

        private void gcSearchClientList_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Uses the same caption-to-filter mapping as the start client search. The third
                // argument is the current lcSearchType, so the service is asked for clients,
                // branches or sub codes depending on which box opened the window.
                String SchType = ((ContentControl)sender).Content.ToString();
                if (SchType == "All") SchType = "Refresh";
                else if (SchType == "0-9") SchType = "0-9";
                else SchType += "%";
                _MasterProxy = ServiceFactory.CreateMasterClient();
                gcSearchClientList.GridControl.ShowLoadingPanel = true;
                // Handler 5 reads lcSearchType again to choose which list position of the reply to
                // show.
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted5);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, SchType, lcSearchType);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearchClientList_Closed(object sender, EventArgs e)
        {
            try
            {
                // Hides the shared window so the next click can replace it.
                gcSearchClientList.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearchClientList_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // Client list mode allows several picks. The window's molSelectedItems maps
                    // keys to lists of rows, and every row of every list is gathered before
                    // filtering.
                    if (lcSearchType == "ClientList")
                    {
                        string tClientCode = string.Empty;
                        IList<getClientlisttable> LstSelectedItems = new List<getClientlisttable>(); ;
                        for (Int16 i = 0; i < gcSearchClientList.molSelectedItems.Count; i++)
                        {
                            // ElementAt walks the key/value sequence by position; each value is
                            // expected to be a list of objects holding getClientlisttable rows.
                            KeyValuePair<string, object> KeyVlaue = gcSearchClientList.molSelectedItems.ElementAt(i);
                            foreach (object item in KeyVlaue.Value as IList<object>)
                                LstSelectedItems.Add(item as getClientlisttable);
                        }

                        // Only rows with NSelect ticked count. Rows A1 (ticked), B2 (not ticked)
                        // and C3 (ticked) build "A1,C3,", and the next step cuts the trailing
                        // comma to give "A1,C3".
                        foreach (getClientlisttable tRow in LstSelectedItems)
                        {
                            if (tRow.NSelect == true)
                                tClientCode += (tRow.OOWNCODE + ",");
                        }
                        // With no ticked rows the text stays empty, so txtAccCode is cleared.
                        tClientCode = (tClientCode.Length > 0) ? tClientCode = tClientCode.Substring(0, tClientCode.Length - 1) : tClientCode;
                        txtAccCode.Text = tClientCode;
                        gcSearchClientList.Hide();
                        completedWork = false;
                    }
                    else if (lcSearchType == "BranchList")
                    {
                        // Branch mode reads one SubBrokBranchSC row. With nothing selected the box
                        // keeps its text, but the window still hides.
                        if (gcSearchClientList.GridControl.SelectedItem != null)
                            txtBranchCode.Text = ((SubBrokBranchSC)gcSearchClientList.GridControl.SelectedItem).Branchcode;
                        gcSearchClientList.Hide();
                        completedWork = false;
                    }
                    else if(lcSearchType=="txtDummyCode")
                    {
                       // Dummy mode copies only the code. The base/floor values are fetched later,
                       // when the box is validated and the user confirms.
                       if (gcSearchClientList.GridControl.SelectedItem != null)
                            txtDummyCode.Text = ((ClientDetailSC)gcSearchClientList.GridControl.SelectedItem).Clientcode;
                        gcSearchClientList.Hide();
                        completedWork = false;
                    }
                    else if (lcSearchType.Contains("txtSubCode"))
                    {
                        // The four sub code boxes share this branch. The selected client's code
                        // and name go into the matching slot, and that slot's rate, slab type and
                        // volume brokerage editors are unlocked.
                        if (gcSearchClientList.GridControl.SelectedItem != null)
                        {
                            String tSubCode = ((ClientDetailSC)gcSearchClientList.GridControl.SelectedItem).Clientcode;
                            String tSubCodeName = ((ClientDetailSC)gcSearchClientList.GridControl.SelectedItem).Clientname;
                            if (lcSearchType == "txtSubCode1") { txtSubCode1.Text = tSubCode; ctxtsubname1.Text = tSubCodeName; SubBrok1ReadOnly(false); }
                            if (lcSearchType == "txtSubCode2") { txtSubCode2.Text = tSubCode; ctxtsubname2.Text = tSubCodeName; SubBrok2ReadOnly(false); }
                            if (lcSearchType == "txtSubCode3") { txtSubCode3.Text = tSubCode; ctxtsubname3.Text = tSubCodeName; SubBrok3ReadOnly(false); }
                            if (lcSearchType == "txtSubCode4") { txtSubCode4.Text = tSubCode; ctxtsubname4.Text = tSubCodeName; SubBrok4ReadOnly(false); }
                        }
                        gcSearchClientList.Hide();
                        completedWork = false;
                    }
                    else
                    {
                        // Fallback for any other search type: it reads a getClientlisttable row
                        // into txtAccCode and throws into the catch if nothing is selected.
                        getClientlisttable t = gcSearchClientList.GridControl.SelectedItem as getClientlisttable;
                        txtAccCode.Text = t.OOWNCODE;
                        gcSearchClientList.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        // Start Family
        private void leStartFamily_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // Same wiring as the start client search, but the rows are SubBrokFamilyMasterSC.
            // Handler 2 reads them from list position 2 of the reply.
            gcSearchFamilyFrom = new LDSearchWindow();
            gcSearchFamilyFrom.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch2_SearchDone);
            gcSearchFamilyFrom.Closed += new EventHandler(gcSearch2_Closed);
            gcSearchFamilyFrom.IsRefreshClick = false;
            gcSearchFamilyFrom.RadioButtonChecked += new EventHandler(gcSearch2_RadioButtonChecked);
            lcSearchType = "StartFamily";
            GridColumnGenerator(lcSearchType);
            gcSearchFamilyFrom.ShowDialog();
        }

        private void gcSearch2_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Same filter mapping; "StartFamily" asks for family rows, and handler 2 fills
                // gcSearchFamilyFrom.
                String SchType = ((ContentControl)sender).Content.ToString();
                if (SchType == "All") SchType = "Refresh";
                else if (SchType == "0-9") SchType = "0-9";
                else SchType += "%";
                _MasterProxy = ServiceFactory.CreateMasterClient();
                gcSearchFamilyFrom.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted2);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, SchType, "StartFamily");
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch2_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearchFamilyFrom.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch2_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // Copies the Familycode of the selected family row into the start family box.
                    // A null selection throws into the catch.
                    SubBrokFamilyMasterSC t = gcSearchFamilyFrom.GridControl.SelectedItem as SubBrokFamilyMasterSC;
                    leStartFamily.Text = t.Familycode;
                    gcSearchFamilyFrom.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        // Start Client Lost Focus
        private void leStartClient_LostFocus(object sender, RoutedEventArgs e)
        {
            // Typing a code and leaving the box checks it through the same service call, with the
            // typed text as the filter. For "C001" the request is (branch, "C001", "StartClient").
            // An empty reply list makes the handler show a message and clear this box; otherwise
            // the rows go into the start client window's grid.
            string tOwnCode = leStartClient.Text;
            if (!string.IsNullOrWhiteSpace(tOwnCode))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                // The completion handler writes into gcSearchClientFrom, so a window is created
                // here if the user never opened the search.
                if (gcSearchClientFrom == null)
                    gcSearchClientFrom = new LDSearchWindow();
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tOwnCode, "StartClient");
            }
        }

        // Start Client List loss Focus
        private void txtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Checks the typed client list text as one filter value, and an empty reply clears
            // txtAccCode. Handler 5 branches on lcSearchType, so the reply is read as a client
            // list only while that field holds ClientList.
            string tOwnCode = txtAccCode.Text;
            if (!string.IsNullOrWhiteSpace(tOwnCode))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                if (gcSearchClientList == null)
                    gcSearchClientList = new LDSearchWindow();
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted5);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tOwnCode, "ClientList");
            }
        }

        // Start Family loss Focus
        private void leStartFamily_LostFocus(object sender, RoutedEventArgs e)
        {
            // Same check for the start family code; an empty family list shows a message and
            // clears leStartFamily.
            string tFamilyCode = leStartFamily.Text;
            if (!string.IsNullOrWhiteSpace(tFamilyCode))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                if (gcSearchFamilyFrom == null)
                    gcSearchFamilyFrom = new LDSearchWindow();
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted2);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tFamilyCode, "StartFamily");
            }
        }

        // End Family loss Focus
        private void leEndFamily_LostFocus(object sender, RoutedEventArgs e)
        {
            // End family counterpart, answered by handler 3 into gcSearchFamilyTo or by clearing
            // leEndFamily.
            string tFamilyCode = leEndFamily.Text;
            if (!string.IsNullOrWhiteSpace(tFamilyCode))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                if (gcSearchFamilyTo == null)
                    gcSearchFamilyTo = new LDSearchWindow();
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted3);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tFamilyCode, "EndFamily");
            }
        }

        // End Client Find clicked
        private void leEndClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // End client counterpart of the start client search. Handler 1 answers it and reads
            // list position 3 into gcSearchClientTo.
            gcSearchClientTo = new LDSearchWindow();
            gcSearchClientTo.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch1_SearchDone);
            gcSearchClientTo.Closed += new EventHandler(gcSearch1_Closed);
            gcSearchClientTo.IsRefreshClick = false;
            gcSearchClientTo.RadioButtonChecked += new EventHandler(gcSearch1_RadioButtonChecked);
            lcSearchType = "EndClient";
            GridColumnGenerator(lcSearchType);
            gcSearchClientTo.ShowDialog();
        }

        // Family End
        private void leEndFamily_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // End family search window. Handler 3 answers it from list position 2.
            gcSearchFamilyTo = new LDSearchWindow();
            gcSearchFamilyTo.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch3_SearchDone);
            gcSearchFamilyTo.Closed += new EventHandler(gcSearch3_Closed);
            gcSearchFamilyTo.IsRefreshClick = false;
            gcSearchFamilyTo.RadioButtonChecked += new EventHandler(gcSearch3_RadioButtonChecked);
            lcSearchType = "EndFamily";
            GridColumnGenerator(lcSearchType);
            gcSearchFamilyTo.ShowDialog();
        }

        private void gcSearch3_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Same filter mapping with search type EndFamily.
                String SchType = ((ContentControl)sender).Content.ToString();
                if (SchType == "All") SchType = "Refresh";
                else if (SchType == "0-9") SchType = "0-9";
                else SchType += "%";
                _MasterProxy = ServiceFactory.CreateMasterClient();
                gcSearchFamilyTo.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted3);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, SchType, "EndFamily");
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch3_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearchFamilyTo.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch3_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // Copies the selected family code into the end family box.
                    SubBrokFamilyMasterSC t = gcSearchFamilyTo.GridControl.SelectedItem as SubBrokFamilyMasterSC;
                    leEndFamily.Text = t.Familycode;
                    gcSearchFamilyTo.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        /// End Family

        /// End Client


        private void gcSearch1_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Same filter mapping with search type EndClient; handler 1 fills
                // gcSearchClientTo.
                String SchType = ((ContentControl)sender).Content.ToString();
                if (SchType == "All") SchType = "Refresh";
                else if (SchType == "0-9") SchType = "0-9";
                else SchType += "%";
                _MasterProxy = ServiceFactory.CreateMasterClient();
                gcSearchClientTo.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted1);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, SchType, "EndClient");
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch1_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // Copies the selected client's OOWNCODE into the end client box.
                    getClientlisttable t = gcSearchClientTo.GridControl.SelectedItem as getClientlisttable;
                    leEndClient.Text = t.OOWNCODE;
                    gcSearchClientTo.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        private void gcSearch1_Closed(object sender, EventArgs e)
        {
            try
            {
                // Hides the end client window without disposing it.
                gcSearchClientTo.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        // End Client loss Focus
        private void leEndClient_LostFocus(object sender, RoutedEventArgs e)
        {
            // Checks the typed end client code; an empty reply shows a message and clears
            // leEndClient.
            string tOwnCode = leEndClient.Text;
            if (!string.IsNullOrWhiteSpace(tOwnCode))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                if (gcSearchClientTo == null)
                    gcSearchClientTo = new LDSearchWindow();
                _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted1);
                _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tOwnCode, "EndClient");
            }
        }

        private void chkBusinessRule_checked(object sender, RoutedEventArgs e)
        {
            // Checked makes the six base/floor boxes editable and unchecked locks them again; both
            // events are routed here. A null (indeterminate) state counts as unchecked.
            if (chkBusinessRule.IsChecked == true)
            {
                ctxtcashsegment.IsReadOnly = ctxtfuturetrades.IsReadOnly = ctxtoptiontrades.IsReadOnly = ctxtNifty.IsReadOnly = ctxtBank.IsReadOnly = ctxtStock.IsReadOnly = false;
            }
            else
            {
                ctxtcashsegment.IsReadOnly = ctxtfuturetrades.IsReadOnly = ctxtoptiontrades.IsReadOnly = ctxtNifty.IsReadOnly = ctxtBank.IsReadOnly = ctxtStock.IsReadOnly = true;
            }
        }

        // Sub Brok 1 Locking unlocking
        private void SubBrok1ReadOnly(Boolean IsReadOnly)
        {
            // Locks or unlocks slot 1's four rate boxes, four slab type combos and volume
            // brokerage box together. A successful sub code pick or lookup calls this with false.
            ctxtjobbingrate1.IsReadOnly =
            ctxtdelgrate1.IsReadOnly =
            ctxtfutrate1.IsReadOnly =
            ctxtoptionrate1.IsReadOnly =
            cbcjobbingtype1.IsReadOnly =
            cbcdeliverytype1.IsReadOnly =
            cbcfuttype1.IsReadOnly =
            cbcoptiontype1.IsReadOnly =
            ctxtVolbrok1.IsReadOnly = IsReadOnly;
        }

        // Sub Brok 2 Locking unlocking
        private void SubBrok2ReadOnly(Boolean IsReadOnly)
        {
            // Same lock switch for slot 2.
            ctxtjobbingrate2.IsReadOnly =
            ctxtdelgrate2.IsReadOnly =
            ctxtfutrate2.IsReadOnly =
            ctxtoptionrate2.IsReadOnly =
            cbcjobbingtype2.IsReadOnly =
            cbcdeliverytype2.IsReadOnly =
            cbcfuttype2.IsReadOnly =
            cbcoptiontype2.IsReadOnly =
            ctxtVolbrok2.IsReadOnly = IsReadOnly;
        }

        // Sub Brok 3 Locking unlocking
        private void SubBrok3ReadOnly(Boolean IsReadOnly)
        {
            // Same lock switch for slot 3.
            ctxtjobbingrate3.IsReadOnly =
            ctxtdelgrate3.IsReadOnly =
            ctxtfutrate3.IsReadOnly =
            ctxtoptionrate3.IsReadOnly =
            cbcjobbingtype3.IsReadOnly =
            cbcdeliverytype3.IsReadOnly =
            cbcfuttype3.IsReadOnly =
            cbcoptiontype3.IsReadOnly =
            ctxtVolbrok3.IsReadOnly = IsReadOnly;
        }

        // Sub Brok 4 Locking unlocking
        private void SubBrok4ReadOnly(Boolean IsReadOnly)
        {
            // Same lock switch for slot 4.
            ctxtjobbingrate4.IsReadOnly =
            ctxtdelgrate4.IsReadOnly =
            ctxtfutrate4.IsReadOnly =
            ctxtoptionrate4.IsReadOnly =
            cbcjobbingtype4.IsReadOnly =
            cbcdeliverytype4.IsReadOnly =
            cbcfuttype4.IsReadOnly =
            cbcoptiontype4.IsReadOnly =
            ctxtVolbrok4.IsReadOnly = IsReadOnly;
        }

        private void ctxtjobbingrate1_LostFocus(object sender, RoutedEventArgs e)
        {
            // When a jobbing rate is entered, each of the slot's other three rates that is blank
            // or exactly "0" takes the jobbing rate, and any other value is kept. For example,
            // jobbing "0.05", delivery "0", futures "0.03" and option blank give delivery "0.05",
            // futures "0.03" and option "0.05". A text of "0.00" is not "0", so it is kept.
            if (!string.IsNullOrWhiteSpace(ctxtjobbingrate1.Text))
            {
                ctxtdelgrate1.Text = ((ctxtdelgrate1.Text == "0") | string.IsNullOrWhiteSpace(ctxtdelgrate1.Text)) ? ctxtjobbingrate1.Text : ctxtdelgrate1.Text;
                ctxtfutrate1.Text = ((ctxtfutrate1.Text == "0") | string.IsNullOrWhiteSpace(ctxtfutrate1.Text)) ? ctxtjobbingrate1.Text : ctxtfutrate1.Text;
                ctxtoptionrate1.Text = ((ctxtoptionrate1.Text == "0") | string.IsNullOrWhiteSpace(ctxtoptionrate1.Text)) ? ctxtjobbingrate1.Text : ctxtoptionrate1.Text;
            }
        }

        private void ctxtjobbingrate2_LostFocus(object sender, RoutedEventArgs e)
        {
            // Same defaulting for slot 2.
            if (!string.IsNullOrWhiteSpace(ctxtjobbingrate2.Text))
            {
                ctxtdelgrate2.Text = ((ctxtdelgrate2.Text == "0") | string.IsNullOrWhiteSpace(ctxtdelgrate2.Text)) ? ctxtjobbingrate2.Text : ctxtdelgrate2.Text;
                ctxtfutrate2.Text = ((ctxtfutrate2.Text == "0") | string.IsNullOrWhiteSpace(ctxtfutrate2.Text)) ? ctxtjobbingrate2.Text : ctxtfutrate2.Text;
                ctxtoptionrate2.Text = ((ctxtoptionrate2.Text == "0") | string.IsNullOrWhiteSpace(ctxtoptionrate2.Text)) ? ctxtjobbingrate2.Text : ctxtoptionrate2.Text;
            }
        }

        private void ctxtjobbingrate3_LostFocus(object sender, RoutedEventArgs e)
        {
            // Same defaulting for slot 3.
            if (!string.IsNullOrWhiteSpace(ctxtjobbingrate3.Text))
            {
                ctxtdelgrate3.Text = ((ctxtdelgrate3.Text == "0") | string.IsNullOrWhiteSpace(ctxtdelgrate3.Text)) ? ctxtjobbingrate3.Text : ctxtdelgrate3.Text;
                ctxtfutrate3.Text = ((ctxtfutrate3.Text == "0") | string.IsNullOrWhiteSpace(ctxtfutrate3.Text)) ? ctxtjobbingrate3.Text : ctxtfutrate3.Text;
                ctxtoptionrate3.Text = ((ctxtoptionrate3.Text == "0") | string.IsNullOrWhiteSpace(ctxtoptionrate3.Text)) ? ctxtjobbingrate3.Text : ctxtoptionrate3.Text;
            }
        }

        private void ctxtjobbingrate4_LostFocus(object sender, RoutedEventArgs e)
        {
            // Same defaulting for slot 4.
            if (!string.IsNullOrWhiteSpace(ctxtjobbingrate4.Text))
            {
                ctxtdelgrate4.Text = ((ctxtdelgrate4.Text == "0") | string.IsNullOrWhiteSpace(ctxtdelgrate4.Text)) ? ctxtjobbingrate4.Text : ctxtdelgrate4.Text;
                ctxtfutrate4.Text = ((ctxtfutrate4.Text == "0") | string.IsNullOrWhiteSpace(ctxtfutrate4.Text)) ? ctxtjobbingrate4.Text : ctxtfutrate4.Text;
                ctxtoptionrate4.Text = ((ctxtoptionrate4.Text == "0") | string.IsNullOrWhiteSpace(ctxtoptionrate4.Text)) ? ctxtjobbingrate4.Text : ctxtoptionrate4.Text;
            }
        }

        private void txtAccCode_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Reacts only to typed input. The focus move is posted through the dispatcher, so it
            // happens after the editor finishes validating rather than during it.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                this.Dispatcher.BeginInvoke(() =>
                {
                    chkBusinessRule.Focus();
                });
        }

        private void txtSubCode1_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
            {
                // One validator serves the four sub code boxes and the dummy box, told apart by
                // the sender's name.
                if (((MySearchEdit)sender).Name.Contains("SubCode"))
                {
                    // Stored in lcSearchType so that later search-window handling matches this
                    // box.
                    lcSearchType = ((MySearchEdit)sender).Name;
                    String tSubCode = string.Empty;
                    string txtName = string.Empty;
                    // Picks the text of the box that raised the event. txtName carries the same
                    // name to the reply as its user state.
                    if (lcSearchType == "txtSubCode1") { txtName = "txtSubCode1"; tSubCode = txtSubCode1.Text; }
                    if (lcSearchType == "txtSubCode2") { txtName = "txtSubCode2"; tSubCode = txtSubCode2.Text; }
                    if (lcSearchType == "txtSubCode3") { txtName = "txtSubCode3"; tSubCode = txtSubCode3.Text; }
                    if (lcSearchType == "txtSubCode4") { txtName = "txtSubCode4"; tSubCode = txtSubCode4.Text; }

                    // A blank code sends no request and leaves the slot as it was.
                    if (!string.IsNullOrWhiteSpace(tSubCode))
                    {
                        _MasterProxy = ServiceFactory.CreateMasterClient();
                        // Cleared by handler 6 when the reply arrives.
                        IsLoading = true;
                        _MasterProxy.getSubBrokFillMasterCompleted += new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted6);
                        // The code is padded with spaces to 10 characters, so "AB12" is sent as
                        // "AB12" followed by six spaces. The fourth argument comes back as
                        // e.UserState in handler 6, which uses it to choose the slot.
                        _MasterProxy.getSubBrokFillMasterAsync(txtBranchCode.Text, tSubCode.PadRight(10, ' '), lcSearchType, txtName);
                    }
                }
                else if (((MySearchEdit)sender).Name.Contains("txtDummyCode"))
                {
                    // A dummy code asks for confirmation first. Answering No sends nothing and
                    // leaves the form unchanged.
                    if (!string.IsNullOrWhiteSpace(txtDummyCode.Text))
                    {
                        ErrorWindow.Result iReturn = MessageHelper.Show("Would you like to apply the Dummy Sub Broker setting", "Dummy Setting", MsgBoxBtnType.YesNo);
                        if (iReturn == ErrorWindow.Result.Yes)
                        {
                            IsLoading = true; lcSearchType = ((MySearchEdit)sender).Name;
                            _MasterProxy = ServiceFactory.CreateMasterClient();
                            IsLoading = true;
                            _MasterProxy.getRemissierDetailsCompleted += new EventHandler<getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                            // Requests details for the typed code with a first argument of 0. List
                            // position 2 of the reply supplies the base/floor values copied into
                            // the data context.
                            _MasterProxy.getRemissierDetailsAsync(0, ((MySearchEdit)sender).Text);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds the grid columns of the search window that matches Control through
        /// SearchBox.Generate. Each of the six pipe-separated strings holds one entry per column in
        /// the same order, so adding a column means adding an entry to all six. Column names must
        /// match properties of the row type that the completion handler later loads. The target
        /// window must already exist, which is why each search click assigns its window before
        /// calling this.
        /// </summary>
        private void GridColumnGenerator(String Control)
        {
            try
            {
                SearchBox objSearch = new SearchBox();
                string cCaption = string.Empty;
                string cColWidth = string.Empty;
                string cColType = string.Empty;
                string cCol = string.Empty;
                string cVisibility = string.Empty;
                string cReadOnly = string.Empty;

                if (Control == "StartClient" || Control == "EndClient" || Control == "ClientList")
                {
                    if (Control == "ClientList")
                    {
                        // The client list layout puts NSelect first so several clients can be
                        // ticked; gcSearchClientList_SearchDone reads that flag to build the comma
                        // list.
                        cCaption = "Select|Client Code|Client Name|Client Branch";
                        cColWidth = "80|150|250|120";
                        cColType = "K|C|C|C";
                        cCol = "NSelect|OOWNCODE|FIBSACCT|BRCODE";
                        cVisibility = "Y|Y|Y|Y";
                        cReadOnly = "N|N|N|N";
                        objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientList.GridControl, "", false, "", "");
                    }
                    else
                    {
                        // Single-pick client layout shared by the start and end client windows;
                        // the window is chosen by Control.
                        cCaption = "Client Code|Client Name|Client Branch";
                        cColWidth = "150|250|120";
                        cColType = "C|C|C";
                        cCol = "OOWNCODE|FIBSACCT|BRCODE";
                        cVisibility = "Y|Y|Y";
                        cReadOnly = "N|N|N";
                        if (Control == "StartClient") objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientFrom.GridControl, "", false, "", "");
                        else if (Control == "EndClient") objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientTo.GridControl, "", false, "", "");
                        else if (Control == "ClientList") objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientList.GridControl, "", false, "", "");
                    }
                }
                else if (Control == "StartFamily" || Control == "EndFamily")
                {
                    // Family layout shared by the start and end family windows.
                    cCaption = "Family Code|Family Name";
                    cColWidth = "150|250";
                    cColType = "C|C";
                    cCol = "Familycode|Familyname";
                    cVisibility = "Y|Y";
                    cReadOnly = "N|N";
                    if (Control == "StartFamily") objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchFamilyFrom.GridControl, "", false, "", "");
                    else if (Control == "EndFamily") objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchFamilyTo.GridControl, "", false, "", "");
                }
                else if (Control == "BranchList")
                {
                    // Branch layout. It fills gcSearchClientList with the SubBrokBranchSC fields
                    // that handler 5 loads from list position 4.
                    cCaption = "Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name";
                    cColWidth = "80|150|90|150|90|150";
                    cColType = "C|C|C|C|C|C";
                    cCol = "Branchcode|Branchname|Crocode|Croname|Czocode|Czoname";
                    cVisibility = "Y|Y|Y|Y|Y|Y";
                    cReadOnly = "N|N|N|N|N|N";
                    objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientList.GridControl, "", false, "", "");

                }
                else if (Control.Contains("txtSubCode") || Control.Contains("txtDummyCode"))
                {
                    // Sub code and dummy lookups share one layout of ClientDetailSC fields, loaded
                    // by handler 5 from list position 0 or 1.
                    cCaption = "Client Code|Client Name|Branch Code";
                    cColWidth = "100|250|90";
                    cColType = "C|C|C";
                    cCol = "Clientcode|Clientname|Branchcode";
                    cVisibility = "Y|Y|Y";
                    cReadOnly = "N|N|N";
                    objSearch.Generate(cCaption, cCol, cVisibility, cColWidth, cColType, cReadOnly, gcSearchClientList.GridControl, "", false, "", "");

                }
            }

            catch (Exception ex)
            {
                // Any exception is logged, and the method returns without columns set up.
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        #region Initial Functions

        private void InfoClick()
        {
            // Shows the shortcut key panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Two shortcut rows are bound to the info grid; only the Save row carries a fourth
            // value.
            List<tbllds> ldsList = new List<tbllds>();

            ldsList.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });

            ldsList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SUBBROKERAGEVARIATION" });

            // Bind Data to grid
            ShortcutKeyInfo.FillGrid(ldsList, true);
        }

        Boolean CheckSlab(DevExpress.Xpf.Editors.TextEdit BrokRate, DevExpress.Xpf.Editors.ComboBoxEdit BrokType)
        {
            if (!string.IsNullOrWhiteSpace(BrokType.Text) && BrokType.Text == "%")
                if (!string.IsNullOrWhiteSpace(BrokRate.Text) && Convert.ToDouble(BrokRate.Text) > 100)
                    return true;
            return false;
        }

        private void SaveClick()
        {
            // Checks the sixteen rate boxes in order: slot 1 to 4, and within a slot jobbing,
            // delivery, futures, then option. The first rate above 100 % shows a message, moves
            // focus to that box and stops the save.
            if (CheckSlab(ctxtjobbingrate1, cbcjobbingtype1))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtjobbingrate1.Focus();
                return;
            }
            else if (CheckSlab(ctxtdelgrate1, cbcdeliverytype1))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtdelgrate1.Focus();
                return;
            }
            else if (CheckSlab(ctxtfutrate1, cbcfuttype1))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtfutrate1.Focus();
                return;
            }
            else if (CheckSlab(ctxtoptionrate1, cbcoptiontype1))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtoptionrate1.Focus();
                return;
            }
            else if (CheckSlab(ctxtjobbingrate2, cbcjobbingtype2))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtjobbingrate2.Focus();
                return;
            }
            else if (CheckSlab(ctxtdelgrate2, cbcdeliverytype2))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtdelgrate2.Focus();
                return;
            }
            else if (CheckSlab(ctxtfutrate2, cbcfuttype2))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtfutrate2.Focus();
                return;
            }
            else if (CheckSlab(ctxtoptionrate2, cbcoptiontype2))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtoptionrate2.Focus();
                return;
            }
            else if (CheckSlab(ctxtjobbingrate3, cbcjobbingtype3))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtjobbingrate3.Focus();
                return;
            }
            else if (CheckSlab(ctxtdelgrate3, cbcdeliverytype3))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtdelgrate3.Focus();
                return;
            }
            else if (CheckSlab(ctxtfutrate3, cbcfuttype3))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtfutrate3.Focus();
                return;
            }
            else if (CheckSlab(ctxtoptionrate3, cbcoptiontype3))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtoptionrate3.Focus();
                return;
            }
            else if (CheckSlab(ctxtjobbingrate4, cbcjobbingtype4))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtjobbingrate4.Focus();
                return;
            }
            else if (CheckSlab(ctxtdelgrate4, cbcdeliverytype4))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtdelgrate4.Focus();
                return;
            }
            else if (CheckSlab(ctxtfutrate4, cbcfuttype4))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtfutrate4.Focus();
                return;
            }
            else if (CheckSlab(ctxtoptionrate4, cbcoptiontype4))
            {
                MessageHelper.Show("Sub Brokerage cannot be Greater than 100 %");
                ctxtoptionrate4.Focus();
                return;
            }

            // Each segment's slab type must be the same text in all four slots, compared along the
            // chain 1-2, 2-3, 3-4. The first differing segment stops the save with a message
            // naming it.
            if ((cbcjobbingtype1.Text != cbcjobbingtype2.Text) || (cbcjobbingtype2.Text != cbcjobbingtype3.Text) || (cbcjobbingtype3.Text != cbcjobbingtype4.Text))
            {
                MessageHelper.Show("Jobbing Brokerage Slab are should be the same");
                return;
            }
            else if ((cbcjobbingtype1.Text != cbcjobbingtype2.Text) || (cbcjobbingtype2.Text != cbcjobbingtype3.Text) || (cbcjobbingtype3.Text != cbcjobbingtype4.Text))
            {
                MessageHelper.Show("Jobbing Brokerage Slab are should be the same");
                return;
            }
            else if ((cbcdeliverytype1.Text != cbcdeliverytype2.Text) || (cbcdeliverytype2.Text != cbcdeliverytype3.Text) || (cbcdeliverytype3.Text != cbcdeliverytype4.Text))
            {
                MessageHelper.Show("Delivery Brokerage Slab are should be the same");
                return;
            }
            else if ((cbcfuttype1.Text != cbcfuttype2.Text) || (cbcfuttype2.Text != cbcfuttype3.Text) || (cbcfuttype3.Text != cbcfuttype4.Text))
            {
                MessageHelper.Show("Futures Brokerage Slab are should be the same");
                return;
            }
            else if ((cbcoptiontype1.Text != cbcoptiontype2.Text) || (cbcoptiontype2.Text != cbcoptiontype3.Text) || (cbcoptiontype3.Text != cbcoptiontype4.Text))
            {
                MessageHelper.Show("Options Brokerage Slab are should be the same");
                return;
            }
            // When all six base/floor values on the data context are non-empty, saving requires
            // BusinessRule not equal to "N". The check reads the context rather than the check
            // box.
            if (!string.IsNullOrEmpty(SubBrokDetailContext.Baseorfloor) &&
                  !string.IsNullOrEmpty(SubBrokDetailContext.Futbaseorfloor) &&
                  !string.IsNullOrEmpty(SubBrokDetailContext.Optbaseorfloor) &&
                  !string.IsNullOrEmpty(SubBrokDetailContext.csdoNiftybaseorfloor) &&
                 !string.IsNullOrEmpty(SubBrokDetailContext.csdoBankbaseorfloor) &&
                  !string.IsNullOrEmpty(SubBrokDetailContext.csdoStockBaseorfloor))
            {
                if (SubBrokDetailContext.BusinessRule == "N")
                {
                    MessageHelper.Show("Bussiness Rule option is not selected to change Base Floor");
                    return;
                }
            }
            ErrorWindow.Result iReturn = MessageHelper.Show("Do you want to Save ?", "Save Data", MsgBoxBtnType.YesNo);
            if (iReturn == ErrorWindow.Result.Yes)
            {
                // IsLoading stays set until the save completion handler clears it.
                IsLoading = true;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.GetSubBrokVariationCompleted += new EventHandler<GetSubBrokVariationCompletedEventArgs>(_MasterProxy_GetSubBrokVariationCompleted);
                // The completion handler confirms the save and clears the form.
                _MasterProxy.GetSubBrokVariationAsync(Assign(), System.Convert.ToString(CurrCRUDState));
            }

            return;
        }

        public void TextClear()
        {
            // Blanks branch, exchange, client list, base/floor texts, client and family ranges,
            // dates, sub codes, names and volume brokerage codes.
            txtBranchCode.Text =
            cbcExchange.Text =
            txtAccCode.Text =
            ctxtcashsegment.Text =
            ctxtfuturetrades.Text =
            ctxtoptiontrades.Text =
            ctxtNifty.Text =
            ctxtBank.Text =
            ctxtStock.Text =
            leStartClient.Text =
            leEndClient.Text =
            leStartFamily.Text =
            leEndFamily.Text =
            dtoldcutoffdate.Text =
                dtvaliduptodate.Text =
            txtSubCode1.Text =
            txtSubCode2.Text =
            txtSubCode3.Text =
            txtSubCode4.Text =
            ctxtsubname1.Text =
            ctxtsubname2.Text =
            ctxtsubname3.Text =
            ctxtsubname4.Text =
            ctxtVolbrok1.Text =
            ctxtVolbrok2.Text =
            ctxtVolbrok3.Text =
            ctxtVolbrok4.Text = string.Empty;

            ctxtjobbingrate1.Text =
            ctxtjobbingrate2.Text =
            ctxtjobbingrate3.Text =
            ctxtjobbingrate4.Text =
            ctxtdelgrate1.Text =
            ctxtdelgrate2.Text =
            ctxtdelgrate3.Text =
            ctxtdelgrate4.Text =
            ctxtfutrate1.Text =
            ctxtfutrate2.Text =
            ctxtfutrate3.Text =
            ctxtfutrate4.Text =
            ctxtoptionrate1.Text =
            ctxtoptionrate2.Text =
            ctxtoptionrate3.Text =
            ctxtoptionrate4.Text = "0";
        }

        /// <summary>
        /// Returns a single space for null, empty or whitespace input and the input otherwise;
        /// Assign uses it so an empty sub code is sent as a space.
        /// </summary>
        private string getSpaceCode(string Val)
        {
            if (string.IsNullOrWhiteSpace(Val))
                return " ";
            else
                return Val;
        }

        /// <summary>
        /// Reads every control into a new SubBrokerageDetailSC instead of using the bound data
        /// context. Slots 1 to 4 map to properties with suffixes 11 to 14; empty sub codes and
        /// volume brokerage codes become a single space.
        /// </summary>
        private SubBrokerageDetailSC Assign()
        {
            SubBrokerageDetailSC SubBrok = new SubBrokerageDetailSC();

            SubBrok.ClientList = txtAccCode.Text;
            SubBrok.Csubrok11 = getSpaceCode(txtSubCode1.Text);
            SubBrok.Csubrokname11 = ctxtsubname1.Text;
            SubBrok.Jobbingrate11 = Convert.ToDouble(ctxtjobbingrate1.Text);
            SubBrok.Jobbingtype11 = cbcjobbingtype1.Text;
            SubBrok.Deliveryrate11 = Convert.ToDouble(ctxtdelgrate1.Text);
            SubBrok.Deltype11 = cbcdeliverytype1.Text;
            SubBrok.Futuresrate11 = Convert.ToDouble(ctxtfutrate1.Text);
            SubBrok.Futtype11 = cbcfuttype1.Text;
            SubBrok.Optionrate11 = Convert.ToDouble(ctxtoptionrate1.Text);
            SubBrok.Optiontype11 = cbcoptiontype1.Text;
            // Same blank-to-space rule as getSpaceCode, written inline for the volume brokerage
            // code.
            SubBrok.cvolbrok11 = (!string.IsNullOrWhiteSpace(ctxtVolbrok1.Text)) ? ctxtVolbrok1.Text : " ";

            SubBrok.Csubrok12 = getSpaceCode(txtSubCode2.Text);
            SubBrok.Csubrokname12 = ctxtsubname2.Text;
            SubBrok.Jobbingrate12 = Convert.ToDouble(ctxtjobbingrate2.Text);
            SubBrok.Jobbingtype12 = cbcjobbingtype2.Text;
            SubBrok.Deliveryrate12 = Convert.ToDouble(ctxtdelgrate2.Text);
            SubBrok.Deltype12 = cbcdeliverytype2.Text;
            SubBrok.Futuresrate12 = Convert.ToDouble(ctxtfutrate2.Text);
            SubBrok.Futtype12 = cbcfuttype2.Text;
            SubBrok.Optionrate12 = Convert.ToDouble(ctxtoptionrate2.Text);
            SubBrok.Opttype12 = cbcoptiontype2.Text;
            SubBrok.cvolbrok12 = (!string.IsNullOrWhiteSpace(ctxtVolbrok2.Text)) ? ctxtVolbrok2.Text : " ";


            SubBrok.Subrok13 = getSpaceCode(txtSubCode3.Text);
            SubBrok.Csubrokname13 = ctxtsubname3.Text;
            SubBrok.Jobbingrate13 = Convert.ToDouble(ctxtjobbingrate3.Text);
            SubBrok.Jobbingtype13 = cbcjobbingtype3.Text;
            SubBrok.Deliveryrate13 = Convert.ToDouble(ctxtdelgrate3.Text);
            SubBrok.Deltype13 = cbcdeliverytype3.Text;
            SubBrok.Futuresrate13 = Convert.ToDouble(ctxtfutrate3.Text);
            SubBrok.Futtype13 = cbcfuttype3.Text;
            SubBrok.Optionrate13 = Convert.ToDouble(ctxtoptionrate3.Text);
            SubBrok.Opttype13 = cbcoptiontype3.Text;
            SubBrok.cvolbrok13 = (!string.IsNullOrWhiteSpace(ctxtVolbrok3.Text)) ? ctxtVolbrok3.Text : " ";

            SubBrok.Subrok14 = getSpaceCode(txtSubCode4.Text);
            SubBrok.Csubrokname14 = ctxtsubname4.Text;
            SubBrok.Jobbingrate14 = Convert.ToDouble(ctxtjobbingrate4.Text);
            SubBrok.Jobbingtype14 = cbcjobbingtype4.Text;
            SubBrok.Deliveryrate14 = Convert.ToDouble(ctxtdelgrate4.Text);
            SubBrok.Deltype14 = cbcdeliverytype4.Text;
            SubBrok.Futuresrate14 = Convert.ToDouble(ctxtfutrate4.Text);
            SubBrok.Futtype14 = cbcfuttype4.Text;
            SubBrok.Optionrate14 = Convert.ToDouble(ctxtoptionrate4.Text);
            SubBrok.Opttype14 = cbcoptiontype4.Text;
            SubBrok.cvolbrok14 = (!string.IsNullOrWhiteSpace(ctxtVolbrok4.Text)) ? ctxtVolbrok4.Text : " ";

            // Base/floor fields use IsNullOrEmpty, so only empty text becomes a space;
            // whitespace-only text is sent unchanged.
            SubBrok.Baseorfloor = string.IsNullOrEmpty(ctxtcashsegment.Text) ? " " : ctxtcashsegment.Text;
            SubBrok.Futbaseorfloor = string.IsNullOrEmpty(ctxtfuturetrades.Text) ? " " : ctxtfuturetrades.Text;
            SubBrok.Optbaseorfloor = string.IsNullOrEmpty(ctxtoptiontrades.Text) ? " " : ctxtoptiontrades.Text;
                  SubBrok.csdoNiftybaseorfloor = string.IsNullOrEmpty(ctxtNifty.Text) ? " " : ctxtNifty.Text;
                  SubBrok.csdoBankbaseorfloor = string.IsNullOrEmpty(ctxtBank.Text) ? " " : ctxtBank.Text;
            SubBrok.csdoStockBaseorfloor = string.IsNullOrEmpty(ctxtStock.Text) ? " " : ctxtStock.Text;

            // An empty date box is sent as DateTime.MinValue.
            SubBrok.dtvalidupto = dtvaliduptodate.Text != string.Empty ? dtvaliduptodate.DateTime : DateTime.MinValue;
            SubBrok.dtCutOffDt = dtoldcutoffdate.Text != string.Empty ? dtoldcutoffdate.DateTime : DateTime.MinValue;
            SubBrok.Branchcode = txtBranchCode.Text;
            SubBrok.Clientcode = txtAccCode.Text;
            // Commas in the chosen exchange text become tildes and "~|" is appended. "X,Y" is sent
            // as "X~Y~|", and an empty choice as "~|".
            SubBrok.Exchcode = (cbcExchange.Text).Replace(',', '~') + "~|";
            SubBrok.StartClientCode = leStartClient.Text;
            SubBrok.EndClientCode = leEndClient.Text;
            SubBrok.StartFamilyCode = leStartFamily.Text;
            SubBrok.EndFamilyCode = leEndFamily.Text;
            // Only a checked box gives "Y"; an unchecked or null state gives "N".
            SubBrok.BusinessRule = chkBusinessRule.IsChecked == true ? "Y" : "N";

            return SubBrok;
        }

        #endregion

        private void CrudNavigation()
        {
            // Registers btnbasic as the active action bar and routes its save and info actions
            // here. The save lambda returns true whether or not SaveClick stopped at a validation
            // message.
            _CurrActionControl = btnbasic;
            btnbasic.SaveFunc = () => { SaveClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
        }
        #region Details Filling

        private void FillDetails()
        {
            // Set before the call; the master-detail handler clears it when the reply arrives.
            IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getSubBrokMasterDetailCompleted += new EventHandler<getSubBrokMasterDetailCompletedEventArgs>(_MasterProxy_getSubBrokMasterDetailCompleted);
            // Starts the exchange list load. Its handler also installs the empty data context that
            // SaveClick reads.
            _MasterProxy.getSubBrokMasterDetailAsync(null);
        }

        #endregion

        #region Texct Initial

        private void Volbrok_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
            {
                // This handler takes validation events and reacts only to typed input. The
                // sender's name picks which volume brokerage box text is sent.
                String tTextBoxName = System.Convert.ToString(((TextEdit)sender).Name);
                string tVolbrokcod = string.Empty;
                if (tTextBoxName == "ctxtVolbrok1") tVolbrokcod = ctxtVolbrok1.Text;
                else if (tTextBoxName == "ctxtVolbrok2") tVolbrokcod = ctxtVolbrok2.Text;
                else if (tTextBoxName == "ctxtVolbrok3") tVolbrokcod = ctxtVolbrok3.Text;
                else if (tTextBoxName == "ctxtVolbrok4") tVolbrokcod = ctxtVolbrok4.Text;

                // Sends nothing for a blank code or a sender outside the four named boxes.
                if (!string.IsNullOrWhiteSpace(tVolbrokcod) && !string.IsNullOrWhiteSpace(tTextBoxName))
                    CheckVolBrokCode(tVolbrokcod, tTextBoxName);
            }
        }

        private void CheckVolBrokCode(String mValue, String vCheckedFor)
        {
            // Uses the proxy already held in _MasterProxy rather than creating one. vCheckedFor is
            // sent as both an argument and the user state, so the reply knows which box to
            // refocus.
            if (!string.IsNullOrWhiteSpace(mValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                IsLoading = true;
                _MasterProxy.CheckVolBrokCodeCompleted += new EventHandler<CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
                _MasterProxy.CheckVolBrokCodeAsync(mValue, vCheckedFor, vCheckedFor);
            }
        }
        #endregion

        private void _MasterProxy_getRemissierDetailsCompleted(object sender, getRemissierDetailsCompletedEventArgs e)
        {
            List<ListContainer> lst;
            // Clears the loading flag before reading, so it is cleared even when the reply carries
            // an error.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out lst))
            {
                // Reads list position 2 of the reply as RemissierDetail1SC rows. A null or empty
                // list leaves the data context as it was.
                List<RemissierDetail1SC> _Branches = DeCompressor.Execute<List<RemissierDetail1SC>>(lst[2].ListItem);

                if (_Branches != null && _Branches.Count > 0)
                {
                    // The first row's six base/floor values replace those on the data context.
                    // These are the values SaveClick tests against BusinessRule.
                    SubBrokDetailContext.Baseorfloor = _Branches[0].Baseorfloor;
                    SubBrokDetailContext.Futbaseorfloor = _Branches[0].Futbaseorfloor;
                    SubBrokDetailContext.Optbaseorfloor = _Branches[0].Optbaseorfloor;
                    SubBrokDetailContext.csdoNiftybaseorfloor = _Branches[0].csdoNiftybaseorfloor;
                    SubBrokDetailContext.csdoBankbaseorfloor = _Branches[0].csdoBankbaseorfloor;
                    SubBrokDetailContext.csdoStockBaseorfloor = _Branches[0].csdoStockBaseorfloor;
                    // The first row becomes the data context of lySubCodes, so the sub code
                    // controls bound there show the dummy's settings.
                    lySubCodes.DataContext = _Branches[0];
                }
            }
        }

        private MySearchEdit GetSubCodeBox(string tName)
        {
            // Maps a box name to its sub code box. Any name other than txtSubCode1 to txtSubCode4
            // returns txtDummyCode.
            if (tName == "txtSubCode1") return txtSubCode1;
            if (tName == "txtSubCode2") return txtSubCode2;
            if (tName == "txtSubCode3") return txtSubCode3;
            if (tName == "txtSubCode4") return txtSubCode4;
            return txtDummyCode;
        }

        private void _MasterProxy_getSubBrokFillMasterCompleted6(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            List<ListContainer> lst;
            // Answers the sub code validation, with the box name arriving as e.UserState. Slots 1
            // and 2 read list position 0 of the reply and slots 3 and 4 read position 1. A found
            // code fills the slot's name, unlocks its editors and moves focus to its jobbing rate.
            IsLoading = false;
            List<ClientDetailSC> _Branches = new List<ClientDetailSC>();
            if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out lst))
            {
                List<ClientDetailSC> _SubBrok;
                if (e.UserState.ToString() == "txtSubCode1" || e.UserState.ToString() == "txtSubCode2")
                {
                    _SubBrok = DeCompressor.Execute<List<ClientDetailSC>>(lst[0].ListItem);
                    // A null list clears the sub code box that asked and shows a message.
                    if (_SubBrok == null)
                    {
                        if (e.UserState.ToString() == "txtSubCode1")
                        {
                            txtSubCode1.Text = string.Empty;
                        }
                        else if (e.UserState.ToString() == "txtSubCode2")
                        {
                            txtSubCode2.Text = string.Empty;
                        }

                        MessageHelper.Show("Sub code details does not exist", "Message", e.UserState.ToString() == "txtSubCode1" ? txtSubCode1 : txtSubCode2);
                    }
                    else
                    {
                        if (_SubBrok.Count > 0)
                        {
                            // Only the first row's Clientname is used. The slot then opens for
                            // editing, and focus moves to its jobbing rate.
                            if (e.UserState.ToString() == "txtSubCode1") { ctxtsubname1.Text = DeCompressor.Execute<List<ClientDetailSC>>(lst[0].ListItem)[0].Clientname; SubBrok1ReadOnly(false); ctxtjobbingrate1.Focus(); }
                            else { ctxtsubname2.Text = DeCompressor.Execute<List<ClientDetailSC>>(lst[0].ListItem)[0].Clientname; SubBrok2ReadOnly(false); ctxtjobbingrate2.Focus(); }
                        }
                        else
                        {
                            // An empty list reports the message against the sub code box and clears
                            // the sub code, not the branch code.
                            MessageHelper.Show("Sub code details does not exist", "Message", GetSubCodeBox(e.UserState.ToString()));
                            GetSubCodeBox(e.UserState.ToString()).Text = string.Empty;
                        }
                    }
                }
                else if (e.UserState.ToString() == "txtSubCode3" || e.UserState.ToString() == "txtSubCode4")
                {

                    // Slots 3 and 4 use list position 1 of the same reply shape.
                    _SubBrok = DeCompressor.Execute<List<ClientDetailSC>>(lst[1].ListItem);
                    if (_SubBrok == null)
                    {
                        if (e.UserState.ToString() == "txtSubCode3")
                        {
                            txtSubCode3.Text = string.Empty;
                        }
                        else if (e.UserState.ToString() == "txtSubCode4")
                        {
                            txtSubCode4.Text = string.Empty;
                        }
                        MessageHelper.Show("Sub code details does not exist", "Message", (e.UserState.ToString() == "txtSubCode3") ? "txtSubCode3" : "txtSubCode4");
                    }
                    else
                    {
                        if (_SubBrok.Count > 0)
                        {
                            // Same fill-unlock-focus sequence for slots 3 and 4, using the first
                            // row.
                            if (e.UserState.ToString() == "txtSubCode3") { ctxtsubname3.Text = DeCompressor.Execute<List<ClientDetailSC>>(lst[1].ListItem)[0].Clientname; SubBrok3ReadOnly(false); ctxtjobbingrate3.Focus(); }
                            else { ctxtsubname4.Text = DeCompressor.Execute<List<ClientDetailSC>>(lst[1].ListItem)[0].Clientname; SubBrok4ReadOnly(false); ctxtjobbingrate4.Focus(); }
                        }
                        else
                        {
                            // An empty list shows a message and clears the sub code box returned
                            // by GetSubCodeBox.
                            MessageHelper.Show("Sub code details does not exist", "Message", GetSubCodeBox(e.UserState.ToString()));
                            GetSubCodeBox(e.UserState.ToString()).Text = string.Empty;
                        }
                    }
                }
            }
        }

        void _MasterProxy_GetSubBrokVariationCompleted(object sender, GetSubBrokVariationCompletedEventArgs e)
        {
            // Clears the loading flag and detaches itself from the proxy now in _MasterProxy.
            IsLoading = false;
            _MasterProxy.GetSubBrokVariationCompleted -= new EventHandler<GetSubBrokVariationCompletedEventArgs>(_MasterProxy_GetSubBrokVariationCompleted);
            // On success it confirms and clears the form through TextClear. On error the form
            // keeps its values for another attempt.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                MessageHelper.Show("Record Saved Successfully", "Confirmation", txtBranchCode);
                TextClear();
            }
        }

        void _ClientSearch_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            List<getSearchData> _MemDet;
            List<getSearchData> FilteredResults;

            _MemDet = new List<getSearchData>();

            // Looks for a row whose CCLIENTCODE equals the start client text and writes that code
            // back into the box.
            if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, e.Error, out _MemDet))
            {
                FilteredResults = _MemDet.Where(j => j.CCLIENTCODE == leStartClient.Text).ToList();

                // A successful reply without a match leaves the box unchanged.
                if (FilteredResults.Count > 0)
                {
                    string ClientCode = FilteredResults.FirstOrDefault().CCLIENTCODE;
                    int id = FilteredResults.FirstOrDefault().NROWNUMBER;
                    leStartClient.Text = ClientCode;

                }
                _MemDet = null;
            }
            else
            {
                // A failed or unreadable reply shows a message and clears the start client box.
                MessageHelper.Show("Client code does not exist", "Message", leStartClient);
                leStartClient.Text = string.Empty;
            }
            IsLoading = false;
        }

        void _MasterProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                // Detaches itself, then empties the start client grid and hides its loading panel
                // before reading the reply.
                _MasterProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_MasterProxy_getSearchClientCompleted);
                gcSearchClientFrom.GridControl.ItemsSource = "";
                gcSearchClientFrom.GridControl.ShowLoadingPanel = false;

                List<getSearchData> _Brokerage = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                    DeCompressor.Execute(e.Result, e.Error, out _Brokerage))
                {
                    // An empty result shows "No Data Found for Selection" and leaves the grid
                    // without rows.
                    if (_Brokerage.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearchClientFrom.GridControl.ShowLoadingPanel = false;
                        gcSearchClientFrom.ItemsSource = "";
                        return;
                    }
                    gcSearchClientFrom.ItemsSource = _Brokerage;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokMasterDetailCompleted(object sender, getSubBrokMasterDetailCompletedEventArgs e)
        {
            try
            {
                // Loads the exchange combo from list position 0, sorted by Exchcode, and selects
                // the first entry. It then installs a new SubBrokerageDetailSC as the data
                // context. Until this runs, SubBrokDetailContext returns whatever LayoutRoot held
                // before.
                _MasterProxy.getSubBrokMasterDetailCompleted -= new EventHandler<getSubBrokMasterDetailCompletedEventArgs>(_MasterProxy_getSubBrokMasterDetailCompleted);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    List<SubBrokExchSC> Lstdata = DeCompressor.Execute<List<SubBrokExchSC>>(Lstcontainer[0].ListItem);
                    // Display and value both use Exchcode, so the combo's text is the code list
                    // that Assign rewrites with tildes.
                    cbcExchange.ItemsSource = Lstdata.OrderBy(i => i.Exchcode);
                    cbcExchange.DisplayMember = "Exchcode";
                    cbcExchange.ValueMember = "Exchcode";
                    cbcExchange.SelectedIndex = 0;
                    // Replaces the layout's data context, dropping any values bound to the
                    // previous instance.
                    SubBrokDetailContext = new SubBrokerageDetailSC();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted1(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // End client reply. List position 3 holds getClientlisttable rows; these fill
                // gcSearchClientTo and hide its loading panel.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted1);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    List<getClientlisttable> _Client = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                    if (_Client.Count > 0)
                    {
                        gcSearchClientTo.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                        gcSearchClientTo.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        // An empty list shows a message tied to the end client box and clears it.
                        MessageHelper.Show("Client code does not exist", "Message", leEndClient);
                        leEndClient.Text = string.Empty;
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted2(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // Start family reply. List position 2 holds SubBrokFamilyMasterSC rows; these fill
                // gcSearchFamilyFrom and hide its loading panel.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted2);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    List<SubBrokFamilyMasterSC> _Family = DeCompressor.Execute<List<SubBrokFamilyMasterSC>>(Lstcontainer[2].ListItem);
                    if (_Family.Count > 0)
                    {
                        gcSearchFamilyFrom.ItemsSource = DeCompressor.Execute<List<SubBrokFamilyMasterSC>>(Lstcontainer[2].ListItem);
                        gcSearchFamilyFrom.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        // An empty family list shows a message and clears the start family box.
                        MessageHelper.Show("Family code does not exist", "Message", leStartFamily);
                        leStartFamily.Text = string.Empty;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted3(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // End family reply, read from list position 2 into gcSearchFamilyTo.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted3);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    List<SubBrokFamilyMasterSC> _Family = DeCompressor.Execute<List<SubBrokFamilyMasterSC>>(Lstcontainer[2].ListItem);
                    if (_Family.Count > 0)
                    {
                        gcSearchFamilyTo.ItemsSource = DeCompressor.Execute<List<SubBrokFamilyMasterSC>>(Lstcontainer[2].ListItem);
                        gcSearchFamilyTo.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        // An empty family list shows a message and clears the end family box.
                        MessageHelper.Show("Family code does not exist", "Message", leEndFamily);
                        leEndFamily.Text = string.Empty;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // Start client reply. List position 3 holds getClientlisttable rows; these fill
                // gcSearchClientFrom and hide its loading panel.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    List<getClientlisttable> _Client = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                    if (_Client.Count > 0)
                    {
                        gcSearchClientFrom.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                        gcSearchClientFrom.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        // An empty list shows a message and clears the start client box.
                        MessageHelper.Show("Client code does not exist", "Message", leStartClient);
                        leStartClient.Text = string.Empty;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted5(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // Shared reply for the client list window. It hides the loading panel first, then
                // uses lcSearchType to pick the list position.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted5);
                IsLoading = false;
                List<ListContainer> Lstcontainer = null;
                gcSearchClientList.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    if (lcSearchType == "ClientList")
                    {
                        // ClientList reads position 3 as getClientlisttable rows, or clears
                        // txtAccCode when none come back.
                        List<getClientlisttable> _Client = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                        if (_Client.Count > 0) gcSearchClientList.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(Lstcontainer[3].ListItem);
                        else { MessageHelper.Show("Client code does not exist", "Message", txtAccCode); txtAccCode.Text = string.Empty; }
                    }
                    else if (lcSearchType == "BranchList")
                    {
                        // BranchList reads position 4 as SubBrokBranchSC rows, or clears
                        // txtBranchCode when none come back.
                        List<SubBrokBranchSC> _Branches = DeCompressor.Execute<List<SubBrokBranchSC>>(Lstcontainer[4].ListItem);
                        if (_Branches.Count > 0) gcSearchClientList.ItemsSource = DeCompressor.Execute<List<SubBrokBranchSC>>(Lstcontainer[4].ListItem);
                        else { MessageHelper.Show("Branch details does not exist", "Message", txtBranchCode); txtBranchCode.Text = string.Empty; }
                    }
                    else if (lcSearchType == "txtSubCode1" || lcSearchType == "txtSubCode2" || lcSearchType == "txtDummyCode")
                    {
                        // Sub codes 1 and 2 and the dummy code read position 0. An empty list
                        // clears the box returned by GetSubCodeBox.
                        List<ClientDetailSC> _Client = DeCompressor.Execute<List<ClientDetailSC>>(Lstcontainer[0].ListItem);
                        if (_Client.Count > 0) gcSearchClientList.ItemsSource = DeCompressor.Execute<List<ClientDetailSC>>(Lstcontainer[0].ListItem);
                        else { MessageHelper.Show("Sub code details does not exist", "Message", GetSubCodeBox(lcSearchType)); GetSubCodeBox(lcSearchType).Text = string.Empty; }
                    }
                    else if (lcSearchType == "txtSubCode3" || lcSearchType == "txtSubCode4")
                    {
                        // Sub codes 3 and 4 read position 1 of the same reply.
                        List<ClientDetailSC> _Client = DeCompressor.Execute<List<ClientDetailSC>>(Lstcontainer[1].ListItem);
                        if (_Client.Count > 0) gcSearchClientList.ItemsSource = DeCompressor.Execute<List<ClientDetailSC>>(Lstcontainer[1].ListItem);
                        else { MessageHelper.Show("Sub code details does not exist", "Message", GetSubCodeBox(lcSearchType)); GetSubCodeBox(lcSearchType).Text = string.Empty; }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                return;
            }
        }

        void _MasterProxy_getSubBrokFillMasterCompleted4(object sender, getSubBrokFillMasterCompletedEventArgs e)
        {
            try
            {
                // Stores the current branch code and the sub broker list from position 0 in
                // fields. _EndClient is reset whether or not the reply could be read.
                _MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted4);
                List<ListContainer> Lstcontainer = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out Lstcontainer))
                {
                    tcBranchCode = txtBranchCode.Text;
                    _GetSubBrok1 = DeCompressor.Execute<List<ClientDetailSC>>(Lstcontainer[0].ListItem);
                }
                _EndClient = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void _MasterProxy_CheckVolBrokCodeCompleted(object sender, CheckVolBrokCodeCompletedEventArgs e)
        {
            // Clears the loading flag and detaches itself before looking at the result.
            IsLoading = false;
            _MasterProxy.CheckVolBrokCodeCompleted -= new EventHandler<CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
            // A non-empty result string is shown as a message. An empty result with no error means
            // the code passed, and nothing happens.
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
            {
                MyMessageHelper.ShowMessage(e.Result);
                // The user state is the box name sent by CheckVolBrokCode. Focus is posted through
                // the dispatcher so it runs after the current handler and the message call return.
                if ((e.UserState).ToString() == "ctxtVolbrok1")
                {
                    this.Dispatcher.BeginInvoke(() => { ctxtVolbrok1.Focus(); });
                }
                else if ((e.UserState).ToString() == "ctxtVolbrok2")
                {
                    this.Dispatcher.BeginInvoke(() => { ctxtVolbrok2.Focus(); });
                }
                else if ((e.UserState).ToString() == "ctxtVolbrok3")
                {
                    this.Dispatcher.BeginInvoke(() => { ctxtVolbrok3.Focus(); }); ;
                }
                else if ((e.UserState).ToString() == "ctxtVolbrok4")
                {
                    this.Dispatcher.BeginInvoke(() => { ctxtVolbrok4.Focus(); });
                }
            }
            else if (e.Error != null)
                MyMessageHelperEx.ShowServiceError(this, e.Error);
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            // Title shown for this screen.
            return "Sub-Brokerage Variation";
        }

        public Control DefaultFocusableControl
        {
            // Returns null, so no control is named for default focus.
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // Aborts the proxy held at this moment, then detaches the listed completion handlers
            // from it. Removing with a newly built delegate works because delegates compare equal
            // when they share a target and method.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();

                this._MasterProxy.getSubBrokMasterDetailCompleted -= new EventHandler<getSubBrokMasterDetailCompletedEventArgs>(_MasterProxy_getSubBrokMasterDetailCompleted);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted5);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted2);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted3);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted1);
                this._MasterProxy.GetSubBrokVariationCompleted -= new EventHandler<GetSubBrokVariationCompletedEventArgs>(_MasterProxy_GetSubBrokVariationCompleted);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted4);
                this._MasterProxy.getSubBrokFillMasterCompleted -= new EventHandler<getSubBrokFillMasterCompletedEventArgs>(_MasterProxy_getSubBrokFillMasterCompleted6);
                this._MasterProxy.getRemissierDetailsCompleted -= new EventHandler<getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);

                _MasterProxy = null;
            }

            // Search window events are detached only for windows that were created, since each
            // field stays null until its search or lost-focus handler runs.
            if (gcSearchClientFrom != null)
            {
                gcSearchClientFrom.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearchClientFrom.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearchClientFrom.Closed -= new EventHandler(gcSearch_Closed);
            }

            // Control event handlers are removed so the controls no longer reference this instance
            // through them.
            leStartClient.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(leStartClient_SearchClicked);

            // Start Client List
            txtBranchCode.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtAccCode.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtDummyCode.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtSubCode1.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtSubCode2.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtSubCode3.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);
            txtSubCode4.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(txtAccCode_SearchClicked);

            if (gcSearchClientList != null)
            {
                gcSearchClientList.RadioButtonChecked -= new EventHandler(gcSearchClientList_RadioButtonChecked);
                gcSearchClientList.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearchClientList_SearchDone);
                gcSearchClientList.Closed -= new EventHandler(gcSearchClientList_Closed);
            }

            leStartFamily.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(leStartFamily_SearchClicked);

            // Start Family
            if (gcSearchFamilyFrom != null)
            {
                gcSearchFamilyFrom.RadioButtonChecked -= new EventHandler(gcSearch2_RadioButtonChecked);
                gcSearchFamilyFrom.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch2_SearchDone);
                gcSearchFamilyFrom.Closed -= new EventHandler(gcSearch2_Closed);
            }

            // Start Client Lost Focus
            leStartClient.LostFocus -= new RoutedEventHandler(leStartClient_LostFocus);

            // Start Client List loss Focus
            txtAccCode.LostFocus -= new RoutedEventHandler(txtAccCode_LostFocus);

            // Start Family loss Focus
            leStartFamily.LostFocus -= new RoutedEventHandler(leStartFamily_LostFocus);

            // End Family loss Focus
            leEndFamily.LostFocus -= new RoutedEventHandler(leEndFamily_LostFocus);

            // End Client Find clicked
            leEndClient.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(leEndClient_SearchClicked);

            // Family End
            leEndFamily.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(leEndFamily_SearchClicked);

            // Family End
            if (gcSearchFamilyTo != null)
            {
                gcSearchFamilyTo.RadioButtonChecked -= new EventHandler(gcSearch3_RadioButtonChecked);
                gcSearchFamilyTo.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch3_SearchDone);
                gcSearchFamilyTo.Closed -= new EventHandler(gcSearch3_Closed);
            }

            if (gcSearchClientTo != null)
            {
                gcSearchClientTo.RadioButtonChecked -= new EventHandler(gcSearch1_RadioButtonChecked);
                gcSearchClientTo.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch1_SearchDone);
                gcSearchClientTo.Closed -= new EventHandler(gcSearch1_Closed);
            }

            // End Client loss Focus
            leEndClient.LostFocus -= new RoutedEventHandler(leEndClient_LostFocus);

            // Business Rule
            chkBusinessRule.Checked -= new RoutedEventHandler(chkBusinessRule_checked);
            chkBusinessRule.Unchecked -= new RoutedEventHandler(chkBusinessRule_checked);

            //For Sub Brokera Rate
            ctxtjobbingrate1.LostFocus -= new RoutedEventHandler(ctxtjobbingrate1_LostFocus);
            ctxtjobbingrate2.LostFocus -= new RoutedEventHandler(ctxtjobbingrate2_LostFocus);
            ctxtjobbingrate3.LostFocus -= new RoutedEventHandler(ctxtjobbingrate3_LostFocus);
            ctxtjobbingrate4.LostFocus -= new RoutedEventHandler(ctxtjobbingrate4_LostFocus);

            //For Sub Code Name
            txtAccCode.Validate -= new ValidateEventHandler(txtAccCode_Validate);
            // One validator was shared by the dummy and four sub code boxes, so it is removed from
            // each of them.
            txtDummyCode.Validate -= new ValidateEventHandler(txtSubCode1_Validate);
            txtSubCode1.Validate -= new ValidateEventHandler(txtSubCode1_Validate);
            txtSubCode2.Validate -= new ValidateEventHandler(txtSubCode1_Validate);
            txtSubCode3.Validate -= new ValidateEventHandler(txtSubCode1_Validate);
            txtSubCode4.Validate -= new ValidateEventHandler(txtSubCode1_Validate);


            // Lists are emptied before their fields are dropped, and the uploader is disposed if
            // one exists.
            _static = null;

            if (_GetSubBrok1 != null) _GetSubBrok1.Clear();
            _GetSubBrok1 = null;

            if (_GetSubBrok3 != null) _GetSubBrok3.Clear();
            _GetSubBrok3 = null;
            if (objUploader != null) objUploader.Dispose();
            objUploader = null;

            // Each created search window loses its columns, rows and data context before the
            // reference is dropped.
            if (gcSearchClientFrom != null)
            {
                gcSearchClientFrom.GridControl.Columns.Clear();
                gcSearchClientFrom.GridControl.ItemsSource = null;
                gcSearchClientFrom.DataContext = null;
            }
            gcSearchClientFrom = null;
            if (gcSearchClientTo != null)
            {
                gcSearchClientTo.GridControl.Columns.Clear();
                gcSearchClientTo.GridControl.ItemsSource = null;
                gcSearchClientTo.DataContext = null;
            }
            gcSearchClientTo = null;
            if (gcSearchFamilyFrom != null)
            {
                gcSearchFamilyFrom.GridControl.Columns.Clear();
                gcSearchFamilyFrom.GridControl.ItemsSource = null;
                gcSearchFamilyFrom.DataContext = null;
            }
            gcSearchFamilyFrom = null;
            if (gcSearchFamilyTo != null)
            {
                gcSearchFamilyTo.GridControl.Columns.Clear();
                gcSearchFamilyTo.GridControl.ItemsSource = null;
                gcSearchFamilyTo.DataContext = null;
            }
            gcSearchFamilyTo = null;
            if (gcSearchClientList != null)
            {
                gcSearchClientList.GridControl.Columns.Clear();
                gcSearchClientList.GridControl.ItemsSource = null;
                gcSearchClientList.DataContext = null;
            }
            gcSearchClientList = null;
            // String state is set to null.
            CurrCRUDState = null;
            lcSearchType = null;
            tcBranchCode = null;
            // The rest empties layout groups and named controls, clearing Text bindings before
            // references are set to null; controls that can be null are tested first.
            lytGrpMain.Children.Clear();
            lytGrpMain.Header = null;
            lytGrpMain = null;
            lytGrpControls.Children.Clear();
            lytGrpControls.Header = null;
            lytGrpControls = null;
            if (txtBranchCode != null) BindingOperations.ClearBinding(txtBranchCode, TextEditBase.TextProperty);
            txtBranchCode = null;
            lytExchange.Children.Clear();
            lytExchange.Header = null;
            lytExchange = null;
            lygrpBranch.Children.Clear();
            lygrpBranch.Header = null;
            lygrpBranch = null;
            // The exchange combo loses its template, style, items and member names before its
            // field is dropped.
            if (cbcExchange != null)
            {
                cbcExchange.ItemTemplate = null;
                cbcExchange.StyleSettings = null;
                cbcExchange.DataContext = null;
                cbcExchange.ItemsSource = null;
                cbcExchange.DisplayMember = null;
                cbcExchange.ValueMember = null;
            }
            cbcExchange = null;
            lygrpClient.Children.Clear();
            lygrpClient.Header = null;
            lygrpClient = null;
            if (txtAccCode != null) BindingOperations.ClearBinding(txtAccCode, TextEditBase.TextProperty);
            txtAccCode = null;
            if (txtDummyCode != null) BindingOperations.ClearBinding(txtDummyCode, TextEditBase.TextProperty);
            txtDummyCode = null;
            grp30.Children.Clear();
            grp30.Header = null;
            grp30 = null;
            lygrpSub.Children.Clear();
            lygrpSub.Header = null;
            lygrpSub = null;
            if (leStartClient != null) BindingOperations.ClearBinding(leStartClient, TextEditBase.TextProperty);
            leStartClient = null;
            if (leEndClient != null) BindingOperations.ClearBinding(leEndClient, TextEditBase.TextProperty);
            leEndClient = null;
            grp29.Children.Clear();
            grp29.Header = null;
            grp29 = null;
            grp28.Children.Clear();
            grp28.HeaderTemplate = null;
            grp28.Header = null;
            grp28 = null;
            // Base/floor boxes: the Text binding, text, mask and edit value are cleared in turn
            // for each of the six.
            BindingOperations.ClearBinding(ctxtcashsegment, TextEditBase.TextProperty);
            ctxtcashsegment.Text = null;
            ctxtcashsegment.Mask = null;
            ctxtcashsegment.EditValue = null;
            ctxtcashsegment = null;
            BindingOperations.ClearBinding(ctxtfuturetrades, TextEditBase.TextProperty);
            ctxtfuturetrades.Text = null;
            ctxtfuturetrades.Mask = null;
            ctxtfuturetrades.EditValue = null;
            ctxtfuturetrades = null;
            BindingOperations.ClearBinding(ctxtoptiontrades, TextEditBase.TextProperty);
            ctxtoptiontrades.Text = null;
            ctxtoptiontrades.Mask = null;
            ctxtoptiontrades.EditValue = null;
            ctxtoptiontrades = null;
            BindingOperations.ClearBinding(ctxtNifty, TextEditBase.TextProperty);
            ctxtNifty.Text = null;
            ctxtNifty.Mask = null;
            ctxtNifty.EditValue = null;
            ctxtNifty = null;
            BindingOperations.ClearBinding(ctxtBank, TextEditBase.TextProperty);
            ctxtBank.Text = null;
            ctxtBank.Mask = null;
            ctxtBank.EditValue = null;
            ctxtBank = null;
            BindingOperations.ClearBinding(ctxtStock, TextEditBase.TextProperty);
            ctxtStock.Text = null;
            ctxtStock.Mask = null;
            ctxtStock.EditValue = null;
            ctxtStock = null;
            if (leStartFamily != null) BindingOperations.ClearBinding(leStartFamily, TextEditBase.TextProperty);
            leStartFamily = null;
            if (leEndFamily != null) BindingOperations.ClearBinding(leEndFamily, TextEditBase.TextProperty);
            leEndFamily = null;
            grp26.Children.Clear();
            grp26.Header = null;
            grp26 = null;
            grp27.Children.Clear();
            grp27.Header = null;
            grp27 = null;
            dtvaliduptodate = null;
            dtoldcutoffdate = null;
            grp25.Children.Clear();
            grp25.Header = null;
            grp25 = null;
            // The group that received the dummy's details as its data context is emptied here.
            lySubCodes.Children.Clear();
            lySubCodes.Header = null;
            lySubCodes = null;
            grp23.Children.Clear();
            grp23.Header = null;
            grp23 = null;
            grp24.Children.Clear();
            grp24.Header = null;
            grp24 = null;
            if (txtSubCode1 != null) BindingOperations.ClearBinding(txtSubCode1, TextEditBase.TextProperty);
            txtSubCode1 = null;
            ctxtsubname1.Text = null;
            ctxtsubname1.Mask = null;
            ctxtsubname1.EditValue = null;
            ctxtsubname1 = null;
            grp22.Children.Clear();
            grp22.Header = null;
            grp22 = null;
            // Slot 1 rates and slab combos follow the same pattern. Combos also lose their
            // ItemsSource binding, list, and display and value members.
            BindingOperations.ClearBinding(ctxtjobbingrate1, TextEditBase.TextProperty);
            ctxtjobbingrate1.Text = null;
            ctxtjobbingrate1.Mask = null;
            ctxtjobbingrate1.EditValue = null;
            ctxtjobbingrate1 = null;
            if (cbcjobbingtype1 != null)
            {
                BindingOperations.ClearBinding(cbcjobbingtype1, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcjobbingtype1, LookUpEditBase.ItemsSourceProperty);
                cbcjobbingtype1.DataContext = null;
                cbcjobbingtype1.ItemsSource = null;
                cbcjobbingtype1.DisplayMember = null;
                cbcjobbingtype1.ValueMember = null;
            }
            cbcjobbingtype1 = null;
            grp21.Children.Clear();
            grp21.Header = null;
            grp21 = null;
            BindingOperations.ClearBinding(ctxtdelgrate1, TextEditBase.TextProperty);
            ctxtdelgrate1.Text = null;
            ctxtdelgrate1.Mask = null;
            ctxtdelgrate1.EditValue = null;
            ctxtdelgrate1 = null;
            if (cbcdeliverytype1 != null)
            {
                BindingOperations.ClearBinding(cbcdeliverytype1, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcdeliverytype1, LookUpEditBase.ItemsSourceProperty);
                cbcdeliverytype1.DataContext = null;
                cbcdeliverytype1.ItemsSource = null;
                cbcdeliverytype1.DisplayMember = null;
                cbcdeliverytype1.ValueMember = null;
            }
            cbcdeliverytype1 = null;
            grp20.Children.Clear();
            grp20.Header = null;
            grp20 = null;
            BindingOperations.ClearBinding(ctxtfutrate1, TextEditBase.TextProperty);
            ctxtfutrate1.Text = null;
            ctxtfutrate1.Mask = null;
            ctxtfutrate1.EditValue = null;
            ctxtfutrate1 = null;
            if (cbcfuttype1 != null)
            {
                BindingOperations.ClearBinding(cbcfuttype1, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcfuttype1, LookUpEditBase.ItemsSourceProperty);
                cbcfuttype1.DataContext = null;
                cbcfuttype1.ItemsSource = null;
                cbcfuttype1.DisplayMember = null;
                cbcfuttype1.ValueMember = null;
            }
            cbcfuttype1 = null;
            grp19.Children.Clear();
            grp19.Header = null;
            grp19 = null;
            BindingOperations.ClearBinding(ctxtoptionrate1, TextEditBase.TextProperty);
            ctxtoptionrate1.Text = null;
            ctxtoptionrate1.Mask = null;
            ctxtoptionrate1.EditValue = null;
            ctxtoptionrate1 = null;
            if (cbcoptiontype1 != null)
            {
                BindingOperations.ClearBinding(cbcoptiontype1, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcoptiontype1, LookUpEditBase.ItemsSourceProperty);
                cbcoptiontype1.DataContext = null;
                cbcoptiontype1.ItemsSource = null;
                cbcoptiontype1.DisplayMember = null;
                cbcoptiontype1.ValueMember = null;
            }
            cbcoptiontype1 = null;
            grp17.Children.Clear();
            grp17.Header = null;
            grp17 = null;
            grp18.Children.Clear();
            grp18.Header = null;
            grp18 = null;
            if (txtSubCode2 != null) BindingOperations.ClearBinding(txtSubCode2, TextEditBase.TextProperty);
            txtSubCode2 = null;
            BindingOperations.ClearBinding(ctxtsubname2, TextEditBase.TextProperty);
            ctxtsubname2.Text = null;
            ctxtsubname2.Mask = null;
            ctxtsubname2.EditValue = null;
            ctxtsubname2 = null;
            grp16.Children.Clear();
            grp16.Header = null;
            grp16 = null;
            // Slot 2 rates and slab combos, cleared as in slot 1.
            BindingOperations.ClearBinding(ctxtjobbingrate2, TextEditBase.TextProperty);
            ctxtjobbingrate2.Text = null;
            ctxtjobbingrate2.Mask = null;
            ctxtjobbingrate2.EditValue = null;
            ctxtjobbingrate2 = null;
            if (cbcjobbingtype2 != null)
            {
                BindingOperations.ClearBinding(cbcjobbingtype2, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcjobbingtype2, LookUpEditBase.ItemsSourceProperty);
                cbcjobbingtype2.DataContext = null;
                cbcjobbingtype2.ItemsSource = null;
                cbcjobbingtype2.DisplayMember = null;
                cbcjobbingtype2.ValueMember = null;
            }
            cbcjobbingtype2 = null;
            grp15.Children.Clear();
            grp15.Header = null;
            grp15 = null;
            BindingOperations.ClearBinding(ctxtdelgrate2, TextEditBase.TextProperty);
            ctxtdelgrate2.Text = null;
            ctxtdelgrate2.Mask = null;
            ctxtdelgrate2.EditValue = null;
            ctxtdelgrate2 = null;
            if (cbcdeliverytype2 != null)
            {
                BindingOperations.ClearBinding(cbcdeliverytype2, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcdeliverytype2, LookUpEditBase.ItemsSourceProperty);
                cbcdeliverytype2.DataContext = null;
                cbcdeliverytype2.ItemsSource = null;
                cbcdeliverytype2.DisplayMember = null;
                cbcdeliverytype2.ValueMember = null;
            }
            cbcdeliverytype2 = null;
            grp14.Children.Clear();
            grp14.Header = null;
            grp14 = null;
            BindingOperations.ClearBinding(ctxtfutrate2, TextEditBase.TextProperty);
            ctxtfutrate2.Text = null;
            ctxtfutrate2.Mask = null;
            ctxtfutrate2.EditValue = null;
            ctxtfutrate2 = null;
            if (cbcfuttype2 != null)
            {
                BindingOperations.ClearBinding(cbcfuttype2, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcfuttype2, LookUpEditBase.ItemsSourceProperty);
                cbcfuttype2.DataContext = null;
                cbcfuttype2.ItemsSource = null;
                cbcfuttype2.DisplayMember = null;
                cbcfuttype2.ValueMember = null;
            }
            cbcfuttype2 = null;
            grp13.Children.Clear();
            grp13.Header = null;
            grp13 = null;
            BindingOperations.ClearBinding(ctxtoptionrate2, TextEditBase.TextProperty);
            ctxtoptionrate2.Text = null;
            ctxtoptionrate2.Mask = null;
            ctxtoptionrate2.EditValue = null;
            ctxtoptionrate2 = null;
            if (cbcoptiontype2 != null)
            {
                BindingOperations.ClearBinding(cbcoptiontype2, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcoptiontype2, LookUpEditBase.ItemsSourceProperty);
                cbcoptiontype2.DataContext = null;
                cbcoptiontype2.ItemsSource = null;
                cbcoptiontype2.DisplayMember = null;
                cbcoptiontype2.ValueMember = null;
            }
            cbcoptiontype2 = null;
            grp12.Children.Clear();
            grp12.Header = null;
            grp12 = null;
            if (txtSubCode3 != null) BindingOperations.ClearBinding(txtSubCode3, TextEditBase.TextProperty);
            txtSubCode3 = null;
            grp10.Children.Clear();
            grp10.Header = null;
            grp10 = null;
            grp11.Children.Clear();
            grp11.Header = null;
            grp11 = null;
            // Slot 3 rates and slab combos, cleared as in slot 1.
            BindingOperations.ClearBinding(ctxtjobbingrate3, TextEditBase.TextProperty);
            ctxtjobbingrate3.Text = null;
            ctxtjobbingrate3.Mask = null;
            ctxtjobbingrate3.EditValue = null;
            ctxtjobbingrate3 = null;
            if (cbcjobbingtype3 != null)
            {
                BindingOperations.ClearBinding(cbcjobbingtype3, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcjobbingtype3, LookUpEditBase.ItemsSourceProperty);
                cbcjobbingtype3.DataContext = null;
                cbcjobbingtype3.ItemsSource = null;
                cbcjobbingtype3.DisplayMember = null;
                cbcjobbingtype3.ValueMember = null;
            }
            cbcjobbingtype3 = null;
            grp9.Children.Clear();
            grp9.Header = null;
            grp9 = null;
            BindingOperations.ClearBinding(ctxtdelgrate3, TextEditBase.TextProperty);
            ctxtdelgrate3.Text = null;
            ctxtdelgrate3.Mask = null;
            ctxtdelgrate3.EditValue = null;
            ctxtdelgrate3 = null;
            if (cbcdeliverytype3 != null)
            {
                BindingOperations.ClearBinding(cbcdeliverytype3, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcdeliverytype3, LookUpEditBase.ItemsSourceProperty);
                cbcdeliverytype3.DataContext = null;
                cbcdeliverytype3.ItemsSource = null;
                cbcdeliverytype3.DisplayMember = null;
                cbcdeliverytype3.ValueMember = null;
            }
            cbcdeliverytype3 = null;
            grp8.Children.Clear();
            grp8.Header = null;
            grp8 = null;
            BindingOperations.ClearBinding(ctxtfutrate3, TextEditBase.TextProperty);
            ctxtfutrate3.Text = null;
            ctxtfutrate3.Mask = null;
            ctxtfutrate3.EditValue = null;
            ctxtfutrate3 = null;
            if (cbcfuttype3 != null)
            {
                BindingOperations.ClearBinding(cbcfuttype3, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcfuttype3, LookUpEditBase.ItemsSourceProperty);
                cbcfuttype3.DataContext = null;
                cbcfuttype3.ItemsSource = null;
                cbcfuttype3.DisplayMember = null;
                cbcfuttype3.ValueMember = null;
            }
            cbcfuttype3 = null;
            grp7.Children.Clear();
            grp7.Header = null;
            grp7 = null;
            BindingOperations.ClearBinding(ctxtoptionrate3, TextEditBase.TextProperty);
            ctxtoptionrate3.Text = null;
            ctxtoptionrate3.Mask = null;
            ctxtoptionrate3.EditValue = null;
            ctxtoptionrate3 = null;
            if (cbcoptiontype3 != null)
            {
                BindingOperations.ClearBinding(cbcoptiontype3, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcoptiontype3, LookUpEditBase.ItemsSourceProperty);
                cbcoptiontype3.DataContext = null;
                cbcoptiontype3.ItemsSource = null;
                cbcoptiontype3.DisplayMember = null;
                cbcoptiontype3.ValueMember = null;
            }
            cbcoptiontype3 = null;
            grp5.Children.Clear();
            grp5.Header = null;
            grp5 = null;
            grp6.Children.Clear();
            grp6.Header = null;
            grp6 = null;
            if (txtSubCode4 != null) BindingOperations.ClearBinding(txtSubCode4, TextEditBase.TextProperty);
            txtSubCode4 = null;
            BindingOperations.ClearBinding(ctxtsubname4, TextEditBase.TextProperty);
            ctxtsubname4.Text = null;
            ctxtsubname4.Mask = null;
            ctxtsubname4.EditValue = null;
            ctxtsubname4 = null;
            grp4.Children.Clear();
            grp4.Header = null;
            grp4 = null;
            // Slot 4 rates and slab combos, cleared as in slot 1.
            BindingOperations.ClearBinding(ctxtjobbingrate4, TextEditBase.TextProperty);
            ctxtjobbingrate4.Text = null;
            ctxtjobbingrate4.Mask = null;
            ctxtjobbingrate4.EditValue = null;
            ctxtjobbingrate4 = null;
            if (cbcjobbingtype4 != null)
            {
                BindingOperations.ClearBinding(cbcjobbingtype4, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcjobbingtype4, LookUpEditBase.ItemsSourceProperty);
                cbcjobbingtype4.DataContext = null;
                cbcjobbingtype4.ItemsSource = null;
                cbcjobbingtype4.DisplayMember = null;
                cbcjobbingtype4.ValueMember = null;
            }
            cbcjobbingtype4 = null;
            grp3.Children.Clear();
            grp3.Header = null;
            grp3 = null;
            BindingOperations.ClearBinding(ctxtdelgrate4, TextEditBase.TextProperty);
            ctxtdelgrate4.Text = null;
            ctxtdelgrate4.Mask = null;
            ctxtdelgrate4.EditValue = null;
            ctxtdelgrate4 = null;
            if (cbcdeliverytype4 != null)
            {
                BindingOperations.ClearBinding(cbcdeliverytype4, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcdeliverytype4, LookUpEditBase.ItemsSourceProperty);
                cbcdeliverytype4.DataContext = null;
                cbcdeliverytype4.ItemsSource = null;
                cbcdeliverytype4.DisplayMember = null;
                cbcdeliverytype4.ValueMember = null;
            }
            cbcdeliverytype4 = null;
            grp2.Children.Clear();
            grp2.Header = null;
            grp2 = null;
            BindingOperations.ClearBinding(ctxtfutrate4, TextEditBase.TextProperty);
            ctxtfutrate4.Text = null;
            ctxtfutrate4.Mask = null;
            ctxtfutrate4.EditValue = null;
            ctxtfutrate4 = null;
            if (cbcfuttype4 != null)
            {
                BindingOperations.ClearBinding(cbcfuttype4, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcfuttype4, LookUpEditBase.ItemsSourceProperty);
                cbcfuttype4.DataContext = null;
                cbcfuttype4.ItemsSource = null;
                cbcfuttype4.DisplayMember = null;
                cbcfuttype4.ValueMember = null;
            }
            cbcfuttype4 = null;
            grp1.Children.Clear();
            grp1.Header = null;
            grp1 = null;
            BindingOperations.ClearBinding(ctxtoptionrate4, TextEditBase.TextProperty);
            ctxtoptionrate4.Text = null;
            ctxtoptionrate4.Mask = null;
            ctxtoptionrate4.EditValue = null;
            ctxtoptionrate4 = null;
            if (cbcoptiontype4 != null)
            {
                BindingOperations.ClearBinding(cbcoptiontype4, TextEditBase.TextProperty);
                BindingOperations.ClearBinding(cbcoptiontype4, LookUpEditBase.ItemsSourceProperty);
                cbcoptiontype4.DataContext = null;
                cbcoptiontype4.ItemsSource = null;
                cbcoptiontype4.DisplayMember = null;
                cbcoptiontype4.ValueMember = null;
            }
            cbcoptiontype4 = null;
            // The action bar is disposed if present. The data contexts, the static collection
            // resource and the root layout are then released.
            if (btnbasic != null) btnbasic.Dispose();
            btnbasic = null;
            SubBrokDetailContext = null;
            Resources["StaticCollection"] = null;
            DataContext = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

        #endregion
    }
}
