/*
 * Shows and edits up to three nominees of a client, each with an optional guardian, held in six
 * model objects that serve as the data contexts of layout groups. Most actions follow the same
 * pattern: create a master service client in _MasterProxy, hook its Completed event, and start the
 * async call; the completion handler then decodes the reply with DeCompressor and writes it into
 * the contexts and lookup editors. A client code, typed or picked in the search window, loads the
 * nominee and guardian rows. Edit loads the lookup lists and unlocks the contexts, and Save packs
 * all six contexts into one parameter object and sends it with the current CRUD state text. The
 * crud control drives Edit, Search, Save, Cancel and Info through delegates set in the
 * constructor, the country, state and city lookups narrow one another using cached lists, and the
 * birth-date handlers set the minor boxes using a day-count threshold.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Controls.Primitives;
using FenraTo.ClientMaster.Helper;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Collections.Generic;
using Model;
using System.Windows.Media.Effects;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors;
using System.Linq;
using System.ComponentModel;
using FenraTo.AddonProxy;
using Microsoft.VisualBasic;

using FenraTo.MasterProxy;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class CliNomineeDetails : IBaseControl
    {
        /// <summary>
        /// One search window is created with the control and reused for every search; the
        /// constructor hooks its SearchDone and Closed events once, and closing only hides it so
        /// the same instance can be shown again.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Reads from laygrp1 but writes to LayoutRoot, so a read returns the assigned object only
        /// while laygrp1 inherits its DataContext from LayoutRoot and holds none of its own;
        /// because the setter writes to the root, the object also reaches every group that has no
        /// DataContext of its own.
        /// </summary>
        public Model.MinorandNomineeDetailsSC MinorNomineeContext { get { return (Model.MinorandNomineeDetailsSC)laygrp1.DataContext; } set { LayoutRoot.DataContext = value; } }
        /// <summary>
        /// Each of these context properties reads and writes the DataContext of one layout group,
        /// so assigning a new model object rebinds every editor in that group at once; no other
        /// field keeps the current models.
        /// </summary>
        public Model.MinorGuardianDetailsSC MinorGuardianContext { get { return (Model.MinorGuardianDetailsSC)laygrp12.DataContext; } set { laygrp12.DataContext = value; } }

        public Model.SecondndNomineeDetailsSC SecondNominee { get { return (Model.SecondndNomineeDetailsSC)lgNomineedt.DataContext; } set { lgNomineedt.DataContext = value; } }
        public Model.ThirdNomineeDetailsSC ThirdNominee { get { return (Model.ThirdNomineeDetailsSC)lgNomineedtIII.DataContext; } set { lgNomineedtIII.DataContext = value; } }

        public Model.SecondGuardiandetail SecondGurd { get { return (Model.SecondGuardiandetail)laygrp122.DataContext; } set { laygrp122.DataContext = value; } }
        public Model.ThirdGuardiandetails Thirdgurd { get { return (Model.ThirdGuardiandetails)lyGurdianDetails3.DataContext; } set { lyGurdianDetails3.DataContext = value; } }
        /// <summary>
        /// Row number of the loaded record, taken from NROWNUMBER of the first UCC detail row and
        /// pushed into the pager.
        /// </summary>
        int? ln_RecNo = 1;
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Action text sent with the save request and shown in its success message: the Edit
        /// delegate sets "Updated", Cancel sets "Cancel", and a successful save sets "Saved".
        /// </summary>
        string CurrCRUDState = string.Empty;
        string lo_MsgStr = string.Empty;
        private Boolean lb_ReturnValue = false;
        /// <summary>
        /// Stays zero until the first successful record-count reply, and the pager is set up only
        /// while it is zero.
        /// </summary>
        int MaxRecordNumber = 0;
        /// <summary>
        /// Set by the OK button and never cleared in this class; before the first OK, a UCC reply
        /// with no containers stays silent instead of reporting a missing client code.
        /// </summary>
        Boolean loClientCodeCheck = false;


        /// <summary>
        /// Becomes true once the pager has been set up from the record count.
        /// </summary>
        Boolean Pageload = false;
        /// <summary>
        /// Supplies the shared prefix list bound to all six prefix lookups and handles popup
        /// opening for editors routed to PopupOpenedEvent.
        /// </summary>
        private FenraTo.ClientMaster.Helper.StaticCollection _static = new FenraTo.ClientMaster.Helper.StaticCollection();
        List<ClientUccCategoryMasterSC> _fatcaCategory = new List<ClientUccCategoryMasterSC>();
        /// <summary>
        /// _cityper and _citystate hold the full city and state rows from the master details reply,
        /// and the country and state handlers filter them instead of calling the service again;
        /// both stay empty until Edit has loaded details, so filtering before then yields empty
        /// lists.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        private string _loFatherSpouseCode = string.Empty;
        private string _loPrefixCode = string.Empty;
        private string _loIdProofCode = string.Empty;
        private string _loOccupationCode = string.Empty;
        private List<OccupationDetailsSC> _lstOccupation = null;
        SearchBox grdColumnGenerate = null;
        private string lcOptSelected = "";
        /// <summary>
        /// Client record that the address-copy helpers read from; EditClick stores whatever it is
        /// given, which is null when Edit comes through the crud delegate.
        /// </summary>
        private Model.ClientInformationSC ClientDataContext = null;
        /// <summary>
        /// Guard checked by every country and state handler; each assignment in this class sets it
        /// to false, so the cascading filters run on every selection change.
        /// </summary>
        private bool _chkSelectedindex = false;
        #region Constructor

        /// <summary>
        /// Sets the control up in a fixed order: InitializeComponent runs first because every later
        /// step touches named elements, then the shortcut grid, empty first nominee and guardian
        /// contexts, event wiring, read-only flags and the crud delegates. Any exception is written
        /// to the error log and leaves the control partly set up.
        /// </summary>
        public CliNomineeDetails()
        {
            try
            {
                AllowMultipleInstance = false;
                this.InitializeComponent();
                ShortCutBind();
                // Only the first nominee and guardian get contexts here; the second and third
                // nominee and guardian groups first get theirs in navCrudOK_Click.
                MinorNomineeContext = new Model.MinorandNomineeDetailsSC();
                MinorGuardianContext = new Model.MinorGuardianDetailsSC();
                Mobile2.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Mobile2_LostFocus);
                // Search results come back through SearchDone, which loads the chosen client;
                // Closed only hides the window.
                gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed += new EventHandler(gcSearch_Closed);
                TextIsReadOnly(true);
                txtClientName.IsReadOnly = true;
                chkNomineeOpted.IsReadOnly = true;
                gcSearch.Title = "Account Search";
                ToolTips();
                FillComobo();
                CrudNavigation();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }


        #endregion Constructor

        #region Start
        //For Resolving Custom navigation Functionality
        private void CrudNavigation()
        {
            // Registers crud as the current navigation control, then replaces its button actions
            // with delegates that call this screen's handlers; every delegate returns true
            // whatever the handler did.
            _CurrCRUDControl = crud;
            crud.EditFunc = new Func<bool>(() =>
            {
                // The state is set to "Updated" before EditClick runs, so a later Save sends that
                // text and reports "Record Updated Successfully".
                CurrCRUDState = "Updated";
                EditClick(null, null);

                return true;
            });

            // Search and Save pass null for sender and arguments, and the handlers they call use
            // neither.
            crud.SearchFunc = new Func<bool>(() =>
            {
                btnBasic_SearchClick(null, null);

                return true;
            });

            crud.SaveFunc = new Func<bool>(() =>
            {
                btnBasic_SaveClick(null, null);

                return true;
            });





            // Cancel leaves edit mode: it reopens the client code box, enables OK, asks for UCC
            // details with no record number and the text "Normal" as the client code, and locks
            // the nominee-opted and minor boxes again.
            crud.CancelFunc = new Func<bool>(() =>
            {

                IsLoading = false;
                CurrCRUDState = "Cancel";
                FillComobo();
                IsLoading = false;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // Focus is set through the dispatcher so it runs after the current handler
                // finishes, by which time the box has been made editable.
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { txtClientcode.Focus(); }));
                FetchingRecord(null, "Normal");
                TextIsReadOnly(true);
                chkNomineeOpted.IsReadOnly = true;
                chkminor.IsReadOnly = chkminor2.IsReadOnly = chkminor3.IsReadOnly = true;
                return true;
            });

            // Info only raises the base flag that shows the shortcut grid filled by ShortCutBind.
            crud.InfoFunc = new Func<bool>(() =>
            {
                 InfoClick();
                return true;
            });
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with four rows of action, key and description; only the
        /// Edit row carries a fourth value.
        /// </summary>
        void ShortCutBind()
        {

            List<tbllds> ObjShortcutList = new List<tbllds>();
            ObjShortcutList.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETUPACCOUNTEDT" });
            ObjShortcutList.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ObjShortcutList.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ObjShortcutList.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(ObjShortcutList, false);
        }


        /// <summary>
        /// Runs when a radio button in the search window is checked; the button's content is the
        /// filter text sent to the master search, except that "All" is sent as "Refresh".
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string Value = ((ContentControl)sender).Content.ToString();
                int intsearchtype = 58;
                if (Value == "All")
                    Value = "Refresh";

                // Creates a new master client for each search, and the completion handler detaches
                // itself through _MasterProxy.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                // The grid shows a loading panel until the reply arrives; the completion handler
                // turns it off once it has detached.
                gcSearch.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>(loWebSrv_getSearchMasterCompleted);
                _MasterProxy.getSearchMasterAsync(intsearchtype, Value, 1382, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Holds the most recently created master client; every request except the duplicate check
        /// replaces it, and several completion handlers detach through it.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Binds the search reply to the search window grid. The old items are cleared first, so a
        /// failed or undecodable reply leaves the grid empty instead of showing the previous
        /// results.
        /// </summary>
        private void loWebSrv_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {
                _MasterProxy.getSearchMasterCompleted -= new EventHandler<getSearchMasterCompletedEventArgs>(loWebSrv_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;


                List<Model.getClientlisttable> lclc = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lclc))
                {
                    // An empty list shows "No Data Found for Selection" and leaves the grid blank;
                    // a filter text that matches no client ends here.
                    if (lclc.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = "";
                        return;
                    }


                    // A non-empty list is bound as is, and its OOWNCODE column is what SearchDone
                    // later reads.
                    gcSearch.ItemsSource = lclc;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Called by the search window when the user finishes; a false completedWork does nothing.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // The text box gets OOWNCODE from the selected item, while the fetch uses
                    // OOWNCODE read from the focused row; the handler does nothing when no item is
                    // selected.
                    getClientlisttable SelectedvalueClient = gcSearch.GridControl.SelectedItem as getClientlisttable;

                    if (SelectedvalueClient != null)
                    {
                        string Cclientcode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        txtClientcode.Text = SelectedvalueClient.OOWNCODE;
                        
                        // Asks for the UCC details of that code with no record number; the reply
                        // positions the pager, and then the window is hidden.
                        FetchingRecord(null, Cclientcode);
                        gcSearch.Hide();
                        completedWork = false;
                        
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {

                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Client used only to record which screen action was taken; its reply is ignored apart
        /// from removing the handler.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Search Button In Basic Operation Control
        /// </summary>
        /// <param name="sender">sender Object</param>
        /// <param name="e">Event Handler</param>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Logs the search action through the add-on service before opening the window; the
                // log call is not awaited, so the window opens whatever its outcome.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master",
                       "Client Master - Split Modification - UCC Details - Search Click", 1382, null);

                // Removing the handler before adding it keeps a single subscription even when
                // Search is pressed many times, so one radio click starts one service search.
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                // The columns are rebuilt on every search, so the grid layout always comes from
                // GridColumnGenerator.
                GridColumnGenerator();
                gcSearch.ShowDialog();

            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself so that it runs once for the client created in btnBasic_SearchClick.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }


        /// <summary>
        /// On Click NavCrudOk Button after entering Client Code LookupEditors filled with respective data
        /// </summary>
        /// <param name="sender">sender Object</param>
        /// <param name="e">Event Handler</param>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            // Records that the user asked for a client explicitly, which lets a later empty UCC
            // reply show "Client Code not Found".
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
            else
            {
                if (!string.IsNullOrEmpty(txtClientcode.Text))
                {
                    IsLoading = true;
                    // All six contexts are replaced with empty objects before the request, so the
                    // previous client's nominees disappear while the reply is pending, and any
                    // part the reply lacks stays blank.
                    MinorNomineeContext = new Model.MinorandNomineeDetailsSC();
                    MinorGuardianContext = new Model.MinorGuardianDetailsSC();
                    SecondNominee = new Model.SecondndNomineeDetailsSC();
                    SecondGurd = new Model.SecondGuardiandetail();
                    ThirdNominee = new Model.ThirdNomineeDetailsSC();
                    Thirdgurd = new Model.ThirdGuardiandetails();


                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMinorCompleted += new EventHandler<getMinorCompletedEventArgs>(_MasterProxy_getMinorCompleted);
                    // The first argument is zero and the second is the typed client code; the
                    // reply carries the client's name and six lists.
                    _MasterProxy.getMinorAsync(0, txtClientcode.Text, null);
                }

            }
        }

        /// <summary>
        /// Spreads the minor reply over the six contexts. md must hold at least six containers, in
        /// the order first nominee, first guardian, second nominee, second guardian, third nominee,
        /// third guardian; with fewer, indexing md throws out of this handler.
        /// </summary>
        void _MasterProxy_getMinorCompleted(object sender, getMinorCompletedEventArgs e)
        {
            List<ListContainer> md = null;
            // The first nominee and guardian contexts are reset to empty objects before the reply
            // is read. They take the first row of their list when it has one.
            MinorNomineeContext = new Model.MinorandNomineeDetailsSC();
            MinorGuardianContext = new Model.MinorGuardianDetailsSC();
            IsLoading = false;
            // Both checks must pass before md is read, so a failed call leaves the newly reset
            // first nominee and guardian blank.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out md, false, "", ""))
            {
                // Each container is decoded into a list of its own model type; only the first row
                // of each list is used below, and a null or empty list leaves that context as it
                // was.
                var NomineeMinorContext = DeCompressor.Execute<List<MinorandNomineeDetailsSC>>(md[0].ListItem, "");
                var GuardianMinorContext = DeCompressor.Execute<List<MinorGuardianDetailsSC>>(md[1].ListItem, "");
                var SecondNomineeContext = DeCompressor.Execute<List<SecondndNomineeDetailsSC>>(md[2].ListItem, "");
                var SecondNomineGuardianContext = DeCompressor.Execute<List<SecondGuardiandetail>>(md[3].ListItem, "");
                var 
                    ThirdNomineeContext = DeCompressor.Execute<List<ThirdNomineeDetailsSC>>(md[4].ListItem, "");
                var 
                    ThirdNomineGuardianContext = DeCompressor.Execute<List<ThirdGuardiandetails>>(md[5].ListItem, "");
                // The client name comes from a field of the reply itself, not from the lists.
                txtClientName.Text = Convert.ToString(e.tcClientName);
                if (SecondNomineeContext != null && SecondNomineeContext.Count >0)
                {
                    SecondNominee = SecondNomineeContext[0];
                }
                if(SecondNomineGuardianContext != null && SecondNomineGuardianContext.Count >0)
                    SecondGurd= SecondNomineGuardianContext[0];
                if(ThirdNomineeContext != null && ThirdNomineeContext.Count >0)
                    ThirdNominee= ThirdNomineeContext[0] ;
                if(ThirdNomineGuardianContext != null && ThirdNomineGuardianContext.Count >0)
                    Thirdgurd= ThirdNomineGuardianContext[0] ;
                if (NomineeMinorContext != null && NomineeMinorContext.Count > 0)
                    MinorNomineeContext = NomineeMinorContext[0];
                if (GuardianMinorContext != null && GuardianMinorContext.Count > 0)
                    MinorGuardianContext = GuardianMinorContext[0];

                // The share is formatted with "n2", two decimals with the current culture's
                // separators, so 33.3333 shows as 33.33. The proof code becomes a label, for
                // example "02" shows PAN, and any code other than "01" to "05" leaves the lookup
                // text unchanged.
                if (NomineeMinorContext != null && NomineeMinorContext.Count > 0)
                {
                    ctxtshareper.Text = Convert.ToDouble(NomineeMinorContext[0].nNomineesharepper).ToString("n2");
                    if (NomineeMinorContext[0].cNomineeProofID == "01")
                        leproofid.Text = "Photograph and Signature";
                    else if (NomineeMinorContext[0].cNomineeProofID == "02")
                        leproofid.Text = "PAN";
                    else if (NomineeMinorContext[0].cNomineeProofID == "03")
                        leproofid.Text = "Adhar Number";
                    else if (NomineeMinorContext[0].cNomineeProofID == "04")
                        leproofid.Text = "Saving Bank Account No.";
                    else if (NomineeMinorContext[0].cNomineeProofID == "05")
                        leproofid.Text = "Demat Account ID";
                }
                // Second nominee: same share formatting and proof labels, read from the
                // 2nd-prefixed fields.
                if (SecondNomineeContext != null && SecondNomineeContext.Count > 0)
                {
                    ctxtshareper2.Text = Convert.ToDouble(SecondNomineeContext[0].n2ndNomineesharepper).ToString("n2");
                    if (SecondNomineeContext[0].c2ndNomineeProofID == "01")
                        leproofid2.Text = "Photograph and Signature";
                    else if (SecondNomineeContext[0].c2ndNomineeProofID == "02")
                        leproofid2.Text = "PAN";
                    else if (SecondNomineeContext[0].c2ndNomineeProofID == "03")
                        leproofid2.Text = "Adhar Number";
                    else if (SecondNomineeContext[0].c2ndNomineeProofID == "04")
                        leproofid2.Text = "Saving Bank Account No.";
                    else if (SecondNomineeContext[0].c2ndNomineeProofID == "05")
                        leproofid2.Text = "Demat Account ID";
                }
                // Third nominee: same share formatting and proof labels, read from the
                // 3rd-prefixed fields.
                if (ThirdNomineeContext != null && ThirdNomineeContext.Count > 0)
                {
                    ctxtshareper3.Text = Convert.ToDouble(ThirdNomineeContext[0].n3rdNomineesharepper).ToString("n2");
                    if (ThirdNomineeContext[0].c3rdNomineeProofID == "01")
                        leproofid3.Text = "Photograph and Signature";
                    else if (ThirdNomineeContext[0].c3rdNomineeProofID == "02")
                        leproofid3.Text = "PAN";
                    else if (ThirdNomineeContext[0].c3rdNomineeProofID == "03")
                        leproofid3.Text = "Adhar Number";
                    else if (ThirdNomineeContext[0].c3rdNomineeProofID == "04")
                        leproofid3.Text = "Saving Bank Account No.";
                    else if (ThirdNomineeContext[0].c3rdNomineeProofID == "05")
                        leproofid3.Text = "Demat Account ID";
                }
                // After a load the three nominee contexts are read-only, while the guardian
                // contexts keep their current IsReadOnly value; Edit later unlocks all six.
                MinorNomineeContext.IsReadOnly = SecondNominee.IsReadOnly  =  ThirdNominee.IsReadOnly =true;


            }
        }

        #endregion

        /// <summary>
        /// Starts editing the loaded client. Without a client code it commits the crud transaction
        /// and asks for one. Otherwise it stores the client record, requests the lookup data and
        /// unlocks the six contexts and the nominee-opted box at once, before FillDetails' reply
        /// has bound the lookups.
        /// </summary>
        public void EditClick(string UserAction, Model.ClientInformationSC ClientinformationDataContext)
        {
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
            { crud.CommitTransaction(); MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode); }
            else
            {
                ClientDataContext = ClientinformationDataContext;
                lcOptSelected = "Updated";
                // The FillDetails overload with no arguments loads the lookups; the overload that
                // takes a string requests the record count instead.
                FillDetails();
                MinorNomineeContext.IsReadOnly = SecondNominee.IsReadOnly = ThirdNominee.IsReadOnly = false;
                MinorGuardianContext.IsReadOnly = SecondGurd.IsReadOnly = Thirdgurd.IsReadOnly = false;
                chkNomineeOpted.IsReadOnly = false;
            }
        }


        /// <summary>
        /// Requests master details with code 32; the reply holds many containers, and the handler
        /// below reads only indexes 25, 26, 27 and 45.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(32, null);
        }

        /// <summary>
        /// Sets the check boxes from the minor flags of the loaded contexts and then binds the
        /// lookup lists. The check-box part runs before the error test, so it happens even when the
        /// call failed.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> lst = null;
            // A flag of 1 marks the first nominee as a minor: the nominee-opted and minor boxes
            // are checked and the minor box is made usable. A flag of 0 locks the first guardian
            // and the nominee-opted box while still checking it. Any other value changes nothing.
            if (MinorNomineeContext.Nnmonineeminorflag == 1)
            {
                chkNomineeOpted.IsChecked = true;
                chkminor.IsChecked = true;
                chkminor.IsReadOnly = false;
                chkminor.IsEnabled=true ;
            }
            if (MinorNomineeContext.Nnmonineeminorflag == 0)
            {
                MinorGuardianContext.IsReadOnly = true;
                chkNomineeOpted.IsChecked = true;
                chkNomineeOpted.IsReadOnly = true;
            }
            // The second and third nominees follow the same rule for their own minor boxes and
            // guardians, but leave chkNomineeOpted alone.
            if (SecondNominee.n2ndNnmonineeminorflag == 1)
            {
                chkminor2.IsChecked = true;
                chkminor2.IsReadOnly = false;
                chkminor2.IsEnabled = true;
            }
            if (SecondNominee.n2ndNnmonineeminorflag == 0)
            {
                SecondGurd.IsReadOnly = true;

            }
            if (ThirdNominee.n3rdNnmonineeminorflag == 1)
            {
                chkminor3.IsChecked = true;
                chkminor3.IsReadOnly = false;
                chkminor3.IsEnabled = true;
            }
            if (ThirdNominee.n3rdNnmonineeminorflag == 0)
            {
                Thirdgurd.IsReadOnly = true;

            }
            IsLoading = false;
            // The lookup lists are bound only when the reply decodes; a failed call leaves the
            // lookups with their previous sources.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lst, false,"",""))
            {
                
                // All three nominee prefix lookups share the single static prefix list, showing
                // DisplayMember and storing CValueMember.
                cbcnomineeprefix.ItemsSource = cbcnomineeprefix2.ItemsSource = cbcnomineeprefix3.ItemsSource = _static.Prefix;
                cbcnomineeprefix.DisplayMember = "DisplayMember"; cbcnomineeprefix.ValueMember = "CValueMember";
                cbcnomineeprefix2.DisplayMember = "DisplayMember"; cbcnomineeprefix2.ValueMember = "CValueMember";
                cbcnomineeprefix3.DisplayMember = "DisplayMember"; cbcnomineeprefix3.ValueMember = "CValueMember";

                // Container 25 feeds the country lookups, shown and stored by Ccountry. The
                // nominee group and the guardian group each decode their own copy, so the three
                // editors of one group share one list object.
                cbcnomineecountry.ItemsSource = cbcnomineecountry2.ItemsSource = cbcnomineecountry23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[25].ListItem, "");
                cbcnomineecountry.DisplayMember = "Ccountry"; cbcnomineecountry.ValueMember = "Ccountry";
                cbcnomineecountry2.DisplayMember = "Ccountry"; cbcnomineecountry2.ValueMember = "Ccountry";
                cbcnomineecountry23.DisplayMember = "Ccountry"; cbcnomineecountry23.ValueMember = "Ccountry";

                // Container 26 holds the state rows, shown and stored by Cstate.
                cbcnomineeState.ItemsSource = cbcnomineeState2.ItemsSource = cbcnomineeState23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[26].ListItem, "");
                cbcnomineeState.DisplayMember = "Cstate"; cbcnomineeState.ValueMember = "Cstate";
                cbcnomineeState2.DisplayMember = "Cstate"; cbcnomineeState2.ValueMember = "Cstate";
                cbcnomineeState23.DisplayMember = "Cstate"; cbcnomineeState23.ValueMember = "Cstate";
                // A separately decoded copy of the state rows is cached for the country handlers
                // to filter.
                _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[26].ListItem, "");


                cbcnomineecity.ItemsSource = cbcnomineecity2.ItemsSource = cbcnomineecity23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[27].ListItem, "");
                cbcnomineecity.DisplayMember = "Ccity"; cbcnomineecity.ValueMember = "Ccity";
                cbcnomineecity2.DisplayMember = "Ccity"; cbcnomineecity2.ValueMember = "Ccity";
                cbcnomineecity23.DisplayMember = "Ccity"; cbcnomineecity23.ValueMember = "Ccity";
                // Container 27 holds the city rows; this cached copy is what the state handlers
                // filter by Cstate.
                _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[27].ListItem, "");


                // Guardian prefix lookups use the same static prefix list and members as the
                // nominee ones.
                ctxtguardianprefix.ItemsSource = ctxtguardianprefix2.ItemsSource = ctxtguardianprefix23.ItemsSource = _static.Prefix;
                ctxtguardianprefix.DisplayMember = "DisplayMember"; ctxtguardianprefix.ValueMember = "CValueMember";
                ctxtguardianprefix2.DisplayMember = "DisplayMember"; ctxtguardianprefix2.ValueMember = "CValueMember";
                ctxtguardianprefix23.DisplayMember = "DisplayMember"; ctxtguardianprefix23.ValueMember = "CValueMember";

                cbcguardiancountry.ItemsSource = cbcguardiancountry2.ItemsSource = cbcguardiancountry23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[25].ListItem, "");
                cbcguardiancountry.DisplayMember = "Ccountry"; cbcguardiancountry.ValueMember = "Ccountry";
                cbcguardiancountry2.DisplayMember = "Ccountry"; cbcguardiancountry2.ValueMember = "Ccountry";
                cbcguardiancountry23.DisplayMember = "Ccountry"; cbcguardiancountry23.ValueMember = "Ccountry";

                cbcguardianstate.ItemsSource = cbcguardianstate2.ItemsSource = cbcguardianstate23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[26].ListItem, "");
                cbcguardianstate.DisplayMember = "Cstate"; cbcguardianstate.ValueMember = "Cstate";
                cbcguardianstate2.DisplayMember = "Cstate"; cbcguardianstate2.ValueMember = "Cstate";
                cbcguardianstate23.DisplayMember = "Cstate"; cbcguardianstate23.ValueMember = "Cstate";


                // The guardian city lookups get their own decoded copy of container 27; unlike the
                // state and city rows above, it is not cached.
                cbcguardiancity.ItemsSource = cbcguardiancity2.ItemsSource = cbcguardiancity23.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lst[27].ListItem, "");
                cbcguardiancity.ValueMember = "Ccity"; cbcguardiancity.DisplayMember = "Ccity";
                cbcguardiancity2.ValueMember = "Ccity"; cbcguardiancity2.DisplayMember = "Ccity";
                cbcguardiancity23.ValueMember = "Ccity"; cbcguardiancity23.DisplayMember = "Ccity";

                // Proof choices from container 45 are bound only when the list has rows; an empty
                // or missing list leaves the proof lookups as they were.
                var proofdata = DeCompressor.Execute<List<NomineeProofID>>(lst[45].ListItem, "");
                if (proofdata != null && proofdata.Count > 0)
                {
                    leproofid.ItemsSource = leproofid2.ItemsSource = leproofid3.ItemsSource = proofdata;

                    // The proof lookups show cnomineedesc and store cnomineecode, the code that
                    // leproofid_SelectedIndexChanged copies into the contexts.
                    leproofid3.DisplayMember = leproofid2.DisplayMember = leproofid.DisplayMember = "cnomineedesc";

                    leproofid.ValueMember = leproofid2.ValueMember = leproofid3.ValueMember = "cnomineecode";
                    // Only the first proof lookup gets auto-complete.
                    leproofid.AutoComplete = true;
                }

                // Routes dtdob's Validate event to dtdob_LostFocus, which checks all three nominee
                // birth dates; the handler is added on each successful details load.
                dtdob.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtdob_LostFocus);
            }


        }

        /// <summary>
        /// Nominee Proof Lookup Editors
        /// </summary>
        /// <param name="sender">sender Object</param>
        /// <param name="e">Event Handler</param>
        private void leproofid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Copies the chosen proof code of every proof lookup into its own context, whichever
            // lookup raised the event, so a change in one also copies the other two again. A
            // lookup with no source or no selection leaves its context field as it is.
            NomineeProofID objNomineeProof;
            if (leproofid.ItemsSource != null)
            {
                 objNomineeProof = leproofid.SelectedItem as NomineeProofID;
                if (objNomineeProof != null)
                {
                    MinorNomineeContext.cNomineeProofID = objNomineeProof.cnomineecode;
                }
            }
            if (leproofid2.ItemsSource != null)
            {
                objNomineeProof = leproofid2.SelectedItem as NomineeProofID;
                if (objNomineeProof != null)
                {
                    SecondNominee.c2ndNomineeProofID = objNomineeProof.cnomineecode;
                }
            }
            if (leproofid3.ItemsSource != null)
            {
                objNomineeProof = leproofid3.SelectedItem as NomineeProofID;
                if (objNomineeProof != null)
                {
                    ThirdNominee.c3rdNomineeProofID = objNomineeProof.cnomineecode;
                }
            }
        }


        /// <summary>
        /// Nominee proof Lookup Editors
        /// </summary>
        /// <param name="sender">sender Object</param>
        /// <param name="e">_Close Popup</param>
        private void leproofid_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if ((e.CloseMode != PopupCloseMode.Normal) || (e.CloseMode == PopupCloseMode.Normal))
            {
            }
        }

        /// <summary>
        /// After a code has been typed, focus moves on to the OK button; a blank box leaves focus
        /// where it went.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                navCrudOK.Focus();
        }

        /// <summary>
        /// On Click Save Button to save entered details.
        /// </summary>
        /// <param name="sender">sender Object</param>
        /// <param name="e">Event Handler</param>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {  string to = string.Empty;
                // Save: without a client code it commits the crud transaction and warns. Otherwise
                // it passes ValidateControls, disables the pager, shows loading and sends
                // Assign()'s parameters together with CurrCRUDState.
                IsLoading = false;
                if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                {
                    crud.CommitTransaction();
                    MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
                }
                else
                if (ValidateControls())
                {
                    IsLoading = true;
                    // The pager stays disabled until the reply comes back, so the record cannot
                    // change while the save is pending.
                    myPager.IsEnabled = false;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.GetNomineeUpdateCompleted += new EventHandler<GetNomineeUpdateCompletedEventArgs>(loWebSrv_GetNomineeUpdateCompleted);
                    // Assign runs before the call starts, and it returns null if reading any
                    // context throws.
                    _MasterProxy.GetNomineeUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a save. On success it reports the state, sets it to "Saved" and returns to
        /// browse mode with only the client code box open. On a service error it cancels the crud
        /// transaction and keeps the form in edit mode.
        /// </summary>
        private void loWebSrv_GetNomineeUpdateCompleted(object sender, GetNomineeUpdateCompletedEventArgs e)
        {
            _MasterProxy.GetNomineeUpdateCompleted += new EventHandler<GetNomineeUpdateCompletedEventArgs>(loWebSrv_GetNomineeUpdateCompleted);
            myPager.IsEnabled = true;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The message uses CurrCRUDState before it becomes "Saved": after Edit it reads
                // "Record Updated Successfully", and a second save without Edit would read "Record
                // Saved Successfully".
                MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully" , "Confirmation");
                lcOptSelected = "Normal";
                myPager.IsEnabled = true;
                CurrCRUDState = "Saved";
                TextIsReadOnly(true);
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                // All six contexts and the check boxes are locked, so nothing can be changed until
                // Edit is pressed again.
                MinorNomineeContext.IsReadOnly = SecondNominee.IsReadOnly = ThirdNominee.IsReadOnly = true;
                MinorGuardianContext.IsReadOnly = SecondGurd.IsReadOnly = Thirdgurd.IsReadOnly = true;
                MinorGuardianContext.IsReadOnly =true;
                SecondGurd.IsReadOnly = true;
                Thirdgurd.IsReadOnly = true;
                chkNomineeOpted.IsReadOnly = true;
                chkminor.IsReadOnly = chkminor2.IsReadOnly = chkminor3.IsReadOnly = true;
                
            }
            else
            {
                // On failure the client code box and OK are locked and the pager stays disabled,
                // so the user corrects the entry instead of loading another client.
                crud.CancelTransaction();
                myPager.IsEnabled = false;
                TextIsReadOnly(false);
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;
                chkminor.IsReadOnly = chkminor2.IsReadOnly = chkminor3.IsReadOnly = true;
            }
        }

        /// <summary>
        /// Returns true only when the text parses exactly as a two-digit day, two-digit month and
        /// four-digit year under en-GB; a single-digit day such as 1 instead of 01 fails. Any
        /// exception, including one from a null argument, gives false.
        /// </summary>
        private bool ValidateDate(string stringDateValue)
        {
            try
            {
                System.Globalization.CultureInfo ci = new System.Globalization.CultureInfo("en-GB");
                DateTime myDate = DateTime.ParseExact(stringDateValue, "dd/MM/yyyy", ci);
                return true;
            }

            catch
            {
                return false;
            }
        }

        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            String SearchResult = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, gcSearch.GridControl.Columns["OOWNCODE"]);

        }

        /// <summary>
        /// Builds the search grid's columns from parallel pipe-separated strings, where the n-th
        /// item of each string describes the n-th column. The first column is headed "Client Code",
        /// bound to OOWNCODE, 120 wide, type C and editable; the second shows FIBSACCT as "Client
        /// Name", 250 wide and read-only.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first, so repeated searches do not stack duplicate
                // columns.
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                string HeaderName = string.Empty;
                string FieldCaption = string.Empty;
                string FieldWidth = string.Empty;
                string FieldType = string.Empty;
                string FieldList = string.Empty;
                string FieldEditable = string.Empty;
                HeaderName = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                FieldCaption = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                FieldWidth = "120|250|120|120|100|100|100";
                FieldType = "C|C|C|C|C|C|C";
                FieldList = "Y|Y|Y|Y|Y|Y|Y|Y";
                FieldEditable = "Y|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(HeaderName, FieldCaption, FieldList, FieldWidth, FieldType, FieldEditable, gcSearch.GridControl);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void TextIsReadOnly(Boolean readflag)
        {
            try
            {
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Method to retrieve/Fetch existing record.
        /// </summary>
        /// <param name="nRecordNo">Page Number of the Record</param>
        /// <param name="cclientcode">Client Code</param>
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            // Requests UCC details for a client code and an optional record number; IsLoading
            // stays on until loWebSrv_GetUccDetailsCompleted runs.
            try
            {
                IsLoading = true;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.GetUccDetailsCompleted += new EventHandler<GetUccDetailsCompletedEventArgs>(loWebSrv_GetUccDetailsCompleted);
                _MasterProxy.GetUccDetailsAsync(nRecordNo, false, cclientcode, null);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the UCC reply. When containers arrive, FillText checks the first one, and if it
        /// has rows the first row's number moves the pager. When none arrive, a "not found" message
        /// appears only after OK has been pressed once.
        /// </summary>
        private void loWebSrv_GetUccDetailsCompleted(object sender, GetUccDetailsCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lcUcc = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lcUcc, true,"",""))
                {
                    if (lcUcc.Count > 0)
                    {
                        FillText(lcUcc);
                        // The first container is decoded again here, separately from FillText; if
                        // it decodes to null, Count throws and the catch only logs it.
                        var GetClientUccDetails = DeCompressor.Execute<List<getcliuccdetails>>(lcUcc[0].ListItem, "");
                        if (GetClientUccDetails.Count > 0)
                        {
                            // For example, a first row with NROWNUMBER 7 sets the pager's current
                            // record to 7 and its top box to "7".
                            ln_RecNo = GetClientUccDetails.FirstOrDefault().NROWNUMBER;
                            myPager._CurrRec = ln_RecNo.Value;
                            myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                        }
                    }
                    else if (lcUcc.Count == 0)
                    {
                        if (loClientCodeCheck)
                            MessageHelper.Show("Client Code not Found ", "Message Box", txtClientcode);
                    }
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the record-count request; the reply sets up the pager only once.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                Boolean lFiller = false;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                _MasterProxy.getClientMaxCountCompleted += new EventHandler<getClientMaxCountCompletedEventArgs>(loWebSrv_getClientMaxCountCompleted);
                _MasterProxy.getClientMaxCountAsync(null);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets up the pager from the total count on the first good reply only. For example, a
        /// reply of 120 initialises the pager for 120 records and shows 0 in the top box, and later
        /// replies are ignored; a reply of 0 leaves MaxRecordNumber at zero, so the next reply is
        /// used again.
        /// </summary>
        private void loWebSrv_getClientMaxCountCompleted(object sender, getClientMaxCountCompletedEventArgs e)
        {
            _MasterProxy.getClientMaxCountCompleted -= new EventHandler<getClientMaxCountCompletedEventArgs>(loWebSrv_getClientMaxCountCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && MaxRecordNumber == 0)
            {
                Pageload = true;
                myPager.IsEnabled = true;
                MaxRecordNumber = e.Result;
                myPager.InitializePager(MaxRecordNumber);
                myPager.TxtTop.Text = "0";
            }
        }

        /// <summary>
        /// Alternative UCC handler that only applies the reply's role-based button permissions to
        /// the crud control.
        /// </summary>
        private void loWebSrv_GetUccDetailsCompleted1(object sender, GetUccDetailsCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lcUcc = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lcUcc, true,"",""))
                {
                    Helper.RoleButton(crud, e.RoleButton);
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Decodes the first container to check that the client exists; a null or empty list shows
        /// "Client code does not exist". It fills no field itself.
        /// </summary>
        private void FillText(List<ListContainer> lcUcc)
        {
            try
            {
                var GetClientUccDetails = DeCompressor.Execute<List<getcliuccdetails>>(lcUcc[0].ListItem, "");
                if (GetClientUccDetails == null || GetClientUccDetails.Count == 0)
                {
                    MessageHelper.Show("Client code does not exist", "Message Box", txtClientcode);
                    return;
                }
                
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns a number code into its English word. The input is left-padded with zeros to two
        /// characters, so "3" and "03" both give "Three" and "10" gives "Ten". Any other code, such
        /// as "11" or "003", gives an empty string, and a null input throws at PadLeft.
        /// </summary>
        private string getvalue(string lcvalue)
        {
            string retvalue = string.Empty;
            switch (lcvalue.PadLeft(2,'0'))
            {
                case "01":
                    retvalue = "One";
                    break;
                case "02":
                    retvalue = "Two";
                    break;
                case "03":
                    retvalue = "Three";
                    break;
                case "04":
                    retvalue = "Four";
                    break;
                case "05":
                    retvalue = "Five";
                    break;
                case "06":
                    retvalue = "Six";
                    break;
                case "07":
                    retvalue = "Seven";
                    break;
                case "08":
                    retvalue = "Eight";
                    break;
                case "09":
                    retvalue = "Nine";
                    break;
                case "10":
                    retvalue = "Ten";
                    break;
            }
            return retvalue;
        }

        public void FillComobo()
        {
            try
            {
                
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void loWebSrv_GetUccDetailsCompleted2(object sender, GetUccDetailsCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lcUcc = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lcUcc, true,"",""))
                {
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The clicked button's Tag names the check. Only "EMAILID" maps to a value, the email box
        /// text, so any other tag leaves the value empty and sends no request.
        /// </summary>
        private void btnCheckDuplicateValues_Click(object sender, MouseButtonEventArgs e)
        {
            string ccheck = Convert.ToString(((MyButtonEdit)sender).Tag); string lcvalue = string.Empty;
            if (ccheck == "EMAILID")
                lcvalue = txtEmailAddress.Text;
            if (!string.IsNullOrWhiteSpace(lcvalue) && !string.IsNullOrWhiteSpace(ccheck))
                CheckDuplicateValue(lcvalue, ccheck);
        }

        /// <summary>
        /// Sends the value and check name to the duplicate check on whichever master client
        /// _MasterProxy holds, so an earlier request must have created one; the check name is
        /// passed as both the second and the third argument.
        /// </summary>
        private void CheckDuplicateValue(string vDuplicateValue, string vCheckedFor)
        {  
            if (!string.IsNullOrWhiteSpace(vDuplicateValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                IsLoading = true;
                _MasterProxy.CheckDuplicateValueCompleted += new EventHandler<CheckDuplicateValueCompletedEventArgs>(_MasterProxy_CheckDuplicateValueCompleted);
                _MasterProxy.CheckDuplicateValueAsync(vDuplicateValue, vCheckedFor, vCheckedFor);
            }
        }

        /// <summary>
        /// Shows the service's text when it is non-blank, shows the service error when the call
        /// failed, and does nothing on blank text with no error; the handler detaches first, so one
        /// request gives one response.
        /// </summary>
        private void _MasterProxy_CheckDuplicateValueCompleted(object sender, CheckDuplicateValueCompletedEventArgs e)
        {
            IsLoading = false;
            _MasterProxy.CheckDuplicateValueCompleted -= new EventHandler<CheckDuplicateValueCompletedEventArgs>(_MasterProxy_CheckDuplicateValueCompleted);
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
                MyMessageHelper.ShowMessage(e.Result);
            else if (e.Error != null)
                MyMessageHelperEx.ShowServiceError(this, e.Error);
        }

        #region CorrespondenceGuardianAddress

        /// <summary>
        /// Country changed for the first guardian: the guardian state lookup is narrowed to the
        /// _citystate rows with the same Ccountry, and the first is selected. For example, if three
        /// cached rows carry the chosen country, the state lookup gets those three and shows the
        /// first; if none do, it gets an empty list.
        /// </summary>
        private void cbcguardiancountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            // SelectedItem is null when nothing is chosen, and then the state list is left as it
            // was.
            var objCountry = cbcguardiancountry.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                // A new list is assigned instead of filtering in place, so the cached _citystate
                // stays whole for the next change.
                cbcguardianstate.ItemsSource = lstState;
                cbcguardianstate.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// Same country-to-state narrowing for the second guardian's state lookup.
        /// </summary>
        private void cbcguardiancountry2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objCountry = cbcguardiancountry2.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;


                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcguardianstate2.ItemsSource = lstState;

                cbcguardianstate2.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same country-to-state narrowing for the third guardian's state lookup.
        /// </summary>
        private void cbcguardiancountry3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objCountry = cbcguardiancountry23.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;

                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcguardianstate23.ItemsSource = lstState;

                cbcguardianstate23.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// State changed for the first guardian: the guardian city lookup is narrowed to the
        /// _cityper rows with the same Cstate, and the first is selected; a state with no cached
        /// cities gives an empty list.
        /// </summary>
        private void cbcguardianstate_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcguardianstate.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;


                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcguardiancity.ItemsSource = lstState;
                cbcguardiancity.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same state-to-city narrowing for the second guardian's city lookup.
        /// </summary>
        private void cbcguardianstate2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcguardianstate2.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcguardiancity2.ItemsSource = lstState;

                cbcguardiancity2.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same state-to-city narrowing for the third guardian's city lookup.
        /// </summary>
        private void cbcguardianstate3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcguardianstate23.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcguardiancity23.ItemsSource = lstState;

                cbcguardiancity23.SelectedIndex = 0;
            }
        }

        #endregion
        #region"CorrespondenceNomineeAddress"
        /// <summary>
        /// Nominee side of the same cascade: the first nominee's country narrows its state lookup
        /// from _citystate and selects the first match.
        /// </summary>
        private void cbcnomineecountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objCountry = cbcnomineecountry.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineeState.ItemsSource = lstState;
                cbcnomineeState.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// Same country-to-state narrowing for the second nominee.
        /// </summary>
        private void cbcnomineecountry2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objCountry = cbcnomineecountry2.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;


                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineeState2.ItemsSource = lstState;

                cbcnomineeState2.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same country-to-state narrowing for the third nominee.
        /// </summary>
        private void cbcnomineecountry3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objCountry = cbcnomineecountry23.SelectedItem as Model.getCityStateLookupSC;
            if (objCountry != null && !_chkSelectedindex)
            {
                var stateList = from i in _citystate
                                where i.Ccountry == objCountry.Ccountry
                                select i;

                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineeState23.ItemsSource = lstState;

                cbcnomineeState23.SelectedIndex = 0;
            }
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
        }



        /// <summary>
        /// The first nominee's state narrows its city lookup to the _cityper rows with that Cstate
        /// and selects the first.
        /// </summary>
        private void cbcnomineeState_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcnomineeState.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineecity.ItemsSource = lstState;
                cbcnomineecity.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same state-to-city narrowing for the second nominee.
        /// </summary>
        private void cbcnomineeState2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcnomineeState2.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;


                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineecity2.ItemsSource = lstState;

                cbcnomineecity2.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Same state-to-city narrowing for the third nominee.
        /// </summary>
        private void cbcnomineeState3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            var objState = cbcnomineeState23.SelectedItem as Model.getCityStateLookupSC;
            if (objState != null && !_chkSelectedindex)
            {

                var stateList = from i in _cityper
                                where i.Cstate == objState.Cstate
                                select i;
                List<Model.getCityStateLookupSC> lstState = new List<Model.getCityStateLookupSC>();
                lstState.AddRange(stateList.ToList());
                cbcnomineecity23.ItemsSource = lstState;

                cbcnomineecity23.SelectedIndex = 0;
            }
        }

        #endregion

        #region Checking
        private void chkCorrMinorAddress_Checked(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Copies the client's correspondence address and phones into the first nominee (Option
        /// "Nominee") or the first guardian (Option "Minor") when the flag is true, and blanks
        /// those fields when it is false. Any other Option text changes nothing. A true flag needs
        /// ClientDataContext to be set, because every copied value is read from it.
        /// </summary>
        private void CorresPondenceAddress(bool _chkFlag, string Option)
        {
            if (Option == "Nominee")
            {
                if (_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1cor;
                    MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2cor;
                    MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3cor;
                    MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodecor;
                    MinorNomineeContext.Cnomineecountry = ClientDataContext.Countrycor;
                    MinorNomineeContext.Cnomineestate = ClientDataContext.Statecor;
                    MinorNomineeContext.Cnomineecity = ClientDataContext.Citycor;
                    MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1cor;
                    MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2cor;
                    MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenocor;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = null;
                    MinorNomineeContext.Cnomineeaddress2 = null;
                    MinorNomineeContext.Cnomineeaddress3 = null;
                    // Clearing sets the strings to null but the pincode to 0, because the pincode
                    // field is numeric.
                    MinorNomineeContext.Nnomineepincode = 0;
                    MinorNomineeContext.Cnomineecity = null;
                    MinorNomineeContext.Cnomineecountry = null;
                    MinorNomineeContext.Cnomineestate = null;
                    MinorNomineeContext.Cnomineetel1 = null;
                    MinorNomineeContext.Cnomineetel2 = null;
                    MinorNomineeContext.Cnomineemobile1 = null;
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {

                if (_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1cor;
                    MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2cor;
                    MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3cor;
                    MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodecor;
                    MinorGuardianContext.Cguardiancountry = ClientDataContext.Countrycor;
                    MinorGuardianContext.Cguardianstate = ClientDataContext.Statecor;
                    MinorGuardianContext.Cguardiancity = ClientDataContext.Citycor;
                    MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1cor;
                    MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2cor;
                    MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenocor;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = null;
                    MinorGuardianContext.Cguardianaddress2 = null;
                    MinorGuardianContext.Cguardianaddress3 = null;
                    MinorGuardianContext.Cguardianpincode = 0;
                    MinorGuardianContext.Cguardiancity = null;
                    MinorGuardianContext.Cguardiancountry = null;
                    MinorGuardianContext.Cguardianstate = null;
                    MinorGuardianContext.Cguardiantel1 = null;
                    MinorGuardianContext.Cguardiantel2 = null;
                    MinorGuardianContext.Cguardianmobile1 = null;
                    _chkSelectedindex = false;
                }
            }
        }

        private void Mobile2_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }

        private void chkCorrNomAddress_Checked(object sender, RoutedEventArgs e)
        {
           
        }

        /// <summary>
        /// Replaces the first guardian with a new empty object on every change of the box, so
        /// guardian details typed earlier are dropped, then unlocks it when checked and locks it
        /// when unchecked; an indeterminate (null) state leaves the new object's default lock.
        /// </summary>
        private void chkminor_Checked(object sender, RoutedEventArgs e)
        {
            MinorGuardianContext = new MinorGuardianDetailsSC();
            if (chkminor.IsChecked == true)
            {
                MinorGuardianContext.IsReadOnly = false;
            }
            else if (chkminor.IsChecked == false)
            {
                MinorGuardianContext.IsReadOnly = true;
            }
        }
        /// <summary>
        /// Same reset and lock rule for the second guardian, driven by chkminor2.
        /// </summary>
        private void chkminor2_Checked(object sender, RoutedEventArgs e)
        {
            SecondGurd = new SecondGuardiandetail();
            
            if (chkminor2.IsChecked == true)
            {
                SecondGurd.IsReadOnly = false;
            }
            else if (chkminor2.IsChecked == false)
            {
                SecondGurd.IsReadOnly = true;
            }
        }

        /// <summary>
        /// Same reset and lock rule for the third guardian, driven by chkminor3.
        /// </summary>
        private void chkminor3_Checked(object sender, RoutedEventArgs e)
        {
            Thirdgurd = new ThirdGuardiandetails();
            if (chkminor3.IsChecked == true)
            {
                Thirdgurd.IsReadOnly = false;
            }
            else if (chkminor3.IsChecked == false)
            {
                Thirdgurd.IsReadOnly = true;
            }
        }

        /// <summary>
        /// Enables or disables all six contexts together; when unchecked, the box itself is enabled
        /// again so it can be ticked back on.
        /// </summary>
        private void chkNomineeOpted_Checked(object sender, RoutedEventArgs e)
        {
            
            if (chkNomineeOpted.IsChecked == true)
                EnableDisableControl(true);
            else
            {
                EnableDisableControl(false);
                chkNomineeOpted.IsEnabled = true;
            }

        }
        /// <summary>
        /// A chained assignment gives IsEnable the same value on all six contexts, so no nominee or
        /// guardian can be toggled alone here.
        /// </summary>
        private void EnableDisableControl(bool ptrue)
        {
            MinorNomineeContext.IsEnable = MinorGuardianContext.IsEnable = SecondNominee.IsEnable = SecondGurd.IsEnable = ThirdNominee.IsEnable = Thirdgurd.IsEnable = ptrue;
        }

        private void chkSameMinorPermanent_Checked(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Permanent-address version of CorresPondenceAddress with the same Option values and the
        /// same need for ClientDataContext; it also copies or clears the third telephone and the
        /// fax number, which the correspondence version does not touch.
        /// </summary>
        private void PerManentAddress(bool _chkFlag, string Option)
        {
            if (Option == "Nominee")
            {
                if (_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1per;
                    MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2per;
                    MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3per;
                    MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodeper;
                    MinorNomineeContext.Cnomineecountry = ClientDataContext.Countryper;
                    MinorNomineeContext.Cnomineestate = ClientDataContext.Stateper;
                    MinorNomineeContext.Cnomineecity = ClientDataContext.Cityper;
                    MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1per;
                    MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2per;
                    MinorNomineeContext.Cnomineetel3 = ClientDataContext.Telphone3per;
                    MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenoper;
                    MinorNomineeContext.Cnomineefaxno = ClientDataContext.Faxnoper;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = null;
                    MinorNomineeContext.Cnomineeaddress2 = null;
                    MinorNomineeContext.Cnomineeaddress3 = null;
                    MinorNomineeContext.Nnomineepincode = 0;
                    MinorNomineeContext.Cnomineecity = null;
                    MinorNomineeContext.Cnomineecountry = null;
                    MinorNomineeContext.Cnomineestate = null;
                    MinorNomineeContext.Cnomineetel1 = null;
                    MinorNomineeContext.Cnomineetel2 = null;
                    MinorNomineeContext.Cnomineetel3 = null;
                    MinorNomineeContext.Cnomineemobile1 = null;
                    MinorNomineeContext.Cnomineefaxno = null;
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {
                if (_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1per;
                    MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2per;
                    MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3per;
                    MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodeper;
                    MinorGuardianContext.Cguardiancountry = ClientDataContext.Countryper;
                    MinorGuardianContext.Cguardianstate = ClientDataContext.Stateper;
                    MinorGuardianContext.Cguardiancity = ClientDataContext.Cityper;
                    MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1per;
                    MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2per;
                    MinorGuardianContext.Cguardiantel3 = ClientDataContext.Telphone3per;
                    MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenoper;
                    MinorGuardianContext.Cguardianfaxno = ClientDataContext.Faxnoper;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = null;
                    MinorGuardianContext.Cguardianaddress2 = null;
                    MinorGuardianContext.Cguardianaddress3 = null;
                    MinorGuardianContext.Cguardianpincode = 0;
                    MinorGuardianContext.Cguardiancity = null;
                    MinorGuardianContext.Cguardiancountry = null;
                    MinorGuardianContext.Cguardianstate = null;
                    MinorGuardianContext.Cguardiantel1 = null;
                    MinorGuardianContext.Cguardiantel2 = null;
                    MinorGuardianContext.Cguardiantel3 = null;
                    MinorGuardianContext.Cguardianmobile1 = null;
                    MinorGuardianContext.Cguardianfaxno = null;
                    _chkSelectedindex = false;
                }
            }
        }
        /// <summary>
        /// Checks the first guardian's mobile only when validation came from a data context change.
        /// If the first * in the text is after the first character, as in 98****3210 where it is at
        /// index 2, the stored value is checked instead of the text. A non-blank value shorter than
        /// 10 characters shows a message and is not stored; anything else, blank included, is
        /// written back.
        /// </summary>
        private void ctxtguardianmob2_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            string lsz_MobileNo = string.Empty;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContextChanged)
            {
                if (ctxtguardianmob2.Text.IndexOf("*") > 0)
                {
                    lsz_MobileNo = MinorGuardianContext.Cguardianmobile1;
                }
                else
                {
                    lsz_MobileNo = ctxtguardianmob2.Text;
                }
                if (!string.IsNullOrWhiteSpace(lsz_MobileNo))
                {
                    string MobileNo = Convert.ToString(lsz_MobileNo); int length = MobileNo.Length;
                    // Length counts characters, so a 9-character value fails and one of 10 or more
                    // passes.
                    if (length < 10)
                    {
                        MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", ctxtguardianmob2);
                        return;
                    }
                }
                MinorGuardianContext.Cguardianmobile1 = lsz_MobileNo;
            }
             
        }
        private void ctxtpanno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
        }
        /// <summary>
        /// Checks the three nominee birth dates in turn. Each non-blank display text goes through
        /// Helper.year4Dig and is parsed as dd/MM/yyyy under en-GB; text that still fails to parse
        /// throws out of the handler. A future date clears the editor, unchecks that nominee's
        /// minor box and warns.
        /// </summary>
        private void dtdob_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime datecheck;
            if (((BaseEdit)dtdob).DisplayText != null && !string.IsNullOrWhiteSpace(((BaseEdit)dtdob).DisplayText))
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtdob).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                if (datecheck <= DateTime.Today)
                {

                    // DateDiff with "d" counts whole days from birth to today, and a count under
                    // 6575 marks a minor. For example, a birth 100 days ago gives 100 and checks
                    // the box, a birth 7000 days ago unchecks it, and exactly 6575 also unchecks
                    // it.
                    if(DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        chkminor.IsChecked = true;
                    }
                    else
                    {
                        chkminor.IsChecked = false;

                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtdob).Text = "";
                    chkminor.IsChecked = false;
                    MessageHelper.Show("Date of Birth can not be greater than Today");
                }

            }
            // The second and third birth dates follow the same rule for chkminor2 and chkminor3; a
            // blank editor is skipped and leaves its box as it was.
            if (((BaseEdit)dtdob2).DisplayText != null && !string.IsNullOrWhiteSpace(((BaseEdit)dtdob2).DisplayText))
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtdob2).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                
                if (datecheck <= DateTime.Today)
                {


                    if (DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        chkminor2.IsChecked = true;
                    }
                    else
                    {
                        chkminor2.IsChecked = false;

                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtdob2).Text = "";
                    chkminor2.IsChecked = false;
                    MessageHelper.Show("Date of Birth can not be greater than Today");
                }

                

            }
            if (((BaseEdit)dtdob3).DisplayText != null && !string.IsNullOrWhiteSpace(((BaseEdit)dtdob3).DisplayText))
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtdob3).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (datecheck <= DateTime.Today)
                {

                    if (DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        chkminor3.IsChecked = true;
                    }
                    else
                    {
                        chkminor3.IsChecked = false;
                        
                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtdob3).Text = "";
                    chkminor3.IsChecked = false;
                    MessageHelper.Show("Date of Birth can not be greater than Today");
                }

               
            }
           
        }
        /// <summary>
        /// Rejects guardian birth dates that are in the future or fewer than 6575 days ago by
        /// clearing the editor and showing an alert. For example, a guardian born 5000 days ago is
        /// cleared with "Guardian can not be Minor", while one born 9000 days ago is kept.
        /// </summary>
        private void Guardiandob_lostfocus(object sender, RoutedEventArgs e)
        {
            DateTime datecheck;
            if (((BaseEdit)dtguardiandob).DisplayText != null && ((BaseEdit)dtguardiandob).DisplayText != "")
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtguardiandob).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (datecheck <= DateTime.Today)
                {
                    if(DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob).Text =null;
                        MessageHelper.Show("Guardian can not be Minor","Alert",dtguardiandob);
                        // Returning here skips the remaining guardian checks for this event; a
                        // future date does not return, so checking goes on to the next editor.
                        return;
                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob).Text = "";
                    MessageHelper.Show("Date of Birth can not be greater than Today","Alert",dtguardiandob);
                }

            }
            if (((BaseEdit)dtguardiandob2).DisplayText != null && ((BaseEdit)dtguardiandob2).DisplayText != "")
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtguardiandob2).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (datecheck <= DateTime.Today)
                {
                    if (DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob2).Text = null;
                        MessageHelper.Show("Guardian can not be Minor","Alert", dtguardiandob);
                        return;
                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob2).Text = "";
                    MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob);
                }

            }

            if (((BaseEdit)dtguardiandob23).DisplayText != null && ((BaseEdit)dtguardiandob23).DisplayText != "")
            {
                datecheck = DateTime.ParseExact(Helper.year4Dig(((BaseEdit)dtguardiandob23).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (datecheck <= DateTime.Today)
                {
                    if (DateAndTime.DateDiff("d", datecheck, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                    {
                        ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob23).Text =null;
                        MessageHelper.Show("Guardian can not be Minor", "Alert", dtguardiandob);
                    }
                }
                else
                {
                    ((DevExpress.Xpf.Editors.TextEditBase)dtguardiandob23).Text = "";
                    MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob);
                }

            }
        }


        /// <summary>
        /// Forwards the popup-opened event to the shared StaticCollection helper.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        private void txtEmailAddress_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContextChanged)
            {
                if (!string.IsNullOrEmpty(txtEmailAddress.Text))
                {
                }
            }
        }
        #endregion
        private void chkSameNomPermanent_Checked(object sender, RoutedEventArgs e)
        {
         

            
        }

        /// <summary>
        /// Assigning Minor/Nominee/Guardian Detail content to the Model
        /// </summary>

        #region MethodAssign

        private CliNomineeDetailsParam Assign()
        {
            // Packs the six contexts, the firm number and the client code into one save parameter.
            // Blank strings become an empty string for the first and third nominee names and
            // relationships, all guardian names, emails, VIDs and proof codes, and a single space
            // elsewhere; numbers go across unchanged. If anything throws, loading is turned off,
            // the message is shown and null is returned.
            try
            {
                CliNomineeDetailsParam lsc_Assign = new CliNomineeDetailsParam();
                // The firm number comes from CurrentCompany and the client code from the text box,
                // not from the contexts.
                lsc_Assign.icfirmnumber = CurrentCompany.Firmnumber;
                lsc_Assign.icClientcode = txtClientcode.Text;
                lsc_Assign.icNomineeNameofNominee = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineename) ? "" : MinorNomineeContext.Cnomineename;
                lsc_Assign.icNomineeRelationship = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineerelationship) ? "" : MinorNomineeContext.Cnomineerelationship;
                // The PAN and mobile of the first and third nominees and of every guardian come
                // from the Masked-prefixed properties, while the second nominee's PAN is read from
                // C2ndnomineepanno.
                lsc_Assign.icNomineePannumber = String.IsNullOrWhiteSpace(MinorNomineeContext.MaskedNomineepan) ? " " : MinorNomineeContext.MaskedNomineepan;
                // A null birth date becomes DateTime.MinValue through Convert.ToDateTime instead
                // of failing.
                lsc_Assign.idNomineeDateofBirth = Convert.ToDateTime(MinorNomineeContext.Dtnomineedob);
                lsc_Assign.icNomineePrefix = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineeprefix) ? " " : MinorNomineeContext.Cnomineeprefix;
                lsc_Assign.icNomineeAddress1 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineeaddress1) ? " " : MinorNomineeContext.Cnomineeaddress1;
                lsc_Assign.icNomineeAddress2 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineeaddress2) ? " " : MinorNomineeContext.Cnomineeaddress2;
                lsc_Assign.icNomineeAddress3 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineeaddress3) ? " " : MinorNomineeContext.Cnomineeaddress3;
                lsc_Assign.icNomineeCity = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineecity) ? " " : MinorNomineeContext.Cnomineecity;
                lsc_Assign.inNomineePincode = MinorNomineeContext.Nnomineepincode;
                lsc_Assign.icNomineeCountry = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineecountry) ? " " : MinorNomineeContext.Cnomineecountry;
                lsc_Assign.icNomineeTelephone1 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineetel1) ? " " : MinorNomineeContext.Cnomineetel1;
                lsc_Assign.icNomineeTelephone2 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineetel2) ? " " : MinorNomineeContext.Cnomineetel2;
                lsc_Assign.icNomineeTelephone3 = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineetel3) ? " " : MinorNomineeContext.Cnomineetel3;
                lsc_Assign.icNomineeFaxnumber = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineefaxno) ? " " : MinorNomineeContext.Cnomineefaxno;
                lsc_Assign.icNomineeMobile = String.IsNullOrWhiteSpace(MinorNomineeContext.Maskednomineemobile) ? " " : MinorNomineeContext.Maskednomineemobile;
                lsc_Assign.icNomineecPager = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineepager) ? " " : MinorNomineeContext.Cnomineepager;
                lsc_Assign.icNomineeState = String.IsNullOrWhiteSpace(MinorNomineeContext.Cnomineestate) ? " " : MinorNomineeContext.Cnomineestate;
                // The STD number fields are always sent as a single space.
                lsc_Assign.icNomineeStdno = " ";
                // The minor flag is sent as stored; the details reply in FillDetails reads the
                // same flag to set the minor boxes.
                lsc_Assign.inNomineeMinorFlag = MinorNomineeContext.Nnmonineeminorflag;
                lsc_Assign.icGuardNameofNominee = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianname) ? "" : MinorGuardianContext.Cguardianname;
                lsc_Assign.icGuardPannumber = String.IsNullOrWhiteSpace(MinorGuardianContext.Maskednmguarpan) ? " " : MinorGuardianContext.Maskednmguarpan;
                lsc_Assign.idGuardDateofBirth = Convert.ToDateTime(MinorGuardianContext.Dtguardiandob);
                lsc_Assign.icGuardPrefix = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianprefix) ? " " : MinorGuardianContext.Cguardianprefix;
                lsc_Assign.icGuardAddress1 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianaddress1) ? " " : MinorGuardianContext.Cguardianaddress1;
                lsc_Assign.icGuardAddress2 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianaddress2) ? " " : MinorGuardianContext.Cguardianaddress2;
                lsc_Assign.icGuardAddress3 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianaddress3) ? " " : MinorGuardianContext.Cguardianaddress3;
                lsc_Assign.icGuardCity = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardiancity) ? " " : MinorGuardianContext.Cguardiancity;
                lsc_Assign.inGuardPincode = MinorGuardianContext.Cguardianpincode;
                lsc_Assign.icGuardCountry = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardiancountry) ? " " : MinorGuardianContext.Cguardiancountry;
                lsc_Assign.icGuardTelephone1 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardiantel1) ? " " : MinorGuardianContext.Cguardiantel1;
                lsc_Assign.icGuardTelephone2 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardiantel2) ? " " : MinorGuardianContext.Cguardiantel2;
                lsc_Assign.icGuardTelephone3 = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardiantel3) ? " " : MinorGuardianContext.Cguardiantel3;
                lsc_Assign.icGuardFaxnumber = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianfaxno) ? " " : MinorGuardianContext.Cguardianfaxno;
                lsc_Assign.icGuardMobile = String.IsNullOrWhiteSpace(MinorGuardianContext.Maskednmguarmobile) ? " " : MinorGuardianContext.Maskednmguarmobile;
                lsc_Assign.icGuardcPager = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianpager) ? " " : MinorGuardianContext.Cguardianpager;
                lsc_Assign.icGuardState = String.IsNullOrWhiteSpace(MinorGuardianContext.Cguardianstate) ? " " : MinorGuardianContext.Cguardianstate;
                lsc_Assign.icGuardStdno = " ";
                lsc_Assign.icNomineenemailid = String.IsNullOrWhiteSpace(MinorNomineeContext.cNomineeEmailid) ? "" : MinorNomineeContext.cNomineeEmailid;
                // Share percentages are sent as text: 0 becomes "0", and any other value goes
                // through Convert.ToString under the current culture, so 33.5 is sent as "33.5"
                // where the decimal separator is a point.
                lsc_Assign.inNomineeshareper = MinorNomineeContext.nNomineesharepper == 0 ? "0" : Convert.ToString(MinorNomineeContext.nNomineesharepper);
                lsc_Assign.icNomineenvid = String.IsNullOrWhiteSpace(MinorNomineeContext.cNomineevid) ? "" : MinorNomineeContext.cNomineevid;
                lsc_Assign.icGuardianEmailid = String.IsNullOrWhiteSpace(MinorGuardianContext.cGuardianEmailid) ? "" : MinorGuardianContext.cGuardianEmailid;
                lsc_Assign.icGuardianVID = String.IsNullOrWhiteSpace(MinorGuardianContext.cGuardianvid) ? "" : MinorGuardianContext.cGuardianvid;


                // The second nominee's name and relationship fall back to a single space, unlike
                // the first and third nominees', which fall back to an empty string.
                lsc_Assign.ic2ndNomineeNameofNominee = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineename) ? " " : SecondNominee.C2ndnomineename;
                lsc_Assign.ic2ndNomineeRelationship = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineerelationship) ? " " : SecondNominee.C2ndnomineerelationship;
                lsc_Assign.ic2ndNomineePannumber = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineepanno) ? " " : SecondNominee.C2ndnomineepanno;
                lsc_Assign.id2ndNomineeDateofBirth = Convert.ToDateTime(SecondNominee.Dt2ndnomineedob);
                lsc_Assign.ic2ndNomineePrefix = String.IsNullOrWhiteSpace(SecondNominee.c2ndNomineeprefix) ? " " :SecondNominee.c2ndNomineeprefix;
                lsc_Assign.ic2ndNomineeAddress1 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineeaddress1) ? " " : SecondNominee.C2ndnomineeaddress1;
                lsc_Assign.ic2ndNomineeAddress2 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineeaddress2) ? " " : SecondNominee.C2ndnomineeaddress2;
                lsc_Assign.ic2ndNomineeAddress3 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineeaddress3) ? " " : SecondNominee.C2ndnomineeaddress3;
                lsc_Assign.ic2ndNomineeCity = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineecity) ? " " : SecondNominee.C2ndnomineecity;
                lsc_Assign.in2ndNomineePincode = SecondNominee.n2ndNnomineepincode;
                lsc_Assign.ic2ndNomineeCountry = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineecountry) ? " " : SecondNominee.C2ndnomineecountry;
                lsc_Assign.ic2ndNomineeTelephone1 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineetel1) ? " " : SecondNominee.C2ndnomineetel1;
                lsc_Assign.ic2ndNomineeTelephone2 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineetel2) ? " " : SecondNominee.C2ndnomineetel2;
                lsc_Assign.ic2ndNomineeTelephone3 = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineetel3) ? " " : SecondNominee.C2ndnomineetel3;
                lsc_Assign.ic2ndNomineeFaxnumber = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineefaxno) ? " " : SecondNominee.C2ndnomineefaxno;
                lsc_Assign.ic2ndNomineeMobile =String.IsNullOrWhiteSpace(SecondNominee.Masked2ndnomineemobile) ? " " :  SecondNominee.Masked2ndnomineemobile;
                lsc_Assign.ic2ndNomineecPager = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineepager) ? " " : SecondNominee.C2ndnomineepager;
                lsc_Assign.ic2ndNomineeState = String.IsNullOrWhiteSpace(SecondNominee.C2ndnomineestate) ? " " : SecondNominee.C2ndnomineestate;
                lsc_Assign.ic2ndNomineeStdno = " ";
                lsc_Assign.in2ndNomineeMinorFlag = SecondNominee.n2ndNnmonineeminorflag;
                lsc_Assign.ic2ndNomineenemailid = String.IsNullOrWhiteSpace(SecondNominee.c2ndNomineeEmailid) ? "" : SecondNominee.c2ndNomineeEmailid;
                lsc_Assign.ic2ndNomineenvid =String.IsNullOrWhiteSpace( SecondNominee.c2ndNomineevid) ? "" : SecondNominee.c2ndNomineevid;
                lsc_Assign.in2ndNomineeshareper = SecondNominee.n2ndNomineesharepper == 0 ? "0" : Convert.ToString(SecondNominee.n2ndNomineesharepper);


                // Second guardian block: the same blank rules, read from the SecondGurd context.
                lsc_Assign.ic2ndGuardNameofNominee = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianname )? "" : SecondGurd.c2ndgudianname ;
                lsc_Assign.ic2ndGuardPannumber = String.IsNullOrWhiteSpace(SecondGurd.Masked2ndnmguarpan) ? " " : SecondGurd.Masked2ndnmguarpan;
                lsc_Assign.id2ndGuardDateofBirth = Convert.ToDateTime(SecondGurd.Dt2ndguardiandob);
                lsc_Assign.ic2ndGuardPrefix = String.IsNullOrWhiteSpace(SecondGurd.C2ndguardianprefix) ? " " : SecondGurd.C2ndguardianprefix;
                lsc_Assign.ic2ndGuardAddress1 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianaddress1) ? " " : SecondGurd.c2ndgudianaddress1;
                lsc_Assign.ic2ndGuardAddress2 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianaddress2) ? " " : SecondGurd.c2ndgudianaddress2;
                lsc_Assign.ic2ndGuardAddress3 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianaddress3) ? " " : SecondGurd.c2ndgudianaddress3;
                lsc_Assign.ic2ndGuardCity = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudiancity) ? " " : SecondGurd.c2ndgudiancity;
                lsc_Assign.in2ndGuardPincode = SecondGurd.C2ndguardianpincode;
                lsc_Assign.ic2ndGuardCountry = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudiancountry) ? " " : SecondGurd.c2ndgudiancountry;
                lsc_Assign.ic2ndGuardTelephone1 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudiantel1) ? " " : SecondGurd.c2ndgudiantel1;
                lsc_Assign.ic2ndGuardTelephone2 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudiantel2) ? " " : SecondGurd.c2ndgudiantel2;
                lsc_Assign.ic2ndGuardTelephone3 = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudiantel3) ? " " : SecondGurd.c2ndgudiantel3;
                lsc_Assign.ic2ndGuardFaxnumber = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianfaxno) ? " " : SecondGurd.c2ndgudianfaxno;
                lsc_Assign.ic2ndGuardMobile = String.IsNullOrWhiteSpace(SecondGurd.Masked2ndnmguarmobile) ? " " : SecondGurd.Masked2ndnmguarmobile;
                lsc_Assign.ic2ndGuardcPager = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianpager) ? " " : SecondGurd.c2ndgudianpager;
                lsc_Assign.ic2ndGuardState = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianstate) ? " " : SecondGurd.c2ndgudianstate;
                lsc_Assign.ic2ndGuardStdno = " ";
                lsc_Assign.ic2ndGuardEmailid = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianEmailid) ? "" : SecondGurd.c2ndgudianEmailid;
                lsc_Assign.ic2ndGuardVID = String.IsNullOrWhiteSpace(SecondGurd.c2ndgudianvid) ? "" : SecondGurd.c2ndgudianvid;


                // Third nominee block: the same blank rules as the first nominee, read from
                // ThirdNominee.
                lsc_Assign.ic3rdNomineeNameofNominee = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineename) ? "" : ThirdNominee.C3rdnomineename;
                lsc_Assign.ic3rdNomineeRelationship = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineerelationship) ? "" : ThirdNominee.C3rdnomineerelationship;
                lsc_Assign.ic3rdNomineePannumber = String.IsNullOrWhiteSpace(ThirdNominee.Masked3rdNomineepan) ? " " : ThirdNominee.Masked3rdNomineepan;
                lsc_Assign.id3rdNomineeDateofBirth = Convert.ToDateTime(ThirdNominee.Dt3rdnomineedob);
                lsc_Assign.ic3rdNomineePrefix = String.IsNullOrWhiteSpace(ThirdNominee.c3rdNomineeprefix) ? " " : ThirdNominee.c3rdNomineeprefix;
                lsc_Assign.ic3rdNomineeAddress1 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineeaddress1) ? " " : ThirdNominee.C3rdnomineeaddress1;
                lsc_Assign.ic3rdNomineeAddress2 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineeaddress2) ? " " : ThirdNominee.C3rdnomineeaddress2;
                lsc_Assign.ic3rdNomineeAddress3 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineeaddress3) ? " " : ThirdNominee.C3rdnomineeaddress3;
                lsc_Assign.ic3rdNomineeCity = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineecity) ? " " : ThirdNominee.C3rdnomineecity;
                lsc_Assign.in3rdNomineePincode = ThirdNominee.n3rdNnomineepincode;
                lsc_Assign.ic3rdNomineeCountry = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineecountry) ? " " : ThirdNominee.C3rdnomineecountry;
                lsc_Assign.ic3rdNomineeTelephone1 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineetel1) ? " " : ThirdNominee.C3rdnomineetel1;
                lsc_Assign.ic3rdNomineeTelephone2 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineetel2) ? " " : ThirdNominee.C3rdnomineetel2;
                lsc_Assign.ic3rdNomineeTelephone3 = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineetel3) ? " " : ThirdNominee.C3rdnomineetel3;
                lsc_Assign.ic3rdNomineeFaxnumber = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineefaxno) ? " " : ThirdNominee.C3rdnomineefaxno;
                lsc_Assign.ic3rdNomineeMobile = String.IsNullOrWhiteSpace(ThirdNominee.Masked3rdnomineemobile) ? " " : ThirdNominee.Masked3rdnomineemobile;
                lsc_Assign.ic3rdNomineecPager = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineepager) ? " " : ThirdNominee.C3rdnomineepager;
                lsc_Assign.ic3rdNomineeState = String.IsNullOrWhiteSpace(ThirdNominee.C3rdnomineestate) ? " " : ThirdNominee.C3rdnomineestate;
                lsc_Assign.ic3rdNomineeStdno = " ";
                lsc_Assign.in3rdNomineeMinorFlag = ThirdNominee.n3rdNnmonineeminorflag;
                lsc_Assign.ic3rdNomineenemailid = String.IsNullOrWhiteSpace(ThirdNominee.c3rdNomineeEmailid) ? "" : ThirdNominee.c3rdNomineeEmailid;
                lsc_Assign.ic3rdNomineenvid = String.IsNullOrWhiteSpace( ThirdNominee.c3rdNomineevid) ? "" : ThirdNominee.c3rdNomineevid;
                lsc_Assign.in3rdNomineeshareper =ThirdNominee.n3rdNomineesharepper == 0 ? "0" : Convert.ToString(ThirdNominee.n3rdNomineesharepper );


                // Third guardian block: the same blank rules, read from Thirdgurd.
                lsc_Assign.ic3rdGuardNameofNominee = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianname) ? "" : Thirdgurd.c3rdgudianname;
                lsc_Assign.ic3rdGuardPannumber = String.IsNullOrWhiteSpace(Thirdgurd.Masked3rdnmguarpan) ? " " : Thirdgurd.Masked3rdnmguarpan;
                lsc_Assign.id3rdGuardDateofBirth = Convert.ToDateTime(Thirdgurd.Dt3rdguardiandob);
                lsc_Assign.ic3rdGuardPrefix = String.IsNullOrWhiteSpace(Thirdgurd.C3rdguardianprefix) ? " " : Thirdgurd.C3rdguardianprefix;
                lsc_Assign.ic3rdGuardAddress1 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianaddress1) ? " " : Thirdgurd.c3rdgudianaddress1;
                lsc_Assign.ic3rdGuardAddress2 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianaddress2) ? " " : Thirdgurd.c3rdgudianaddress2;
                lsc_Assign.ic3rdGuardAddress3 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianaddress3) ? " " : Thirdgurd.c3rdgudianaddress3;
                lsc_Assign.ic3rdGuardCity = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudiancity) ? " " : Thirdgurd.c3rdgudiancity;
                lsc_Assign.in3rdGuardPincode = Thirdgurd.C3rdguardianpincode;
                lsc_Assign.ic3rdGuardCountry = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudiancountry) ? " " : Thirdgurd.c3rdgudiancountry;
                lsc_Assign.ic3rdGuardTelephone1 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudiantel1) ? " " : Thirdgurd.c3rdgudiantel1;
                lsc_Assign.ic3rdGuardTelephone2 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudiantel2) ? " " : Thirdgurd.c3rdgudiantel2;
                lsc_Assign.ic3rdGuardTelephone3 = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudiantel3) ? " " : Thirdgurd.c3rdgudiantel3;
                lsc_Assign.ic3rdGuardFaxnumber = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianfaxno) ? " " : Thirdgurd.c3rdgudianfaxno;
                lsc_Assign.ic3rdGuardMobile = String.IsNullOrWhiteSpace(Thirdgurd.Masked3rdnmguarmobile) ? " " : Thirdgurd.Masked3rdnmguarmobile;
                lsc_Assign.ic3rdGuardcPager = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianpager) ? " " : Thirdgurd.c3rdgudianpager;
                lsc_Assign.ic3rdGuardState = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianstate) ? " " : Thirdgurd.c3rdgudianstate;
                lsc_Assign.ic3rdGuardStdno = " ";
                lsc_Assign.ic3rdGuardEmailid = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianEmailid) ? "" : Thirdgurd.c3rdgudianEmailid;
                lsc_Assign.ic3rdGuardVID = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianvid) ? "" : Thirdgurd.c3rdgudianvid;
                lsc_Assign.icMinorflag = String.IsNullOrWhiteSpace(Thirdgurd.c3rdgudianname) ? "" : Thirdgurd.c3rdgudianname;


                // The proof codes are the ones leproofid_SelectedIndexChanged copied from the
                // lookups, or the values that came with the loaded rows.
                lsc_Assign.ic1Nomineeproofid = String.IsNullOrWhiteSpace(MinorNomineeContext.cNomineeProofID) ? "" : MinorNomineeContext.cNomineeProofID;
                lsc_Assign.ic2Nomineeproofid = String.IsNullOrWhiteSpace(SecondNominee.c2ndNomineeProofID) ? "" : SecondNominee.c2ndNomineeProofID;
                lsc_Assign.ic3Nomineeproofid = String.IsNullOrWhiteSpace(ThirdNominee.c3rdNomineeProofID) ? "" : ThirdNominee.c3rdNomineeProofID;
                return lsc_Assign;
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                MessageHelper.Show(Ex.Message);
                return null;
            }
        }
        #endregion
        
        #region Validations

        /// <summary>
        /// Returns true in every case, so Save goes on to the service whenever a client code is
        /// present.
        /// </summary>
        public bool ValidateControls()
        {
            lb_ReturnValue = true;
            return lb_ReturnValue;
        }
        #endregion
        
        #region Tooltip

        public void ToolTips()
        {

        }

        /// <summary>
        /// Validation handler that rejects empty input. Convert.ToString turns a null value into an
        /// empty string, so both null and "" fail with "Enter " followed by e.Source's string form;
        /// whitespace counts as a value and passes.
        /// </summary>
        private void GenerateError(Object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (Convert.ToString(e.Value) == string.Empty)
                {
                    e.IsValid = false;
                    e.ErrorContent = "Enter " + e.Source;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void EnableValidationProperty(bool IsValidate)
        {
            try
            {
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
         public string GetTitle()
        {
            return "Minor & Nominee Details Modification";
        }
        /// <summary>
        /// Returns null, so this screen names no control for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        #region IDisposable
        /// <summary>
        /// Clears only the control's own DataContext; layout groups that were given their own
        /// contexts keep them.
        /// </summary>
        public void Dispose()
        {
            this.DataContext = null;
        }
        #endregion IDisposable

        private void tabControl_SelectionChanged_1(object sender, SelectionChangedEventArgs e)
        {

        }

        
    }
    

}
